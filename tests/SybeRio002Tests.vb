Imports System.Windows.Forms
Imports SybeRio

''' <summary>
''' The jobs of SybeRio's classes that only the 002 folder holds: the histogram control, the
''' spectrometer graph, the user level sets, the CIE chart, the Excel export options and the
''' registration of a display, each through the control or class a program uses.
''' </summary>
Public Class SybeRio002Tests

    ''' <summary>
    ''' A measurement whose three channels all carry Values (columns by rows), at scale 1, so each
    ''' pixel's luminance is its value.
    ''' </summary>
    Private Shared Function GrayMeasurement(ByVal Values(,) As Short) As Measurement
        Return New Measurement(CType(Values.Clone(), Short(,)), CType(Values.Clone(), Short(,)), CType(Values.Clone(), Short(,)), 1.0F)
    End Function

    ' 4 x 2 pixels of luminance 10, 10, 10, 20 / 20, 30, 40, 50 in 4 bins: from 10 to 50 a bin is
    ' 10 wide and the top value gets a bin of its own, so the counts are 3, 2, 1, 1, 1 of 8 pixels,
    ' the highest 3 / 8 = 37.5 %.
    <Fact>
    Public Sub HistogramCountsTheMeasurementsLuminanceIntoItsBins()
        Dim f As New Form
        Dim h As New Histogram With {.Dock = DockStyle.Fill}
        f.Controls.Add(h)
        f.Show()
        h.SetNumberOfBins(4)
        h.Measurement = GrayMeasurement(New Short(,) {{10, 20}, {10, 30}, {10, 40}, {20, 50}})
        Assert.Equal(37.5, h.YMaxRiDouble.Value, 2)
        Assert.Equal(10.0, h.XMinRiDouble.Value, 2)
        Assert.Equal(50.0, h.XMaxRiDouble.Value, 2)
        Assert.Equal(10.0, h.BinSizeRiDouble.Value, 2)
        f.Close()
    End Sub

    ''' <summary>
    ''' The text of the named box of the control.
    ''' </summary>
    Private Shared Function Shown(ByVal c As Control, ByVal Name As String) As String
        Return c.Controls.Find(Name, True)(0).Text
    End Function

    ' An equal-energy spectrum is CIE illuminant E: x = y = 1/3, u' = 4/19 = 0.2105,
    ' v' = 9/19 = 0.4737, and about 5455 K.
    <Fact>
    Public Sub SpectrometerGraphShowsTheChromaticityOfTheSpectrum()
        Dim Flat(400) As Single
        For i As Integer = 0 To 400
            Flat(i) = 1
        Next
        Dim f As New Form
        Dim g As New SpectrometerGraph With {.Dock = DockStyle.Fill}
        f.Controls.Add(g)
        f.Show()
        g.Measurement = New SpectrometerMeasurement(Flat, 380, 780)
        g.GenerateGraph()
        Assert.Equal(0.3333, CDbl(Shown(g, "tbCx")), 3)
        Assert.Equal(0.3333, CDbl(Shown(g, "tbCy")), 3)
        Assert.Equal(0.2105, CDbl(Shown(g, "tbU")), 3)
        Assert.Equal(0.4737, CDbl(Shown(g, "tbV")), 3)
        Assert.InRange(CDbl(Shown(g, "CCTTextBox")), 5430.0, 5480.0)
        f.Close()
    End Sub

    ' Negative values switched off read back as off, as the box shows them; checked in the box,
    ' they read back as on.
    <Fact>
    Public Sub SpectrometerGraphKeepsNegativeValuesOff()
        Using g As New SpectrometerGraph
            g.DisplayNegative = False
            Assert.False(g.DisplayNegative)
            Assert.False(g.DisplayNegativeCheckBox.Checked)
            g.DisplayNegativeCheckBox.Checked = True
            Assert.True(g.DisplayNegative)
        End Using
    End Sub

    ' Five levels generated over a luminance range of 200 to 1000 are 200, 400, 600, 800, 1000;
    ' saved under a name, they are read back from the user definitions in ascending order.
    <Fact>
    Public Sub UserLevelsFormGeneratesAndSavesALevelSet()
        Dim Values(9, 9) As Short
        For c As Integer = 0 To 9
            For r As Integer = 0 To 9
                Values(c, r) = CShort(If(c < 5, 200, 1000))
            Next
        Next
        Dim Name As String = "Test levels " & Guid.NewGuid().ToString("N")
        Dim f As New UserLevelsForm(GrayMeasurement(Values))
        f.Show()
        f.NewToolStripButton.PerformClick()
        For Each q As Quantity In f.QuantityComboBox.Items
            If q.ID = QuantityEnum.Luminance Then f.QuantityComboBox.SelectedItem = q
        Next
        f.NbrLevelsRiInt.Text = "5"
        f.GenerateButton.PerformClick()
        f.UserLevelsComboBox.Text = Name
        f.SaveToolStripButton.PerformClick()

        Dim Saved As ListItem = Nothing
        For Each Item As ListItem In f.UserLevelsComboBox.Items
            If Item.Description = Name Then Saved = Item
        Next
        f.Close()
        Assert.NotNull(Saved)
        Dim Levels As UserLevelSet = UserLevelSet.ReadUserLevelSet(Saved.ID)
        UserLevelSet.DeleteUserLevelSet(Saved.ID)
        Assert.Equal(New Single() {200, 400, 600, 800, 1000}, Levels.ColorLevels.Select(Function(l) l.Value).ToArray())
        Assert.Equal(QuantityEnum.Luminance, Levels.QuantityType)
    End Sub

    ' At 5 pixels a 0.01 the chart starts 34 pixels from the left and 8 from the top, with y = 0.9
    ' at the top: D65 (x 0.3127, y 0.3290) lies at 34 + 312.7 / 2 = 190 across and
    ' 8 + (900 - 329) / 2 = 293.5 down, where the point is drawn.
    <Fact>
    Public Sub CIEChartDrawsAColourAtItsChromaticity()
        Dim Chart As New CIEImage With {.Size = New Size(460, 480), .ScaleMode = CIEImage.ImageScaleMode.Fixed, .ImageScale = 5}
        Chart.ReplaceColorPointList(New List(Of GoniCIEColor) From {New GoniCIEColor(95.047F, 100.0F, 108.883F, 0, 0)})
        Using Picture As New Bitmap(460, 480)
            Chart.DrawToBitmap(Picture, New Rectangle(0, 0, 460, 480))
            Assert.Equal(Color.Red.ToArgb(), Picture.GetPixel(190, 293).ToArgb())
            Assert.NotEqual(Color.Red.ToArgb(), Picture.GetPixel(190, 283).ToArgb())
            Assert.NotEqual(Color.Red.ToArgb(), Picture.GetPixel(200, 293).ToArgb())
        End Using
    End Sub

    ' Column letter C is column 3; of three named columns the second is left out.
    <Fact>
    Public Sub ExcelOptionsReturnsTheStartingCellAndTheChosenColumns()
        Dim Options As New ExcelOptions
        Options.ColumnNames = New String() {"Cx", "Cy", "CCT"}
        Options.Show()
        Options.CheckBox2.Checked = False
        Options.ColumnComboBox.Text = "C"
        Options.RowRiInt.Value = 3
        Options.OK_Button.PerformClick()
        Assert.Equal(DialogResult.OK, Options.DialogResult)
        Assert.Equal(3, Options.Column)
        Assert.Equal(3, Options.Row)
        Assert.Equal("10100000000", Options.SelectedColumns)
        Options.Close()
    End Sub

    ' A 35 mm socket at (-10 mm, 5 mm), shown in millimetres and edited to 40 mm at (-12 mm, 5 mm),
    ' comes back in metres.
    <Fact>
    Public Sub EditZhagaDialogReturnsTheEditedDiameterAndLocation()
        Dim Dialog As New EditZhagaDialog(0.035F, New PointF(-0.01F, 0.005F), Nothing, DistanceUnitType.Millimeters)
        Dialog.Show()
        Assert.Equal(35.0, Dialog.ZhagaDiameterRiDouble.Value, 2)
        Assert.Equal(-10.0, Dialog.ZhagaXLocationRiDouble.Value, 2)
        Dialog.ZhagaDiameterRiDouble.Value = 40
        Dialog.ZhagaXLocationRiDouble.Value = -12
        Dialog.OK_Button.PerformClick()
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(0.04, CDbl(Dialog.ZhagaDiameter), 5)
        Assert.Equal(-0.012, CDbl(Dialog.ZhagaLocation.X), 5)
        Assert.Equal(0.005, CDbl(Dialog.ZhagaLocation.Y), 5)
    End Sub

    ' Shown in millimetres, the dialog names millimetres as its unit.
    <Fact>
    Public Sub EditZhagaDialogNamesTheUnitItShows()
        Using Dialog As New EditZhagaDialog(0.035F, PointF.Empty, Nothing, DistanceUnitType.Millimeters)
            Dialog.Show()
            Assert.Equal("Units: mm", Dialog.RegionUnitLabel.Text)
        End Using
    End Sub

    ' A lit rectangle over columns 50 to 149 and rows 40 to 109 of a dark 200 x 150 image has
    ' its corners at (50, 40), (149, 40), (149, 109) and (50, 109); clipped outside, the
    ' registered measurement is cut to that box.
    <Fact>
    Public Sub RegistrationFindsTheCornersOfALitRectangle()
        Dim Values(199, 149) As Short
        For c As Integer = 50 To 149
            For r As Integer = 40 To 109
                Values(c, r) = 1000
            Next
        Next
        Dim Registration As RegisterBase = RegisterBase.CreateNew(RegisterBase.ModeEnum.ClipOutside, 50, New AdditionalClipping())
        Dim Corners As List(Of Point) = Registration.FindCorners(GrayMeasurement(Values))
        Assert.Equal(New Point() {New Point(50, 40), New Point(149, 40), New Point(149, 109), New Point(50, 109)}, Corners.ToArray())
    End Sub

    ' A grid with the disable-button column makes each new row's cell from the column's template,
    ' so adding two rows gives two rows of that cell.
    <Fact>
    Public Sub GridWithTheDisableButtonColumnAddsRows()
        Using Grid As New DataGridView
            Grid.Columns.Add(New DataGridViewDisableButtonColumn With {.Name = "Run"})
            Grid.AllowUserToAddRows = False
            Grid.Rows.Add(2)
            Assert.Equal(2, Grid.Rows.Count)
            Assert.IsType(Of DataGridViewDisableButtonCell)(Grid.Rows(1).Cells(0))
        End Using
    End Sub

End Class
