Imports SybeRio

Public Class SybeRioFitTests
    <Fact>
    Public Sub LinearRegressionFitsALine()
        Dim fit As New LinearRegression(New PointF() {New PointF(0, 1), New PointF(1, 3), New PointF(2, 5), New PointF(3, 7)})
        Assert.Equal(2.0, fit.Slope, 6)
        Assert.Equal(1.0, fit.Intercept, 6)
        Assert.Equal(1.0, fit.R, 6)
    End Sub

    ''' <summary>
    ''' A 3 x 3 grid of the plane x + 2y on a 21 x 21 image, filled only in the rectangle from
    ''' (5, 5) to (15, 15). Bezier segments through evenly spaced points on a line stay on it,
    ''' so each pixel inside gets x + 2y and each one outside stays 0.
    ''' </summary>
    <Fact>
    Public Sub BezierGridFillsASubRectangleWithTheGridsPlane()
        Dim pts As New List(Of Interpolation.InterpolationPoint)
        For y As Integer = 0 To 20 Step 10
            For x As Integer = 0 To 20 Step 10
                pts.Add(New Interpolation.InterpolationPoint(New PointF(x, y), x + 2 * y))
            Next
        Next
        Dim img(,) As Single = New Interpolation.Bezier().Interpolate(pts.ToArray(), 3, 3, 21, 21, New Rectangle(5, 5, 10, 10))
        For x As Integer = 0 To 20
            For y As Integer = 0 To 20
                Dim inside As Boolean = x >= 5 AndAlso x <= 15 AndAlso y >= 5 AndAlso y <= 15
                Assert.Equal(If(inside, x + 2 * y, 0), img(x, y), 0.1)
            Next
        Next
    End Sub
End Class
