Option Strict On
Option Compare Binary

Public Class Legend2


    Private myBitmap As Bitmap
    Private mMinValue As Single = 0
    Private mMaxValue As Single = 100
    Private mLogScale As Boolean = False

    ''' <summary>
    ''' The luminance scale factor specifies a factor
    ''' mulitplied by the luminance value to increase
    ''' or decrease the value.  This is used, for instance,
    ''' to convert cd/m^2 into foot-Lamberts.
    ''' </summary>
    ''' <remarks></remarks>
    Private mLuminanceScaleFactor As Single = 1

    Private mUserLevelSet As UserLevelSet

    Public Property MinValue As Single
        Get
            Return mMinValue
        End Get
        Set(ByVal value As Single)
            mMinValue = value
        End Set
    End Property

    Friend Property UserLevelSet As UserLevelSet
        Get
            Return mUserLevelSet
        End Get
        Set(ByVal value As UserLevelSet)
            mUserLevelSet = value
        End Set
    End Property

    Public Property MaxValue As Single
        Get
            Return mMaxValue
        End Get
        Set(ByVal value As Single)
            mMaxValue = value
        End Set
    End Property

    Public Property LogScale As Boolean
        Get
            Return mLogScale
        End Get
        Set(ByVal value As Boolean)
            mLogScale = value
        End Set
    End Property

    Public Property LuminanceScaleFactor As Single
        Get
            Return mLuminanceScaleFactor
        End Get
        Set(ByVal value As Single)
            mLuminanceScaleFactor = value
        End Set
    End Property


    Public Property Title As String
        Get
            Return TitleTextBox.Text
        End Get
        Set(ByVal value As String)
            TitleTextBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The property setters do not redraw. Call this after changing UserLevelSet so the colour bar
    ''' is rebuilt.
    ''' </summary>
    Public Sub RefreshLegend()
        CreateBitmap()
        Me.Invalidate()
    End Sub

    Private Sub Legend2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        PictureBox1.Top = TitleTextBox.Bottom + 8
        TitleTextBox.Width = Me.Width - 6
        TitleTextBox.BackColor = Me.BackColor
        CreateBitmap()
        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a 12 x 256 bar with one row per table entry. Row j shows entry 255 - j, so entry 0 is
    ''' at the bottom. The table must hold at least 256 colours.
    ''' </summary>
    Private Sub CreateBitmap()
        ' Create the bitmap for the falsecolor:

        If myBitmap IsNot Nothing Then myBitmap.Dispose()
        myBitmap = New Bitmap(12, 256)
        Dim i As Integer
        Dim j As Integer
        Dim c() As Color
        ' Draw the columns and set each row:
        If Not (mUserLevelSet Is Nothing) Then
            c = mUserLevelSet.FalseColorTable()
        Else
            c = FalseColorMap.FalseColorTable
        End If

        For j = 0 To 255
            For i = 0 To myBitmap.Size.Width - 1
                myBitmap.SetPixel(i, j, c(255 - j))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Draws the labels for the legend
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawLabels(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim i As Integer
        Dim N As Integer
        Dim v As Double
        Dim dV As Single
        Dim LogspacingScale As Double ' This variable is used to convert the log values
        ' to the screen values.
        Dim LogValue As Double


        ' Get the number of ticks in the histogram user axis:
        N = CInt(PictureBox1.Height / 20)

        ' Now compute the spacing:
        dV = CSng((PictureBox1.Height) / (N - 1))

        ' This replaces MinValue for good, giving six decades below the maximum. For example, a
        ' maximum of 500 gives a minimum of 0.0005.
        If (mMinValue <= 0 And mLogScale) Then 'If the min value is 0, then we need to have the
            ' minumum non-zero value based on the maximum value.

            mMinValue = mMaxValue / 1000000
        End If

        If (mLogScale) Then
            ' The natural-log span divided into the bar height. With i * dV equal to the height at
            ' the last tick, v comes out as MaxValue.
            LogValue = Math.Log(MaxValue / MinValue)
            LogspacingScale = PictureBox1.Height / LogValue
        End If

        ' With fewer than two ticks no labels are drawn, so the spacing computed from N - 1 is
        ' never used.
        If (N > 1) Then
            For i = 0 To N - 1
                If (mLogScale) Then
                    v = MinValue * Math.Exp(i * dV / LogspacingScale)
                Else
                    ' Evenly spaced values. For example, min 0, max 100 and N = 19 give a step of
                    ' about 5.56.
                    v = CSng(mMinValue + (CDbl(mMaxValue) - mMinValue) * i / (N - 1))

                End If
                ' Ticks are placed upward from the bottom, matching the bar, and are scaled for
                ' display only.
                OutputText(e, FriendFunctions.RiFormat(v * mLuminanceScaleFactor), PictureBox1.Right + 3, PictureBox1.Bottom - CInt(dV * i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Draws the text for a text label
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <remarks></remarks>
    Private Sub OutputText(ByVal e As System.Windows.Forms.PaintEventArgs, _
                           ByVal Text As String, ByVal x As Integer, _
                           ByVal y As Integer)
        Static f As New Font("Arial", 8)
        Dim r As New Rectangle(x, y, Len(Text) * 6, 12)

        ' A 4-pixel tick, with the text raised 5 pixels to centre it on the tick.
        e.Graphics.DrawLine(Pens.Black, x + 1, y, x + 5, y)
        e.Graphics.DrawString(Text, f, Brushes.Black, x + 7, y - 5)
    End Sub

    Private mPainting As Boolean
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Application.DoEvents below can dispatch another paint. This flag stops it from
        ' re-entering.
        If mPainting Then Exit Sub
        If Me.Visible = False Then Exit Sub
        mPainting = True
        Try
            MyBase.OnPaint(e)

            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            Using BackBrush As New SolidBrush(Me.BackColor)
                e.Graphics.FillRectangle(BackBrush, Me.ClientRectangle)
            End Using
            Application.DoEvents()
            ' The 256-row bar is stretched to the current picture box size on every paint.
            Dim oldImage As Image = Me.PictureBox1.BackgroundImage
            Me.PictureBox1.BackgroundImage = New Bitmap(myBitmap, PictureBox1.Width, PictureBox1.Height)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            DrawLabels(e)
            Application.DoEvents()
        Catch ex As Exception

        Finally
            mPainting = False

        End Try
        mPainting = False

    End Sub

    Private Sub Legend2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

    Private Sub Legend2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps an 8-pixel bottom margin, matching the 8-pixel gap set below the title on load.
        PictureBox1.Height = Me.Height - PictureBox1.Top - 8
        Me.Invalidate()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DoubleBuffered = True
    End Sub
End Class
