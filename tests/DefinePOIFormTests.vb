Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports SybeRio

''' <summary>
''' DefinePOIForm on a synthetic measurement and a POI database made from the shipped master copy:
''' regions drawn on its image become rows, its grid buttons reorder and delete them, and Save puts
''' the set in the database.
''' </summary>
Public Class DefinePOIFormTests

    ''' <summary>A 120 x 80 luminance image, photometric, in the library's default units.</summary>
    Private Shared Function SyntheticMeasurement() As Measurement
        Dim x(119, 79) As Short, y(119, 79) As Short, z(119, 79) As Short
        For c As Integer = 0 To 119
            For r As Integer = 0 To 79
                x(c, r) = 100 : y(c, r) = 100 : z(c, r) = 100
            Next
        Next
        Return New Measurement(x, y, z, 1)
    End Function

    ''' <summary>POISets on a fresh copy of the master POI database.</summary>
    Private Shared Function NewPOIDatabase(ByRef file As String) As POISets
        file = Path.Combine(Path.GetTempPath(), "RiPoints_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PointsofInterest", "Data", "RiPoints_Master.sdf"), file)
        Dim sets As New POISets()
        sets.SetPOIDatabase(file)
        Return sets
    End Function

    ''' <summary>A set for the measurement's kind of image holding circles at the given pixels.</summary>
    Private Shared Function WriteSet(ByVal sets As POISets, ByVal m As Measurement, ByVal ParamArray points() As String) As POISet
        Dim written As New POISet()
        written.POISetDescription = "Test set"
        written.SpectralResponseType = m.SpectralResponse
        written.PhotometricTermType = m.PhotometricTerm
        written.PhotometricUnitType = m.PhotometricUnit
        written.GeometryDistanceUnit = m.DistanceUnit
        ' As the properties dialog leaves it.
        written.Notes = ""
        For i As Integer = 0 To points.Length - 1
            Dim point As New POI(written)
            point.Description = points(i)
            Dim circle As New POIGeomC(10)
            circle.GeometryDistanceScale = DistanceScaleType.Pixels
            circle.LocationDistanceScale = DistanceScaleType.Pixels
            circle.CenterLocationX = 20 + 40 * i
            circle.CenterLocationY = 20
            point.POIGeometry = circle
            written.POIs.Add(point)
        Next
        sets.WritePOISet(written)
        Return written
    End Function

    Private Shared Function OpenForm(ByVal m As Measurement, ByVal sets As POISets, ByVal setID As Integer) As DefinePOIForm
        Dim f As New DefinePOIForm(m, sets)
        f.SelectedPOIID = setID
        f.Show()
        Return f
    End Function

    ''' <summary>Raises RiBitmapCtl1.RegionDrawn with the region, as the control does when one is drawn.</summary>
    Private Shared Sub DrawRegion(ByVal f As DefinePOIForm, ByVal region As RegionOfInterest)
        Dim handlers As [Delegate] = CType(GetType(RiBitmapCtl).GetField("RegionDrawnEvent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f.RiBitmapCtl1), [Delegate])
        handlers.DynamicInvoke(f.RiBitmapCtl1, New RegionDrawnEventArg(region))
    End Sub

    Private Shared Function PixelCircle(ByVal m As Measurement, ByVal diameter As Single, ByVal x As Single, ByVal y As Single) As ROICircle
        Dim circle As New ROICircle(DistanceScaleType.Pixels, diameter)
        circle.LocationDistanceScale = DistanceScaleType.Pixels
        circle.Center(m) = New PointF(x, y)
        Return circle
    End Function

    Private Shared Function Column(ByVal f As DefinePOIForm, ByVal name As String) As String()
        Return f.POIDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells(name).Value)).ToArray()
    End Function

    Private Shared Function Numbers(ByVal f As DefinePOIForm, ByVal name As String) As Single()
        Return f.POIDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CSng(row.Cells(name).Value)).ToArray()
    End Function

    Private Shared Sub SelectRow(ByVal f As DefinePOIForm, ByVal row As Integer)
        f.POIDataGridView.CurrentCell = f.POIDataGridView.Rows(row).Cells("DescriptionColumn")
    End Sub

    Private Shared Sub CloseForm(ByVal f As DefinePOIForm)
        ' Nothing is left unsaved, so closing asks nothing.
        f.SaveToolStripButton.PerformClick()
        f.Close()
        f.Dispose()
    End Sub

#Region "Drawing"

    ''' <summary>
    ''' With the circle tool on, a circle of 20 pixels drawn at (40, 30) becomes a circle POI row
    ''' centred there, in pixels.
    ''' </summary>
    <Fact>
    Public Sub DrawingACircleAddsAPOIRow()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m).ID)
        Try
            Assert.Equal(0, f.POIDataGridView.Rows.Count)
            f.CircleToolStripButton.PerformClick()

            DrawRegion(f, PixelCircle(m, 20, 40, 30))

            Assert.Equal(New String() {"Circle"}, Column(f, "GeometryColumn"))
            Assert.Equal(New Single() {40}, Numbers(f, "LocationXColumn"))
            Assert.Equal(New Single() {30}, Numbers(f, "LocationYColumn"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    ''' <summary>
    ''' With the crosshairs (no drawing tool), a drawn region adds no POI.
    ''' </summary>
    <Fact>
    Public Sub ARegionDrawnWithTheCrosshairsAddsNothing()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m, "A").ID)
        Try
            DrawRegion(f, PixelCircle(m, 20, 40, 30))

            Assert.Equal(New String() {"A"}, Column(f, "DescriptionColumn"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    ''' <summary>
    ''' Two bright discs (radius 15 pixels, 2000 on a background of 100) centred on pixels (50, 60)
    ''' and (110, 60) become two circle POIs there. The image has 1 mm pixels and its centre at
    ''' pixel (0, 0), so the centres are at x = 0.05 m and 0.11 m, y = -0.06 m.
    ''' </summary>
    <Fact>
    Public Sub FindLEDsPutsACircleOnEachBrightSpot()
        Dim x(159, 119) As Short, y(159, 119) As Short, z(159, 119) As Short
        For c As Integer = 0 To 159
            For r As Integer = 0 To 119
                Dim level As Short = 100
                If (c - 50) ^ 2 + (r - 60) ^ 2 <= 225 OrElse (c - 110) ^ 2 + (r - 60) ^ 2 <= 225 Then level = 2000
                x(c, r) = level : y(c, r) = level : z(c, r) = level
            Next
        Next
        Dim m As New Measurement(x, y, z, 1)
        Dim file As String = Nothing
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m).ID)
        Try
            f.ShowFindLEDsButton = True
            f.FindLEDsButton.PerformClick()

            Assert.Equal(New String() {"Circle", "Circle"}, Column(f, "GeometryColumn"))
            Dim centres = Numbers(f, "LocationXColumn").Zip(Numbers(f, "LocationYColumn"), Function(cx, cy) New PointF(cx, cy)).OrderBy(Function(p) p.X).ToArray()
            Assert.Equal(0.05, centres(0).X, 4)
            Assert.Equal(-0.06, centres(0).Y, 4)
            Assert.Equal(0.11, centres(1).X, 4)
            Assert.Equal(-0.06, centres(1).Y, 4)
        Finally
            CloseForm(f)
        End Try
    End Sub

#End Region

#Region "Grid buttons"

    <Fact>
    Public Sub MoveUpAndMoveDownSwapTheCurrentRowWithItsNeighbour()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m, "A", "B", "C").ID)
        Try
            SelectRow(f, 1)
            f.MoveUpToolStripButton.PerformClick()
            Assert.Equal(New String() {"B", "A", "C"}, Column(f, "DescriptionColumn"))
            ' The moved POI stays the current row, so a second move takes it on.
            Assert.Equal(0, f.POIDataGridView.CurrentCell.RowIndex)

            f.MoveDownToolStripButton.PerformClick()
            f.MoveDownToolStripButton.PerformClick()
            Assert.Equal(New String() {"A", "C", "B"}, Column(f, "DescriptionColumn"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    ''' <summary>
    ''' The first row cannot go up nor the last one down.
    ''' </summary>
    <Fact>
    Public Sub TheEndRowsDoNotMovePastTheEnds()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m, "A", "B").ID)
        Try
            SelectRow(f, 0)
            f.MoveUpToolStripButton.PerformClick()
            SelectRow(f, 1)
            f.MoveDownToolStripButton.PerformClick()

            Assert.Equal(New String() {"A", "B"}, Column(f, "DescriptionColumn"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCurrentRow()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim f As DefinePOIForm = OpenForm(m, sets, WriteSet(sets, m, "A", "B", "C").ID)
        Try
            SelectRow(f, 1)
            f.DeleteToolStripButton.PerformClick()
            Assert.Equal(New String() {"A", "C"}, Column(f, "DescriptionColumn"))

            ' The row below takes the deleted one's place as the current row.
            f.DeleteToolStripButton.PerformClick()
            Assert.Equal(New String() {"A"}, Column(f, "DescriptionColumn"))
        Finally
            CloseForm(f)
        End Try
    End Sub

#End Region

#Region "Database"

    ''' <summary>
    ''' A circle (20 pixels at (40, 30)) and a rectangle (30 x 10 pixels at (80, 50)) drawn and
    ''' saved come back from the database, and into the form opened again, as they were drawn.
    ''' </summary>
    <Fact>
    Public Sub SavedPOIsComeBackWhenTheSetIsOpenedAgain()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim setID As Integer = WriteSet(sets, m).ID
        Dim f As DefinePOIForm = OpenForm(m, sets, setID)
        Dim descriptions() As String
        Try
            f.CircleToolStripButton.PerformClick()
            DrawRegion(f, PixelCircle(m, 20, 40, 30))
            f.RectangleToolStripButton.PerformClick()
            Dim rectangle As New ROIRectangle(DistanceScaleType.Pixels, 30, 10)
            rectangle.LocationDistanceScale = DistanceScaleType.Pixels
            rectangle.Center(m) = New PointF(80, 50)
            DrawRegion(f, rectangle)
            descriptions = Column(f, "DescriptionColumn")
        Finally
            CloseForm(f)
        End Try

        Dim readSets As New POISets()
        readSets.SetPOIDatabase(file)
        Dim read As POISet = readSets.GetPOISet(setID)
        Assert.Equal(descriptions, read.POIs.Select(Function(p) p.Description).ToArray())
        Dim circle As POIGeomC = Assert.IsType(Of POIGeomC)(read.POIs(0).POIGeometry)
        Assert.Equal(20.0F, circle.Diameter)
        Dim rectangleRead As POIGeomR = Assert.IsType(Of POIGeomR)(read.POIs(1).POIGeometry)
        Assert.Equal(30.0F, rectangleRead.Width)
        Assert.Equal(10.0F, rectangleRead.Height)

        Dim again As DefinePOIForm = OpenForm(m, readSets, setID)
        Try
            Assert.Equal(descriptions, Column(again, "DescriptionColumn"))
            Assert.Equal(New String() {"Circle", "Rectangle"}, Column(again, "GeometryColumn"))
            Assert.Equal(New Single() {40, 80}, Numbers(again, "LocationXColumn"))
            Assert.Equal(New Single() {30, 50}, Numbers(again, "LocationYColumn"))
        Finally
            CloseForm(again)
        End Try
    End Sub

#End Region

#Region "POI editors"

    ''' <summary>
    ''' Clicking a circle's geometry cell opens EditCircleDialog; a diameter of 25 pixels and an X
    ''' location of 30 typed there and confirmed show in the grid and are saved with the set.
    ''' </summary>
    <Fact>
    Public Sub EditingACircleThroughItsDialogChangesItsGeometry()
        Dim file As String = Nothing
        Dim m As Measurement = SyntheticMeasurement()
        Dim sets As POISets = NewPOIDatabase(file)
        Dim written As POISet = WriteSet(sets, m, "A")
        ' Correction factors of 1 (no view angle correction), so the click asks nothing first.
        written.POIs(0).POIGeometry.Xcorr = 1
        written.POIs(0).POIGeometry.Ycorr = 1
        written.POIs(0).POIGeometry.Zcorr = 1
        sets.WritePOISet(written)
        Dim setID As Integer = written.ID
        Dim f As DefinePOIForm = OpenForm(m, sets, setID)
        Dim opened As Boolean = False
        ' The dialog is modal, so it is filled in and confirmed from a timer tick inside its loop.
        Dim typist As New Timer With {.Interval = 50}
        AddHandler typist.Tick, Sub()
                                    Dim dialog As EditCircleDialog = Application.OpenForms.OfType(Of EditCircleDialog)().FirstOrDefault()
                                    If dialog Is Nothing Then Exit Sub
                                    typist.Stop()
                                    opened = True
                                    dialog.DiameterRiDouble.Value = 25
                                    dialog.XLocationRiDouble.Value = 30
                                    dialog.OK_Button.PerformClick()
                                    ' A dialog that OK leaves open is closed, so the test fails instead of hanging.
                                    If dialog.Visible Then dialog.Close()
                                End Sub
        Try
            typist.Start()
            Dim geometry As Integer = f.POIDataGridView.Columns("GeometryColumn").Index
            GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.POIDataGridView, New Object() {New DataGridViewCellEventArgs(geometry, 0)})

            Assert.True(opened)
            Assert.Equal(New Single() {30}, Numbers(f, "LocationXColumn"))
        Finally
            typist.Dispose()
            CloseForm(f)
        End Try

        Dim readSets As New POISets()
        readSets.SetPOIDatabase(file)
        Dim circle As POIGeomC = Assert.IsType(Of POIGeomC)(readSets.GetPOISet(setID).POIs(0).POIGeometry)
        Assert.Equal(25.0F, circle.Diameter)
        Assert.Equal(30.0F, circle.CenterLocationX)
    End Sub

#End Region

End Class
