''' <summary>
''' Keeps named sets of points of interest in a SQL Server Compact database and moves them between
''' that database, in-memory POISet objects and the dialogs and combo boxes that show them. The
''' shared field initializer prepares the working database file once, when the class is first used,
''' and each instance then builds four table adapters that share one typed data set whose tables are
''' refilled before each read, write or delete. GetPOISet(ID) rebuilds a set from its set row, its
''' point rows and per-point name/value geometry and evaluation rows, then links subset members and
''' dependencies by ID. WritePOISet stores the same layout back: it updates or inserts the set row,
''' deletes the set's old point rows and inserts them all again. A separate path reads a set of
''' marker points from an XML file.
''' </summary>
Public Class POISets

    ''' <summary>
    ''' Codes stored in the EvaluationType column of the evaluation settings table. The members from
    ''' 0 to 24 have distinct values. GetEvaluationTypeDescription has labels only for 0 to 21, so
    ''' NonUniformityLv, InFrameLv and TotalExitantLum show as Unknown.
    ''' </summary>
    Public Enum EvaluationType As Integer
        Luminance_LuminousIntensity = 0
        PcntofCenter = 1
        PcntofMax = 2
        Cx = 3
        Cy = 4
        Uprime = 5
        Vprime = 6
        CCT = 7
        Semu = 8
        MaxinRegion = 9
        MininRegion = 10
        StdDevinRegion = 11
        StdDevOverAvg = 12
        Mura = 13
        DominantWavelength = 14
        Lstar = 15
        astar = 16
        bstar = 17
        groupMinLv = 18
        groupMaxLv = 19
        groupMinDivMaxLv = 20
        DefineModule = 21
        ' Luminance as a percentage of the region's minimum, and the plain luminance in frame or
        ' as total exitant luminance.
        NonUniformityLv = 22
        InFrameLv = 23
        TotalExitantLum = 24
        ' Names the evaluation and grid code uses for the types above.
        Luminance = Luminance_LuminousIntensity
        x = Cx
        y = Cy
        u = Uprime
        v = Vprime
        Cu = Uprime
        Cv = Vprime
        CorrColorTemp = CCT
        NonUniformity = PcntofCenter
        PcntCenterLum = PcntofCenter
        PcntMaxLum = PcntofMax
        maxLv = MaxinRegion
        LumMax = MaxinRegion
        minLv = MininRegion
        LumMin = MininRegion
        stddev = StdDevinRegion
        LumPOIStdDev = StdDevinRegion
        StdDevManual = StdDevOverAvg
        LumPOIStdDevOverAvg = StdDevOverAvg
    End Enum

    ''' <summary>
    ''' Stored in the GeometryType column of each point row. GetPOISet picks the geometry class from
    ''' this value, and any value outside 0 to 5 is read as a polygon.
    ''' </summary>
    Public Enum GeometryROIType As Integer
        Circle = 0
        Ellipse = 1
        Rectangle = 2
        Polygon = 3
        Subset = 4
        Marker = 5
    End Enum

    ''' <summary>
    ''' One adapter each for the point, geometry setting, evaluation setting and set tables.
    ''' CreateTAs builds them again whenever the connection setting changes.
    ''' </summary>
    Private pta As RiPointsDataSetTableAdapters.POIPointsTableTableAdapter
    Private gta As RiPointsDataSetTableAdapters.POIPointsGeometrySettingsTableAdapter
    Private eta As RiPointsDataSetTableAdapters.POIPointsEvaluationSettingsTableAdapter
    Private sta As RiPointsDataSetTableAdapters.POISetTableTableAdapter
    ''' <summary>
    ''' Evaluating this shared initializer runs ResetPOIDatabase when the class is first used, so
    ''' the working file and connection settings are prepared before the constructor creates any
    ''' adapter.
    ''' </summary>
    Private Shared mInitialized As Boolean = ResetPOIDatabase()
    ''' <summary>
    ''' One typed data set serves every method. Code that reads Item(0) right after a fill relies on
    ''' the fill leaving only that query's rows in the table.
    ''' </summary>
    Private ds As New RiPointsDataSet
    ''' <summary>
    ''' Starts as Nothing; this class only stores and returns it through CharacterList.
    ''' </summary>
    Private mCharacterList As List(Of String) = Nothing
    
    ''' <summary>
    ''' Makes sure a working RiPoints.sdf exists in the application data folder and points the
    ''' settings at it. When the file is missing, an .mdb beside the DLL takes priority: it is
    ''' copied into the folder and handed to ConvertDatabaseToSqlCE. Otherwise the master .sdf is
    ''' copied directly. The function returns False, after a message box, only when neither source
    ''' exists, and in that case the settings lines below are skipped.
    ''' </summary>
    Private Shared Function ResetPOIDatabase() As Boolean
        Dim appdataDir As String = AppDataFolder(CurrentApplicationName.ToString)
        Dim DBPath As String = appdataDir & "\RiPoints.sdf"
        ' The folder must exist before either copy writes into it.
        If Not My.Computer.FileSystem.DirectoryExists(appdataDir) Then
            My.Computer.FileSystem.CreateDirectory(appdataDir)
        End If

        ' An existing working file is kept as it is, so sets saved earlier survive a restart; only
        ' the updater call below touches it.
        If Not My.Computer.FileSystem.FileExists(DBPath) Then

            ' The .mdb path is tried first, and the master .sdf is used only when no .mdb is
            ' found.
            Dim PtFilename As String = DLLPath() & "\PointsofInterest\Data\RiPoints.mdb"
            If Not My.Computer.FileSystem.FileExists(PtFilename) Then
                PtFilename = DLLPath() & "\PointsofInterest\Data\RiPoints_Master.sdf"
                If Not My.Computer.FileSystem.FileExists(PtFilename) Then
                    MsgBox("Cannot find: " & PtFilename)
                    Return False
                End If

                ' The master file is copied straight to the working name, so it needs no
                ' conversion.
                My.Computer.FileSystem.CopyFile(PtFilename, DBPath)
            Else
                ' The .mdb copy keeps its own file name and overwriting is allowed, so a copy left
                ' from an earlier start is replaced. The conversion target comes from the
                ' CERiPointsConnectionString setting, not from DBPath.
                Dim newfile As String = appdataDir & "\" & System.IO.Path.GetFileName(PtFilename)
                My.Computer.FileSystem.CopyFile(PtFilename, newfile, True)

                Dim connectionString As String = My.Settings.CERiPointsConnectionString
                ConvertDatabaseToSqlCE(newfile, connectionString)
            End If

        End If

        ' The settings and the updater both use a connection string built from DBPath, so the
        ' schema update runs on the working file prepared above.
        My.Settings.NewRiPointsConnectionString = "Max Database Size=4090;Data Source=" & DBPath
        My.Settings.ConfigureRIPointsConnection()
        ' This runs on every start, including when the file already existed, so files that were
        ' already there also pass through the updater.
        DatabaseUpdate.RiPointsUpdater.Update(New System.Data.SqlServerCe.SqlCeConnection("Max Database Size=4090;Data Source=" & DBPath))

        Return True

    End Function
    ' ************************************************************************************************************
    Public Sub New()
        
        ' A database chosen earlier and stored in CurrentPOIDB replaces the one set up by
        ' ResetPOIDatabase. SetPOIDatabase also runs the updater on it.
        If My.Settings.CurrentPOIDB <> "" Then
            Me.SetPOIDatabase(My.Settings.CurrentPOIDB)
        End If

        ' Runs unconditionally, so all four adapters exist after construction even when
        ' CurrentPOIDB is empty.
        Me.CreateTAs()

    End Sub
    ' ************************************************************************************************************
    Private Sub CreateTAs()

        ' Called after every change of connection setting so the adapters are created after the
        ' new setting is in place.
        Me.pta = New RiPointsDataSetTableAdapters.POIPointsTableTableAdapter
        Me.gta = New RiPointsDataSetTableAdapters.POIPointsGeometrySettingsTableAdapter
        Me.eta = New RiPointsDataSetTableAdapters.POIPointsEvaluationSettingsTableAdapter
        Me.sta = New RiPointsDataSetTableAdapters.POISetTableTableAdapter

    End Sub
    ' ************************************************************************************************************
    Public Sub SetPOIDatabase(ByVal Value As String)

        ' Writes the connection setting by name, runs the schema updater on the chosen file, and
        ' then rebuilds the adapters, in that order. Value is a file path, as
        ' MergePOIDBIntoCurrent shows by passing back what POIDBName returned.
        My.Settings("CERiPointsConnectionString") = "Max Database Size=4090;Data Source=" & Value
        DatabaseUpdate.RiPointsUpdater.Update(New System.Data.SqlServerCe.SqlCeConnection("Max Database Size=4090;Data Source=" & Value))
        Me.CreateTAs()
        ' The rows read from the previous file have no meaning in this one.
        Me.ds.Clear()

    End Sub
    ' ************************************************************************************************************
    Public ReadOnly Property POIDBName() As String
        Get
            Dim cs As String

            ' Expands the |DataDirectory| token to the program folder and writes the result into
            ' all four adapters' connections, so reading this property also changes them. The
            ' geometry adapter's string is the source for all four.
            cs = Me.gta.Connection.ConnectionString.Replace("|DataDirectory|", My.Application.Info.DirectoryPath)

            Me.pta.Connection.ConnectionString = cs
            Me.gta.Connection.ConnectionString = cs
            Me.eta.Connection.ConnectionString = cs
            Me.sta.Connection.ConnectionString = cs

            ' DataSource of a SqlCe connection is the file named in its connection string, which
            ' is why the result can be handed back to SetPOIDatabase.
            Return Me.gta.Connection.DataSource
        End Get
    End Property
    ' ************************************************************************************************************
    Public Sub MergePOIDBIntoCurrent(ByVal Value As String)

        ' The current path must be captured before SetPOIDatabase switches to the source file;
        ' otherwise there would be no way back.
        Dim oldValue As String = Me.POIDBName

        ' A path that does not exist is ignored without a message, and the current database stays
        ' active.
        If My.Computer.FileSystem.FileExists(Value) Then
            Me.SetPOIDatabase(Value)
            ' Starts as an empty array for GetPOISetList to resize. With WithNone False it holds
            ' only real sets, so share is the set count: 3 sets give upper bound 2 and share 3,
            ' and no sets give upper bound -1 and share 0.
            Dim pois(-1) As ListItem
            Me.GetPOISetList(pois, False)
            Dim share As Integer = pois.GetUpperBound(0) + 1
            ' Every set is read completely into memory while the source is active, because after
            ' switching back these adapters no longer reach that file.
            Dim newpoi(share - 1) As POISet
            For i As Integer = 0 To share - 1
                newpoi(i) = Me.GetPOISet(pois(i).ID)
            Next

            ' Switching back also clears the data set, so none of the rows read from the source
            ' remain in its tables.
            Me.SetPOIDatabase(oldValue)
            For i As Integer = 0 To share - 1
                Dim pnew As POISet = newpoi(i)
                ' ID 0 makes WritePOISet insert a new set row and give every point a new GUID,
                ' instead of overwriting a set in the target that happens to have the same number.
                pnew.ID = 0

                Me.WritePOISet(pnew)
            Next
        End If

    End Sub
    ' ************************************************************************************************************
    Public Sub ShowDefinePOIForm(ByVal Measurement As Measurement, Optional ByVal NoPrompt As Boolean = False, _
                                 Optional ByVal MarkerSize As Single = 10)

        ' Opens the form modally for the given measurement and hands it this instance. NoPrompt
        ' and MarkerSize are passed to the form before it is shown.
        Dim dpf As New DefinePOIForm(Measurement, Me)
        dpf.NoPrompt = NoPrompt
        dpf.MarkerSize = MarkerSize
        dpf.ShowDialog()

    End Sub
    ' ************************************************************************************************************
    Public Sub ShowDefinePOIFormWithAreaEntry(ByVal Measurement As Measurement)

        ' Turns on area entry and turns off column sorting; every other option keeps the form's
        ' own value.
        Dim dpf As New DefinePOIForm(Measurement, Me)
        dpf.AllowAreaEntry = True
        dpf.SortMode = DataGridViewColumnSortMode.NotSortable

        dpf.ShowDialog()

    End Sub
    ' ************************************************************************************************************
    Public Sub ShowDefinePOIFormWithAreaEntry(ByVal Measurement As Measurement, ByVal AllowThresholdEntry As Boolean)

        ' Same as the previous overload, but also turns on luminance evaluation, lets the caller
        ' choose threshold entry and hides the cursor box on the bitmap control.
        Dim dpf As New DefinePOIForm(Measurement, Me)
        dpf.AllowAreaEntry = True
        dpf.AllowThresholdEntry = AllowThresholdEntry
        dpf.EvaluateLuminance = True
        dpf.SortMode = DataGridViewColumnSortMode.NotSortable
        dpf.RiBitmapCtl1.HideCursorBox = True
        dpf.ShowDialog()

    End Sub
    ' ************************************************************************************************************
    Public Sub ShowDefinePOIFormWithAreaEntry(ByVal Measurement As Measurement, _
                                ByVal AllowThresholdEntry As Boolean, ByRef SelectedPOIID As Integer)

        Dim dpf As New DefinePOIForm(Measurement, Me)
        dpf.AllowAreaEntry = True
        dpf.AllowThresholdEntry = AllowThresholdEntry
        dpf.EvaluateLuminance = True
        dpf.SortMode = DataGridViewColumnSortMode.NotSortable
        ' The caller's value preselects a point in the form before the modal dialog opens.
        dpf.SelectedPOIID = SelectedPOIID
        dpf.RiBitmapCtl1.HideCursorBox = True
        dpf.ShowDialog()

        ' After the dialog closes, the form's choice goes back to the caller through the ByRef
        ' parameter.
        SelectedPOIID = dpf.SelectedPOIID

    End Sub
    ' ************************************************************************************************************
    Public Shared Function GetEvaluationTypeDescription(ByVal EvaluationType As POISets.EvaluationType, _
                            Optional ByVal UsePixelSum As Boolean = False) As String

        ' Maps an evaluation type to a short label. Aliases get the same label as the member they
        ' name, and any value without a Case, including 22 to 24, returns Unknown.
        Select Case EvaluationType
            Case POISets.EvaluationType.Luminance_LuminousIntensity
                ' Only code 0 depends on UsePixelSum: with it set the label is the intensity form
                ' Iv, otherwise the luminance form Lv.
                If UsePixelSum Then
                    Return "Iv"
                Else : Return "Lv"
                End If
            Case POISets.EvaluationType.PcntofCenter
                Return "% of Center"
            Case POISets.EvaluationType.PcntofMax
                Return "% of Max"
            Case POISets.EvaluationType.Cx
                Return "Cx"
            Case POISets.EvaluationType.Cy
                Return "Cy"
            Case POISets.EvaluationType.Uprime
                Return "u'"
            Case POISets.EvaluationType.Vprime
                Return "v'"
            Case POISets.EvaluationType.CCT
                Return "CCT"
            Case POISets.EvaluationType.Semu
                Return "Semu"
            Case POISets.EvaluationType.MaxinRegion
                Return "Max Lv in Region"
            Case POISets.EvaluationType.MininRegion
                Return "Min Lv in Region"
            Case POISets.EvaluationType.StdDevinRegion
                Return "Std Dev in Region"
            Case POISets.EvaluationType.StdDevOverAvg
                Return "Std Dev/Avg Lv in Region"
            Case POISets.EvaluationType.Mura
                Return "ML"
            Case POISets.EvaluationType.DominantWavelength
                Return "Dom Wavelength"
            Case POISets.EvaluationType.Lstar
                Return "L*"
            Case POISets.EvaluationType.astar
                Return "a*"
            Case POISets.EvaluationType.bstar
                Return "b*"
            Case POISets.EvaluationType.groupMinLv
                Return "Min POI Lv"
            Case POISets.EvaluationType.groupMaxLv
                Return "Max POI Lv"
            Case POISets.EvaluationType.groupMinDivMaxLv
                Return "100 X Min/Max POI Lv"
            Case POISets.EvaluationType.DefineModule
                Return "Define Module"
            Case Else
                Return "Unknown"
        End Select
    End Function
    ' ************************************************************************************************************
    Public Sub GetPOISetList(ByRef POISets() As ListItem, ByVal WithNone As Boolean)

        ' Lists every set in the database as ListItem entries holding an ID and a description, in
        ' the order GetPOISetData returns them. With WithNone the array is one slot longer and
        ' slot 0 holds ID 0 with the None text, so 3 sets give 4 entries with the sets in slots 1
        ' to 3. GetPOISet treats ID 0 as no set and returns Nothing.
        Dim pdt As RiPointsDataSet.POISetTableDataTable = Me.sta.GetPOISetData
        ' spot is the next slot to fill. Starting it at 1 after the placeholder keeps the database
        ' rows from overwriting slot 0.
        Dim spot As Integer = 0

        If WithNone = True Then
            ReDim POISets(pdt.Count)
            POISets(0) = New ListItem(0, My.Resources.NoneString)
            spot = 1
        Else
            ' With no sets this is ReDim (-1), which gives an empty array rather than an error.
            ReDim POISets(pdt.Count - 1)
        End If

        For i As Integer = 0 To pdt.Count - 1

            POISets(spot) = New ListItem(pdt(i).ID, pdt(i).POISetDescription)
            spot = spot + 1
        Next

    End Sub
    ' ************************************************************************************************************
    Public Sub GetPOISetListSpectralPhotoType(ByRef POISets() As ListItem, ByVal WithNone As Boolean,
                            ByVal SpectralType As SpectralResponseType, ByVal PhotoType As PhotometricTermType)

        ' Works like GetPOISetList but keeps only sets whose photometric term type and spectral
        ' type both equal the arguments. The array grows by one slot per match with ReDim
        ' Preserve, because the number of matches is not known in advance.
        Dim pdt As RiPointsDataSet.POISetTableDataTable = Me.sta.GetPOISetData
        ' With WithNone False and no matching set, the array passed in is never resized and comes
        ' back as it went in. The callers in this class pass an empty (-1) array for that reason.
        Dim spot As Integer = 0

        If WithNone = True Then
            ReDim POISets(0)
            POISets(0) = New ListItem(0, My.Resources.NoneString)
            spot = 1
        End If

        For i As Integer = 0 To pdt.Count - 1
            ' Both fields must match. For example, a set with the requested photometric term but a
            ' different spectral type is skipped.
            If pdt(i).PhotometricTermType = PhotoType And pdt(i).SpectralType = SpectralType Then
                ReDim Preserve POISets(spot)
                POISets(spot) = New ListItem(pdt(i).ID, pdt(i).POISetDescription)
                spot = spot + 1
            End If
        Next

    End Sub
    ' ************************************************************************************************************
    Public Sub LoadPOISetsComboBox(ByRef ComboBox As ComboBox, ByVal SpectralType As SpectralResponseType, _
                                   ByVal PhotoType As PhotometricTermType, ByVal SelectedItem As Integer)

        ' Fills the combo box with the matching sets, without a None entry, and then selects the
        ' entry whose ID equals SelectedItem.
        Dim POISets(-1) As ListItem
        GetPOISetListSpectralPhotoType(POISets, False, SpectralType, PhotoType)
        LoadComboBoxNoSelect(ComboBox, POISets)
        SetComboBoxtoListItemID(ComboBox, SelectedItem)

    End Sub
    ' ************************************************************************************************************
    Public Sub LoadPOISetsToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal SpectralType As SpectralResponseType, _
                                        ByVal PhotoType As PhotometricTermType, ByVal SelectedItem As Integer)

        Dim POISets(-1) As ListItem
        GetPOISetListSpectralPhotoType(POISets, False, SpectralType, PhotoType)
        LoadToolStripComboBoxNoSelect(ToolStripComboBox, POISets)
        SetToolStripComboBoxtoListItemID(ToolStripComboBox, SelectedItem)

    End Sub
    ' ************************************************************************************************************
    Public Sub LoadPOISetsComboBoxWithNone(ByRef ComboBox As ComboBox, ByVal SpectralType As SpectralResponseType, _
                                               ByVal PhotoType As PhotometricTermType, ByVal SelectedItem As Integer)
        ' The list starts with the ID 0 placeholder, so a SelectedItem of 0 has an entry to match.
        ' Loading and selecting are both handled by LoadComboBox here instead of two separate
        ' helpers.
        Dim POISets(-1) As ListItem
        GetPOISetListSpectralPhotoType(POISets, True, SpectralType, PhotoType)
        LoadComboBox(ComboBox, POISets, SelectedItem)

    End Sub
    ' ************************************************************************************************************
    Public Sub LoadPOISetsToolStripComboBoxWithNone(ByRef ToolStripComboBox As ToolStripComboBox, ByVal SpectralType As SpectralResponseType, _
                                               ByVal PhotoType As PhotometricTermType, ByVal SelectedItem As Integer)
        ' Same as the ComboBox version with None, but for a tool strip combo box, using the
        ' separate load and select helpers.
        Dim POISets(-1) As ListItem
        GetPOISetListSpectralPhotoType(POISets, True, SpectralType, PhotoType)
        LoadToolStripComboBoxNoSelect(ToolStripComboBox, POISets)
        SetToolStripComboBoxtoListItemID(ToolStripComboBox, SelectedItem)

    End Sub
    ' ************************************************************************************************************
    Public Sub LoadPOISetsToolStripComboBoxWithNone(ByRef ToolStripComboBox As ToolStripComboBox, ByVal SelectedItem As Integer)
        ' Unfiltered version: lists every set in the database, with the None entry first.
        Dim POISets(-1) As ListItem
        GetPOISetList(POISets, True)
        LoadToolStripComboBoxNoSelect(ToolStripComboBox, POISets)
        SetToolStripComboBoxtoListItemID(ToolStripComboBox, SelectedItem)

    End Sub
    ' ************************************************************************************************************
    Public Function GetPOISet(Optional ByVal XMLFile As String = "") As POISet

        ' Reads the set from an XML file instead of the database. An empty name makes
        ' ReadFocusModePOI use its default file in the user data folder.
        Return ReadFocusModePOI(XMLFile)

    End Function
    ' ************************************************************************************************************
    Public Function GetPOISet(ByVal ID As Integer) As POISet

        ' Rebuilds a complete POISet in three stages: the set-level fields, then each point with
        ' its geometry class, name/value settings and evaluation criteria, and finally a pass that
        ' turns stored point IDs into object references. ID 0 and an ID with no row both return
        ' Nothing.
        If ID = 0 Then Return Nothing

        Dim ps As New POISet
        Dim pnt As POI
        Dim geomType As POISets.GeometryROIType
        Dim sdr As RiPointsDataSet.POISetTableRow
        Dim pt As Integer
        Dim pointVals() As PointF
        Dim pdr As RiPointsDataSet.POIPointsTableRow
        Dim geom As POIGeom
        Dim gdr As RiPointsDataSet.POIPointsGeometrySettingsRow
        Dim edr As RiPointsDataSet.POIPointsEvaluationSettingsRow
        Dim ec As EvaluationCriteria
        ' Loads the set row into the shared table. Item(0) below relies on the fill leaving only
        ' that row there.
        Me.sta.FillPOISetRowByID(Me.ds.POISetTable, ID)
        If Me.ds.POISetTable.Count = 0 Then Return Nothing

        sdr = Me.ds.POISetTable.Item(0)
        ps.GeometryDistanceUnit = sdr.DimensionUnit
        ' Colors are stored by name and rebuilt with Color.FromName, so a name that is not a known
        ' color gives a color whose ARGB value is 0.
        ps.FailColor = Drawing.Color.FromName(sdr.FailColor)
        ps.ID = sdr.ID
        ps.Notes = sdr.Notes
        ps.PassColor = Drawing.Color.FromName(sdr.PassColor)
        ps.PhotometricTermType = sdr.PhotometricTermType
        ps.PhotometricUnitType = sdr.PhotometricUnitType
        ps.POISetDescription = sdr.POISetDescription
        ps.SpectralResponseType = sdr.SpectralType
        ps.UsePixelSum = sdr.UsePixelSum
        ' All point rows of the set are loaded at once. Their geometry and evaluation rows are
        ' fetched one point at a time inside the loop.
        Me.pta.FillPOIsByPOISetID(Me.ds.POIPointsTable, ID)
        ps.POIs.Clear()

        For Each pdr In Me.ds.POIPointsTable

            ' Each POI is given its owning set in the constructor, before any of its fields are
            ' set.
            pnt = New POI(ps)
            pnt.Description = pdr.POIDescription
            pnt.ID = pdr.ID
            ' The stored GUID is kept, so a later WritePOISet of this set under its existing ID
            ' writes the same GUID back.
            pnt.SetGUID(pdr.GUID)
            pnt.Selected = pdr.Selected
            geomType = pdr.GeometryType
            ' The geometry rows are loaded here, but they are read only after the matching
            ' geometry class has been created below.
            Me.gta.FillPOIPointsByPointID(Me.ds.POIPointsGeometrySettings, pnt.ID)
            ' pointVals and pt are reset for each point, so polygon vertices never carry over from
            ' the previous point.
            ReDim pointVals(-1)
            pt = 0

            ' An unknown type code falls back to a polygon, which then takes any Point rows as its
            ' vertices.
            Select Case geomType
                Case POISets.GeometryROIType.Circle
                    geom = New POIGeomC
                Case POISets.GeometryROIType.Ellipse
                    geom = New POIGeomE
                Case POISets.GeometryROIType.Rectangle
                    geom = New POIGeomR
                Case POISets.GeometryROIType.Polygon
                    geom = New POIGeomP
                Case POISets.GeometryROIType.Subset
                    geom = New POIGeomSubset
                Case POISets.GeometryROIType.Marker
                    geom = New POIGeomM
                Case Else
                    geom = New POIGeomP
            End Select

            ' The center and location scale come from columns of the point row; everything else
            ' comes from the name/value rows below.
            geom.CenterLocationX = pdr.LocationX
            geom.CenterLocationY = pdr.LocationY
            geom.LocationDistanceScale = pdr.LocationDistanceScale

            ' Each geometry row has a Setting name and a text Value. The name picks the property,
            ' and the value is converted with CBool, CInt or dbCSng. Rows with unrecognised names
            ' are ignored, and a setting with no row leaves the property as the constructor set
            ' it.
            For Each gdr In Me.ds.POIPointsGeometrySettings
                If gdr.Setting = "Thresholded" Then pnt.Thresholded = CBool(gdr.Value)
                If gdr.Setting = "ThresholdValue" Then pnt.ThresholdValue = dbCSng(gdr.Value)
                If gdr.Setting = "ThresholdType" Then pnt.ThresholdType = CInt(gdr.Value)
                If gdr.Setting = "LABLvRef" Then pnt.LABLvRef = dbCSng(gdr.Value)
                If gdr.Setting = "LABCxRef" Then pnt.LABCxRef = dbCSng(gdr.Value)
                If gdr.Setting = "LABCyRef" Then pnt.LABCyRef = dbCSng(gdr.Value)
                If gdr.Setting = "AreaEntry" Then pnt.AreaEntry = CBool(gdr.Value)
                If gdr.Setting = "Area" Then pnt.Area = dbCSng(gdr.Value)
                If gdr.Setting = "LocationDistanceUnit" Then geom.LocationDistanceUnit = CInt(gdr.Value)
                If gdr.Setting = "GeometryDistanceScale" Then geom.GeometryDistanceScale = CInt(gdr.Value)
                If gdr.Setting = "XCorr" Then geom.Xcorr = dbCSng(gdr.Value)
                If gdr.Setting = "YCorr" Then geom.Ycorr = dbCSng(gdr.Value)
                If gdr.Setting = "ZCorr" Then geom.Zcorr = dbCSng(gdr.Value)
                If gdr.Setting = "LvRef" Then geom.LvRef = dbCSng(gdr.Value)
                If gdr.Setting = "CxRef" Then geom.CxRef = dbCSng(gdr.Value)
                If gdr.Setting = "CyRef" Then geom.CyRef = dbCSng(gdr.Value)
                ' POIDepend holds a point ID. The reference itself is resolved after all points
                ' have been built.
                If gdr.Setting = "POIDepend" Then geom.POIDependencyID = CInt(gdr.Value)
                If gdr.Setting = "UsePOIDepend" Then geom.UsePOIDependency = CBool(gdr.Value)
                If gdr.Setting = "POIDependType" Then geom.POI_Dependency_Type = CInt(gdr.Value)
                ' This sits inside the loop, so for a point with no geometry rows it never runs
                ' and the geometry keeps the unit its class gave it.
                geom.GeometryDistanceUnit = ps.GeometryDistanceUnit

                ' Shape-specific settings are read only for the matching type. For example, a
                ' Width row on a circle is skipped.
                Select Case geomType
                    Case POISets.GeometryROIType.Circle
                        If gdr.Setting = "Diameter" Then CType(geom, POIGeomC).Diameter = dbCSng(gdr.Value)
                    Case POISets.GeometryROIType.Ellipse
                        If gdr.Setting = "Width" Then CType(geom, POIGeomE).Width = dbCSng(gdr.Value)
                        If gdr.Setting = "Height" Then CType(geom, POIGeomE).Height = dbCSng(gdr.Value)
                    Case POISets.GeometryROIType.Rectangle
                        If gdr.Setting = "Width" Then CType(geom, POIGeomR).Width = dbCSng(gdr.Value)
                        If gdr.Setting = "Height" Then CType(geom, POIGeomR).Height = dbCSng(gdr.Value)
                    Case POISets.GeometryROIType.Polygon
                        ' Vertices are appended in row order, so the polygon's vertex order is the
                        ' order in which the adapter returns the Point rows.
                        If gdr.Setting = "Point" Then
                            ReDim Preserve pointVals(pt)
                            pointVals(pt) = Me.StringtoPointF(gdr.Value)
                            pt = pt + 1
                        End If
                    Case POISets.GeometryROIType.Subset
                        ' Each Depend row holds one member point ID. The members are matched to
                        ' POI objects in the second pass.
                        If gdr.Setting = "Depend" Then
                            CType(geom, POIGeomSubset).POIIDlist.Add(CInt(gdr.Value))
                        ElseIf gdr.Setting = "GroupType" Then
                            CType(geom, POIGeomSubset).groupType = CInt(gdr.Value)
                        ElseIf gdr.Setting = "Weight" Then
                            ' Subset flags are stored as "1" or "0", and any other text reads as
                            ' False.
                            CType(geom, POIGeomSubset).weighted = IIf(gdr.Value = "1", True, False)
                        ElseIf gdr.Setting = "ShowLabels" Then
                            CType(geom, POIGeomSubset).showLabels = IIf(gdr.Value = "1", True, False)
                        End If
                    Case POISets.GeometryROIType.Marker
                        If gdr.Setting = "MarkerSize" Then CType(geom, POIGeomM).MarkerSize = dbCSng(gdr.Value)
                End Select
            Next

            ' The vertex array is assigned once, after all rows are read. A polygon with no Point
            ' rows gets an empty array.
            If geomType = POISets.GeometryROIType.Polygon Then
                CType(geom, POIGeomP).PointVals = pointVals
            End If

            pnt.POIGeometry = geom

            ' Evaluation rows are loaded by point ID, and each row becomes one EvaluationCriteria,
            ' kept in row order.
            Me.eta.FillPOIEvalsByPointID(Me.ds.POIPointsEvaluationSettings, pnt.ID)

            For Each edr In Me.ds.POIPointsEvaluationSettings
                ec = New EvaluationCriteria
                ec.EvaluationType = edr.EvaluationType
                ec.Maximum = edr.Maximum
                ec.Minimum = edr.Minimum
                ec.Size = edr.Size
                pnt.EvaluationTypes.Add(ec)
            Next

            ps.POIs.Add(pnt)
        Next

        ' This second pass runs only after every point is in ps.POIs, because a subset member or
        ' dependency may refer to a point that comes later in the rows.
        For Each pnt In ps.POIs

            If TypeOf pnt.POIGeometry Is POIGeomSubset Then
                ' For each stored member ID, the first point with that ID is linked. An ID with no
                ' matching point is dropped without an error.
                For Each j As Integer In CType(pnt.POIGeometry, POIGeomSubset).POIIDlist
                    For Each k As POI In ps.POIs
                        If k.ID = j Then
                            CType(pnt.POIGeometry, POIGeomSubset).POIlist.Add(k)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' A value of -1 means no dependency. Any other ID is looked up among this set's
            ' points, and the reference stays unset if none matches.
            If pnt.POIGeometry.POIDependencyID <> -1 Then
                For Each An As POI In ps.POIs
                    If An.ID = pnt.POIGeometry.POIDependencyID Then
                        pnt.POIGeometry.POIDependency = An
                        Exit For
                    End If
                Next
            End If
        Next

        Return ps

    End Function
    ' ************************************************************************************************************
    Public Sub WritePOISet(ByVal POISet As POISet)

        ' Stores a POISet in the current database. The set row is inserted or updated, then every
        ' existing point, geometry and evaluation row of the set is deleted and written again from
        ' POISet.POIs, which gives every point a new ID. The new set ID and point IDs are written
        ' back into the objects, so callers see the database IDs afterwards.
        Dim newrows As Boolean = False
        Dim sdr As RiPointsDataSet.POISetTableRow

        ' ID 0 means the set is not yet in the database. newrows also decides below whether the
        ' points get fresh GUIDs.
        If POISet.ID = 0 Then
            newrows = True
            sdr = Me.ds.POISetTable.NewPOISetTableRow
        Else
            ' For an existing ID the row is loaded and Item(0) is taken. An ID with no row leaves
            ' the table empty, and Item(0) then throws before anything is written.
            Me.sta.FillPOISetRowByID(Me.ds.POISetTable, POISet.ID)
            sdr = Me.ds.POISetTable.Item(0)
        End If

        sdr.DimensionUnit = POISet.GeometryDistanceUnit
        ' Colors are saved by Name, the same text that GetPOISet passes to Color.FromName.
        sdr.FailColor = POISet.FailColor.Name
        sdr.Notes = POISet.Notes
        sdr.PassColor = POISet.PassColor.Name
        sdr.PhotometricTermType = POISet.PhotometricTermType
        sdr.PhotometricUnitType = POISet.PhotometricUnitType
        sdr.POISetDescription = POISet.POISetDescription
        sdr.SpectralType = POISet.SpectralResponseType
        sdr.UsePixelSum = POISet.UsePixelSum

        If newrows Then
            Me.ds.POISetTable.AddPOISetTableRow(sdr)
        End If

        ' The set row is written before any point, so that POISet.ID is known for the POISetID
        ' column of the point rows.
        Me.sta.Update(Me.ds.POISetTable)

        If newrows Then
            ' The new key is read through GetID right after the insert, and only for a new set.
            POISet.ID = Me.sta.GetID
        End If

        ' Copying the ID into the row and accepting changes marks the row as unchanged, so a later
        ' Update of this table does not send it again.
        sdr.ID = POISet.ID
        sdr.AcceptChanges()

        Dim pnt As POI
        Dim geom As POIGeomP
        Dim evalcrit As EvaluationCriteria
        Dim geomobj As POIGeom
        Dim pdr As RiPointsDataSet.POIPointsTableRow
        Dim ptID As Integer
        Dim POIEval As RiPointsDataSet.POIPointsEvaluationSettingsRow
        Dim ptgeomMember As POIGeomSubset
        Dim ptrow As POI
        Dim gdr As RiPointsDataSet.POIPointsGeometrySettingsRow
        Dim pf As PointF

        ' The old point rows are loaded only to learn their IDs. Geometry and evaluation rows are
        ' deleted by point ID first, and then the point rows themselves are deleted by set ID.
        Me.pta.FillPOIsByPOISetID(Me.ds.POIPointsTable, POISet.ID)

        For Each pdr In Me.ds.POIPointsTable
            ptID = pdr.ID
            Me.gta.DeleteByPointID(ptID)
            Me.eta.DeleteByPointID(ptID)
        Next
        Me.pta.DeleteQuerybyPOISetID(POISet.ID)

        ' Every point becomes a new row, and its ID is whatever GetID returns after that insert,
        ' so point IDs change on every save.
        For Each pnt In POISet.POIs

            pdr = Me.ds.POIPointsTable.NewPOIPointsTableRow
            pdr.POISetID = POISet.ID
            pdr.GeometryType = pnt.GeometryROIType
            pdr.POIDescription = pnt.Description
            pdr.Selected = pnt.Selected
            pdr.LocationDistanceScale = pnt.POIGeometry.LocationDistanceScale
            pdr.LocationX = pnt.POIGeometry.CenterLocationX
            pdr.LocationY = pnt.POIGeometry.CenterLocationY
            ' A new set gets fresh GUIDs for all its points. An existing set keeps each point's
            ' GUID, so points keep their identity across saves even though their IDs change.
            If newrows Then
                pdr.GUID = Guid.NewGuid()
            Else
                pdr.GUID = pnt.guid
            End If

            Debug.WriteLine(pnt.Description)
            Me.ds.POIPointsTable.AddPOIPointsTableRow(pdr)

            Debug.WriteLine(Me.ds.POIPointsTable.Rows.Count)

            ' Sending the update after each single add lets GetID return this point's new key,
            ' which the geometry and evaluation rows need as their PointID. Rows loaded by the
            ' earlier fill are unchanged, so Update only inserts the new row.
            Me.pta.Update(Me.ds.POIPointsTable)
            pnt.ID = Me.pta.GetID

            ' Shape settings are written as name/value rows that match what GetPOISet reads. A
            ' subset writes GroupType, Weight and ShowLabels here; its member list waits for the
            ' last loop, because the members' new IDs are not all known yet.
            Select Case pnt.GeometryROIType
                Case POISets.GeometryROIType.Circle
                    geomobj = CType(pnt.POIGeometry, POIGeomC)
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Diameter"
                    ' The number goes into Value and is read back by GetPOISet with dbCSng.
                    gdr.Value = CType(geomobj, POIGeomC).Diameter
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                Case POISets.GeometryROIType.Ellipse
                    geomobj = CType(pnt.POIGeometry, POIGeomE)
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Width"
                    gdr.Value = CType(geomobj, POIGeomE).Width
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Height"
                    gdr.Value = CType(geomobj, POIGeomE).Height
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                Case POISets.GeometryROIType.Rectangle
                    geomobj = CType(pnt.POIGeometry, POIGeomR)
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Width"
                    gdr.Value = CType(geomobj, POIGeomR).Width
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Height"
                    gdr.Value = CType(geomobj, POIGeomR).Height
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                Case POISets.GeometryROIType.Polygon
                    geom = DirectCast(pnt.POIGeometry, POIGeomP)
                    Dim pts() As PointF = geom.PointVals
                    Dim curpt As Integer = 0

                    ' One Point row is written per vertex, in array order. For example, a triangle
                    ' writes three Point rows, which GetPOISet appends in the order they are
                    ' returned.
                    Do Until curpt >= pts.Length
                        pf = pts(curpt)
                        gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                        gdr.PointID = pnt.ID
                        gdr.Setting = "Point"
                        gdr.Value = Me.PointFtoString(pf)
                        Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                        curpt = curpt + 1
                    Loop

                Case POISets.GeometryROIType.Subset
                    geomobj = CType(pnt.POIGeometry, POIGeomSubset)
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "GroupType"
                    gdr.Value = CInt(CType(geomobj, POIGeomSubset).groupType)
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "Weight"
                    ' Subset Booleans are written as "1" or "0", the exact text GetPOISet tests
                    ' for.
                    gdr.Value = IIf(CType(geomobj, POIGeomSubset).weighted, "1", "0")
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "ShowLabels"
                    gdr.Value = IIf(CType(geomobj, POIGeomSubset).showLabels, "1", "0")
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

                Case POISets.GeometryROIType.Marker
                    geomobj = CType(pnt.POIGeometry, POIGeomM)
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = pnt.ID
                    gdr.Setting = "MarkerSize"
                    gdr.Value = CType(geomobj, POIGeomM).MarkerSize
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)
            End Select

            ' These common settings are written for every shape. GetPOISet reads each one by name,
            ' so the order of the rows does not matter.
            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "POIDependType"
            gdr.Value = CInt(pnt.POIGeometry.POI_Dependency_Type)
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "UsePOIDepend"
            gdr.Value = pnt.POIGeometry.UsePOIDependency
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "XCorr"
            gdr.Value = pnt.POIGeometry.Xcorr
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "YCorr"
            gdr.Value = pnt.POIGeometry.Ycorr
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "ZCorr"
            gdr.Value = pnt.POIGeometry.Zcorr
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "LvRef"
            gdr.Value = pnt.POIGeometry.LvRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "CxRef"
            gdr.Value = pnt.POIGeometry.CxRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "CyRef"
            gdr.Value = pnt.POIGeometry.CyRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "LocationDistanceUnit"
            gdr.Value = CInt(pnt.POIGeometry.LocationDistanceUnit)
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "GeometryDistanceScale"
            gdr.Value = CInt(pnt.POIGeometry.GeometryDistanceScale)
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            ' The threshold, Lab reference and area values belong to the POI rather than the
            ' geometry, but they are kept in the same geometry settings table.
            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "Thresholded"
            gdr.Value = pnt.Thresholded
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "ThresholdValue"
            gdr.Value = pnt.ThresholdValue
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "ThresholdType"
            gdr.Value = CInt(pnt.ThresholdType)
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "LABLvRef"
            gdr.Value = pnt.LABLvRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "LABCxRef"
            gdr.Value = pnt.LABCxRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "LABCyRef"
            gdr.Value = pnt.LABCyRef
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "AreaEntry"
            gdr.Value = pnt.AreaEntry
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
            gdr.PointID = pnt.ID
            gdr.Setting = "Area"
            gdr.Value = pnt.Area
            Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)

            Debug.WriteLine(vbTab & "Add Geometry")
            ' One Update per point sends all the geometry rows added for that point. Rows from
            ' earlier points were accepted by their own update and are not sent again.
            Me.gta.Update(Me.ds.POIPointsGeometrySettings)

            ' Each criterion is inserted and sent at once. The table keeps growing across points,
            ' but rows already sent are not sent again.
            For Each evalcrit In pnt.EvaluationTypes
                Debug.WriteLine(vbTab & "Add Evaluation")
                POIEval = Me.ds.POIPointsEvaluationSettings.NewPOIPointsEvaluationSettingsRow
                POIEval.PointID = pnt.ID
                POIEval.EvaluationType = evalcrit.EvaluationType
                POIEval.Maximum = evalcrit.Maximum
                POIEval.Minimum = evalcrit.Minimum
                POIEval.Size = evalcrit.Size

                Me.ds.POIPointsEvaluationSettings.AddPOIPointsEvaluationSettingsRow(POIEval)
                Me.eta.Update(Me.ds.POIPointsEvaluationSettings)
            Next
        Next

        ' Dependencies are written only after every point has its new ID, because a member or
        ' dependency target may come later in the list.
        For Each ptrow In POISet.POIs
            If ptrow.GeometryROIType = POISets.GeometryROIType.Subset Then

                ptgeomMember = CType(ptrow.POIGeometry, POIGeomSubset)

                ' Member IDs are taken from the objects, so they are the IDs assigned during this
                ' save.
                For Each k As POI In ptgeomMember.POIlist
                    gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                    gdr.PointID = ptrow.ID
                    gdr.Setting = "Depend"
                    gdr.Value = k.ID
                    Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)
                Next
            End If

            ' Only a point that has a dependency object gets a POIDepend row.
            If ptrow.POIGeometry.POIDependency Is Nothing = False Then
                gdr = Me.ds.POIPointsGeometrySettings.NewPOIPointsGeometrySettingsRow
                gdr.PointID = ptrow.ID
                gdr.Setting = "POIDepend"
                gdr.Value = ptrow.POIGeometry.POIDependency.ID
                Me.ds.POIPointsGeometrySettings.AddPOIPointsGeometrySettingsRow(gdr)
            End If

            ' The update runs once per point even when nothing was added; with no pending rows it
            ' writes nothing.
            Me.gta.Update(Me.ds.POIPointsGeometrySettings)
        Next

    End Sub
    ' ************************************************************************************************************
    Private Function PointtoString(ByVal PointObj As Point) As String

        ' Writes the point as "x, y" with a comma and a space. StringtoPoint splits the text at
        ' the first comma.
        Return CStr(PointObj.X) & ", " & CStr(PointObj.Y)

    End Function
    ' ************************************************************************************************************
    Private Function StringtoPoint(ByVal StringVal As String) As Point

        ' For example, "12, 34" splits at index 2 into "12" and " 34", which gives Point(12, 34).
        ' Text with no comma gives an index of -1, and Substring(0, -1) then throws.
        Dim spot As Integer = StringVal.IndexOf(",")
        Dim v1 As String = StringVal.Substring(0, spot)
        Dim v2 As String = StringVal.Substring(spot + 1, StringVal.Length - spot - 1)
        Dim pnt As New Point(CInt(v1), CInt(v2))
        Return pnt

    End Function
    ' ************************************************************************************************************
    Private Function PointFtoString(ByVal PointObj As PointF) As String

        ' Produces the same "x, y" form as PointtoString. Polygon vertices are stored this way in
        ' the geometry settings.
        Return CStr(PointObj.X) & ", " & CStr(PointObj.Y)

    End Function
    ' ************************************************************************************************************
    Private Function StringtoPointF(ByVal StringVal As String) As PointF

        ' For example, "1.5, 2" gives "1.5" and " 2", which CSng turns into PointF(1.5, 2).
        ' Writing and reading both follow the current culture's number format.
        Dim spot As Integer = StringVal.IndexOf(",")
        Dim v1 As String = StringVal.Substring(0, spot)
        Dim v2 As String = StringVal.Substring(spot + 1, StringVal.Length - spot - 1)
        Dim pnt As New PointF(CSng(v1), CSng(v2))
        Return pnt

    End Function
    ' ************************************************************************************************************
    Friend Sub DeletePOISetfromDatabase(ByVal ID As Integer)

        ' Removes one set together with its points and their geometry and evaluation rows,
        ' children first. The row is fetched and Item(0) taken before anything is deleted, so an
        ' ID with no row throws with the database unchanged.
        Me.sta.FillPOISetRowByID(Me.ds.POISetTable, ID)
        Dim sdr As RiPointsDataSet.POISetTableRow = Me.ds.POISetTable.Item(0)
        ' ptID is the set's ID read back from its row, not a point ID. It is used for the point
        ' and set deletes below.
        Dim ptID As Integer = sdr.ID
        Me.pta.FillPOIsByPOISetID(Me.ds.POIPointsTable, ID)

        For Each pdr As RiPointsDataSet.POIPointsTableRow In Me.ds.POIPointsTable
            Dim k As Integer = pdr.ID
            Me.gta.DeleteByPointID(k)
            Me.eta.DeleteByPointID(k)
        Next

        Me.pta.DeleteQuerybyPOISetID(ptID)
        Me.sta.DeleteByID(ptID)

    End Sub
    ' ************************************************************************************************************
    Friend Sub DeletePOISetFromDatabaseByDescription(ByVal Description As String)

        ' Only the first set the description query returns is deleted. Other sets with the same
        ' description stay, and when nothing matches, nothing is deleted.
        Me.sta.FillByPOIDescription(Me.ds.POISetTable, Description)

        If Me.ds.POISetTable.Count > 0 Then
            Dim sdr As RiPointsDataSet.POISetTableRow = Me.ds.POISetTable.Item(0)
            Me.DeletePOISetfromDatabase(sdr.ID)
        End If

    End Sub
    ' ************************************************************************************************************
    Public Property CharacterList() As List(Of String)
        Get
            ' Returns the list as it was last set, or Nothing if it was never set.
            Return mCharacterList
        End Get
        Set(ByVal value As List(Of String))
            mCharacterList = value
        End Set
    End Property
    ' ************************************************************************************************************
    Private Function ReadFocusModePOI(Optional ByVal xmlFile As String = "") As POISet

        ' Builds a POISet from an XML file of marker points. Any POI whose geometry is not a
        ' marker makes the whole read return Nothing, as does a missing file or a missing user
        ' data folder.
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim nodeVal As System.Xml.XmlNode
        Dim nodeList As System.Xml.XmlNodeList
        Dim ps As New POISet
        ' These binding flags are for creating the geometry object through InvokeMember. NonPublic
        ' lets a constructor that is not public be used.
        Dim bf As Reflection.BindingFlags = Reflection.BindingFlags.DeclaredOnly Or _
                                            Reflection.BindingFlags.Instance Or _
                                            Reflection.BindingFlags.Public Or _
                                            Reflection.BindingFlags.NonPublic Or _
                                            Reflection.BindingFlags.CreateInstance
        Dim pnt As POI
        Dim pgType As Type
        Dim geomType As String

        ' With no file name, the default is Cursor_POI_location.xml in the user data folder. If
        ' that folder did not exist, it is created and Nothing is returned, because no file can be
        ' in it yet.
        If xmlFile = "" Then
            If Not System.IO.Directory.Exists(UserDataFolder(Nothing)) Then
                System.IO.Directory.CreateDirectory(UserDataFolder(Nothing))
                Return Nothing
            End If

            xmlFile = UserDataFolder(Nothing) & "\Cursor_POI_location.xml"
        End If

        If Not System.IO.File.Exists(xmlFile) Then
            Return Nothing
        End If

        ' With no resolver, the document loads without fetching external resources such as a DTD.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(xmlFile)
        ' "//POI" finds POI elements at any depth, so every POI in the file becomes a point of
        ' this one set.
        nodeList = xmlDoc.SelectNodes("//POI")

        For Each nodeVal In nodeList
            pnt = New POI(ps)
            pnt.Description = nodeVal.SelectSingleNode("Description").InnerText
            ' ID, Selected and CurrentPOI are assigned from text through implicit conversion, so
            ' text that does not convert throws.
            pnt.ID = nodeVal.SelectSingleNode("ID").InnerText
            pnt.Selected = nodeVal.SelectSingleNode("Selected").InnerText
            pnt.CurrentPOI = nodeVal.SelectSingleNode("CurrentPOI").InnerText

            pgType = Nothing
            ' The geometry type is read from the first attribute of the POIGeometry element,
            ' whatever that attribute is named.
            geomType = nodeVal.SelectSingleNode("POIGeometry").Attributes(0).Value.ToString

            ' Only POIGeomM is accepted. Any other type ends the whole read with Nothing, so one
            ' non-marker point discards the entire set.
            If geomType = "POIGeomM" Then
                pgType = GetType(POIGeomM)
            Else
                'Skip It
                Return Nothing
            End If

            ' Creates the marker geometry through reflection with no arguments, using the binding
            ' flags above.
            pnt.POIGeometry = DirectCast(pgType.InvokeMember(Nothing, bf, Nothing, Nothing, Nothing), POIGeom)

            ' Enum fields are stored by member name and turned back into values with
            ' GetEnumeration. An unknown name yields -1, which is cast into the enum without a
            ' check.
            pnt.POIGeometry.GeometryDistanceScale = CType(GetEnumeration(nodeVal.SelectSingleNode( _
                                                                         "POIGeometry/GeometryDistanceScale").InnerText, _
                                                                         GetType(DistanceScaleType)), DistanceScaleType)
            pnt.POIGeometry.GeometryDistanceUnit = CType(GetEnumeration(nodeVal.SelectSingleNode( _
                                                                          "POIGeometry/GeometryDistanceUnit").InnerText, _
                                                                          GetType(DistanceUnitType)), DistanceUnitType)
            pnt.POIGeometry.LocationDistanceScale = CType(GetEnumeration(nodeVal.SelectSingleNode( _
                                                                          "POIGeometry/LocationDistanceScale").InnerText, _
                                                                          GetType(DistanceScaleType)), DistanceScaleType)
            pnt.POIGeometry.LocationDistanceUnit = CType(GetEnumeration(nodeVal.SelectSingleNode( _
                                                                          "POIGeometry/LocationDistanceUnit").InnerText, _
                                                                          GetType(DistanceUnitType)), DistanceUnitType)

            pnt.POIGeometry.CenterLocationX = nodeVal.SelectSingleNode("POIGeometry/CenterLocationX").InnerText()
            pnt.POIGeometry.CenterLocationY = nodeVal.SelectSingleNode("POIGeometry/CenterLocationY").InnerText()

            ' Shift is rebuilt from its Width and Height child elements.
            pnt.POIGeometry.Shift = New Size(CInt(nodeVal.SelectSingleNode("POIGeometry/Shift/Width").InnerText()),
                                             CInt(nodeVal.SelectSingleNode("POIGeometry/Shift/Height").InnerText()))

            Select Case pgType
                Case GetType(POIGeomM)
                    ' The marker size is parsed with CSng from the element's text.
                    CType(pnt.POIGeometry, POIGeomM).MarkerSize = CSng(nodeVal.SelectSingleNode("POIGeometry/MarkerSize").InnerText)
                Case Else
                    'Skip It
                    Return Nothing
            End Select

            ps.POIs.Add(pnt)
        Next

        ' Set-level fields come from the root POISet element. If a path is missing,
        ' SelectSingleNode returns Nothing and reading InnerText throws.
        ps.POISetDescription = xmlDoc.SelectSingleNode("POISet/POISetDescription").InnerText()
        ps.GeometryDistanceUnit = CType(GetEnumeration(xmlDoc.SelectSingleNode("POISet/GeometryDistanceUnit").InnerText(),
                                        GetType(DistanceUnitType)),
                                        DistanceUnitType)
        ' Colors are passed as text to XmlPassColor and XmlFailColor, while the database path uses
        ' Color.FromName.
        ps.XmlPassColor = xmlDoc.SelectSingleNode("POISet/PassColor").InnerText()
        ps.XmlFailColor = xmlDoc.SelectSingleNode("POISet/FailColor").InnerText()
        Return ps

    End Function
    ' ************************************************************************************************************
    Private Function GetEnumeration(ByVal Descriptor As String, ByVal Enumeration As Type) As Integer

        ' Returns the value of the enum member whose name exactly equals Descriptor, with case
        ' mattering, or -1 when no name matches. GetNames and GetValues list the members in the
        ' same order, so index i pairs a name with its value. For example, "Polygon" with
        ' GeometryROIType gives 3, and "polygon" gives -1.
        Dim names() As String = [Enum].GetNames(Enumeration)
        ' The Array from GetValues is converted to Integer(), so this method expects enums whose
        ' underlying type is Integer.
        Dim values() As Integer = [Enum].GetValues(Enumeration)

        For i As Integer = 0 To names.GetUpperBound(0)
            If Descriptor = names(i) Then Return values(i)
        Next

        Return -1

    End Function

End Class
