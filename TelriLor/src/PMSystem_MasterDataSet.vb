' Typed DataSet of the system master database (calibrations, filters, measurement setups), read and written by the PMSystem_MasterDataSetTableAdapters.

<Global.System.Serializable(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.ComponentModel.ToolboxItem(True)>
Partial Public Class PMSystem_MasterDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Each table field is set once in New and registered in Tables there too, so the field and the
    ''' entry Tables(name) are one object. The typed properties read these fields directly rather
    ''' than searching Tables by name; the Camera property, by contrast, searches Tables on every
    ''' call.
    ''' </summary>
    Private ReadOnly mFlatFieldCalibration As FlatFieldCalibrationDataTable
    Private ReadOnly mFlatFieldCalibrationImage As FlatFieldCalibrationImageDataTable
    Private ReadOnly mMultiPointCal As MultiPointCalDataTable
    Private ReadOnly mMultiPointCalPoint As MultiPointCalPointDataTable
    Private ReadOnly mLinearity As LinearityDataTable
    Private ReadOnly mMap As MapDataTable
    Private ReadOnly mColorMatrices As ColorMatricesDataTable
    Private ReadOnly mAdaptiveColorCalibration As AdaptiveColorCalibrationDataTable
    Private ReadOnly mColorShiftCorrection As ColorShiftCorrectionDataTable
    Private ReadOnly mColorShiftPoints As ColorShiftPointsDataTable
    Private ReadOnly mMultiAreaColorCalPoints As MultiAreaColorCalPointsDataTable
    Private ReadOnly mMultiAreaPointsGeometrySettings As MultiAreaPointsGeometrySettingsDataTable
    ''' <summary>
    ''' The PMSystem table gets a field and a property like every other table here, so code can
    ''' reach it either as PMSystem or as Tables("PMSystem").
    ''' </summary>
    Private ReadOnly mPMSystem As PMSystemDataTable
    Private ReadOnly mDistortionCoefficients As DistortionCoefficientsDataTable
    Private ReadOnly mLensAperture As LensApertureDataTable
    ''' <summary>
    ''' mFilter and mFilterND (below) are the tables that TableAdapterManager.UpdateAll hands to its
    ''' two adapters. The camera part of this class adds XShift, YShift, Magnification and
    ''' Transmission accessors to their row classes.
    ''' </summary>
    Private ReadOnly mFilter As FilterDataTable
    Private ReadOnly mMeasurementSetup As MeasurementSetupDataTable
    Private ReadOnly mExportLabels As ExportLabelsDataTable
    Private ReadOnly mFilterND As FilterNDDataTable
    Private ReadOnly mLensDistortion As LensDistortionDataTable
    Private ReadOnly mColorCalibrations As ColorCalibrationsDataTable
    Private ReadOnly mImageScalingCalibration As ImageScalingCalibrationDataTable

    ''' <summary>
    ''' Builds all 22 tables up front, so a new data set already holds them, each empty. The Camera
    ''' table is not among them: the Camera property adds it on first use, and the set then holds
    ''' 23. Tables.Add throws DuplicateNameException when a name is already taken, so every table
    ''' constructor must set a distinct TableName.
    ''' </summary>
    Public Sub New()
        ' Passing the name to the DataSet base sets DataSetName, which DataSet XML reading and
        ' writing use as the root element name.
        MyBase.New("PMSystem_MasterDataSet")
        ' Creation order is also the order in Tables. FlatFieldCalibration is Tables(0) and
        ' ImageScalingCalibration is Tables(21), so any code that indexes Tables by number depends
        ' on this sequence.
        mFlatFieldCalibration = New FlatFieldCalibrationDataTable()
        ' A DataTable can belong to only one DataSet. Once added here, the instance cannot join
        ' another set until it is removed from this one.
        Tables.Add(mFlatFieldCalibration)
        mFlatFieldCalibrationImage = New FlatFieldCalibrationImageDataTable()
        Tables.Add(mFlatFieldCalibrationImage)
        mMultiPointCal = New MultiPointCalDataTable()
        Tables.Add(mMultiPointCal)
        mMultiPointCalPoint = New MultiPointCalPointDataTable()
        Tables.Add(mMultiPointCalPoint)
        mLinearity = New LinearityDataTable()
        Tables.Add(mLinearity)
        mMap = New MapDataTable()
        Tables.Add(mMap)
        mColorMatrices = New ColorMatricesDataTable()
        Tables.Add(mColorMatrices)
        mAdaptiveColorCalibration = New AdaptiveColorCalibrationDataTable()
        Tables.Add(mAdaptiveColorCalibration)
        mColorShiftCorrection = New ColorShiftCorrectionDataTable()
        Tables.Add(mColorShiftCorrection)
        mColorShiftPoints = New ColorShiftPointsDataTable()
        Tables.Add(mColorShiftPoints)
        mMultiAreaColorCalPoints = New MultiAreaColorCalPointsDataTable()
        Tables.Add(mMultiAreaColorCalPoints)
        mMultiAreaPointsGeometrySettings = New MultiAreaPointsGeometrySettingsDataTable()
        Tables.Add(mMultiAreaPointsGeometrySettings)
        mPMSystem = New PMSystemDataTable()
        Tables.Add(mPMSystem)
        mDistortionCoefficients = New DistortionCoefficientsDataTable()
        Tables.Add(mDistortionCoefficients)
        mLensAperture = New LensApertureDataTable()
        Tables.Add(mLensAperture)
        ' The Filter table must exist from construction on, because UpdateAll reads DataSet.Filter
        ' without checking it first.
        mFilter = New FilterDataTable()
        Tables.Add(mFilter)
        mMeasurementSetup = New MeasurementSetupDataTable()
        Tables.Add(mMeasurementSetup)
        mExportLabels = New ExportLabelsDataTable()
        Tables.Add(mExportLabels)
        ' FilterND is created here for the same reason: UpdateAll passes DataSet.FilterND straight
        ' to its adapter.
        mFilterND = New FilterNDDataTable()
        Tables.Add(mFilterND)
        mLensDistortion = New LensDistortionDataTable()
        Tables.Add(mLensDistortion)
        mColorCalibrations = New ColorCalibrationsDataTable()
        Tables.Add(mColorCalibrations)
        mImageScalingCalibration = New ImageScalingCalibrationDataTable()
        Tables.Add(mImageScalingCalibration)
    End Sub

    ''' <summary>
    ''' Returns the instance made in New. The field is ReadOnly, so every call on one data set
    ''' returns that same table for the set's whole lifetime.
    ''' </summary>
    Public ReadOnly Property FlatFieldCalibration As FlatFieldCalibrationDataTable
        Get
            Return mFlatFieldCalibration
        End Get
    End Property

    Public ReadOnly Property FlatFieldCalibrationImage As FlatFieldCalibrationImageDataTable
        Get
            Return mFlatFieldCalibrationImage
        End Get
    End Property

    Public ReadOnly Property MultiPointCal As MultiPointCalDataTable
        Get
            Return mMultiPointCal
        End Get
    End Property

    Public ReadOnly Property MultiPointCalPoint As MultiPointCalPointDataTable
        Get
            Return mMultiPointCalPoint
        End Get
    End Property

    Public ReadOnly Property Linearity As LinearityDataTable
        Get
            Return mLinearity
        End Get
    End Property

    Public ReadOnly Property Map As MapDataTable
        Get
            Return mMap
        End Get
    End Property

    Public ReadOnly Property ColorMatrices As ColorMatricesDataTable
        Get
            Return mColorMatrices
        End Get
    End Property

    Public ReadOnly Property AdaptiveColorCalibration As AdaptiveColorCalibrationDataTable
        Get
            Return mAdaptiveColorCalibration
        End Get
    End Property

    Public ReadOnly Property ColorShiftCorrection As ColorShiftCorrectionDataTable
        Get
            Return mColorShiftCorrection
        End Get
    End Property

    Public ReadOnly Property ColorShiftPoints As ColorShiftPointsDataTable
        Get
            Return mColorShiftPoints
        End Get
    End Property

    Public ReadOnly Property MultiAreaColorCalPoints As MultiAreaColorCalPointsDataTable
        Get
            Return mMultiAreaColorCalPoints
        End Get
    End Property

    Public ReadOnly Property MultiAreaPointsGeometrySettings As MultiAreaPointsGeometrySettingsDataTable
        Get
            Return mMultiAreaPointsGeometrySettings
        End Get
    End Property

    ''' <summary>
    ''' Like the other getters, this one never creates a table; it only hands out the one built in
    ''' New.
    ''' </summary>
    Public ReadOnly Property PMSystem As PMSystemDataTable
        Get
            Return mPMSystem
        End Get
    End Property

    Public ReadOnly Property DistortionCoefficients As DistortionCoefficientsDataTable
        Get
            Return mDistortionCoefficients
        End Get
    End Property

    Public ReadOnly Property LensAperture As LensApertureDataTable
        Get
            Return mLensAperture
        End Get
    End Property

    ''' <summary>
    ''' The same table object that UpdateAll saves. Rows added through it get negative FilterID
    ''' values until the data is saved.
    ''' </summary>
    Public ReadOnly Property Filter As FilterDataTable
        Get
            Return mFilter
        End Get
    End Property

    Public ReadOnly Property MeasurementSetup As MeasurementSetupDataTable
        Get
            Return mMeasurementSetup
        End Get
    End Property

    Public ReadOnly Property ExportLabels As ExportLabelsDataTable
        Get
            Return mExportLabels
        End Get
    End Property

    ''' <summary>
    ''' Returns the FilterND table created in New, the second table that UpdateAll writes back.
    ''' </summary>
    Public ReadOnly Property FilterND As FilterNDDataTable
        Get
            Return mFilterND
        End Get
    End Property

    Public ReadOnly Property LensDistortion As LensDistortionDataTable
        Get
            Return mLensDistortion
        End Get
    End Property

    Public ReadOnly Property ColorCalibrations As ColorCalibrationsDataTable
        Get
            Return mColorCalibrations
        End Get
    End Property

    Public ReadOnly Property ImageScalingCalibration As ImageScalingCalibrationDataTable
        Get
            Return mImageScalingCalibration
        End Get
    End Property

    ''' <summary>
    ''' The FlatFieldCalibration table, one typed row per record.
    ''' </summary>
    Partial Public Class FlatFieldCalibrationDataTable
        Inherits Global.System.Data.TypedTableBase(Of FlatFieldCalibrationRow)

        ''' <summary>
        ''' Defines 29 columns in a fixed order, so ID has ordinal 0 and WillDeleteSw ordinal 28. In
        ''' a row made with NewRow, every column except ID and WillDeleteSw holds DBNull until it is
        ''' set.
        ''' </summary>
        Public Sub New()
            ' The data set constructor registers the table under this name, which
            ' Tables("FlatFieldCalibration") then resolves. Lookups in Tables and Columns by name
            ' ignore case when the name is unique.
            TableName = "FlatFieldCalibration"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("CalibrationDesc", GetType(String))
            Columns.Add("LensSetID", GetType(Integer))
            Columns.Add("CamOffsetHoriz", GetType(Single))
            Columns.Add("CamOffsetVert", GetType(Single))
            Columns.Add("ScreenRadius", GetType(Single))
            Columns.Add("CameraDistance", GetType(Single))
            Columns.Add("fNumber", GetType(Single))
            Columns.Add("ExposureFactor", GetType(Single))
            ' HorzBinLevel, VertBinLevel and the other Short columns hold Int16 values. Assigning
            ' 40000 fails conversion and throws, while 32767 is the largest value they accept.
            Columns.Add("HorzBinLevel", GetType(Short))
            Columns.Add("VertBinLevel", GetType(Short))
            Columns.Add("SourceDist", GetType(Single))
            Columns.Add("SourceDia", GetType(Single))
            Columns.Add("CalOffsetHorz", GetType(Single))
            Columns.Add("CalOffsetVert", GetType(Single))
            Columns.Add("DUTDistance", GetType(Single))
            ' DistanceUnit is Short here but Integer in MeasurementSetup, so the same setting has
            ' a narrower range in this table.
            Columns.Add("DistanceUnit", GetType(Short))
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("MeasurementType", GetType(Short))
            ' CalibrationDate holds a Date value. Text assigned to it must convert to a Date, or
            ' the assignment throws.
            Columns.Add("CalibrationDate", GetType(Date))
            Columns.Add("CalibrationNotes", GetType(String))
            Columns.Add("NbrAveraged", GetType(Integer))
            Columns.Add("FFImageType", GetType(Short))
            Columns.Add("ScaleFactorCol", GetType(Single))
            Columns.Add("ScaleFactorRow", GetType(Single))
            ' LuminanceScaleFactor is Double here but Single in LensAperture, so copying a value
            ' from this table into that one can lose precision.
            Columns.Add("LuminanceScaleFactor", GetType(Double))
            Columns.Add("SpectralResponse", GetType(Short))
            Columns.Add("PhotometricUnit", GetType(Short))
            Columns.Add("WillDeleteSw", GetType(String))
            ' NewRow fills WillDeleteSw with this default, so a row added without setting that
            ' column reads back as "n". Values loaded from a data source replace the default.
            Columns("WillDeleteSw").DefaultValue = "n"
            ' With seed -1 and step -1, rows added locally receive the IDs -1, -2, -3 and so on in
            ' the order they are created. Negative numbers can never equal any zero or positive ID
            ' carried by loaded rows.
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' Making ID the primary key sets AllowDBNull to False and Unique to True on it. A row
            ' whose ID is already present throws ConstraintException when added, and Rows.Find(id)
            ' locates a row by this value.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed. The result can therefore be larger than the number of live records.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position, from 0 to Count - 1, not by ID; an index outside that range throws
        ''' IndexOutOfRangeException. The cast always succeeds because NewRowFromBuilder makes every
        ''' row a FlatFieldCalibrationRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As FlatFieldCalibrationRow
            Get
                Return CType(Rows(index), FlatFieldCalibrationRow)
            End Get
        End Property

        ''' <summary>
        ''' DataTable.NewRow and row loading go through this override, so every row in the table is
        ''' the typed class and its accessors work on any row taken from Rows.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FlatFieldCalibrationRow(builder)
        End Function

        ''' <summary>
        ''' Must name the same class that NewRowFromBuilder creates, so that what the base class
        ''' reports as the row type matches the rows the table actually holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FlatFieldCalibrationRow)
        End Function
    End Class

    Partial Public Class FlatFieldCalibrationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend keeps row construction inside the assembly, so rows come from the table's NewRow.
        ''' The builder ties the new row to its table.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Reads the column with no DBNull check. When it holds DBNull, the String conversion
        ''' throws InvalidCastException, so callers test IsNull("CalibrationDesc") first.
        ''' CameraRow.CameraType, by contrast, returns "" for DBNull.
        ''' </summary>
        Public Property CalibrationDesc As String
            Get
                Return CType(Me("CalibrationDesc"), String)
            End Get
            Set(ByVal value As String)
                ' The write marks an Unchanged row as Modified, and a row not yet saved stays
                ' Added, so the change is picked up by the next update.
                Me("CalibrationDesc") = value
            End Set
        End Property

        ''' <summary>
        ''' Has the same precondition as CalibrationDesc: a row whose notes were never set holds
        ''' DBNull, and reading it throws instead of returning an empty string.
        ''' </summary>
        Public Property CalibrationNotes As String
            Get
                Return CType(Me("CalibrationNotes"), String)
            End Get
            Set(ByVal value As String)
                Me("CalibrationNotes") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The FlatFieldCalibrationImage table, one typed row per record.
    ''' </summary>
    Partial Public Class FlatFieldCalibrationImageDataTable
        Inherits Global.System.Data.TypedTableBase(Of FlatFieldCalibrationImageRow)

        ''' <summary>
        ''' Declares nine columns and no primary key. Duplicate rows are accepted, Rows.Find throws
        ''' MissingPrimaryKeyException, and rows can only be reached by position or by filtering on
        ''' column values.
        ''' </summary>
        Public Sub New()
            TableName = "FlatFieldCalibrationImage"
            Columns.Add("pmttffID", GetType(Integer))
            Columns.Add("pmtcfID", GetType(Short))
            Columns.Add("pmndfID", GetType(Short))
            Columns.Add("BitmapID", GetType(Integer))
            Columns.Add("BackgroundCalibrationID", GetType(Integer))
            Columns.Add("pmrtID", GetType(Short))
            Columns.Add("FocusScore", GetType(Double))
            ' Bitmap holds a Byte() value. Reading it gives back a Byte array, or DBNull when the
            ' column was never set.
            Columns.Add("Bitmap", GetType(Byte()))
            Columns.Add("datetimeUTC", GetType(Date))
        End Sub

        ''' <summary>
        ''' Without a key to reject repeats, this count includes duplicate rows as well as rows
        ''' marked Deleted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Position is the only typed way to reach a row in this table; Find is unavailable because
        ''' the table has no key.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As FlatFieldCalibrationImageRow
            Get
                Return CType(Rows(index), FlatFieldCalibrationImageRow)
            End Get
        End Property

        ''' <summary>
        ''' Every row created for this table, whether by NewRow or by loading, comes through here as
        ''' a FlatFieldCalibrationImageRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FlatFieldCalibrationImageRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FlatFieldCalibrationImageRow)
        End Function
    End Class

    Partial Public Class FlatFieldCalibrationImageRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Adds no accessors of its own, so columns are read by name through the DataRow indexer,
        ''' for example row("FocusScore").
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The MultiPointCal table, one typed row per record.
    ''' </summary>
    Partial Public Class MultiPointCalDataTable
        Inherits Global.System.Data.TypedTableBase(Of MultiPointCalRow)

        ''' <summary>
        ''' Defines 16 columns, with MultiPointCalID as an auto-numbered key. The Boolean columns
        ''' StrayLight, Active, InterpolateX and InterpolateY start as DBNull, not False, in a new
        ''' row, so reading them with CBool before they are set fails.
        ''' </summary>
        Public Sub New()
            TableName = "MultiPointCal"
            Columns.Add("MultiPointCalID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("CalibrationDate", GetType(Date))
            Columns.Add("StrayLight", GetType(Boolean))
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("XScale", GetType(Single))
            Columns.Add("YScale", GetType(Single))
            Columns.Add("XOffset", GetType(Single))
            Columns.Add("YOffset", GetType(Single))
            Columns.Add("BinningX", GetType(Integer))
            Columns.Add("BinningY", GetType(Integer))
            ' NbrPoints is Short, so values above 32767 throw on assignment. The NbrPoints column
            ' in ColorShiftCorrection is Integer and accepts them.
            Columns.Add("NbrPoints", GetType(Short))
            Columns.Add("LensDistortionID", GetType(Integer))
            Columns.Add("Active", GetType(Boolean))
            Columns.Add("InterpolateX", GetType(Boolean))
            Columns.Add("InterpolateY", GetType(Boolean))
            ' New rows are numbered -1, -2, -3 and so on, following the same scheme as the other
            ' auto-numbered keys in this set.
            With Columns("MultiPointCalID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The key forbids DBNull and repeated values in MultiPointCalID; Rows.Find(id) looks
            ' rows up by it.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("MultiPointCalID")}
        End Sub

        ''' <summary>
        ''' Includes rows in the Deleted state. Reading a field of such a row throws
        ''' DeletedRowInaccessibleException, so loops over 0 to Count - 1 check RowState first.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Returns the row at a given position, whatever its RowState. Positions shift when
        ''' AcceptChanges removes deleted rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MultiPointCalRow
            Get
                Return CType(Rows(index), MultiPointCalRow)
            End Get
        End Property

        ''' <summary>
        ''' Supplies the typed row class that the cast in Item relies on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MultiPointCalRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MultiPointCalRow)
        End Function
    End Class

    Partial Public Class MultiPointCalRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' No typed accessors are declared; columns are read through the indexer by name or
        ''' ordinal.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The MultiPointCalPoint table, one typed row per record.
    ''' </summary>
    Partial Public Class MultiPointCalPointDataTable
        Inherits Global.System.Data.TypedTableBase(Of MultiPointCalPointRow)

        ''' <summary>
        ''' Defines 12 columns. The key MultiPointCalPointID is not auto-numbered, so each row needs
        ''' its ID set before it is added. A missing ID throws NoNullAllowedException, and a
        ''' repeated one throws ConstraintException.
        ''' </summary>
        Public Sub New()
            TableName = "MultiPointCalPoint"
            Columns.Add("MultiPointCalPointID", GetType(Integer))
            Columns.Add("X_um", GetType(Single))
            Columns.Add("Y_um", GetType(Single))
            Columns.Add("LensOrderNumber", GetType(Short))
            Columns.Add("ModelHeight_um", GetType(Single))
            Columns.Add("XAngle_deg", GetType(Single))
            Columns.Add("YAngle_deg", GetType(Single))
            ' MultiPointCalID here is a plain Integer column with no uniqueness, so any number of
            ' point rows can carry the same value.
            Columns.Add("MultiPointCalID", GetType(Integer))
            Columns.Add("RecordNumber", GetType(Short))
            Columns.Add("XLocation_um", GetType(Single))
            Columns.Add("YLocation_um", GetType(Single))
            Columns.Add("Height_um", GetType(Single))
            ' The key is set after all the columns are added, because PrimaryKey takes DataColumn
            ' objects that must already belong to this table.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("MultiPointCalPointID")}
        End Sub

        ''' <summary>
        ''' Counts point rows across all values of MultiPointCalID, not the rows for any one of
        ''' them.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The position-based indexer; to find a row by MultiPointCalPointID, use Rows.Find on the
        ''' key instead.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MultiPointCalPointRow
            Get
                Return CType(Rows(index), MultiPointCalPointRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MultiPointCalPointRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MultiPointCalPointRow)
        End Function
    End Class

    Partial Public Class MultiPointCalPointRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The Linearity table, one typed row per record.
    ''' </summary>
    Partial Public Class LinearityDataTable
        Inherits Global.System.Data.TypedTableBase(Of LinearityRow)

        ''' <summary>
        ''' Defines seven columns with an auto-numbered ID key. Data holds a Byte() value, and the
        ''' other columns are Integer or Date.
        ''' </summary>
        Public Sub New()
            TableName = "Linearity"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Binning", GetType(Integer))
            Columns.Add("DigitizingSpeed", GetType(Integer))
            Columns.Add("NumberOfSteps", GetType(Integer))
            Columns.Add("Data", GetType(Byte()))
            Columns.Add("Revision", GetType(Integer))
            ' This column name contains a space. Select and RowFilter expressions must write it in
            ' brackets, as [Date Modified], and indexer lookups need the exact words.
            Columns.Add("Date Modified", GetType(Date))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' ID becomes non-null and unique, and Rows.Find uses it.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position, not by ID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As LinearityRow
            Get
                Return CType(Rows(index), LinearityRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LinearityRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LinearityRow)
        End Function
    End Class

    Partial Public Class LinearityRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The Map table, one typed row per record.
    ''' </summary>
    Partial Public Class MapDataTable
        Inherits Global.System.Data.TypedTableBase(Of MapRow)

        ''' <summary>
        ''' Defines five columns. ID is the last one (ordinal 4) but is still the auto-numbered key,
        ''' because neither PrimaryKey nor AutoIncrement depends on column position.
        ''' </summary>
        Public Sub New()
            TableName = "Map"
            Columns.Add("Name", GetType(String))
            Columns.Add("Start", GetType(Integer))
            Columns.Add("HStep", GetType(Integer))
            Columns.Add("VStep", GetType(Integer))
            ' Start, HStep and VStep before it are Integer columns that stay DBNull until set.
            Columns.Add("ID", GetType(Integer))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Position 0 is the first row in Rows, which need not be the row with the lowest or
        ''' highest ID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MapRow
            Get
                Return CType(Rows(index), MapRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MapRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MapRow)
        End Function
    End Class

    Partial Public Class MapRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ColorMatrices table, one typed row per record.
    ''' </summary>
    Partial Public Class ColorMatricesDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColorMatricesRow)

        ''' <summary>
        ''' Defines 28 columns: pmcmID at ordinal 0, colorMatrixName at 1, coefficients a11 to a55
        ''' at 2 to 26, and pmccID at 27. The coefficient aRC sits at ordinal 2 + 5*(R-1) + (C-1);
        ''' a23, for example, gives 2 + 5 + 2 = 9.
        ''' </summary>
        Public Sub New()
            TableName = "ColorMatrices"
            Columns.Add("pmcmID", GetType(Integer))
            Columns.Add("colorMatrixName", GetType(String))
            ' The 25 coefficient columns are Single, and each starts as DBNull in a new row, so a
            ' matrix is only complete after all 25 have been assigned.
            Columns.Add("a11", GetType(Single))
            Columns.Add("a12", GetType(Single))
            Columns.Add("a13", GetType(Single))
            Columns.Add("a14", GetType(Single))
            Columns.Add("a15", GetType(Single))
            Columns.Add("a21", GetType(Single))
            Columns.Add("a22", GetType(Single))
            Columns.Add("a23", GetType(Single))
            Columns.Add("a24", GetType(Single))
            Columns.Add("a25", GetType(Single))
            Columns.Add("a31", GetType(Single))
            Columns.Add("a32", GetType(Single))
            Columns.Add("a33", GetType(Single))
            Columns.Add("a34", GetType(Single))
            Columns.Add("a35", GetType(Single))
            Columns.Add("a41", GetType(Single))
            Columns.Add("a42", GetType(Single))
            Columns.Add("a43", GetType(Single))
            Columns.Add("a44", GetType(Single))
            Columns.Add("a45", GetType(Single))
            Columns.Add("a51", GetType(Single))
            Columns.Add("a52", GetType(Single))
            Columns.Add("a53", GetType(Single))
            Columns.Add("a54", GetType(Single))
            Columns.Add("a55", GetType(Single))
            ' pmccID is a plain Integer column; the table sets no rule on its values.
            Columns.Add("pmccID", GetType(Integer))
            With Columns("pmcmID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' pmcmID is the key, numbered -1, -2 and so on for locally added rows.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("pmcmID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; the coefficients of the returned row are read with row("a11")
        ''' through row("a55").
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ColorMatricesRow
            Get
                Return CType(Rows(index), ColorMatricesRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColorMatricesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColorMatricesRow)
        End Function
    End Class

    Partial Public Class ColorMatricesRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The AdaptiveColorCalibration table, one typed row per record.
    ''' </summary>
    Partial Public Class AdaptiveColorCalibrationDataTable
        Inherits Global.System.Data.TypedTableBase(Of AdaptiveColorCalibrationRow)

        ''' <summary>
        ''' Defines ten columns with an auto-numbered ID. Cx, Cy and Luminance sit beside their Ref
        ''' counterparts as Single values, and ColorIndex and ColorName identify the entry.
        ''' </summary>
        Public Sub New()
            TableName = "AdaptiveColorCalibration"
            Columns.Add("ID", GetType(Integer))
            ' ColorCalibrationID is an ordinary Integer column, so many rows can share one value.
            Columns.Add("ColorCalibrationID", GetType(Integer))
            Columns.Add("Cx", GetType(Single))
            Columns.Add("Cy", GetType(Single))
            Columns.Add("Luminance", GetType(Single))
            Columns.Add("RefCx", GetType(Single))
            Columns.Add("RefCy", GetType(Single))
            Columns.Add("RefLuminance", GetType(Single))
            Columns.Add("ColorIndex", GetType(Integer))
            Columns.Add("ColorName", GetType(String))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position, whatever the row's ColorIndex.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As AdaptiveColorCalibrationRow
            Get
                Return CType(Rows(index), AdaptiveColorCalibrationRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AdaptiveColorCalibrationRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AdaptiveColorCalibrationRow)
        End Function
    End Class

    Partial Public Class AdaptiveColorCalibrationRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ColorShiftCorrection table, one typed row per record.
    ''' </summary>
    Partial Public Class ColorShiftCorrectionDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColorShiftCorrectionRow)

        ''' <summary>
        ''' Defines six columns with an auto-numbered ID. NbrPoints is Integer here, so 40000 is
        ''' accepted, unlike the Short NbrPoints of MultiPointCal.
        ''' </summary>
        Public Sub New()
            TableName = "ColorShiftCorrection"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("CalibrationDate", GetType(Date))
            ' ReferenceFilter is an Integer column; the table places no limits on its value.
            Columns.Add("ReferenceFilter", GetType(Integer))
            Columns.Add("NbrPoints", GetType(Integer))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; use Rows.Find with an ID to find a row by key.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ColorShiftCorrectionRow
            Get
                Return CType(Rows(index), ColorShiftCorrectionRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColorShiftCorrectionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColorShiftCorrectionRow)
        End Function
    End Class

    Partial Public Class ColorShiftCorrectionRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ColorShiftPoints table, one typed row per record.
    ''' </summary>
    Partial Public Class ColorShiftPointsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColorShiftPointsRow)

        ''' <summary>
        ''' Defines five columns with an auto-numbered ID. XCurve and YCurve hold Byte() values,
        ''' read back as Byte arrays, or as DBNull when unset.
        ''' </summary>
        Public Sub New()
            TableName = "ColorShiftPoints"
            Columns.Add("ID", GetType(Integer))
            ' ColorShiftCorrectionID and FilterPosition are plain Integer columns, so one
            ' correction value can appear on many rows.
            Columns.Add("ColorShiftCorrectionID", GetType(Integer))
            Columns.Add("FilterPosition", GetType(Integer))
            Columns.Add("XCurve", GetType(Byte()))
            Columns.Add("YCurve", GetType(Byte()))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position over all point rows, whichever correction they carry.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ColorShiftPointsRow
            Get
                Return CType(Rows(index), ColorShiftPointsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColorShiftPointsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColorShiftPointsRow)
        End Function
    End Class

    Partial Public Class ColorShiftPointsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The MultiAreaColorCalPoints table, one typed row per record.
    ''' </summary>
    Partial Public Class MultiAreaColorCalPointsDataTable
        Inherits Global.System.Data.TypedTableBase(Of MultiAreaColorCalPointsRow)

        ''' <summary>
        ''' Defines eight columns. The key MultiAreaColorCalPointID is the last column (ordinal 7),
        ''' and MultiAreaPointID is an ordinary column that may repeat across rows.
        ''' </summary>
        Public Sub New()
            TableName = "MultiAreaColorCalPoints"
            Columns.Add("MultiAreaPointID", GetType(Integer))
            Columns.Add("ColorCalibrationID", GetType(Integer))
            ' X, Y and Value are Double, so they keep more precision than the Single columns used
            ' in most other tables here.
            Columns.Add("X", GetType(Double))
            Columns.Add("Y", GetType(Double))
            Columns.Add("Value", GetType(Double))
            Columns.Add("InsertDate", GetType(Date))
            Columns.Add("SerNo", GetType(Integer))
            Columns.Add("MultiAreaColorCalPointID", GetType(Integer))
            ' Auto-numbering applies to the key column only; MultiAreaPointID and
            ' ColorCalibrationID must be set by the caller.
            With Columns("MultiAreaColorCalPointID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("MultiAreaColorCalPointID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position, not by MultiAreaColorCalPointID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MultiAreaColorCalPointsRow
            Get
                Return CType(Rows(index), MultiAreaColorCalPointsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MultiAreaColorCalPointsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MultiAreaColorCalPointsRow)
        End Function
    End Class

    Partial Public Class MultiAreaColorCalPointsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The MultiAreaPointsGeometrySettings table, one typed row per record.
    ''' </summary>
    Partial Public Class MultiAreaPointsGeometrySettingsDataTable
        Inherits Global.System.Data.TypedTableBase(Of MultiAreaPointsGeometrySettingsRow)

        ''' <summary>
        ''' Defines three columns. MultiAreaPointID is the key and is not auto-numbered, so the
        ''' table holds at most one row per MultiAreaPointID value, and each new row needs that
        ''' value set before it is added.
        ''' </summary>
        Public Sub New()
            TableName = "MultiAreaPointsGeometrySettings"
            Columns.Add("MultiAreaPointID", GetType(Integer))
            Columns.Add("MultiAreaAlgorithm", GetType(String))
            ' GeometrySettings and MultiAreaAlgorithm are String columns; the table does not check
            ' the format of the text.
            Columns.Add("GeometrySettings", GetType(String))
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("MultiAreaPointID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; Rows.Find(pointId) looks a row up by its MultiAreaPointID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MultiAreaPointsGeometrySettingsRow
            Get
                Return CType(Rows(index), MultiAreaPointsGeometrySettingsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MultiAreaPointsGeometrySettingsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MultiAreaPointsGeometrySettingsRow)
        End Function
    End Class

    Partial Public Class MultiAreaPointsGeometrySettingsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The PMSystem table, one typed row per record.
    ''' </summary>
    Partial Public Class PMSystemDataTable
        Inherits Global.System.Data.TypedTableBase(Of PMSystemRow)

        ''' <summary>
        ''' Defines six columns with an auto-numbered PMSystemID key. The remaining columns stay
        ''' DBNull until set.
        ''' </summary>
        Public Sub New()
            TableName = "PMSystem"
            Columns.Add("PMSystemID", GetType(Integer))
            Columns.Add("PMSystemName", GetType(String))
            Columns.Add("PMSystemSerialNumber", GetType(String))
            Columns.Add("ActiveListEditMultiPointCalID", GetType(Integer))
            Columns.Add("ActiveCalEditMultiPointCalID", GetType(Date))
            ' ActiveMeasDefGroupingID is Short, so it accepts values from -32768 to 32767.
            Columns.Add("ActiveMeasDefGroupingID", GetType(Short))
            With Columns("PMSystemID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("PMSystemID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; Rows.Find(id) looks a row up by PMSystemID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As PMSystemRow
            Get
                Return CType(Rows(index), PMSystemRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PMSystemRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PMSystemRow)
        End Function
    End Class

    Partial Public Class PMSystemRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The DistortionCoefficients table, one typed row per record.
    ''' </summary>
    Partial Public Class DistortionCoefficientsDataTable
        Inherits Global.System.Data.TypedTableBase(Of DistortionCoefficientsRow)

        ''' <summary>
        ''' Defines 19 columns and no key. LensDistortionID sits at ordinal 0, TempNum at 1, and P1
        ''' through P8 at ordinals 2 through 9. Repeated LensDistortionID values are accepted, and
        ''' Rows.Find is unavailable.
        ''' </summary>
        Public Sub New()
            TableName = "DistortionCoefficients"
            Columns.Add("LensDistortionID", GetType(Integer))
            Columns.Add("TempNum", GetType(Integer))
            ' P1 to P8 are Double, while the standard deviation, RMS and PV columns that follow
            ' are Single.
            Columns.Add("P1", GetType(Double))
            Columns.Add("P2", GetType(Double))
            Columns.Add("P3", GetType(Double))
            Columns.Add("P4", GetType(Double))
            Columns.Add("P5", GetType(Double))
            Columns.Add("P6", GetType(Double))
            Columns.Add("P7", GetType(Double))
            Columns.Add("P8", GetType(Double))
            Columns.Add("DateTaken", GetType(Date))
            Columns.Add("StandardDeviationOfSurfaceVariations", GetType(Single))
            Columns.Add("StandardDeviationOriginal", GetType(Single))
            Columns.Add("StandardDeviationStaticDynamic", GetType(Single))
            Columns.Add("StandardDeviationZero", GetType(Single))
            Columns.Add("RMSfit", GetType(Single))
            Columns.Add("RMS_OPD", GetType(Single))
            Columns.Add("PV", GetType(Single))
            Columns.Add("ReferenceYFocus", GetType(Single))
        End Sub

        ''' <summary>
        ''' With no key, this count also includes any repeated rows.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Position is the only typed way to reach a row in this table.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As DistortionCoefficientsRow
            Get
                Return CType(Rows(index), DistortionCoefficientsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DistortionCoefficientsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DistortionCoefficientsRow)
        End Function
    End Class

    Partial Public Class DistortionCoefficientsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The LensAperture table, one typed row per record.
    ''' </summary>
    Partial Public Class LensApertureDataTable
        Inherits Global.System.Data.TypedTableBase(Of LensApertureRow)

        ''' <summary>
        ''' Defines four columns. ID is the key but is not auto-numbered, so callers assign it
        ''' before adding a row, or Rows.Add throws NoNullAllowedException.
        ''' </summary>
        Public Sub New()
            TableName = "LensAperture"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("LensSetID", GetType(Integer))
            Columns.Add("Position", GetType(Integer))
            ' LuminanceScaleFactor is Single here, while the column of the same name in
            ' FlatFieldCalibration is Double.
            Columns.Add("LuminanceScaleFactor", GetType(Single))
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; look rows up by ID with Rows.Find.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As LensApertureRow
            Get
                Return CType(Rows(index), LensApertureRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LensApertureRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LensApertureRow)
        End Function
    End Class

    Partial Public Class LensApertureRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The Filter table, one typed row per record.
    ''' </summary>
    Partial Public Class FilterDataTable
        Inherits Global.System.Data.TypedTableBase(Of FilterRow)

        ''' <summary>
        ''' Defines ten columns with an auto-numbered FilterID. XShift, YShift and Magnification sit
        ''' at ordinals 7, 8 and 9 and back the FilterRow properties in the camera part.
        ''' </summary>
        Public Sub New()
            TableName = "Filter"
            Columns.Add("FilterID", GetType(Integer))
            Columns.Add("Microns", GetType(Integer))
            Columns.Add("BlueType", GetType(Boolean))
            Columns.Add("WavelengthBegin", GetType(Double))
            Columns.Add("WavelengthEnd", GetType(Double))
            Columns.Add("WavelengthCenter", GetType(Double))
            Columns.Add("SpectrometerTestID", GetType(Integer))
            ' XShift and YShift are Integer to match the CInt conversions in FilterRow. In a new
            ' row they hold DBNull, which those properties read as 0; Magnification reads as 1.0
            ' until it is set.
            Columns.Add("XShift", GetType(Integer))
            Columns.Add("YShift", GetType(Integer))
            Columns.Add("Magnification", GetType(Double))
            ' New filters get FilterID -1, -2 and so on. These values are in place before
            ' UpdateAll writes the table back.
            With Columns("FilterID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("FilterID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; the returned FilterRow exposes the shift and magnification
        ''' accessors.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As FilterRow
            Get
                Return CType(Rows(index), FilterRow)
            End Get
        End Property

        ''' <summary>
        ''' Every row in this table is a FilterRow, so the partial FilterRow class in the camera
        ''' part works on every row.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FilterRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FilterRow)
        End Function
    End Class

    Partial Public Class FilterRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The MeasurementSetup table, one typed row per record.
    ''' </summary>
    Partial Public Class MeasurementSetupDataTable
        Inherits Global.System.Data.TypedTableBase(Of MeasurementSetupRow)

        ''' <summary>
        ''' Defines 63 columns with an auto-numbered MeasurementSetupID key. Its many Boolean
        ''' columns start as DBNull, not False, so they need values before being read with CBool.
        ''' </summary>
        Public Sub New()
            TableName = "MeasurementSetup"
            Columns.Add("MeasurementSetupID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("ModelNumber", GetType(String))
            Columns.Add("Notes", GetType(String))
            Columns.Add("LastChangedDate", GetType(Date))
            Columns.Add("BinningX", GetType(Integer))
            Columns.Add("BinningY", GetType(Integer))
            Columns.Add("DigitizingSpeed", GetType(Integer))
            Columns.Add("DarkImageOptions", GetType(Integer))
            Columns.Add("ExposureLimitMethod", GetType(Integer))
            Columns.Add("SubFrameX", GetType(Integer))
            Columns.Add("SubFrameY", GetType(Integer))
            Columns.Add("SubFrameWidth", GetType(Integer))
            Columns.Add("SubFrameHeight", GetType(Integer))
            ' CaptureFilters, ExposureTimes, FixedExposureTimes, NDFilterPositions and
            ' ThresholdFilters are String columns; the table does not check what text they hold.
            Columns.Add("CaptureFilters", GetType(String))
            Columns.Add("ExposureTimes", GetType(String))
            Columns.Add("FixedExposureTimes", GetType(String))
            Columns.Add("NDFilterPositions", GetType(String))
            Columns.Add("ThresholdFilters", GetType(String))
            Columns.Add("UseFixedExposureTimes", GetType(Boolean))
            Columns.Add("AutoAdjustExposure", GetType(Boolean))
            Columns.Add("NbrFramesToAverage", GetType(Integer))
            Columns.Add("NbrDarkFramesToAverage", GetType(Integer))
            ' The ID columns from ColorCalID to ColorShiftCorrectionID are plain Integer columns
            ' that may stay DBNull.
            Columns.Add("ColorCalID", GetType(Integer))
            Columns.Add("FlatFieldID", GetType(Integer))
            Columns.Add("ImageScalingCalibrationID", GetType(Integer))
            Columns.Add("LensDistortionID", GetType(Integer))
            Columns.Add("MultiPointID", GetType(Integer))
            Columns.Add("StrayLightID", GetType(Integer))
            Columns.Add("ColorShiftCorrectionID", GetType(Integer))
            Columns.Add("DistanceUnit", GetType(Integer))
            Columns.Add("DUTDistance", GetType(Single))
            Columns.Add("GoniometerType", GetType(Integer))
            Columns.Add("PhotometricUnit", GetType(Integer))
            Columns.Add("SpectralResponse", GetType(Integer))
            Columns.Add("FluxScalingFactor", GetType(Single))
            Columns.Add("SourceRatedFlux", GetType(Single))
            Columns.Add("MakeIntensity", GetType(Boolean))
            Columns.Add("Mirror", GetType(Boolean))
            Columns.Add("Flip", GetType(Boolean))
            Columns.Add("Transpose", GetType(Boolean))
            Columns.Add("CropThreshhold", GetType(Single))
            Columns.Add("CropThresholdType", GetType(Integer))
            Columns.Add("RequestDescription", GetType(Boolean))
            Columns.Add("SaveinDatabase", GetType(Boolean))
            Columns.Add("CanCancelCapture", GetType(Boolean))
            Columns.Add("ShowBitmap", GetType(Boolean))
            Columns.Add("ShowAnalysisForm", GetType(Boolean))
            Columns.Add("Show3dPlot", GetType(Boolean))
            Columns.Add("ShowCIEColorChart", GetType(Boolean))
            Columns.Add("ShowCrossSectionGraph", GetType(Boolean))
            Columns.Add("ShowHistogram", GetType(Boolean))
            Columns.Add("ShowIsometricPlot", GetType(Boolean))
            Columns.Add("ShowStatusForm", GetType(Boolean))
            Columns.Add("WaitForExternalTrigger", GetType(Boolean))
            Columns.Add("TriggerOut", GetType(Boolean))
            ' ExposureDelay and TriggerOutDelay are Double, unlike the Single DUTDistance and flux
            ' columns above them.
            Columns.Add("ExposureDelay", GetType(Double))
            Columns.Add("TriggerOutDelay", GetType(Double))
            Columns.Add("ExposureShowOverLimitMessage", GetType(Boolean))
            Columns.Add("ApplyRADA", GetType(Boolean))
            Columns.Add("RemoveMoire", GetType(Boolean))
            Columns.Add("ShutterDoubleSweep", GetType(Boolean))
            Columns.Add("WashMeasurement", GetType(Boolean))
            With Columns("MeasurementSetupID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("MeasurementSetupID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position among all setups, including rows marked Deleted.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MeasurementSetupRow
            Get
                Return CType(Rows(index), MeasurementSetupRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MeasurementSetupRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MeasurementSetupRow)
        End Function
    End Class

    Partial Public Class MeasurementSetupRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ExportLabels table, one typed row per record.
    ''' </summary>
    Partial Public Class ExportLabelsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ExportLabelsRow)

        ''' <summary>
        ''' Defines five columns with an auto-numbered ID. Label and DisplayName are String columns,
        ''' and Enabled and UserDefined are Boolean columns that start as DBNull.
        ''' </summary>
        Public Sub New()
            TableName = "ExportLabels"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Label", GetType(String))
            Columns.Add("Enabled", GetType(Boolean))
            Columns.Add("UserDefined", GetType(Boolean))
            Columns.Add("DisplayName", GetType(String))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; look rows up by ID with Rows.Find.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ExportLabelsRow
            Get
                Return CType(Rows(index), ExportLabelsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ExportLabelsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ExportLabelsRow)
        End Function
    End Class

    Partial Public Class ExportLabelsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The FilterND table, one typed row per record.
    ''' </summary>
    Partial Public Class FilterNDDataTable
        Inherits Global.System.Data.TypedTableBase(Of FilterNDRow)

        ''' <summary>
        ''' Defines six columns with an auto-numbered FilterID. Transmission, XShift and YShift are
        ''' Single to match FilterNDRow's CSng accessors; in a new row they read as 1, 0 and 0.
        ''' Unlike Filter's Integer shifts, these keep fractions such as 0.5.
        ''' </summary>
        Public Sub New()
            TableName = "FilterND"
            Columns.Add("FilterID", GetType(Integer))
            Columns.Add("FilterDescript", GetType(String))
            Columns.Add("Position", GetType(Integer))
            Columns.Add("Transmission", GetType(Single))
            Columns.Add("XShift", GetType(Single))
            Columns.Add("YShift", GetType(Single))
            ' FilterID here is numbered independently of Filter.FilterID, so a new filter in each
            ' table can have the same value, -1.
            With Columns("FilterID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("FilterID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; the returned FilterNDRow exposes XShift, YShift and Transmission.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As FilterNDRow
            Get
                Return CType(Rows(index), FilterNDRow)
            End Get
        End Property

        ''' <summary>
        ''' Ensures every row is a FilterNDRow, the type that the accessors in the camera part
        ''' extend.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FilterNDRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FilterNDRow)
        End Function
    End Class

    Partial Public Class FilterNDRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The LensDistortion table, one typed row per record.
    ''' </summary>
    Partial Public Class LensDistortionDataTable
        Inherits Global.System.Data.TypedTableBase(Of LensDistortionRow)

        ''' <summary>
        ''' Defines eight columns with an auto-numbered LensDistortionID. CameraID and LensSetID are
        ''' plain Integer columns, and CameraDistance and fNumber are Single.
        ''' </summary>
        Public Sub New()
            TableName = "LensDistortion"
            Columns.Add("LensDistortionID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("CalibrationDate", GetType(Date))
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("LensSetID", GetType(Integer))
            Columns.Add("CameraDistance", GetType(Single))
            Columns.Add("fNumber", GetType(Single))
            Columns.Add("Notes", GetType(String))
            With Columns("LensDistortionID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("LensDistortionID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; look rows up by LensDistortionID with Rows.Find.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As LensDistortionRow
            Get
                Return CType(Rows(index), LensDistortionRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LensDistortionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LensDistortionRow)
        End Function
    End Class

    Partial Public Class LensDistortionRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ColorCalibrations table, one typed row per record.
    ''' </summary>
    Partial Public Class ColorCalibrationsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColorCalibrationsRow)

        ''' <summary>
        ''' Defines six columns with an auto-numbered ID. CalibrationType and CameraID are plain
        ''' Integer columns, and Notes and Description are String columns that may stay DBNull.
        ''' </summary>
        Public Sub New()
            TableName = "ColorCalibrations"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("CalibrationType", GetType(Integer))
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("CalibrationDate", GetType(Date))
            Columns.Add("Notes", GetType(String))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; look rows up by ID with Rows.Find.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ColorCalibrationsRow
            Get
                Return CType(Rows(index), ColorCalibrationsRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColorCalibrationsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColorCalibrationsRow)
        End Function
    End Class

    Partial Public Class ColorCalibrationsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ImageScalingCalibration table, one typed row per record.
    ''' </summary>
    Partial Public Class ImageScalingCalibrationDataTable
        Inherits Global.System.Data.TypedTableBase(Of ImageScalingCalibrationRow)

        ''' <summary>
        ''' Defines ten columns with an auto-numbered ID. ScaleFactorCol and ScaleFactorRow are
        ''' Single, as are the columns of the same names in FlatFieldCalibration, so values pass
        ''' between the two tables without conversion.
        ''' </summary>
        Public Sub New()
            TableName = "ImageScalingCalibration"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("CalibratedDateTime", GetType(Date))
            Columns.Add("LensSetID", GetType(Integer))
            Columns.Add("LensDistortionID", GetType(Integer))
            Columns.Add("CameraDistance", GetType(Single))
            ' ImageSizeInMicrons and Pixels are both Single, so fractional values are kept.
            Columns.Add("ImageSizeInMicrons", GetType(Single))
            Columns.Add("Pixels", GetType(Single))
            Columns.Add("ScaleFactorCol", GetType(Single))
            Columns.Add("ScaleFactorRow", GetType(Single))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position; look rows up by ID with Rows.Find.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ImageScalingCalibrationRow
            Get
                Return CType(Rows(index), ImageScalingCalibrationRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ImageScalingCalibrationRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ImageScalingCalibrationRow)
        End Function
    End Class

    Partial Public Class ImageScalingCalibrationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Like every row class here, this one is created only through its table, so each row
        ''' belongs to a table from the start.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
