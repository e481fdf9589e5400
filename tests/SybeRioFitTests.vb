Imports SybeRio

Public Class SybeRioFitTests
    <Fact>
    Public Sub LinearRegressionFitsALine()
        Dim fit As New LinearRegression(New PointF() {New PointF(0, 1), New PointF(1, 3), New PointF(2, 5), New PointF(3, 7)})
        Assert.Equal(2.0, fit.Slope, 6)
        Assert.Equal(1.0, fit.Intercept, 6)
        Assert.Equal(1.0, fit.R, 6)
    End Sub
End Class
