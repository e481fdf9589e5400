Imports System.Globalization
Imports System.Windows.Forms
Imports SybeRio

''' <summary>
''' The views a host shows a measurement or a spectrum in: the iso plot (IsoPlot2dCtl) and the
''' spectral graph windows (SybeRio's SpectralGraph, RayGenerator's SpectrometerForm). Runs under
''' Xvfb.
''' </summary>
Public Class ViewTests

    ''' <summary>Lets the message loop run (the iso plot redraws from a timer).</summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function FindNamed(ByVal parent As Control, ByVal name As String) As Control
        For Each c As Control In parent.Controls
            If c.Name = name Then Return c
            Dim found As Control = FindNamed(c, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A 5 x 5 measurement with luminance Y = 160 at the centre, 80 around it and 10 on the border
    ''' (X = Z = Y) in the iso plot: the legend divides the plotted range into ten bands. Zero to
    ''' max (the start) gives bands of 160 / 10 = 16 from 0 to 160, so the fourth is 48 - 64;
    ''' choosing min to max through the control's option button gives bands of (160 - 10) / 10 =
    ''' 15 from 10, so the second is 25 - 40 and the last ends at 160.
    ''' </summary>
    <Fact>
    Public Sub IsoPlotLegendDividesTheLuminanceRangeOfTheMeasurementIntoTenBands()
        Dim x(4, 4), y(4, 4), z(4, 4) As Single
        For c As Integer = 0 To 4
            For r As Integer = 0 To 4
                Dim ring As Integer = Math.Min(Math.Min(c, 4 - c), Math.Min(r, 4 - r))
                y(c, r) = {10, 80, 160}(ring)
                x(c, r) = y(c, r)
                z(c, r) = y(c, r)
            Next
        Next
        Using form As New Form With {.Size = New Size(900, 600)}
            Dim plot As New IsoPlot2dCtl With {.Dock = DockStyle.Fill}
            form.Controls.Add(plot)
            form.Show()
            plot.Measurement = New MeasurementF(x, y, z)
            Pump(300)
            Dim items As List(Of LegendItem) = plot.Legend.Items
            Assert.Equal(10, items.Count)
            Assert.Equal(0.0F, items(0).LowerValue, 3)
            Assert.Equal(48.0F, items(3).LowerValue, 3)
            Assert.Equal(64.0F, items(3).UpperValue, 3)
            Assert.Equal(160.0F, items(9).UpperValue, 3)

            plot.FalseColorOption = MeasurementBase.FalseColorOptions.MinToMax
            Pump(500)
            items = plot.Legend.Items
            Assert.Equal(10, items.Count)
            Assert.Equal(10.0F, items(0).LowerValue, 3)
            Assert.Equal(25.0F, items(1).LowerValue, 3)
            Assert.Equal(40.0F, items(1).UpperValue, 3)
            Assert.Equal(160.0F, items(9).UpperValue, 3)
        End Using
    End Sub

    ''' <summary>
    ''' An equal-energy (flat) spectrum from 380 to 780 nm is illuminant E: the colour matching
    ''' functions have equal integrals, so X = Y = Z and x = y = 1/3. Both spectral graph windows
    ''' show it as 0.3333 (to within the 380 - 780 nm cut of the tables).
    ''' </summary>
    <Fact>
    Public Sub SpectralGraphWindowsReportAFlatSpectrumAsIlluminantE()
        Dim flat(400) As Single
        For i As Integer = 0 To 400
            flat(i) = 1
        Next
        Dim windows As Form() = {New SpectralGraph(), New RayGenerator.SpectrometerForm()}
        For Each window As Form In windows
            Using window
                window.Show()
                If TypeOf window Is SpectralGraph Then
                    DirectCast(window, SpectralGraph).Measurement = New SpectrometerMeasurement(flat, 380, 780)
                Else
                    DirectCast(window, RayGenerator.SpectrometerForm).Measurement = New SpectrometerMeasurement(flat, 380, 780)
                End If
                Pump(100)
                Assert.InRange(Double.Parse(FindNamed(window, "tbCx").Text, CultureInfo.CurrentCulture), 0.3323, 0.3343)
                Assert.InRange(Double.Parse(FindNamed(window, "tbCy").Text, CultureInfo.CurrentCulture), 0.3323, 0.3343)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Contours of 50.5 through the 3 x 3 grid (rows 46 43 10 / 77 35 64 / 65 94 2) reach the
    ''' border; each point lies on a cell edge where the level falls between its two pixels, e.g.
    ''' (0, 4.5 / 31) between 46 and 77, (26.5 / 42, 1) between 77 and 35, (2, 40.5 / 54) between 10
    ''' and 64. A contour from the top border that leaves through the left border (rows 0 100 100 /
    ''' 100 100 100 / 100 100 100) is one line from (0.505, 0) to (0, 0.505).
    ''' </summary>
    <Fact>
    Public Sub ContoursReachingTheBorderEndThere()
        Dim rows()() As Byte = {New Byte() {46, 43, 10}, New Byte() {77, 35, 64}, New Byte() {65, 94, 2}}
        Dim grid(2, 2) As Byte
        For y As Integer = 0 To 2
            For x As Integer = 0 To 2
                grid(x, y) = rows(y)(x)
            Next
        Next
        Dim contour As New ContourLines With {.DataArray = grid, .Level = 50.5F}
        Dim points As New List(Of PointF)
        contour.GetContourPoints(points)
        Dim marker As New PointF(-99, -99)
        Assert.Equal(3, points.Where(Function(p) p = marker).Count())
        Assert.Contains(points, Function(p) p.X = 0 AndAlso Math.Abs(p.Y - 4.5F / 31) < 0.0001)
        Assert.Contains(points, Function(p) Math.Abs(p.X - 26.5F / 42) < 0.0001 AndAlso p.Y = 1)
        Assert.Contains(points, Function(p) p.X = 2 AndAlso Math.Abs(p.Y - 40.5F / 54) < 0.0001)
        Assert.All(points.Where(Function(p) p <> marker), Sub(p) Assert.InRange(p.X, 0, 2))

        Dim corner(2, 2) As Byte
        For y As Integer = 0 To 2
            For x As Integer = 0 To 2
                corner(x, y) = 100
            Next
        Next
        corner(0, 0) = 0
        Dim cornerPoints As New List(Of PointF)
        Dim cornerContour As New ContourLines With {.DataArray = corner, .Level = 50.5F}
        cornerContour.GetContourPoints(cornerPoints)
        Assert.Equal(New PointF() {marker, New PointF(0.505F, 0), New PointF(0, 0.505F)}, cornerPoints.ToArray())
    End Sub

End Class
