' Implements a ToolStrip item that draws itself as a tab: a filled and outlined polygon, centred
' caption text and, on the active tab, an optional small square close button marked with an X.
' CalcAreas builds the point arrays for the tab and the close button from the item's own size each
' time its bounds change. OnPaint and the Draw methods then read those arrays. Every appearance
' property calls Invalidate when set, so a change is redrawn on the next paint. A small EventArgs
' class at the end carries a single maximized flag.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
#End Region

Public Class TabButton
    Inherits ToolStripItem
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Declarations"
    Dim mInCloseButton As Boolean
    ''' <summary>
    ''' Set to True on mouse enter and back to False on mouse leave, giving OverTab the current
    ''' hover state.
    ''' </summary>
    Dim mOverTab As Boolean

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Corners run clockwise from the top-left, so corners 0 to 2 give the fill width and height
    ''' used by DrawCloseButton.
    ''' </summary>
    Dim mCloseButtonArea() As System.Drawing.Point 'the area for close buttons
    ''' <summary>
    ''' Each close-button corner is shifted one pixel right and down; DrawCloseButton joins 0 to 2
    ''' and 1 to 3 to form the X.
    ''' </summary>
    Dim mCloseButtonXArea() As System.Drawing.Point 'the area for close button x's
    ''' <summary>
    ''' Five points that CalcAreas sets out left to right from the bottom-left corner; DrawTab fills
    ''' and outlines them.
    ''' </summary>
    Dim mTabArea() As System.Drawing.Point 'whole tab area
    Dim mInactiveTabArea() As System.Drawing.Point 'whole tab area
    Dim mCloseButtonRect As Rectangle 'rectangle around close button
    Dim mCloseButtonVisible As Boolean
    Dim mTabColor As Color
    Dim mTabOutlineColor As Color
    Dim mTabGradient As Boolean
    Dim mActiveTab As Boolean
#End Region

#Region "MouseMove, Click, MouseEnter, MouseLeave"

    Public Property InCloseButton As Boolean
        Get
            Return mInCloseButton
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The base call comes after the hit test so the item's normal MouseMove event still fires.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal mea As System.Windows.Forms.MouseEventArgs)
        InCloseButton = IsinCloseButton(mea.Location)
        MyBase.OnMouseMove(mea)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
    End Sub

    Private Function IsinCloseButton(ByVal mouseLoc As System.Drawing.Point) As Boolean

    End Function

    Public ReadOnly Property OverTab As Boolean 'used to paint close button
        Get
            Return mOverTab
        End Get
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        mOverTab = True
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        mOverTab = False
        MyBase.OnMouseLeave(e)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub
#End Region
#Region "Properties"

    ''' <summary>
    ''' Works in item-local coordinates (origin 0,0), because ToolStripItem painting is relative to
    ''' the item. The value m sets the close-button size and also how far the tab's top edge stops
    ''' short of the right side.
    ''' </summary>
    Private Sub CalcAreas()
        Dim m As Integer
        Dim i As Integer
        Dim b As Rectangle = New Rectangle(Point.Empty, Me.Size)

        m = 6
        ReDim mCloseButtonArea(3)
        ReDim mCloseButtonXArea(3)
        ReDim mTabArea(4)

        ' With m = 6 the close button is a 6-pixel square whose left edge sits 17 pixels in from
        ' the right of the item and which is centred vertically. For Right = 100, Top = 0 and Height
        ' = 24 the corners run from (83, 9) to (89, 15).
        mCloseButtonArea(0) = New Point(b.Right - (m * 3) + 1, b.Top + ((b.Height - m) \ 2))
        mCloseButtonArea(1) = New Point(mCloseButtonArea(0).X + m, mCloseButtonArea(0).Y)
        mCloseButtonArea(2) = New Point(mCloseButtonArea(0).X + m, mCloseButtonArea(0).Y + m)
        mCloseButtonArea(3) = New Point(mCloseButtonArea(0).X, mCloseButtonArea(0).Y + m)

        For i = 0 To 3
            mCloseButtonXArea(i) = New Point(mCloseButtonArea(i).X + 1, mCloseButtonArea(i).Y + 1)
        Next

        ' For a 100 by 24 item the polygon is (0,24), (3,0), (91,0), (92,23), (99,24): a 3-pixel
        ' slant on the left, a steep right edge, then a short run to the corner.
        mTabArea(0) = New Point(b.Left, b.Bottom)
        mTabArea(1) = New Point(b.Left + 3, b.Top)
        mTabArea(2) = New Point(b.Right - 3 - m, b.Top)
        mTabArea(3) = New Point(b.Right - 2 - m, b.Bottom - 1)
        mTabArea(4) = New Point(b.Right - 1, b.Bottom)
    End Sub

    ''' <summary>
    ''' While the item is available but not active, any request to show the button is stored as
    ''' False. ActiveTab must therefore be set before this property, or the request is lost.
    ''' </summary>
    Public Property CloseButtonVisible As Boolean
        Get
            Return mCloseButtonVisible
        End Get
        Set(ByVal value As Boolean)
            'must be active?
            If value AndAlso Not ActiveTab AndAlso Me.Available Then
                mCloseButtonVisible = False
            Else
                mCloseButtonVisible = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The square is filled with TabColor so it blends into the tab, and the X is drawn in
    ''' ForeColor; the fill width is corner 1 X minus corner 0 X, which equals m.
    ''' </summary>
    Private Sub DrawCloseButton(ByVal g As Graphics)

        'close button
        Using CloseBrush As New SolidBrush(mTabColor), XPen As New Pen(Me.ForeColor)
            g.FillRectangle(CloseBrush, CType(mCloseButtonArea(0).X, Integer), CType(mCloseButtonArea(0).Y, Integer), CType(mCloseButtonArea(1).X - mCloseButtonArea(0).X, Integer), CType(mCloseButtonArea(2).Y - mCloseButtonArea(0).Y, Integer))
            g.DrawLine(XPen, CType(mCloseButtonXArea(0).X, Integer), CType(mCloseButtonXArea(0).Y, Integer), CType(mCloseButtonXArea(2).X, Integer), CType(mCloseButtonXArea(2).Y, Integer))
            g.DrawLine(XPen, CType(mCloseButtonXArea(1).X, Integer), CType(mCloseButtonXArea(1).Y, Integer), CType(mCloseButtonXArea(3).X, Integer), CType(mCloseButtonXArea(3).Y, Integer))
        End Using

    End Sub

    ''' <summary>
    ''' DrawLines leaves the outline open from point 0 to point 4, so the extra DrawLine closes the
    ''' base, running one pixel past point 4.
    ''' </summary>
    Private Sub DrawTab(ByVal g As Graphics)
        'tab background color
        Dim DrawBrush As Brush
        Dim DrawPen As Pen

        If mTabGradient Then
            ' The gradient runs from TabColor at the top of the item to white at the bottom.
            DrawBrush = New LinearGradientBrush(New Rectangle(Point.Empty, Me.Size), mTabColor, Color.White, LinearGradientMode.Vertical)
        Else
            DrawBrush = New SolidBrush(mTabColor)
        End If
        DrawPen = New Pen(mTabOutlineColor)

        g.FillPolygon(DrawBrush, mTabArea)
        g.DrawLines(DrawPen, mTabArea)
        g.DrawLine(DrawPen, New Point(mTabArea(0).X, mTabArea(0).Y), New Point(mTabArea(4).X + 1, mTabArea(4).Y))
        ' The pen and brush are created on every paint, so both are disposed here after drawing.
        DrawPen.Dispose()
        DrawBrush.Dispose()

    End Sub

    Public Property TabColor As Color
        Get
            Return mTabColor
        End Get
        Set(ByVal value As Color)
            mTabColor = value
            Invalidate()
        End Set
    End Property

    Public Property TabOutlineColor As Color
        Get
            Return mTabOutlineColor
        End Get
        Set(ByVal value As Color)
            mTabOutlineColor = value
            Invalidate()
        End Set
    End Property

    Public Property TabGradient As Boolean
        Get
            Return mTabGradient
        End Get
        Set(ByVal value As Boolean)
            mTabGradient = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' This flag decides which branch OnPaint takes and also limits what CloseButtonVisible will
    ''' accept.
    ''' </summary>
    Public Property ActiveTab As Boolean
        Get
            Return mActiveTab
        End Get
        Set(ByVal value As Boolean)
            mActiveTab = value
            Invalidate()
        End Set
    End Property

#End Region
#Region "Paint and Resize Stuff"

    ''' <summary>
    ''' Geometry is rebuilt before Invalidate, so the repaint it triggers uses the new size.
    ''' </summary>
    Protected Overrides Sub OnBoundsChanged()
        CalcAreas()
        Invalidate()
        MyBase.OnBoundsChanged()
    End Sub

    ''' <summary>
    ''' Both branches draw the tab body first. An inactive tab may then be covered by
    ''' mInactiveTabArea in the owner's BackColor, while an active tab may add the close button.
    ''' Text is drawn last so it sits on top of everything.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'will draw the tab (for closeable tabs)

        If Not ActiveTab Then
            DrawTab(e.Graphics)
            If mInactiveTabArea IsNot Nothing Then
                e.Graphics.FillPolygon(New SolidBrush(Me.Owner.BackColor), mInactiveTabArea)
                e.Graphics.DrawPolygon(New Pen(Me.Owner.BackColor), mInactiveTabArea)
            End If
        Else
            'active tab, check the settings before the tab is drawn
            DrawTab(e.Graphics)
            If CloseButtonVisible Then
                DrawCloseButton(e.Graphics)
            End If
        End If
        DrawTabText(e.Graphics)

        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Builds a regular-style font with the item font's name, using its point size as a pixel size,
    ''' then centres the measured text. Example: Width 100 and text width 40 give x = 30; Height 24
    ''' and text height 14 give y = 12 - 7 = 5.
    ''' </summary>
    Private Sub DrawTabText(ByVal g As Graphics)

        Using TextFont As New Font(Font.Name, Font.SizeInPoints, FontStyle.Regular, GraphicsUnit.Pixel), TextBrush As New SolidBrush(ForeColor)
            Dim TextSize As SizeF = g.MeasureString(Text, TextFont)
            g.DrawString(Text, TextFont, TextBrush, (Me.Width / 2) - (TextSize.Width / 2), (Me.Height \ 2) - (TextSize.Height / 2))
        End Using
    End Sub

#End Region


    ''end tab base class
End Class

''' <summary>
''' Carries a read-only flag, fixed at construction, that tells handlers whether a form is
''' maximized.
''' </summary>
Public Class WindowStateChangeEventArgs

    Inherits EventArgs
    Private mMaximized As Boolean

    Public ReadOnly Property Maximized As Boolean
        Get
            Return mMaximized
        End Get
    End Property

    Public Sub New(ByVal FormMaximized As Boolean)
        mMaximized = FormMaximized
    End Sub

End Class
