Imports System.Reflection
Imports System.Windows.Forms
Imports SybeRio

''' <summary>
''' The image area of RiBitmapCtl under the mouse: what a caller of RiBitmapCtl receives for a
''' drag in rectangle mode and for a mouse move. The control shows a 40 x 30 measurement at twice
''' its size (fixed scale, zoomed in once by 2), so display point (x, y) lies on image pixel
''' (x \ 2, y \ 2). Runs under Xvfb.
''' </summary>
Public Class DisplayTests

    ''' <summary>Tristimulus values X = 2c + r, Y = 100 + 10c + 1000r, Z = 3c at column c, row r.</summary>
    Private Shared Function ZoomedControl() As RiBitmapCtl
        Dim x(39, 29), y(39, 29), z(39, 29) As Short
        For c As Integer = 0 To 39
            For r As Integer = 0 To 29
                x(c, r) = CShort(2 * c + r)
                y(c, r) = CShort(100 + 10 * c + 1000 * r)
                z(c, r) = CShort(3 * c)
            Next
        Next
        Dim ctl As New RiBitmapCtl
        ctl.Size = New Size(400, 300)
        ctl.Measurement = New Measurement(x, y, z, 1)
        ctl.BitmapImageScaleMode = RiBitmapCtl.ImageScaleMode.Fixed
        ctl.ZoomIn(2)
        Return ctl
    End Function

    ''' <summary>Sends a mouse event (OnMouseDown, OnMouseMove, OnMouseUp) to the image area at display point (x, y).</summary>
    Private Shared Sub Mouse(ByVal ctl As RiBitmapCtl, ByVal handler As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Dim image As Control = ctl.Controls.OfType(Of RiBitmapImage)().Single()
        GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(image, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' A left drag from display (20, 10) to (61, 51) in rectangle mode draws the rectangle from
    ''' pixel (10, 5) to pixel (30, 25): RegionDrawn reports it once, as a 20 x 20 ROIRectangle at
    ''' (10, 5), and only when the button is released.
    ''' </summary>
    <Fact>
    Public Sub DragInRectangleModeReportsTheRectangleInImagePixels()
        Using ctl As RiBitmapCtl = ZoomedControl()
            ctl.DragMode = RiBitmapDragModeType.RectangleDraw
            Dim drawn As New List(Of RegionOfInterest)
            AddHandler ctl.RegionDrawn, Sub(sender, e) drawn.Add(e.Region)

            Mouse(ctl, "OnMouseDown", MouseButtons.Left, 20, 10)
            Mouse(ctl, "OnMouseMove", MouseButtons.Left, 40, 30)
            Assert.Empty(drawn)
            Mouse(ctl, "OnMouseUp", MouseButtons.Left, 61, 51)

            Dim region As RegionOfInterest = Assert.Single(drawn)
            Assert.IsType(Of ROIRectangle)(region)
            Assert.Equal(New Rectangle(10, 5, 20, 20), region.Rectangle(ctl.Measurement))
        End Using
    End Sub

    ''' <summary>
    ''' Moving to display (21, 13) is pixel (10, 6), where X = 26, Y = 6200 and Z = 30. Display
    ''' (85, 20) is pixel (42, 10), beyond the 40 columns: reported, but not as a valid location.
    ''' </summary>
    <Fact>
    Public Sub MouseMoveReportsTheColourOfThePixelUnderTheCursor()
        Using ctl As RiBitmapCtl = ZoomedControl()
            Dim moves As New List(Of RiMouseMoveEventArg)
            AddHandler ctl.RiMouseMove, Sub(sender, e) moves.Add(e)

            Mouse(ctl, "OnMouseMove", MouseButtons.None, 21, 13)
            Mouse(ctl, "OnMouseMove", MouseButtons.None, 85, 20)

            Assert.Equal(2, moves.Count)
            Assert.True(moves(0).ValidLocation)
            Assert.Equal(New Point(10, 6), moves(0).CCDLocation)
            Assert.Equal(26.0F, moves(0).CIEColor.X, 3)
            Assert.Equal(6200.0F, moves(0).CIEColor.Y, 3)
            Assert.Equal(30.0F, moves(0).CIEColor.Z, 3)
            Assert.False(moves(1).ValidLocation)
            Assert.Equal(New Point(42, 10), moves(1).CCDLocation)
        End Using
    End Sub

End Class
