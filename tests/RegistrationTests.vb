Imports SybeRio

''' <summary>
''' Registration of the active display area: the lit display found in a camera image is warped
''' onto the whole output (CorrectDistortion) or cropped out (ClipInside).
''' </summary>
Public Class RegistrationTests

    ''' <summary>
    ''' A 200 x 150 image (scale 0.1, so a count of 1000 is 100 cd/m², the background 20 is 2) whose
    ''' display is a keystoned quadrilateral: top edge from (40, 20) to (160, 20), bottom edge from
    ''' (30, 130) to (170, 130), straight sides between. Optical centre (90, 64), 1 mm pixels.
    ''' </summary>
    Private Shared Function Keystone() As Measurement
        Dim Y(199, 149) As Short
        For r As Integer = 0 To 149
            Dim Left As Double = 40 - 10 * (r - 20) / 110.0
            Dim Right As Double = 160 + 10 * (r - 20) / 110.0
            For c As Integer = 0 To 199
                Y(c, r) = If(r >= 20 AndAlso r <= 130 AndAlso c >= Left - 0.000001 AndAlso c <= Right + 0.000001, 1000S, 20S)
            Next
        Next
        Dim m As New Measurement(CType(Y.Clone(), Short(,)), Y, CType(Y.Clone(), Short(,)), 0.1F)
        m.BinLevelCol = 1
        m.BinLevelRow = 1
        m.CenterCol = 90
        m.CenterRow = 64
        m.ScaleFactorCol = 0.001F
        m.ScaleFactorRow = 0.001F
        Return m
    End Function

    Private Shared Function Lv(ByVal m As MeasurementBase, ByVal c As Integer, ByVal r As Integer) As Double
        Return DirectCast(m, Measurement).GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)(c, r) * DirectCast(m, Measurement).TrisScaleFactor
    End Function

    ' The four corners go to the corner pixels of a 200 x 150 output, so the display fills it at
    ' 100 cd/m² (the two outermost columns on each side take some of the slanted edge). The optical
    ' centre, 40 % of the way down (row 64 of 20..130), lands at row 0.4 * 149 = 59.6 -> 60; along
    ' that row the top and bottom edge mappings, 199 / 120 per pixel from 40 and 199 / 140 from 30,
    ' mixed 0.6 : 0.4, give 199 * (0.6 * 50 / 120 + 0.4 * 60 / 140) = 83.9 -> 84. Each output
    ' column covers the mean display width, (120 + 140) / 2 mm, over 200 columns: 0.65 mm.
    <Fact>
    Public Sub CorrectDistortionWarpsTheDisplayOntoTheWholeOutput()
        Dim Corners() As RegionOfInterest = Nothing
        Dim R As Measurement = Keystone().RegisterActiveDisplayArea(20, New AdditionalClipping(), RegisterActiveDisplayArea.ModeEnum.CorrectDistortion, Corners)
        Assert.Equal(200, R.NbrCols)
        Assert.Equal(150, R.NbrRows)
        For Each p As Point In {New Point(0, 0), New Point(199, 0), New Point(199, 149), New Point(0, 149)}
            Assert.Equal(100.0, Lv(R, p.X, p.Y), 1)
        Next
        For row As Integer = 0 To 149
            For col As Integer = 2 To 197
                Assert.InRange(Lv(R, col, row), 99.9, 100.1)
            Next
        Next
        Assert.Equal(84, R.CenterCol)
        Assert.Equal(60, R.CenterRow)
        Assert.Equal(0.00065, R.ScaleFactorCol, 6)
    End Sub

    ' The float path (the moiré test's) corrects into an output of the input's size as well.
    <Fact>
    Public Sub CorrectDistortionOfAFloatMeasurementFillsTheInputSize()
        Dim R As MeasurementF = New RegisterActiveDisplayArea().Execute(New MeasurementF(Keystone()))
        Assert.Equal(200, R.NbrCols)
        Assert.Equal(150, R.NbrRows)
        Dim Y(,) As Single = R.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(100.0, Y(0, 0), 1)
        Assert.Equal(100.0, Y(199, 149), 1)
        Assert.Equal(100.0, Y(100, 75), 1)
    End Sub

    ' ClipInside keeps columns max(40, 30) = 40 to min(160, 170) = 160 and rows 20 to 130, both
    ' ends included: 121 x 111 pixels, all lit; the centre moves to (90 - 40, 64 - 20).
    <Fact>
    Public Sub ClipInsideCropsToTheLargestRectangleInsideTheCorners()
        Dim Corners() As RegionOfInterest = Nothing
        Dim R As Measurement = Keystone().RegisterActiveDisplayArea(20, New AdditionalClipping(), RegisterActiveDisplayArea.ModeEnum.ClipInside, Corners)
        Assert.Equal(121, R.NbrCols)
        Assert.Equal(111, R.NbrRows)
        For row As Integer = 0 To 110
            For col As Integer = 0 To 120
                Assert.Equal(100.0, Lv(R, col, row), 1)
            Next
        Next
        Assert.Equal(50, R.CenterCol)
        Assert.Equal(44, R.CenterRow)
    End Sub

    ' A picture opened as a measurement is a whole image (bin levels 1, centre at its middle), so
    ' the display it shows, light grey (200) from (50, 40) to (269, 199) on black, is registered
    ' onto the whole 320 x 240 output: every pixel takes the display's Y, 0.578.
    <Fact>
    Public Sub CorrectDistortionOfAPictureWarpsItsDisplayOntoTheWholeOutput()
        Using picture As New Bitmap(320, 240)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(Color.Black)
                g.FillRectangle(New SolidBrush(Color.FromArgb(200, 200, 200)), 50, 40, 220, 160)
            End Using
            Dim Corners() As RegionOfInterest = Nothing
            Dim R As Measurement = New Measurement(picture).RegisterActiveDisplayArea(20, New AdditionalClipping(), RegisterActiveDisplayArea.ModeEnum.CorrectDistortion, Corners)
            Assert.Equal(320, R.NbrCols)
            Assert.Equal(240, R.NbrRows)
            For Each v As Short In R.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
                Assert.Equal(0.578, v * R.TrisScaleFactor, 2)
            Next
        End Using
    End Sub

End Class
