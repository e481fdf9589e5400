' Paints a ToolStripItem as a tab whose fill depends on whether it is the active tab, whether the
' pointer is over it and whether gradients are on, with an optional close button drawn on top.
' OnBoundsChanged calls CalcAreas on every resize. OnPaint then fills the tab shape, draws the
' text and finally the close button, so each layer covers the one before. The same close-button
' rectangle drives both the gradient bounds and the mouse hit test. Mouse events update the hover
' and close-button flags and repaint only when something visible changes.
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class TabButton
    Inherits ToolStripItem
    Implements INotifyPropertyChanged


#Region " Code "

    ''' <summary>
    ''' Chains to the parameterless constructor first so InitializeComponent runs before the item is
    ''' added to the designer container.
    ''' </summary>
    Public Sub New(ByVal container As IContainer)
        MyClass.New()

        '
        ' Required for Windows.Forms Class Composition Designer support
        '
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

     'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class is disposed even if disposing the component
        ' list throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' OnMouseMove sets this flag and OnMouseLeave clears it, and DrawCloseButton reads it to
    ''' choose the red hover fill. Setting it from outside does not trigger a repaint.
    ''' </summary>
    Public Property InCloseButton() As Boolean
        Get
            Return mInCloseButton
        End Get
        Set(ByVal Value As Boolean)
            mInCloseButton = Value
        End Set
    End Property


    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Outline of the close button, filled and stroked by DrawCloseButton.
    ''' </summary>
    Private mCloseButtonArea() As Point
    ''' <summary>
    ''' The X glyph inside the close button, drawn once as a shadow and once in white.
    ''' </summary>
    Private mCloseButtonXArea() As Point
    ''' <summary>
    ''' The tab outline is taken from mTabArea when the tab is active and from mInactiveTabArea
    ''' otherwise.
    ''' </summary>
    Private mTabArea() As Point
    Private mInactiveTabArea() As Point
    ''' <summary>
    ''' Serves as the gradient bounds for the active close button and as the hit-test area in
    ''' IsinCloseButton.
    ''' </summary>
    Private mCloseButtonRect As Rectangle
    Private mCloseButtonVisible As Boolean = True

    Protected Overrides Sub OnBoundsChanged()

        MyBase.OnBoundsChanged()

        ' Runs after the base update so the painting shapes are recomputed for the new bounds.
        CalcAreas()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim mGraphics As Graphics

        MyBase.OnPaint(e)

        mGraphics = e.Graphics

        ' Drawing order matters: the text and the close button are painted over the filled tab.
        DrawTab(mGraphics)

        DrawTabText(mGraphics)

        If mCloseButtonVisible Then
            DrawCloseButton(mGraphics)
        End If

    End Sub

    ''' <summary>
    ''' The close button fill has three cases. Hover always wins with solid red. Otherwise an active
    ''' tab gets a white-to-red vertical gradient and an inactive tab gets a flat InactiveBorder
    ''' fill.
    ''' </summary>
    Private Sub DrawCloseButton(ByVal g As Graphics)
        Dim tabShape As New Drawing2D.GraphicsPath

        Using (tabShape)
            Dim brush As Brush

            tabShape.AddLines(mCloseButtonArea)

            If mInCloseButton Then
                brush = New SolidBrush(Color.Red)
            Else
                If mActiveTab Then

                    Dim blend As Blend = New Blend()
                    brush = New LinearGradientBrush(mCloseButtonRect, Color.White, Color.Red, LinearGradientMode.Vertical)
                    ' Each factor is the share of red at the matching position. For example,
                    ' halfway down the fill is 70% of the way from white to red, it peaks at full
                    ' red at 80% of the height, and it falls back to 70% at the bottom.
                    blend.Factors = New Single() {0.1F, 0.4F, 0.7F, 1.0F, 0.7F}
                    blend.Positions = New Single() {0.0F, 0.2F, 0.5F, 0.8F, 1.0F}
                    DirectCast(brush, LinearGradientBrush).Blend = blend
                Else
                    brush = New SolidBrush(SystemColors.InactiveBorder)
                End If
            End If

            g.FillPath(brush, tabShape)
            Using outlinePen As New Pen(SystemColors.ControlDarkDark)
                g.DrawPath(outlinePen, tabShape)
            End Using
            brush.Dispose()

        End Using    'Dispose of GraphicsPath

        ' The X is drawn without anti-aliasing for crisp pixel edges. Afterwards AntiAlias is set,
        ' whatever the mode was before.
        g.SmoothingMode = Drawing2D.SmoothingMode.None

        Using shadowShape As New Drawing2D.GraphicsPath
            Dim myMatrix As New Drawing2D.Matrix
            ' Black with an alpha of 30 out of 255 gives a faint shadow.
            Dim shadowColor As Color = Color.FromArgb(30, 0, 0, 0)

            shadowShape.AddLines(mCloseButtonXArea)

            ' Moves the shadow copy of the X one pixel right and one pixel down, so the white X
            ' drawn next sits slightly above and left of it.
            myMatrix.Translate(1, 1)
            shadowShape.Transform(myMatrix)
            myMatrix.Dispose()

            Using shadowBrush As New SolidBrush(shadowColor)
                g.FillPath(shadowBrush, shadowShape)
            End Using
            Using shadowPen As New Pen(shadowColor)
                g.DrawPath(shadowPen, shadowShape)
            End Using
        End Using    'Dispose of shadow GraphicsPath AND SolidBrush




        Using xShape As New Drawing2D.GraphicsPath
            xShape.AddLines(mCloseButtonXArea)

            Using xBrush As New SolidBrush(Color.White)
                g.FillPath(xBrush, xShape)
            End Using
            Using xPen As New Pen(Color.White)
                g.DrawPath(xPen, xShape)
            End Using
        End Using    'Dispose of X GraphicsPath AND Pen
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

    End Sub

    ''' <summary>
    ''' Picks the tab outline (active or inactive) and a brush. With gradients on, active and hover
    ''' use different factor curves and hover switches to a diagonal direction. With gradients off,
    ''' the fill is solid mTabColor.
    ''' </summary>
    Private Sub DrawTab(ByVal g As Graphics)
        Dim tabShape As New Drawing2D.GraphicsPath

        Using (tabShape)
            ' The rectangle starts at 0,0 because painting coordinates are relative to the item.
            Dim mRectangle As Rectangle = New Rectangle(0, 0, Me.Bounds.Width, Me.Bounds.Height)
            Dim blend As Blend = New Blend()
            Dim brush As Brush

            If mTabGradient Then
                If mActiveTab Then
                    brush = New LinearGradientBrush(mRectangle, Color.White, mTabColor, LinearGradientMode.Vertical)

                    ' The factors only reach 0.6, so even the bottom of an active tab shows 60% of
                    ' mTabColor and never the full color.
                    blend.Factors = New Single() {0.0F, 0.1F, 0.2F, 0.45F, 0.6F}
                    tabShape.AddLines(mTabArea)
                Else
                    If mOverTab Then
                        brush = New LinearGradientBrush(mRectangle, Color.White, mTabColor, LinearGradientMode.ForwardDiagonal)

                        blend.Factors = New Single() {0.1F, 0.2F, 0.3F, 0.45F, 0.7F}
                        tabShape.AddLines(mInactiveTabArea)
                    Else
                        brush = New LinearGradientBrush(mRectangle, Color.White, mTabColor, LinearGradientMode.Vertical)


                        ' This curve peaks at 0.5 near the top and fades to 0.25 at the bottom, so
                        ' an idle inactive tab looks paler than an active one.
                        blend.Factors = New Single() {0.4F, 0.5F, 0.4F, 0.35F, 0.25F}
                        tabShape.AddLines(mInactiveTabArea)
                    End If
                End If

                ' All three gradient cases share these five positions, and each Factors array must
                ' also have five entries.
                blend.Positions = New Single() {0.0F, 0.2F, 0.5F, 0.8F, 1.0F}
                DirectCast(brush, LinearGradientBrush).Blend = blend
            Else
                brush = New SolidBrush(mTabColor)
                If mActiveTab Then
                    tabShape.AddLines(mTabArea)
                Else
                    tabShape.AddLines(mInactiveTabArea)
                End If
            End If

            g.FillPath(brush, tabShape)
            brush.Dispose()
            Using outlinePen As New Pen(mTabOutlineColor)
                ' AntiAlias stays set after this call, so DrawTabText and the close-button outline
                ' are drawn with it as well.
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(outlinePen, tabShape)
            End Using

        End Using    'Dispose of GraphicsPath AND Pen

    End Sub
#End Region

#Region " Properties "

    Private mTabColor As Color = SystemColors.MenuHighlight
    Private mTabOutlineColor As Color = SystemColors.MenuHighlight
    Private mTabGradient As Boolean = True
    Private mActiveTab As Boolean


    Private mInCloseButton As Boolean = False
    Private mOverTab As Boolean = False

    Public Event PropertyChanged(ByVal sender As Object, _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
           Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Besides hiding the button, this flag also decides whether 20 pixels of text width are
    ''' reserved and whether mouse moves are hit-tested. Changing it does not repaint.
    ''' </summary>
    Public Property CloseButtonVisible() As Boolean
        Get
            Return mCloseButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            mCloseButtonVisible = Value
        End Set
    End Property

#End Region

#Region " FUNCTIONS "

    Public Property TabColor() As Color
        Get
            Return mTabColor
        End Get
        Set(ByVal Value As Color)
            mTabColor = Value
        End Set
    End Property

    Public Property TabOutlineColor() As Color
        Get
            Return mTabOutlineColor
        End Get
        Set(ByVal Value As Color)
            mTabOutlineColor = Value
        End Set
    End Property

    Public Property TabGradient() As Boolean
        Get
            Return mTabGradient
        End Get
        Set(ByVal Value As Boolean)
            mTabGradient = Value
        End Set
    End Property

    Public Property ActiveTab() As Boolean
        Get
            Return mActiveTab
        End Get
        Set(ByVal Value As Boolean)
            Dim old As Boolean = mActiveTab
            mActiveTab = Value

            ' Repaints only when the value actually changes.
            If Not old = mActiveTab Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Measures the text within the item width, minus 20 pixels when the close button is shown,
    ''' using ellipsis flags. The text is then centered vertically, placed 2 pixels from the left
    ''' and moved 17 pixels further right when an image is displayed.
    ''' </summary>
    Private Sub DrawTabText(ByVal g As Graphics)

        Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.WordEllipsis
        Dim textBounds As Drawing.Rectangle

        Dim tw As Integer = Me.Width
        If (mCloseButtonVisible) Then
            tw = tw - 20
        End If
        Dim msz As New Drawing.Size(tw, Me.Bounds.Height)
        Dim szText As Drawing.Size = TextRenderer.MeasureText(g, Me.Text, Me.Font, msz, flags)
        ' "/" yields a Double that is rounded when stored in the Integer. For example, with a
        ' height of 24 and a text height of 15, 4.5 rounds to 4 under banker's rounding.
        Dim y As Integer = (Me.Bounds.Height - szText.Height) / 2

        textBounds = New Drawing.Rectangle(2, y, szText.Width, szText.Height)
        ' "And" evaluates both operands, which works here because the Image check cannot throw.
        If ((Me.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText) And (Not (Me.Image Is Nothing))) Then
            textBounds.Offset(17, 0)
        End If
        TextRenderer.DrawText(g, Me.Text, Me.Font, textBounds, _
             Me.ForeColor, flags)
    End Sub

#End Region


    Protected Overrides Sub OnMouseMove(ByVal mea As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(mea)
        If mCloseButtonVisible Then
            Dim bol_InCloseButton As Boolean = IsinCloseButton(mea.Location)
            ' Invalidating only when the pointer crosses the close-button edge avoids repainting
            ' on every mouse move.
            If bol_InCloseButton <> mInCloseButton Then
                Me.Invalidate()
            End If
            mInCloseButton = bol_InCloseButton

        End If

    End Sub
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)

    End Sub
    ''' <summary>
    ''' The comparisons are strict, so a point exactly on any edge of mCloseButtonRect counts as
    ''' outside. For example, X equal to Left returns False.
    ''' </summary>
    Private Function IsinCloseButton(ByVal mouseLoc As Point) As Boolean
        If mouseLoc.X > mCloseButtonRect.Left And mouseLoc.X < mCloseButtonRect.Right Then
            If mouseLoc.Y > mCloseButtonRect.Top And mouseLoc.Y < mCloseButtonRect.Bottom Then
                Return True
            End If
        End If
        Return False
    End Function

    Public ReadOnly Property OverTab() As Boolean
        Get
            Return mOverTab
        End Get
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' Hover changes the inactive tab's gradient, so a repaint is needed.
        mOverTab = True
        Me.Invalidate()
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        mOverTab = False
        ' Clears the close-button hover so the red fill does not stay after the pointer leaves
        ' through the button.
        mInCloseButton = False
        Me.Invalidate()
    End Sub

End Class
