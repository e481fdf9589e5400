' Renders a colour legend: a 256-pixel gradient strip shown in PictureBox1, with a title and
' numeric labels painted over the control. Every property setter, and every resize, calls
' RefreshLegend, which rebuilds the strip through CreateBitmap and then repaints. OnPaint then
' draws the labels through DrawLabels and OutputText. DrawLabels reads myBitmap's width, so
' CreateBitmap must have run before the first paint.
Imports System.ComponentModel

Class Legend2

    Private myBitmap As Bitmap
    Private mMinValue As Single
    Private mMaxValue As Single
    Private mLogScale As Boolean
    Private mLuminanceScaleFactor As Single
    Private mUserLevelSet As UserLevelSet

    Private Sub Legend2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Pixel ix gets Fraction2Color((255 - ix) / 255), so the left end gets fraction 1 and the
    ''' right end 0; for example, ix = 51 gives 204/255 = 0.8.
    ''' </summary>
    Private Sub CreateBitmap()

        Dim tBitmap As Bitmap
        Dim ix As Integer
        Dim MyValue As Single


        If myBitmap Is Nothing Then
            myBitmap = New Bitmap(256, 1)
        End If

        For ix = 0 To 255

            MyValue = CSng(255 - ix)

            myBitmap.SetPixel(ix, 0, Fraction2Color(MyValue / 255))


        Next

        tBitmap = myBitmap
        ' A height of 1 divided by 4 becomes 0 under CInt, so Math.Max keeps the copy at 256 by 1
        ' and the step yields a fresh image.
        myBitmap = New Bitmap(tBitmap, CInt(tBitmap.Size.Width), Math.Max(1, CInt(tBitmap.Size.Height / 4)))
        Me.PictureBox1.Image = myBitmap
        ' The new image is assigned before the old one is disposed, so the picture box never holds
        ' a disposed image.
        tBitmap.Dispose()


    End Sub

    Private Sub DrawLabels(ByVal e As System.Windows.Forms.PaintEventArgs)

        Static fnt As New Font("tahoma", 18, FontStyle.Bold)

        Dim Step1 As Single
        Dim Step2 As Single
        Dim ix As Integer
        Dim MyValue As Single

        OutputText(e, "FoveaScan Data", Me.PictureBox1.Width / 2, 5)


        ' Step1 is the value drop between labels and Step2 their spacing; with a factor of 1 and 8
        ' divisions, both are 32, giving values 256, 224, ..., 0 at x = 20, 52, ..., 276.
        Step1 = 256 / mLuminanceScaleFactor / CSng(UserLevelSet.NumberOfDivisions)
        Step2 = myBitmap.Size.Width / mLuminanceScaleFactor / CSng(UserLevelSet.NumberOfDivisions)

        For ix = 0 To mLuminanceScaleFactor * 8
            MyValue = 256 - (Step1 * CSng(ix))
            ' Keeps larger factors from passing a negative value on.
            If MyValue < 0.0 Then MyValue = 0.0


            OutputText(e, String.Format("{0:#,##0}", Luminance2Fraction(MyValue / 255.0)), CInt(20 + Step2 * CSng(ix)), 10)

        Next

    End Sub

    Private Sub OutputText(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal Text As String, ByVal x As Integer, ByVal y As Integer)

        Dim mPoint As PointF

        mPoint = New PointF(x, y)

        e.Graphics.DrawString(Text, Me.Font, Brushes.White, mPoint)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)

        DrawLabels(e)

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Each setter in this region stores the value and then calls RefreshLegend, so every
    ''' assignment redraws the legend.
    ''' </summary>
    <Browsable(False)> _
    Public Property MinValue() As Single
        Get

            Return mMinValue

        End Get
        Set(ByVal Value As Single)

            mMinValue = Value

            RefreshLegend()

        End Set
    End Property

    <Browsable(False)> _
    Public Property UserLevelSet() As UserLevelSet
        Get

            Return mUserLevelSet

        End Get
        Set(ByVal Value As UserLevelSet)

            mUserLevelSet = Value

            RefreshLegend()

        End Set
    End Property

    <Browsable(False)> _
    Public Property MaxValue() As Single
        Get

            Return mMaxValue

        End Get
        Set(ByVal Value As Single)

            mMaxValue = Value

            RefreshLegend()

        End Set
    End Property

    <Browsable(False)> _
    Public Property LogScale() As Boolean
        Get

            Return mLogScale

        End Get
        Set(ByVal Value As Boolean)

            mLogScale = Value

            RefreshLegend()

        End Set
    End Property

    <Browsable(False)> _
    Public Property LuminanceScaleFactor() As Single
        Get

            Return mLuminanceScaleFactor

        End Get
        Set(ByVal Value As Single)

            mLuminanceScaleFactor = Value

            RefreshLegend()

        End Set
    End Property

    ''' <summary>
    ''' Unlike the others, this one is visible in the designer and is kept in TitleTextBox rather
    ''' than in a field.
    ''' </summary>
    <Browsable(True)> _
    Public Property Title() As String
        Get

            Return Me.TitleTextBox.Text
        End Get
        Set(ByVal Value As String)

            Me.TitleTextBox.Text = Value

            RefreshLegend()

        End Set
    End Property

#End Region

    Private Sub Legend2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

   
    Private Sub Legend2_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        RefreshLegend()

    End Sub

    ''' <summary>
    ''' The styles added below make all painting happen in the control's own paint path with double
    ''' buffering, which cuts flicker on each refresh.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.UserPaint Or _
                ControlStyles.DoubleBuffer, True)


    End Sub

    Public Sub RefreshLegend()

        Me.CreateBitmap()
        Me.Refresh()


    End Sub

End Class
