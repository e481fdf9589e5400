''' <summary>
''' The multi-area color calibrations of the system master database: a ColorCalibrations row of
''' type MultiArea, named by its description, and its areas in MultiAreaColorCalPoints (the
''' area's centre X, Y and, as Value, the ID of the color calibration used there), each with its
''' MultiAreaPointsGeometrySettings row, keyed by the point's MultiAreaPointID: the geometry
''' (MultiAreaAlgorithm Rectangle) and its width, height and description (GeometrySettings, one
''' Name=value a line). The base calibration, used outside every area, is a point of its own of
''' geometry Base.
''' </summary>
Partial Public Class Calibrations

    ''' <summary>
    ''' One entry of a description list: the text shown and the calibration's ID.
    ''' </summary>
    Public Class DescriptionEntry
        Public Property Text As String
        Public Property Value As Integer
    End Class

    Private Const AreaGeometry As String = "Rectangle"
    Private Const BaseGeometry As String = "Base"

    Private Shared Function MultiAreaCalibrations() As List(Of DataRow)
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
            Return adapter.GetData().Rows.Cast(Of DataRow).Where(Function(row) CInt(row("CalibrationType")) = ColorCalibrationType.MultiArea).ToList
        End Using
    End Function

    ''' <summary>
    ''' Lists the multi-area calibrations (IDs, descriptions, notes) and returns the ID of the
    ''' first one, or 0 when there is none.
    ''' </summary>
    Public Shared Function LoadDefaultColorCalibration(ByRef Ids() As Integer, ByRef Strings() As String, ByRef Names() As String) As Integer
        Dim rows As List(Of DataRow) = MultiAreaCalibrations()
        Ids = rows.Select(Function(row) CInt(row("ID"))).ToArray
        Strings = rows.Select(Function(row) CStr(If(IsDBNull(row("Description")), "", row("Description")))).ToArray
        Names = rows.Select(Function(row) CStr(If(IsDBNull(row("Notes")), "", row("Notes")))).ToArray
        Return If(Ids.Length > 0, Ids(0), 0)
    End Function

    ''' <summary>
    ''' The descriptions of the multi-area calibrations, the one with ColorCalID first.
    ''' </summary>
    Public Shared Function FillDescriptionComboBox(ByVal ColorCalID As Integer) As List(Of DescriptionEntry)
        Return MultiAreaCalibrations().Select(Function(row) New DescriptionEntry With {.Text = CStr(If(IsDBNull(row("Description")), "", row("Description"))), .Value = CInt(row("ID"))}) _
                                      .OrderBy(Function(entry) If(entry.Value = ColorCalID, 0, 1)).ToList
    End Function

    ''' <summary>
    ''' Saves the areas of the grid (its rows, see AddAreaRow) and the base calibration as the
    ''' multi-area calibration ColorCalID, or as a new one when ColorCalID is 0, under the
    ''' description; returns its ID.
    ''' </summary>
    Public Shared Function SaveIntensityCalibrations(ByVal ColorCalID As Integer, ByVal Description As String, ByVal Grid As DataGridView, ByVal BaseColorCalID As Integer) As Integer
        Dim calibration As New SybeRio.MultiAreaColorCalibration With {.ID = ColorCalID, .Description = Description, .BaseColorCalID = BaseColorCalID}
        For Each gridRow As DataGridViewRow In Grid.Rows
            calibration.ColorCalRectangles.Add(AreaOfRow(gridRow))
            calibration.ColorCalibrationIDs.Add(CInt(Val(gridRow.Cells("ColorCalColumn").Value)))
            calibration.ColorCalPointDescriptions.Add(CStr(gridRow.Cells("DescriptionColumn").Value))
        Next
        GetInstance.WriteMultiAreaColorCalibrationToDatabase(calibration, Nothing)
        Return calibration.ID
    End Function

    ''' <summary>
    ''' Fills the grid with the areas of the multi-area calibration of that description and
    ''' returns the calibration (Nothing when none has that description).
    ''' </summary>
    Public Shared Function LoadColorCal(ByVal Description As String, ByVal Grid As DataGridView, ByVal GeometryColumn As DataGridViewColumn) As SybeRio.MultiAreaColorCalibration
        Grid.Rows.Clear()
        Dim calibration As DataRow = MultiAreaCalibrations().FirstOrDefault(Function(row) CStr(If(IsDBNull(row("Description")), "", row("Description"))) = Description)
        If calibration Is Nothing Then Return Nothing
        Dim colorCal As SybeRio.MultiAreaColorCalibration = DirectCast(GetInstance.ReadColorCalibrationFromDatabase(CInt(calibration("ID"))), SybeRio.MultiAreaColorCalibration)
        For area As Integer = 0 To colorCal.NbrAreas - 1
            AddAreaRow(Grid, colorCal.ColorCalRectangles(area), colorCal.ColorCalPointDescriptions(area), colorCal.ColorCalibrationIDs(area))
        Next
        Return colorCal
    End Function

    ''' <summary>
    ''' Adds an area as the last row of the grid: its description, scaling (Image: the area is in
    ''' image pixels), centre, geometry and color calibration (0: none chosen yet); the row's Tag
    ''' holds its rectangle. Returns the row's index.
    ''' </summary>
    Friend Shared Function AddAreaRow(ByVal Grid As DataGridView, ByVal Area As SybeRio.POIGeomR, ByVal Description As String, ByVal ColorCalID As Integer) As Integer
        Dim index As Integer = Grid.Rows.Add()
        With Grid.Rows(index)
            .Tag = Area
            .Cells("DescriptionColumn").Value = Description
            .Cells("LocationScalingColumn").Value = "Image"
            .Cells("LocationXColumn").Value = Area.CenterLocationX
            .Cells("LocationYColumn").Value = Area.CenterLocationY
            .Cells("GeometryColumn").Value = AreaGeometry
            If ColorCalID <> 0 Then .Cells("ColorCalColumn").Value = CStr(ColorCalID)
        End With
        Return index
    End Function

    ''' <summary>
    ''' The area of a grid row: its rectangle (the row's Tag) centred on the row's X and Y.
    ''' </summary>
    Friend Shared Function AreaOfRow(ByVal Row As DataGridViewRow) As SybeRio.POIGeomR
        Dim area As SybeRio.POIGeomR = DirectCast(DirectCast(Row.Tag, SybeRio.POIGeomR).Clone, SybeRio.POIGeomR)
        area.CenterLocationX = CSng(Val(Row.Cells("LocationXColumn").Value))
        area.CenterLocationY = CSng(Val(Row.Cells("LocationYColumn").Value))
        Return area
    End Function

    ''' <summary>
    ''' Starts a new multi-area calibration: the description list shows a new, dated name.
    ''' </summary>
    Public Shared Sub MakeNewColorCal(ByVal DescriptionComboBox As ToolStripComboBox)
        DescriptionComboBox.ComboBox.DataSource = Nothing
        DescriptionComboBox.Text = "Multi-Area Color Calibration " & Format(Now, "yyyy.MM.dd.HH.mm.ss")
    End Sub

    ''' <summary>
    ''' Takes a multiarea color calibration and puts it into the database (a new one when its ID is
    ''' not saved yet, which then gets the new ID), in place of the areas it had.
    ''' </summary>
    ''' <param name="ColorCalibration">The multiarea calibration with all information</param>
    ''' <param name="TempMeas">The measurement the areas were drawn on (their rectangles are kept
    ''' as they are given, in its pixels)</param>
    Friend Sub WriteMultiAreaColorCalibrationToDatabase(ByRef ColorCalibration As SybeRio.MultiAreaColorCalibration, ByVal TempMeas As SybeRio.Measurement)
        Using calibrations As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter,
              points As New PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter,
              settings As New PMSystem_MasterDataSetTableAdapters.MultiAreaPointsGeometrySettingsTableAdapter
            Dim table As PMSystem_MasterDataSet.ColorCalibrationsDataTable = calibrations.GetData()
            Dim row As DataRow = table.Rows.Find(ColorCalibration.ID)
            Dim isNew As Boolean = row Is Nothing
            If isNew Then
                row = table.NewRow
                row("CalibrationType") = ColorCalibrationType.MultiArea
                table.Rows.Add(row)
            End If
            row("Description") = ColorCalibration.Description
            row("CalibrationDate") = Now
            calibrations.Update(table)
            If isNew Then ColorCalibration.ID = CInt(calibrations.GetData().Compute("MAX(ID)", ""))

            For Each area As DataRow In points.GetDataByColorCalID(ColorCalibration.ID).Rows
                If Not IsDBNull(area("MultiAreaPointID")) Then settings.DeleteByPointID(CInt(area("MultiAreaPointID")))
            Next
            points.DeleteByColorCalibrationID(ColorCalibration.ID)

            ' Each point is numbered after every point saved so far.
            Dim lastPoint As Object = points.GetData().Compute("MAX(MultiAreaPointID)", "")
            Dim pointID As Integer = If(IsDBNull(lastPoint), 0, CInt(lastPoint))
            Dim areas As New PMSystem_MasterDataSet.MultiAreaColorCalPointsDataTable
            Dim calibrationID As Integer = ColorCalibration.ID
            Dim addPoint = Sub(X As Single, Y As Single, ColorCalID As Integer, Geometry As String, GeometrySettings As String)
                               pointID += 1
                               Dim point As DataRow = areas.NewRow
                               point("MultiAreaPointID") = pointID
                               point("ColorCalibrationID") = calibrationID
                               point("X") = X
                               point("Y") = Y
                               point("Value") = ColorCalID
                               point("InsertDate") = Now
                               areas.Rows.Add(point)
                               settings.Insert(pointID, Geometry, GeometrySettings)
                           End Sub
            For area As Integer = 0 To ColorCalibration.NbrAreas - 1
                Dim rectangle As SybeRio.POIGeomR = ColorCalibration.ColorCalRectangles(area)
                addPoint(rectangle.CenterLocationX, rectangle.CenterLocationY, ColorCalibration.ColorCalibrationIDs(area), AreaGeometry,
                         "Width=" & rectangle.Width.ToString(Globalization.CultureInfo.InvariantCulture) & vbLf &
                         "Height=" & rectangle.Height.ToString(Globalization.CultureInfo.InvariantCulture) & vbLf &
                         "Description=" & ColorCalibration.ColorCalPointDescriptions(area))
            Next
            addPoint(0, 0, ColorCalibration.BaseColorCalID, BaseGeometry, "")
            points.Update(areas)
        End Using
        RefreshColorCalList()
    End Sub

    ''' <summary>
    ''' The areas of a multi-area calibration (each rectangle, its description and its color
    ''' calibration), its base calibration, and the color calibrations they name.
    ''' </summary>
    Private Sub ReadColorCalibrationMultiArea(ByRef colorcal As SybeRio.MultiAreaColorCalibration)
        Using points As New PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter,
              settings As New PMSystem_MasterDataSetTableAdapters.MultiAreaPointsGeometrySettingsTableAdapter
            For Each area As DataRow In points.GetDataByColorCalID(colorcal.ID).Rows
                Dim id As Integer = CInt(area("Value"))
                Dim geometry As DataRow = If(IsDBNull(area("MultiAreaPointID")), Nothing, settings.GetDataByPointID(CInt(area("MultiAreaPointID"))).Rows.Cast(Of DataRow).FirstOrDefault)
                If geometry IsNot Nothing AndAlso CStr(geometry("MultiAreaAlgorithm")) = BaseGeometry Then
                    colorcal.BaseColorCalID = id
                Else
                    Dim text As String = If(geometry Is Nothing OrElse IsDBNull(geometry("GeometrySettings")), "", CStr(geometry("GeometrySettings")))
                    Dim setting = Function(Name As String) As String
                                      Dim line As String = text.Split(ControlChars.Lf).FirstOrDefault(Function(entry) entry.StartsWith(Name & "="))
                                      Return If(line Is Nothing, "", line.Substring(Name.Length + 1))
                                  End Function
                    colorcal.ColorCalRectangles.Add(New SybeRio.POIGeomR(CSng(Val(setting("Width"))), CSng(Val(setting("Height")))) With {.CenterLocationX = CSng(area("X")), .CenterLocationY = CSng(area("Y"))})
                    colorcal.ColorCalibrationIDs.Add(id)
                    colorcal.ColorCalPointDescriptions.Add(setting("Description"))
                End If
                Dim member As SybeRio.ColorCalibration = TryCast(ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
                If member IsNot Nothing Then colorcal.Add(member)
            Next
        End Using
    End Sub

End Class
