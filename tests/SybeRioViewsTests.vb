Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports SybeRio
Imports SybeRioCS

''' <summary>
''' Measurements saved and opened, smoothing, pixel defects, dot grid registration, moiré removal,
''' colour rendering, and the histogram, iso plot and image view controls as a host uses them.
''' Runs under Xvfb.
''' </summary>
Public Class SybeRioViewsTests

    ''' <summary>
    ''' A 320 x 240 display measurement (scale 0.1): background 20, a display area of about 1000 to
    ''' 2000 with a faint ripple, a 5 x 4 grid of dots of 3500 (radius 3, centres 64 + 48 i, 51 + 46 j),
    ''' dark pixels of 100 at (100, 80), (200, 150), (150, 170) and a bright one of 6000 at (230, 60).
    ''' </summary>
    Private Shared Function TestDisplay() As Measurement
        Dim x(319, 239), y(319, 239), z(319, 239) As Short
        For c As Integer = 0 To 319
            For r As Integer = 0 To 239
                Dim lum As Double = 20
                If c >= 40 AndAlso c < 280 AndAlso r >= 30 AndAlso r < 210 Then
                    Dim dx As Double = (c - 160) / 120.0, dy As Double = (r - 120) / 90.0
                    lum = 2000 * (1 - 0.25 * (dx * dx + dy * dy)) * (1 + 0.03 * Math.Sin((c + r) * 2 * Math.PI / 7))
                    Dim i As Integer = CInt(Math.Round((c - 64) / 48.0)), j As Integer = CInt(Math.Round((r - 51) / 46.0))
                    If i >= 0 AndAlso i < 5 AndAlso j >= 0 AndAlso j < 4 AndAlso (c - 64 - 48 * i) ^ 2 + (r - 51 - 46 * j) ^ 2 <= 9 Then lum = 3500
                End If
                y(c, r) = CShort(lum) : x(c, r) = CShort(lum * (1.15 - 0.3 * c / 319)) : z(c, r) = CShort(lum * (0.85 + 0.5 * c / 319))
            Next
        Next
        For Each p As Point In {New Point(100, 80), New Point(200, 150), New Point(150, 170)}
            x(p.X, p.Y) = 100 : y(p.X, p.Y) = 100 : z(p.X, p.Y) = 100
        Next
        x(230, 60) = 6000 : y(230, 60) = 6000 : z(230, 60) = 6000
        Dim m As New Measurement(x, y, z, 0.1F)
        m.CenterCol = 160
        m.CenterRow = 120
        Return m
    End Function

    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function Item(ByVal parent As Control, ByVal name As String) As ToolStripItem
        Return parent.Controls.Find("ToolStrip1", True).OfType(Of ToolStrip)().SelectMany(Function(strip) Items(strip.Items)).FirstOrDefault(Function(i) i.Name = name)
    End Function

    Private Shared Function Items(ByVal list As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return list.Cast(Of ToolStripItem)().SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, Items(DirectCast(i, ToolStripDropDownItem).DropDownItems), {})))
    End Function

    ''' <summary>Answers the next file dialog with FileName, as a user typing it and pressing Save or Open; with Nothing, presses Cancel.</summary>
    Friend Shared Sub AnswerFileDialog(ByVal FileName As String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.GetType().FullName.Contains("CommonDialog"))
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Dim all As IEnumerable(Of Control) = AllControls(dialog)
                                   If FileName IsNot Nothing Then all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                                   all.OfType(Of Button)().First(Function(b) If(FileName Is Nothing, {"Cancel"}, {"Save", "Open"}).Contains(b.Text.Replace("&", ""))).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function SettingsCopy() As DBSettings
        Dim file As String = Path.Combine(Path.GetTempPath(), "Settings_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings_Master.sdf"), file)
        Return New DBSettings With {.Database = file}
    End Function

    ''' <summary>
    ''' A saved measurement opens with its values, scale, bin levels and centre. A file written
    ''' before these were saved (tag XYZ1, the twelve bytes of bin levels and centre left out) opens
    ''' with its values as a measurement of the whole image: bin levels 1, centre (160, 120).
    ''' </summary>
    <Fact>
    Public Sub SavedMeasurementOpensWithItsValuesAndScale()
        Dim m As Measurement = TestDisplay()
        m.BinLevelCol = 2
        m.BinLevelRow = 3
        m.CenterColF = 150.5F
        Dim file As String = Path.GetTempFileName()
        m.Save(file)
        Dim opened As New Measurement(file)
        Assert.Equal(0.1F, opened.TrisScaleFactor)
        Assert.Equal({2S, 3S}, {opened.BinLevelCol, opened.BinLevelRow})
        Assert.Equal({150.5F, 120.0F}, {opened.CenterColF, opened.CenterRowF})
        For Each t As MeasurementBase.TristimlusType In {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            Assert.Equal(m.GetTristimulusArray(t), opened.GetTristimulusArray(t))
        Next

        Dim bytes() As Byte = IO.File.ReadAllBytes(file)
        IO.File.WriteAllBytes(file, Text.Encoding.ASCII.GetBytes("XYZ1").Concat(bytes.Skip(4).Take(12)).Concat(bytes.Skip(28)).ToArray())
        Dim old As New Measurement(file)
        Assert.Equal(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), old.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        Assert.Equal({1S, 1S}, {old.BinLevelCol, old.BinLevelRow})
        Assert.Equal({160, 120}, {old.CenterCol, old.CenterRow})
    End Sub

    <Fact>
    Public Sub OpeningAPictureAsAMeasurementFileIsRefused()
        Dim file As String = Path.GetTempFileName()
        Using picture As New Bitmap(8, 8)
            picture.Save(file, Imaging.ImageFormat.Png)
        End Using
        Assert.Throws(Of InvalidDataException)(Function() New Measurement(file))
    End Sub

    <Fact>
    Public Sub SmoothEvensOutEveryTristimulusImage()
        Dim m As Measurement = TestDisplay()
        Dim smoothed As Measurement = ImageProcess.Smooth(m, TristimType.All, New Size(5, 5), 2, Rectangle.Empty, 0)
        For Each t As MeasurementBase.TristimlusType In {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            Assert.InRange(smoothed.GetPixel(230, 60, t), CShort(1000), CShort(3000))
        Next
    End Sub

    ''' <summary>
    ''' 50 cd/m² are 500 counts at scale 0.1: the three dark pixels and the bright one differ from
    ''' all their neighbours by more; the dots, the display's edge and the ripple do not. Each is
    ''' drawn as a ring round its pixel.
    ''' </summary>
    <Fact>
    Public Sub PixelDefectsAreThePixelsThatDifferFromAllTheirNeighboursDrawnWhereTheyAre()
        Dim m As Measurement = TestDisplay()
        Dim dark As List(Of ROIDefect) = ImageProcess.FindDarkNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY)
        Dim bright As List(Of ROIDefect) = ImageProcess.FindBrightNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY)
        Dim expected() As Point = {New Point(100, 80), New Point(200, 150), New Point(150, 170), New Point(230, 60)}
        Assert.Equal(3, dark.Count)
        Assert.Single(bright)
        Dim found As List(Of ROIDefect) = dark.Concat(bright).ToList()
        For i As Integer = 0 To 3
            Using canvas As New Bitmap(320, 240), g As Graphics = Graphics.FromImage(canvas)
                found(i).RegionOfInterest.Draw(g, Pens.Red, New Rectangle(0, 0, 320, 240), New PointF(1, 1), m)
                Dim drawn As New List(Of Point)
                For c As Integer = 0 To 319
                    For r As Integer = 0 To 239
                        If canvas.GetPixel(c, r).R > 128 Then drawn.Add(New Point(c, r))
                    Next
                Next
                Assert.NotEmpty(drawn)
                Assert.InRange(drawn.Average(Function(p) p.X), expected(i).X - 1, expected(i).X + 1)
                Assert.InRange(drawn.Average(Function(p) p.Y), expected(i).Y - 1, expected(i).Y + 1)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A picture's scale is 1 / 32767 per count, so 50 cd/m² are more counts than a Short holds:
    ''' nothing differs that much. Half of white (0.5) finds the black pixel in the white picture.
    ''' </summary>
    <Fact>
    Public Sub PixelDefectsOfAPicture()
        Using picture As New Bitmap(10, 10)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(Color.White)
            End Using
            picture.SetPixel(4, 6, Color.Black)
            Dim m As New Measurement(picture)
            Assert.Empty(ImageProcess.FindDarkNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY))
            Dim found As List(Of ROIDefect) = ImageProcess.FindDarkNeighborDefects(m, 0.5F, MeasurementBase.TristimlusType.TrisY)
            Assert.Single(found)
            Assert.Equal(New Point(4, 6), found(0).GetPixelListInPixelUnits(m)(0))
        End Using
    End Sub

    ''' <summary>
    ''' The start's registration: the centroid threshold and the dot found threshold are 250 % of the
    ''' image mean (above the display, below the dots), dots have at least 5 pixels. Every dot is
    ''' found at its centre, though the bright defect pixel lies in the search area of dot (3, 0);
    ''' with the centre dot taken away it is the one missing.
    ''' </summary>
    <Fact>
    Public Sub DotGridRegistrationFindsTheDotsOfTheGrid()
        For Each missing As Boolean In {False, True}
            Dim m As Measurement = TestDisplay()
            If missing Then
                For c As Integer = 157 To 163
                    For r As Integer = 140 To 146
                        For Each t As MeasurementBase.TristimlusType In {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
                            m.SetPixel(c, r, t, m.GetPixel(c, r - 7, t))
                        Next
                    Next
                Next
            End If
            Dim registration As New DotRegistration With {.GridSize = New Size(5, 4), .Pitch = New SizeF(48 * m.ScaleFactorCol, 46 * m.ScaleFactorRow),
                .DotSize = New SizeF(7 * m.ScaleFactorCol, 7 * m.ScaleFactorRow), .CropThreshold = 20, .CentroidThreshold = 250, .DotFoundThreshold = 250, .MinDotSize = 5}
            Dim dots(,) As DotLocationInfo = registration.CalculateExpectedGridLocations(m)
            registration.RegisterGrid(m, dots)
            Assert.Equal(If(missing, 19, 20), registration.NumberFoundDots)
            Assert.Equal(If(missing, 1, 0), registration.NumberMissingDots)
            For i As Integer = 0 To 4
                For j As Integer = 0 To 3
                    Dim isMissing As Boolean = missing AndAlso i = 2 AndAlso j = 2
                    Assert.Equal(Not isMissing, dots(i, j).Found)
                    If isMissing Then Continue For
                    Dim p As PointF = m.PhysicalToPixelF(dots(i, j).Location)
                    Assert.InRange(p.X, 64 + 48 * i - 0.3, 64 + 48 * i + 0.3)
                    Assert.InRange(p.Y, 51 + 46 * j - 0.3, 51 + 46 * j + 0.3)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The furthest-point corner search, with no detector given, takes the upper left corner of
    ''' the lit display at pixel (40, 30) and, 24 and 21 pixels inward, finds the first dot there.
    ''' </summary>
    <Fact>
    Public Sub FurthestPointCornerSearchFindsTheFirstDot()
        Dim m As Measurement = TestDisplay()
        Dim registration As New DotRegistration With {.FindCornerMethod = DotRegistration.FindCornerMethodEnum.FurthestPoint, .GridSize = New Size(5, 4),
            .Pitch = New SizeF(48 * m.ScaleFactorCol, 46 * m.ScaleFactorRow), .DotSize = New SizeF(7 * m.ScaleFactorCol, 7 * m.ScaleFactorRow),
            .FirstDotOffset = New PointF(20.5F * m.ScaleFactorCol, -17.5F * m.ScaleFactorRow), .CropThreshold = 20, .CentroidThreshold = 250}
        Dim p As PointF = m.PhysicalToPixelF(registration.FindFirstDotLocation(m))
        Assert.InRange(p.X, 63.7, 64.3)
        Assert.InRange(p.Y, 50.7, 51.3)
    End Sub

    ''' <summary>
    ''' A dot whose light bleeds along its row: in search area (10, 10, 10, 10) the brightest pixel
    ''' is (20, 15) and the row stays at half of it as far as the search reaches, columns 10 to 30.
    ''' That is 20 wide, more than 10 + 5, so the box is cut to the search width from column
    ''' 20 - 20 \ 2 = 10; rows 14 to 16 are lit, so it spans rows 13 to 17.
    ''' </summary>
    <Fact>
    Public Sub BoundingBoxOfADotBleedingSidewaysKeepsTheSearchWidth()
        Dim image(39, 39) As Single
        For c As Integer = 1 To 38
            For r As Integer = 14 To 16
                image(c, r) = 100
            Next
        Next
        image(20, 15) = 200
        Dim search As MethodInfo = GetType(DotRegistration).GetMethod("SearchForBoundingBox", BindingFlags.NonPublic Or BindingFlags.Instance)
        Assert.Equal(New Rectangle(10, 13, 10, 4), search.Invoke(New DotRegistration With {.GridSize = New Size(1, 1)}, New Object() {image, 0, 0, New Rectangle(10, 10, 10, 10), New PointF(50, 50), 0.0F, Size.Empty}))
    End Sub

    ''' <summary>
    ''' X is twice and Z three times Y everywhere, so after moiré removal every frequency of X has
    ''' twice the magnitude of Y's and Z three times, the filled-in ones too. The frequency axes,
    ''' which the axis repair rebuilds, are left out.
    ''' </summary>
    <Fact>
    Public Sub MoireRemovalFillsXAndZFromTheirOwnMagnitudes()
        Dim x(199, 149), y(199, 149), z(199, 149) As Single
        For c As Integer = 0 To 199
            For r As Integer = 0 To 149
                y(c, r) = CSng(100 + 5 * Math.Sin(2 * Math.PI * (c + r) / 8))
                x(c, r) = 2 * y(c, r) : z(c, r) = 3 * y(c, r)
            Next
        Next
        Dim spectrum As MeasurementComplexF = New MeasurementF(x, y, z).FourierTransform(Fourier.PaddingMethod.ZeroPadding)
        spectrum.RemoveMoire(New MoireParameters)
        Dim magnitude As MeasurementF = spectrum.Magnitude()
        Dim mx(,) As Single = magnitude(MeasurementBase.TristimlusType.TrisX), my(,) As Single = magnitude(MeasurementBase.TristimlusType.TrisY), mz(,) As Single = magnitude(MeasurementBase.TristimlusType.TrisZ)
        Dim centreCol As Integer = (mx.GetUpperBound(0) + 1) \ 2, centreRow As Integer = (mx.GetUpperBound(1) + 1) \ 2
        For c As Integer = 0 To mx.GetUpperBound(0)
            For r As Integer = 0 To mx.GetUpperBound(1)
                If Math.Abs(c - centreCol) <= 1 OrElse Math.Abs(r - centreRow) <= 1 OrElse my(c, r) < 0.01F Then Continue For
                Assert.InRange(mx(c, r) / my(c, r), 1.97F, 2.03F)
                Assert.InRange(mz(c, r) / my(c, r), 2.97F, 3.03F)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The start's View > Cross-section: a vertical position typed into the first line's cell (in
    ''' Mono's own text box, which Mono's grid puts in the cell) moves the line 30 rows up from the
    ''' centre row 120, to row 90.
    ''' </summary>
    <Fact>
    Public Sub CrossSectionLineMovesToTheVerticalPositionTyped()
        Using form As New Form With {.Size = New Size(900, 600)}
            Dim section As New RIXSection With {.Dock = DockStyle.Fill, .DBSettings = SettingsCopy()}
            form.Controls.Add(section)
            form.Show()
            section.Measurement = TestDisplay()
            Dim grid As DataGridView = section.LinesDataGridView
            grid.CurrentCell = grid.Rows(0).Cells(section.PositionVertColumn.Index)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "30"
            grid.NotifyCurrentCellDirty(True)
            grid.EndEdit()
            Application.DoEvents()
            Dim lines() As XSection.XSectionLine = CType(GetType(RIXSection).GetField("mXSectionLine", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(section), XSection.XSectionLine())
            Assert.Equal(90.0F, lines(0).Location.Y)
            Assert.Equal(90.0F, lines(0).EndPoint.Y)
        End Using
    End Sub

    ''' <summary>
    ''' CIE fluorescent lamp F2 has the published general colour rendering index 64: the mean of the
    ''' special indices of the eight CIE 13.3 test colour samples, which the spectral graph's TCS
    ''' button shows.
    ''' </summary>
    <Fact>
    Public Sub ColourRenderingOfTheTestColourSamplesIsShownByTheSpectralGraph()
        Dim light As New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.CIEF2)
        Assert.InRange(light.CRI, 63.5, 64.5)
        Assert.Equal(8, light.SpecialCRI.Length)
        Assert.Equal(light.CRI, light.SpecialCRI.Average(), 3)
        Using form As New Form, graph As New SpectrometerGraph With {.Dock = DockStyle.Fill}
            form.Controls.Add(graph)
            form.Show()
            graph.Measurement = light
            DirectCast(graph.Controls.Find("ShowTCSButton", True)(0), Button).PerformClick()
            Dim shown As ShowTCSForm = Application.OpenForms.OfType(Of ShowTCSForm)().Single()
            Dim grid As DataGridView = shown.Controls.OfType(Of DataGridView)().Single()
            Assert.Equal(8, grid.Rows.Count)
            Assert.Equal("TCS08", grid.Rows(7).Cells(0).Value)
            Assert.Equal(light.SpecialCRI(7), CSng(grid.Rows(7).Cells(1).Value))
            shown.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The spectral graph's export as tab delimited text (the third type offered) writes a title
    ''' line, then the wavelength and value of each point, a tab between them; cancelled, it writes
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub SpectralGraphExportsItsSpectrumAsTabDelimitedText()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Spectrum_" & Guid.NewGuid().ToString("N") & ".txt")
        Using form As New Form, graph As New SpectrometerGraph With {.Dock = DockStyle.Fill}
            form.Controls.Add(graph)
            form.Show()
            graph.Measurement = New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.WhiteLED)
            DirectCast(graph.GetType().GetProperty("SaveFileDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(graph), SaveFileDialog).FilterIndex = 3
            AnswerFileDialog(file)
            Item(graph, "ToolStripMenuItem1").PerformClick()
            Dim lines() As String = IO.File.ReadAllLines(file)
            Assert.Equal("Wavelength (nm)" & ControlChars.Tab & "Intensity", lines(0))
            Assert.Equal(2, lines(1).Split(ControlChars.Tab).Length)
            ' Exporting again and cancelling the dialog leaves the file alone.
            IO.File.WriteAllText(file, "kept")
            AnswerFileDialog(Nothing)
            Item(graph, "ToolStripMenuItem1").PerformClick()
            Assert.Equal("kept", IO.File.ReadAllText(file))
        End Using
    End Sub

    ''' <summary>
    ''' Export > Text File writes the bins of the histogram: the titles, the series' label, then a
    ''' bin start and its percent a line, the percents adding up to 100.
    ''' </summary>
    <Fact>
    Public Sub HistogramExportsItsBinsToATextFile()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Histogram_" & Guid.NewGuid().ToString("N") & ".txt")
        Using form As New Form With {.Size = New Size(900, 600)}, histogram As New Histogram With {.Dock = DockStyle.Fill}
            form.Controls.Add(histogram)
            form.Show()
            histogram.Measurement = TestDisplay()
            Pump(200)
            AnswerFileDialog(file)
            Item(histogram, "TextFileToolStripMenuItem").PerformClick()
        End Using
        Dim bins() As String = IO.File.ReadAllLines(file).Where(Function(l) l.Split(ControlChars.Tab).Length = 2 AndAlso Double.TryParse(l.Split(ControlChars.Tab)(0), 0.0)).ToArray()
        Assert.True(bins.Length > 5)
        Assert.InRange(bins.Sum(Function(l) Double.Parse(l.Split(ControlChars.Tab)(1))), 99.0, 101.0)
    End Sub

    ''' <summary>
    ''' The histogram keeps its settings ("Histogram") when its window closes and shows them the next
    ''' time; its image view's copy button copies the histogram to the clipboard.
    ''' </summary>
    <Fact>
    Public Sub HistogramKeepsItsSettingsAndCopiesItself()
        Dim settings As DBSettings = SettingsCopy()
        Using form As New Form With {.Size = New Size(900, 600)}
            Dim histogram As New Histogram With {.Dock = DockStyle.Fill, .DBSettings = settings}
            form.Controls.Add(histogram)
            form.Show()
            histogram.Measurement = TestDisplay()
            DirectCast(histogram.Controls.Find("YAxisLogRadioButton", True)(0), RadioButton).Checked = True
            Clipboard.Clear()
            Item(histogram.RiBitmapCtl, "CopyToolStripButton").PerformClick()
            Assert.True(Clipboard.ContainsImage())
        End Using
        Assert.Equal("True", New DBSettings With {.Database = settings.Database}.GetSetting("Histogram", "YAxisLogRadioButton"))
        Using again As New Histogram With {.DBSettings = settings}
            Assert.True(DirectCast(again.Controls.Find("YAxisLogRadioButton", True)(0), RadioButton).Checked)
        End Using
    End Sub

    ''' <summary>
    ''' The histogram of the filter images offers a box for each image of the measurement it shows:
    ''' after one with only the Y filter image (position 2), one with the X filter image too
    ''' (position 1) offers the X filter; a third with the Y filter image alone is drawn from it
    ''' alone, the X filter no longer chosen.
    ''' </summary>
    <Fact>
    Public Sub ImageHistogramOffersTheImagesOfEachMeasurementItShows()
        Dim v(3, 3) As Short
        For i As Integer = 0 To 15
            v(i Mod 4, i \ 4) = CShort(10 * i)
        Next
        Using form As New Form With {.Size = New Size(900, 600)}
            Dim histogram As New ImageHistogramCtl With {.Dock = DockStyle.Fill}
            form.Controls.Add(histogram)
            form.Show()
            Dim first As New Measurement(v, v, v, 1)
            first.ImageStats(2) = New RiImageStats(v)
            histogram.Measurement = first
            Assert.False(histogram.image1RiCheckBox.Visible)
            Dim second As New Measurement(v, v, v, 1)
            second.ImageStats(1) = New RiImageStats(v)
            second.ImageStats(2) = New RiImageStats(v)
            histogram.Measurement = second
            Assert.True(histogram.image1RiCheckBox.Visible)
            Assert.True(histogram.image1RiCheckBox.Checked)
            histogram.Measurement = first
            Assert.False(histogram.image1RiCheckBox.Checked)
            Assert.True(histogram.image2RiCheckBox.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub IsoPlotKeepsItsCrosshairsAndGridSettings()
        Dim settings As DBSettings = SettingsCopy()
        Using plot As New IsoPlot2dCtl With {.DBSettings = settings}
            DirectCast(plot.Controls.Find("tsCrosshairs", True)(0), CheckBox).Checked = True
            DirectCast(plot.Controls.Find("tsGridDisplay", True)(0), CheckBox).Checked = False
        End Using
        Dim stored As New DBSettings With {.Database = settings.Database}
        Assert.Equal("True", stored.GetSetting("IsoPlot2D", "CrossHairDisplay"))
        Assert.Equal("False", stored.GetSetting("IsoPlot2D", "GridDisplay"))
    End Sub

    ''' <summary>
    ''' The image view's toolbar: 1:1 shows one screen pixel a pixel and a second press fits the
    ''' image again; the quantities and the user scales of the measurement are offered.
    ''' </summary>
    <Fact>
    Public Sub ImageViewToolbarScalesAndOffersQuantities()
        Using form As New Form With {.Size = New Size(800, 600)}, view As New RiBitmapCtl With {.Dock = DockStyle.Fill}
            form.Controls.Add(view)
            form.Show()
            view.Measurement = TestDisplay()
            Item(view, "ts1To1").PerformClick()
            Assert.Equal(RiBitmapCtl.ImageScaleMode.FullResolution, view.BitmapImageScaleMode)
            Item(view, "ts1To1").PerformClick()
            Assert.Equal(RiBitmapCtl.ImageScaleMode.Fit, view.BitmapImageScaleMode)

            Dim quantities As ToolStripComboBox = DirectCast(Item(view, "QuantityToolStripComboBox"), ToolStripComboBox)
            Assert.Equal({"True Color", "Cx", "Cy", "u'", "v'", "CCT"}, quantities.Items.Cast(Of Quantity)().Skip(1).Select(Function(q) q.Description).ToArray())
            quantities.SelectedIndex = 6
            Assert.Equal(QuantityEnum.CCT, view.QuantityDisplayed)
            Dim scales As ToolStripDropDownButton = DirectCast(Item(view, "UserScaleToolStripDropDownButton"), ToolStripDropDownButton)
            Assert.Equal("Standard False Color", scales.DropDownItems(0).Text)
        End Using
    End Sub

    ''' <summary>
    ''' Save writes the image shown to a picture; a detector size of 5 mm makes a round detector of
    ''' 5 mm; unchecking Cursor value hides the cursor readout.
    ''' </summary>
    <Fact>
    Public Sub ImageViewToolbarSavesSetsTheDetectorAndTheCursorValue()
        Dim file As String = Path.Combine(Path.GetTempPath(), "View_" & Guid.NewGuid().ToString("N") & ".png")
        Using form As New Form With {.Size = New Size(800, 600)}, view As New RiBitmapCtl With {.Dock = DockStyle.Fill}
            form.Controls.Add(view)
            form.Show()
            view.Measurement = TestDisplay()
            Pump(200)
            AnswerFileDialog(file)
            Item(view, "SaveToolStripButton").PerformClick()
            Using saved As New Bitmap(file)
                Assert.True(saved.Width > 100)
            End Using

            Dim size As ToolStripRiDouble = DirectCast(Item(view, "VDSizeToolStripRiDouble"), ToolStripRiDouble)
            size.Text = "5"
            GetType(ToolStripRiDouble).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(size, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal(5.0F, view.VDSizemm, 3)

            Item(view, "CursorValueToolStripButton").PerformClick()
            Assert.True(view.HideCursorBox)
        End Using
    End Sub

End Class
