Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports SybeRio
Imports SybeRioCS

''' <summary>
''' The SybeRio jobs the start joins under Defects, Corrections, Windows and Maintenance, each
''' through the classes as the start calls them. The windows run under Xvfb.
''' </summary>
Public Class SybeRioJobsTests

#Region "Helpers"

    ''' <summary>A 64 x 48 tristimulus measurement (X = Y = Z) of 1000 counts, scale 1, changed by Paint.</summary>
    Private Shared Function Flat(Optional ByVal Paint As Action(Of Short(,)) = Nothing, Optional ByVal Cols As Integer = 64, Optional ByVal Rows As Integer = 48) As Measurement
        ' Y is filled with 1000 everywhere first; Paint may then overwrite any or all pixels. The
        ' smoothness and mura tests below overwrite every pixel.
        Dim y(Cols - 1, Rows - 1) As Short
        For c As Integer = 0 To Cols - 1
            For r As Integer = 0 To Rows - 1
                y(c, r) = 1000
            Next
        Next
        ' Paint runs before the clones are made, so X and Z carry the same painted values as Y,
        ' each in its own array.
        If Paint IsNot Nothing Then Paint(y)
        Dim m As New Measurement(CType(y.Clone, Short(,)), y, CType(y.Clone, Short(,)), 1.0F)
        ' Integer division sets the centre: 64 x 48 gives (32, 24), and 128 x 96 gives (64, 48).
        m.CenterCol = Cols \ 2
        m.CenterRow = Rows \ 2
        Return m
    End Function

    ''' <summary>The flat measurement with a dark pixel (100) at (10, 10) and a bright one (3000) at (40, 30).</summary>
    Private Shared Function TwoDefects() As Measurement
        ' Y is painted before Flat clones it, so all three channels hold both pixels.
        Return Flat(Sub(y)
                        y(10, 10) = 100
                        y(40, 30) = 3000
                    End Sub)
    End Function

    ''' <summary>
    ''' Polls the message loop every 10 ms until the time is up. This lets shown forms lay out and
    ''' paint, timers tick and pending moves finish before the test asserts.
    ''' </summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Runs a job that shows message boxes, closing each one; returns their texts.</summary>
    Private Shared Function MessagesOf(ByVal job As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it fires while a message box's own
        ' modal loop is pumping inside job.
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        ' OpenForms is copied with ToList because closing a form
                                        ' inside the loop would change the collection being
                                        ' enumerated.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If f.GetType().Name <> "MessageBoxForm" Then Continue For
                                            ' The text comes from a non-public field read by
                                            ' reflection, so this depends on the internal names of
                                            ' the WinForms message box form.
                                            Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                            ' Each entry reads "caption: message"; the maintenance
                                            ' test checks the message part with Contains.
                                            texts.Add(f.Text & ": " & CStr(field.GetValue(f)))
                                            f.Close()
                                        Next
                                    End Sub
            closer.Start()
            ' The job runs on the test thread, and the timer only gets to fire while a modal loop
            ' is running.
            job()
        End Using
        Return texts
    End Function

#End Region

#Region "Defects"

    <Fact>
    Public Sub PixelDefectsByLocalContrastAreTheDarkAndBrightPixelsWithTheirContrast()
        ' On the flat 1000, a 9 x 9 median window around either pixel is still 1000, since only
        ' one of its 81 values differs. So the contrasts are (100 − 1000) / 1000 = −90 % and (3000
        ' − 1000) / 1000 = 200 %.
        Dim contrast As MeasurementF = ImageProcess.FindPixelDefects(TwoDefects(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, ImageProcessUnSafe.AverageFilter.Median,
                                                                    20, New Size(9, 9), Rectangle.Empty, 50, False)
        Assert.Equal(-90.0F, contrast.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)(10, 10), 1)
        Assert.Equal(200.0F, contrast.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)(40, 30), 1)
        ' The expected order puts the bright pixel (contrast 200) before the dark one (−90).
        Dim dots As List(Of ROIDotDefect) = ImageProcess.GetROIDotDefectList(contrast, False, 1, 1, Rectangle.Empty, 0)
        Assert.Equal({New PointF(40, 30), New PointF(10, 10)}, dots.Select(Function(d) d.PixelLocation).ToArray())
    End Sub

    <Fact>
    Public Sub AllPixelDefectsAreListedAsDarkAndBrightDotsInTheirColours()
        ' Rectangle(9, 9, 46, 30) reaches from (9, 9) to (55, 39), so it holds both (10, 10) and
        ' (40, 30). Blue is passed for dark dots and Red for bright ones.
        Dim dots As List(Of ROIDotDefect) = ImageProcess.FindAllPixelDefects(TwoDefects(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 20, 20, New Size(9, 9),
                                                                             New Rectangle(9, 9, 46, 30), False, 5, Color.Blue, Color.Red)
        Assert.Equal(2, dots.Count)
        Dim dark As ROIDotDefect = dots.Single(Function(d) d.DefectEnum = DefectEnumBase.DefectEnum.DarkDot)
        Assert.Equal(New PointF(10, 10), dark.PixelLocation)
        Assert.Equal(Color.Blue, dark.PenColor.Color)
        Assert.Equal(New PointF(40, 30), dots.Single(Function(d) d.DefectEnum = DefectEnumBase.DefectEnum.BrightDot).PixelLocation)
    End Sub

    <Fact>
    Public Sub RemovedPixelDefectsTakeTheirNeighboursValueInEveryChannel()
        Dim dark, bright As Integer
        ' TristimType.Both works on all channels. Each of X, Y and Z holds one dark and one bright
        ' pixel, which fits the counts of 3 asserted below.
        Dim repaired As Measurement = ImageProcess.RemovePixelDefects(TwoDefects(), TristimType.Both, ImageProcessUnSafe.PixelDefectMode.BothDefects, ImageProcessUnSafe.AverageFilter.Median,
                                                                      20, New Size(9, 9), Rectangle.Empty, 50, False, dark, bright)
        Assert.Equal(3, dark)
        Assert.Equal(3, bright)
        For Each channel As MeasurementBase.TristimlusType In {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            ' Every neighbour in the window is 1000, so any average of them restores exactly 1000
            ' counts.
            Assert.Equal(1000S, repaired.GetTristimulusArray(channel)(10, 10))
            Assert.Equal(1000S, repaired.GetTristimulusArray(channel)(40, 30))
        Next
    End Sub

    ''' <summary>A step from 1000 to 2000 at column 32: the Sobel ringing above 1.5 x its mean lies along the step only.</summary>
    <Fact>
    Public Sub BlemishesAreTheRingingAlongAnEdge()
        ' Columns 32..63 are set to 2000, so the step lies between columns 31 and 32. The
        ' assertion accepts either side.
        Dim m As New MeasurementF(Flat(Sub(y)
                                           For c As Integer = 32 To 63
                                               For r As Integer = 0 To 47
                                                   y(c, r) = 2000
                                               Next
                                           Next
                                       End Sub))
        Dim blemishes(,) As Single = ImageProcess.FindBlemishes(m, TristimType.Y, ImageProcessUnSafe.FilterMask.LowerCone, ImageProcessUnSafe.FilterMask.UpperCone,
                                                                 New Size(5, 5), 1.5, 1, New Size(3, 3), Rectangle.Empty).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.True(blemishes(31, 24) > 0 OrElse blemishes(32, 24) > 0)
        ' Columns 10 and 50 are far from the step, beyond the reach of the 5 x 5 and 3 x 3
        ' windows, so nothing is found there.
        Assert.Equal(0.0F, blemishes(10, 24))
        Assert.Equal(0.0F, blemishes(50, 24))
    End Sub

    ''' <summary>Columns alternating 900 and 1100 on the left half: a local deviation of 10 % of the mean there, none on the flat right.</summary>
    <Fact>
    Public Sub LocalStandardDeviationIsThePercentOfTheLocalMean()
        ' A 7 x 7 window at column 15 covers columns 12..18: four columns of 900 and three of
        ' 1100. The mean is 6900 / 7 = 985.7 and the population deviation is 200·√12 / 7 = 98.97,
        ' a ratio of 0.1004. The sample deviation would give 0.108, still inside the range.
        Dim m As New MeasurementF(Flat(Sub(y)
                                           For c As Integer = 0 To 31
                                               For r As Integer = 0 To 47
                                                   y(c, r) = CShort(If(c Mod 2 = 0, 900, 1100))
                                               Next
                                           Next
                                       End Sub))
        Dim deviation(,) As Single = ImageProcess.LocalStdDev(m, TristimType.Luminance, New Size(7, 7), True).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.InRange(deviation(15, 24), 0.09F, 0.11F)
        ' A window at column 50 covers columns 47..53, all a flat 1000, so the deviation is 0.
        Assert.Equal(0.0F, deviation(50, 24), 4)
    End Sub

    ''' <summary>A disc of +30 % on the flat 1000: the background fitted around it stays 1000, the smoothness shows the disc.</summary>
    <Fact>
    Public Sub SmoothnessIsTheDeviationFromTheSmoothBackground()
        Dim m As New MeasurementF(Flat(Sub(y)
                                           For c As Integer = 0 To 127
                                               For r As Integer = 0 To 95
                                                   ' The painted size is 128 x 96 and every pixel is
                                                   ' written. The disc of radius 5 at (64, 48) reads
                                                   ' 1300. The ^ operator works in Double before
                                                   ' CShort.
                                                   y(c, r) = CShort(1000 + If((c - 64) ^ 2 + (r - 48) ^ 2 <= 25, 300, 0))
                                               Next
                                           Next
                                       End Sub, 128, 96))
        ' The fitted background comes back through the last argument, so it has to be declared
        ' first.
        Dim fit As MeasurementF = Nothing
        Dim smoothness(,) As Single = ImageProcess.SmoothnessEvaluation(m, TristimType.Y, New SmoothnessParams(New Size(31, 31), 4, 3, ImageProcess.DirectionType.Magnitude, 30, 20, False),
                                                                       Rectangle.Empty, fit).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        ' (20, 20) lies about 52 pixels from the disc centre, well outside it, so the fit there is
        ' the untouched 1000.
        Assert.Equal(1000.0F, fit.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)(20, 20), 0)
        Assert.True(Math.Abs(smoothness(64, 48)) > 10 * Math.Abs(smoothness(20, 20)))
    End Sub

    ''' <summary>Row 20 at 1200 and column 40 at 800 on the flat 1000.</summary>
    Private Shared Function Lines() As Measurement
        ' The column is painted after the row, so the crossing pixel (40, 20) ends up at 800.
        Return Flat(Sub(y)
                        For c As Integer = 0 To 63
                            y(c, 20) = 1200
                        Next
                        For r As Integer = 0 To 47
                            y(40, r) = 800
                        Next
                    End Sub)
    End Function

    <Fact>
    Public Sub LineDefectsAreTheBrightRowAndTheDarkColumn()
        ' The threshold 0.05 is exceeded by the row's +20 % and the column's −20 %. The signs of
        ' Value tell bright from dark.
        Dim found As List(Of ROILineDefect) = ImageProcess.FindLineDefects(Lines(), TristimType.Y, ImageProcess.LineDefectType.Both, 0.05, Rectangle.Empty)
        Dim row As ROILineDefect = found.Single(Function(d) d.Orientation = ROILineDefect.LineDefectOrientation.Horizontal)
        Dim column As ROILineDefect = found.Single(Function(d) d.Orientation = ROILineDefect.LineDefectOrientation.Vertical)
        Assert.True(row.Rect.Top <= 20 AndAlso row.Rect.Bottom > 20 AndAlso row.Value > 0.05)
        Assert.True(column.Rect.Left <= 40 AndAlso column.Rect.Right > 40 AndAlso column.Value < -0.05)
    End Sub

    <Fact>
    Public Sub RowAndColumnDefectsFindOnlyTheirKindAndSide()
        Dim rows As List(Of ROILineDefect) = ImageProcess.FindRowDefects(Lines(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 0.05, 4, Rectangle.Empty)
        Assert.Equal(New Rectangle(0, 20, 64, 1), rows.Single().Rect)
        Dim columns As List(Of ROILineDefect) = ImageProcess.FindColDefects(Lines(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 0.05, 4, Rectangle.Empty)
        Assert.Equal(New Rectangle(40, 0, 1, 48), columns.Single().Rect)
        ' In BrightDefect mode the dark column no longer qualifies, so the list is empty.
        Assert.Empty(ImageProcess.FindColDefects(Lines(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BrightDefect, 0.05, 4, Rectangle.Empty))
    End Sub

    ''' <summary>Two 40 x 40 defects of 1600 pixels each, overlapping by half: merged, they cover all 2400 pixels.</summary>
    <Fact>
    Public Sub MergedLargeDefectsKeepThePixelsOfBoth()
        Dim m As Measurement = Flat()
        ' a covers columns 2..41 and b covers 22..61, both on rows 4..43. They share 20 columns ×
        ' 40 rows = 800 pixels, so the union is 1600 + 1600 − 800 = 2400. Both fit inside the 64 x
        ' 48 image.
        Dim a As New ROIDefect((From c In Enumerable.Range(2, 40) From r In Enumerable.Range(4, 40) Select New Point(c, r)).ToList(), m)
        Dim b As New ROIDefect((From c In Enumerable.Range(22, 40) From r In Enumerable.Range(4, 40) Select New Point(c, r)).ToList(), m)
        Assert.True(a.Merge(b, m))
        Assert.Equal(2400, a.PixelList.Count)
    End Sub

    ''' <summary>Dark rows (800) at row 20 and on the last row: both have a negative local contrast against their neighbour rows.</summary>
    <Fact>
    Public Sub DarkRowsInTheMiddleAndOnTheEdgeHaveANegativeContrast()
        ' Row 47 is the last row, so it has neighbour rows on one side only.
        Dim m As Measurement = Flat(Sub(y)
                                        For c As Integer = 0 To 63
                                            y(c, 20) = 800
                                            y(c, 47) = 800
                                        Next
                                    End Sub)
        For Each row As Integer In {20, 47}
            Assert.True(New ROILineDefect(New Rectangle(0, row, 64, 1), m).LocalContrast(m) < 0)
        Next
    End Sub

    ''' <summary>A soft bump of +10 % (Gaussian, sigma 8) on the flat 1000: mura there, none far from it.</summary>
    <Fact>
    Public Sub MuraIsTheDeviationFromTheLocalFit()
        Dim m As New MeasurementF(Flat(Sub(y)
                                           For c As Integer = 0 To 127
                                               For r As Integer = 0 To 95
                                                   ' The exponent −d²/128 equals −d²/(2·8²), so sigma
                                                   ' is 8 and the peak is 1100 at (64, 48). At (5, 5),
                                                   ' d² = 59² + 43² = 5330, so the bump has died away
                                                   ' to nothing and the pixel is 1000.
                                                   y(c, r) = CShort(1000 + 100 * Math.Exp(-((c - 64) ^ 2 + (r - 48) ^ 2) / 128.0))
                                               Next
                                           Next
                                       End Sub, 128, 96))
        Dim mura(,) As Single = ImageProcess.Mura(m, TristimType.Luminance, 2, New Size(101, 101), New Size(16, 16)).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        ' At the peak the bump is 10 % above the background; the test only asks for more than 3 %
        ' after the local fit.
        Assert.True(mura(64, 48) > 0.03)
        Assert.True(Math.Abs(mura(5, 5)) < Math.Abs(mura(64, 48)) / 3)
    End Sub

    ''' <summary>A reddish disc on gray: one red blob against the mean colour, numbered 1 in the blob measurement.</summary>
    <Fact>
    Public Sub ColourMuraBlobsAreTheDiscsOfAnotherColour()
        ' FillEllipse at (30, 30) with size 30 draws a disc of radius 15 centred on (45, 45).
        ' (100, 100) stays gray.
        Dim picture As New Bitmap(160, 120)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.FromArgb(128, 128, 128))
            g.FillEllipse(New SolidBrush(Color.FromArgb(170, 110, 110)), 30, 30, 30, 30)
        End Using
        Dim m As New MeasurementF(New Measurement(picture))
        Dim reference As CIEColor = Nothing
        Dim colours As List(Of ImageProcess.BlobColorEnum) = Nothing
        Dim blobs As List(Of DefectBase) = Nothing
        ' The reference colour, blob colours and blobs come back through the ByRef arguments
        ' declared just above.
        Dim difference As MeasurementF = ImageProcess.FindColorMuraBlobs(m, New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1), 20, 5, ImageProcess.CIEColorSpace.CIE76uv, Nothing,
                                                                        ImageProcess.ReferenceEnum.Average, reference, ImageProcess.ColorMuraSpace.CIE76uv, Enumerable.Repeat(0.01F, 8).ToArray(),
                                                                        colours, blobs, 1, 0, 100)
        Dim blob As ROIDefect = DirectCast(blobs.Single(), ROIDefect)
        Assert.Equal(ImageProcess.BlobColorEnum.Red, blob.BlobColorEnum)
        Assert.True(difference.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)(45, 45) > 0.01)
        ' In BlobNumber mode each pixel of a blob holds that blob's number, so the only blob shows
        ' 1 and the background 0.
        Dim numbered(,) As Single = ImageProcess.MakeBlobMeasurement(blobs, m, ImageProcess.BlobUnitEnum.BlobNumber).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(1.0F, numbered(45, 45))
        Assert.Equal(0.0F, numbered(100, 100))
    End Sub

#End Region

#Region "Corrections"

    ''' <summary>Half the pixels at 100, half at 200: equalized, 100 goes halfway up the range and 200 stays.</summary>
    <Fact>
    Public Sub HistogramEqualizationSpreadsTheLevelsByTheirShare()
        ' Every pixel is painted, 100 on columns 0..31 and 200 on the rest. X is read, and Flat
        ' painted it the same as Y.
        Dim equalized(,) As Short = ImageProcess.HistoEqualize(Flat(Sub(y)
                                                                        For c As Integer = 0 To 63
                                                                            For r As Integer = 0 To 47
                                                                                y(c, r) = CShort(If(c < 32, 100, 200))
                                                                            Next
                                                                        Next
                                                                    End Sub), TristimType.Both, Rectangle.Empty).GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        ' The expected 150 is 100 + 0.5 × (200 − 100): half the pixels lie at or below 100.
        Assert.Equal(150S, equalized(0, 0))
        Assert.Equal(200S, equalized(63, 0))
    End Sub

    ''' <summary>The Gaussian filter keeps the light of a bright pixel and spreads it around the same pixel; the result keeps the input's size.</summary>
    <Fact>
    Public Sub GaussianFilterSpreadsAPixelKeepingItsLight()
        ' A 41 x 41 array has its centre at (20, 20).
        Dim y(40, 40) As Single
        y(20, 20) = 1000
        Dim filtered As MeasurementF = New GaussianFilter(New Size(9, 9), New SizeF(4, 4), True) * New MeasurementF(Nothing, y, Nothing)
        Dim result(,) As Single = filtered.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(41, filtered.NbrCols)
        Assert.Equal(result.Cast(Of Single)().Max(), result(20, 20))
        ' Precision 0 compares the sum to whole units, so the filter must keep the total light of
        ' 1000.
        Assert.Equal(1000.0F, result.Cast(Of Single)().Sum(), 0)
        ' A 9 x 9 mask with sigma 4 spreads the 1000 over many pixels, so no pixel keeps as much
        ' as 200.
        Assert.True(result.Cast(Of Single)().Max() < 200)
    End Sub

    ''' <summary>Filtered through the spectrum (the &amp; operator), the bright pixel stays where it was and the image keeps its size.</summary>
    <Fact>
    Public Sub GaussianFilterThroughTheSpectrumKeepsThePixelInPlace()
        ' 41 x 31 is odd in both directions and differs between them, so the assert below checks
        ' that both sizes come back.
        Dim y(40, 30) As Single
        y(20, 15) = 1000
        Dim filtered As MeasurementF = New GaussianFilter(New Size(9, 9), New SizeF(4, 4), True) & New MeasurementF(Nothing, y, Nothing)
        Dim result(,) As Single = filtered.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(New Size(41, 31), New Size(filtered.NbrCols, filtered.NbrRows))
        Assert.Equal(result.Cast(Of Single)().Max(), result(20, 15))
    End Sub

    <Fact>
    Public Sub PhotopicKeepsTheLuminanceOnly()
        Dim photopic As Measurement = ImageProcess.MakePhotopic(TwoDefects())
        ' The asserts check two things: the content type becomes monochromatic, and Y keeps its
        ' count of 3000.
        Assert.Equal(MeasurementBase.MeasurementContentType.Monochromatic, photopic.Content)
        Assert.Equal(3000S, photopic.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)(40, 30))
    End Sub

    ''' <summary>X = Y = Z is the equal-energy white E, about 5455 K.</summary>
    <Fact>
    Public Sub ColourTemperatureMeasurementHoldsTheCctOfEachPixel()
        ' X = Y = Z gives the chromaticity (1/3, 1/3) for every pixel of Flat.
        Dim cct(,) As Single = ImageProcess.BuildQuantityMeasurement(Flat(), QuantityEnum.CCT).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.InRange(cct(5, 5), 5400.0F, 5500.0F)
    End Sub

    ''' <summary>The right half's X raised by 20 %: its blocks lie outside the 0.004 ellipse around the mean colour, the left ones inside.</summary>
    <Fact>
    Public Sub ColourErrorIsTheDistanceFromTheReferenceInEllipseUnits()
        Dim m As Measurement = Flat()
        ' Only X changes on columns 32..63, to 1200, so x there is 1200 / 3200 = 0.375 against 1/3
        ' on the left.
        For c As Integer = 32 To 63
            For r As Integer = 0 To 47
                m.SetPixel(c, r, MeasurementBase.TristimlusType.TrisX, 1200)
            Next
        Next
        ' 8 x 8 blocks over 64 x 48 give 8 block columns and 6 block rows. The reference is the
        ' equal-energy colour of the left half.
        Dim errors As RiImage = ImageProcess.CalcColorError(m, New ColorErrorParams(New CIEColor(1000, 1000, 1000), 0.004, 0.004, 0, New Size(8, 8), ColorLuminanceDifferenceType.GlobalCLD), Rectangle.Empty)
        Dim values(,) As Short = errors.ImageArray
        ' The block image is 64 / 8 = 8 columns wide.
        Assert.Equal(8, values.GetUpperBound(0) + 1)
        Assert.Equal(0S, values(0, 0))
        ' Counts times LuminanceScaleFactor give the error in ellipse units. Above 1 means outside
        ' the 0.004 ellipse.
        Assert.True(values(7, 0) * errors.LuminanceScaleFactor > 1)
    End Sub

    ''' <summary>
    ''' A screen 20 m wide at 25 m lit evenly, taken as a lamp 0.75 m above the road, the road's lines
    ''' handed on as the start does (xleft > xright): the road is lit beyond the screen's lower edge, dims
    ''' with distance and, 10 m ahead, is lit alike from line to line.
    ''' </summary>
    <Fact>
    Public Sub RoadIlluminationComesFromTheScreenIlluminance()
        ' 320 x 240 at 20 / 320 = 0.0625 per pixel in both directions, so the pixels are square.
        Dim screen As Measurement = Flat(Nothing, 320, 240)
        screen.PhotometricTerm = PhotometricTermType.Illuminance
        screen.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
        screen.DUTDistance = 25
        screen.ScaleFactorCol = 20.0F / screen.NbrCols
        screen.ScaleFactorRow = screen.ScaleFactorCol
        ' 100 across 200 columns is 0.5 per column, so column 20 is the 10 m of the summary. Rows
        ' 0 and 59 are the two road lines.
        Dim road As Measurement = ImageProcess.CreateRoadIlluminationMeasurement(screen, 0, 0, 0.75, -1, 3.5, -3.5, 100, New Size(200, 60), ImageProcess.RoadIlluminationType.Luminance)
        Dim lux(,) As Single = road.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(PhotometricTermType.Illuminance, road.PhotometricTerm)
        ' Column 0 lies before the screen's lower edge reaches the road, so it gets no light.
        Assert.Equal(0.0F, lux(0, 30))
        Assert.True(lux(50, 30) > lux(150, 30) AndAlso lux(150, 30) > 0)
        Assert.True(lux(20, 59) > 0)
        Assert.Equal(lux(20, 0), lux(20, 59), 3)
    End Sub

#End Region

#Region "Windows"

    ''' <summary>
    ''' The iso plot offers the isometric analysis; on, the legend gives each band's share of the
    ''' area. Four equal stripes of 0.2, 0.4, 0.6 and 0.791284: the upper limit box shows 0.79128,
    ''' and the brightest stripe is the top band's quarter of the area, with its average.
    ''' </summary>
    <Fact>
    Public Sub IsoPlotIsometricAnalysisGivesTheAreaOfEachBand()
        ' Column c belongs to stripe c \ 10, so each stripe is 10 columns × 10 rows, a quarter of
        ' the 400 pixels.
        Dim y(39, 9) As Single
        For c As Integer = 0 To 39
            For r As Integer = 0 To 9
                y(c, r) = {0.2F, 0.4F, 0.6F, 0.791284F}(c \ 10)
            Next
        Next
        Using form As New Form With {.Size = New Size(900, 600)}
            Dim plot As New IsoPlot2dCtl With {.Dock = DockStyle.Fill, .EnableIsometricAnalysis = True}
            form.Controls.Add(plot)
            form.Show()
            ' The measurement is set only after Show, and Pump then lets the control lay out and
            ' draw before the checkbox is tested.
            plot.Measurement = New MeasurementF(CType(y.Clone(), Single(,)), y, CType(y.Clone(), Single(,)))
            Pump(300)
            Assert.True(plot.PerformIsometricAnalysisCheckBox.Visible)
            plot.PerformIsometricAnalysisCheckBox.Checked = True
            Pump(300)
            ' The limit box shows 0.791284 rounded to five places.
            Assert.Equal(0.79128, plot.MaxValueRiDouble.Value, 5)
            Assert.Equal(100.0F, plot.Legend.Items.Sum(Function(i) i.AreaBetween), 1)
            ' Item 9 is the top band. Its 25 % is the brightest stripe's 100 of 400 pixels.
            Assert.Equal(25.0F, plot.Legend.Items(9).AreaBetween, 1)
            Assert.Equal(0.791284F, plot.Legend.Items(9).AvgValueBetween, 5)
        End Using
    End Sub

    ''' <summary>The 3-D iso view draws the series it is given; its legend, set to a log scale from 0, starts six decades below the top.</summary>
    <Fact>
    Public Sub IsoViewDrawsItsSeriesBesideItsLegend()
        Using form As New Form With {.Size = New Size(700, 500)}
            Dim view As New Xceed3dIsoControl With {.Dock = DockStyle.Fill}
            ' MinValue 0 cannot be used on a log scale. Six decades below 500 gives 500 / 10⁶ =
            ' 0.0005, which the assert reads back.
            Dim legend As New Legend2 With {.Dock = DockStyle.Right, .MinValue = 0, .MaxValue = 500, .LogScale = True}
            form.Controls.Add(view)
            form.Controls.Add(legend)
            form.Show()
            ' The control may already hold a chart, so the first one is reused and one is added
            ' only if none exists.
            Dim chart As Xceed.Chart.Core.Chart = If(view.Charts.Count > 0, view.Charts(0), view.Charts.Add())
            chart.Series.Add(Xceed.Chart.Core.SeriesType.Line).Values.FillFromEnumerable({1.0, 5.0, 2.0})
            legend.RefreshLegend()
            view.Refresh()
            Pump(300)
            ' Assert.Same checks that the view's Charts and its ChartControl's charts give the
            ' same object.
            Assert.Same(chart, view.ChartControl.Charts(0))
            Assert.Equal(0.0005F, legend.MinValue, 6)
            Assert.NotNull(legend.Controls.OfType(Of PictureBox)().Single().BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub VerticalFilmStripMovesToTheLastPictureAndReportsIt()
        Using form As New Form With {.Size = New Size(250, 600)}
            Dim strip As New VFilmStrip With {.Dock = DockStyle.Fill}
            form.Controls.Add(strip)
            form.Show()
            ' The last argument is the measurement ID, which comes back as e.Tag and as
            ' SelectedMeasurementID.
            For i As Integer = 1 To 3
                strip.Add(New Bitmap(60, 40), "Picture " & i, i)
            Next
            Dim clicked As Object = Nothing
            AddHandler strip.ImageClicked, Sub(s, e) clicked = e.Tag
            ' The move is pending rather than done at once, so ImageClicked only fires while Pump
            ' runs the message loop.
            strip.MoveEnd()
            Pump(1500)
            Assert.Equal(3, CInt(clicked))
            Assert.Equal(3, strip.SelectedMeasurementID)
        End Using
    End Sub

    ''' <summary>A vertical film strip closed while a move to a picture is pending leaves nothing running.</summary>
    <Fact>
    Public Sub VerticalFilmStripClosedWhileMovingLeavesNothingRunning()
        Using form As New Form With {.Size = New Size(250, 600)}
            Dim strip As New VFilmStrip With {.Dock = DockStyle.Fill}
            form.Controls.Add(strip)
            form.Show()
            strip.Add(New Bitmap(60, 40), "Picture 1", 1)
            ' The form and strip are disposed while the move is still pending. The pump afterwards
            ' must finish without anything running against them.
            strip.MoveEnd()
        End Using
        Pump(1500)
    End Sub

    ''' <summary>
    ''' The film strip of the open measurements: Home on a strip with no picture yet selects nothing,
    ''' and after a Clear and a refill End selects and reports the new last picture.
    ''' </summary>
    <Fact>
    Public Sub HorizontalFilmStripMovesHomeWhenEmptyAndRefillsAfterClear()
        Using form As New Form With {.Size = New Size(600, 250)}
            Dim strip As New HFilmStrip With {.Dock = DockStyle.Fill}
            form.Controls.Add(strip)
            form.Show()
            ' MoveHome on an empty strip must neither select anything nor fail, and Pump gives it
            ' time to run.
            strip.MoveHome()
            Pump(1200)
            For i As Integer = 1 To 3
                strip.Add(New Bitmap(60, 40), "Picture " & i, i)
            Next
            ' After Clear only pictures 4 and 5 remain, so End has to report 5, not the 3 added
            ' before.
            strip.Clear()
            For i As Integer = 4 To 5
                strip.Add(New Bitmap(60, 40), "Picture " & i, i)
            Next
            Dim clicked As Object = Nothing
            AddHandler strip.ImageClicked, Sub(s, e) clicked = e.Tag
            strip.MoveEnd()
            Pump(1500)
            Assert.Equal(5, CInt(clicked))
            Assert.Equal(5, strip.SelectedMeasurementID)
        End Using
    End Sub

    ''' <summary>The tab strip of an MDI window: a tab for each child shown, with its close button, gone when the child is hidden.</summary>
    <Fact>
    Public Sub WindowTabsFollowTheChildWindows()
        Using main As New Form With {.IsMdiContainer = True, .Size = New Size(800, 600)}
            ' ShowOnlyMaximized False lets tabs appear for children that are not maximized, and
            ' NbrTabsForVisible 1 sets the threshold for showing the strip at one tab.
            Dim tabs As New MDITabstrip With {.ShowOnlyMaximized = False, .NbrTabsForVisible = 1, .Dock = DockStyle.Top}
            main.Controls.Add(tabs)
            main.Show()
            Dim first As New Form With {.MdiParent = main, .Text = "First"}
            Dim second As New Form With {.MdiParent = main, .Text = "Second"}
            first.Show()
            second.Show()
            Pump(300)
            Dim open As List(Of TabButton) = tabs.Items.OfType(Of TabButton)().ToList()
            ' The texts are sorted, so the order of the tabs is left open.
            Assert.Equal({"First", "Second"}, open.Select(Function(t) t.Text).OrderBy(Function(t) t).ToArray())
            Assert.True(open.All(Function(t) t.CloseButtonVisible))
            ' Hiding, not closing, the first child must be enough to remove its tab.
            first.Hide()
            Pump(200)
            Assert.Equal("Second", tabs.Items.OfType(Of TabButton)().Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadingFileFormCopiesAFileAddress()
        ' GetTempFileName creates both files. The target is deleted so the download has to create
        ' it.
        Dim source As String = Path.GetTempFileName()
        Dim target As String = Path.GetTempFileName()
        File.WriteAllText(source, "measured")
        File.Delete(target)
        Using form As New DownloadingFileForm("Downloading", New Uri(source).AbsoluteUri, target, 0, "Download", True)
            ' ShowDialog returns only when the form closes, so the test relies on the form closing
            ' itself after the copy.
            form.ShowDialog()
            Assert.True(form.DownloadedOK)
        End Using
        Assert.Equal("measured", File.ReadAllText(target))
        File.Delete(source)
        File.Delete(target)
    End Sub

    ''' <summary>The message box grows to show a long message, up to 20 lines; a short one keeps its size.</summary>
    <Fact>
    Public Sub MessageBoxWithLinkGrowsToItsMessageUpToTwentyLines()
        Dim designed As Integer
        ' An empty message gives the designed height to compare against.
        Using plain As New MessageBoxWithClickableLinkToWebPage("", "", "")
            designed = plain.Height
        End Using
        Dim heights As New List(Of Integer)
        For Each lines As Integer In {2, 12, 25, 40}
            ' String.Join puts one number per line, so the message has exactly that many lines.
            Using box As New MessageBoxWithClickableLinkToWebPage(String.Join(vbNewLine, Enumerable.Range(1, lines)), "Title", "file:///tmp")
                box.Show()
                Pump(100)
                heights.Add(box.Height)
                Assert.Equal("file:///tmp", box.ClickableLinkToWeb.Text)
            End Using
        Next
        ' Two lines fit the designed height, and 25 and 40 lines both stop at the 20-line cap, so
        ' their heights are equal.
        Assert.Equal(designed, heights(0))
        Assert.True(heights(1) > designed)
        Assert.True(heights(2) > heights(1))
        Assert.Equal(heights(2), heights(3))
    End Sub

#End Region

#Region "Maintenance"

    ''' <summary>
    ''' The settings database is compacted and reported done; the Access (Jet) compaction and the
    ''' conversions through the database service refuse and say why.
    ''' </summary>
    <Fact>
    Public Sub DatabaseMaintenanceCompactsSqlCeAndRefusesJet()
        Dim database As String = Path.Combine(Path.GetTempPath(), "SybeRioJobsTests.sdf")
        ' The master database is copied over any earlier temp copy, so each run starts from the
        ' shipped settings.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(DBSettings).Assembly.Location), "Settings_Master.sdf"), database, True)
        Dim settings As New DBSettings With {.Database = database}
        ' The setting is written before compaction and read back afterwards with a new DBSettings,
        ' which shows the compaction kept the data.
        settings.SaveSetting("Test", "Kept", "yes")
        Dim messages As List(Of String) = MessagesOf(Sub() CommonFunctions.CompactAndRepairCEDatabase(database))
        Assert.Contains("compacted and repaired", messages.Single())
        Assert.Equal("yes", New DBSettings With {.Database = database}.GetSetting("Test", "Kept"))
        Dim access As String = Path.ChangeExtension(database, ".mdb")
        ' An empty file with the .mdb extension is enough for the Jet path to refuse.
        File.WriteAllText(access, "")
        messages = MessagesOf(Sub() CommonFunctions.CompactAndRepairDatabase(access))
        Assert.Contains("no Jet engine", messages.Single())
        ' Both conversions are expected to throw this same message rather than convert.
        Assert.Equal("Could not find Radiant Database Service.", Assert.ThrowsAny(Of Exception)(Sub() CommonFunctions.UpdateAndConvertDatabaseToSqlCE(RiOleDbEngine.OleDbType.Measurement, access, "|DataDirectory|\x.sdf")).Message)
        Assert.Equal("Could not find Radiant Database Service.", Assert.ThrowsAny(Of Exception)(Sub() CommonFunctions.ConvertDatabaseToOLE(database, "", "", "", access)).Message)
        ' Both temp files are removed at the end. The .sdf copy lives in the shared temp folder
        ' under a fixed name.
        File.Delete(database)
        File.Delete(access)
    End Sub

#End Region

End Class
