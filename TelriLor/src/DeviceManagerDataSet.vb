' Typed DataSet of the device manager database: the spectrometers, their filters and the spectral efficiency of each filter, and the region a moire measurement is taken in.

<Global.System.Serializable(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.ComponentModel.ToolboxItem(True)>
Partial Public Class DeviceManagerDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Each table is built once by the constructor and kept for the life of the set. The properties
    ''' below always hand back these same instances, so rows added through one reference are seen
    ''' through every other.
    ''' </summary>
    Private ReadOnly mSpectrometers As SpectrometersDataTable
    Private ReadOnly mFilters As FiltersDataTable
    Private ReadOnly mSpectralEfficiency As SpectralEfficiencyDataTable
    Private ReadOnly mMoireRegion As MoireRegionDataTable

    ''' <summary>
    ''' The set is named DeviceManagerDataSet, and its four tables are added to Tables in a fixed
    ''' order: Spectrometers, Filters, SpectralEfficiency and MoireRegion. No DataRelation is added,
    ''' so nothing here ties a filter's or an efficiency row's ID to a row of another table.
    ''' </summary>
    Public Sub New()
        MyBase.New("DeviceManagerDataSet")
        mSpectrometers = New SpectrometersDataTable()
        Tables.Add(mSpectrometers)
        mFilters = New FiltersDataTable()
        Tables.Add(mFilters)
        mSpectralEfficiency = New SpectralEfficiencyDataTable()
        Tables.Add(mSpectralEfficiency)
        mMoireRegion = New MoireRegionDataTable()
        Tables.Add(mMoireRegion)
    End Sub

    ''' <summary>
    ''' The same table object on every call; it is created in the constructor and never replaced.
    ''' </summary>
    Public ReadOnly Property Spectrometers As SpectrometersDataTable
        Get
            Return mSpectrometers
        End Get
    End Property

    Public ReadOnly Property Filters As FiltersDataTable
        Get
            Return mFilters
        End Get
    End Property

    Public ReadOnly Property SpectralEfficiency As SpectralEfficiencyDataTable
        Get
            Return mSpectralEfficiency
        End Get
    End Property

    Public ReadOnly Property MoireRegion As MoireRegionDataTable
        Get
            Return mMoireRegion
        End Get
    End Property

    ''' <summary>
    ''' The Spectrometers table, one typed row per record.
    ''' </summary>
    Partial Public Class SpectrometersDataTable
        Inherits Global.System.Data.TypedTableBase(Of SpectrometersRow)

        ''' <summary>
        ''' The ID column counts down from -1, so rows added in memory get -1, -2, -3 and so on.
        ''' Making it the primary key makes it unique and non-null, so adding a row with an ID
        ''' already present throws a ConstraintException.
        ''' </summary>
        Public Sub New()
            TableName = "Spectrometers"
            Columns.Add("SpectrometerID", GetType(Integer))
            Columns.Add("SpectrometerName", GetType(String))
            Columns.Add("InstallationType", GetType(Integer))
            Columns.Add("IsDefault", GetType(Boolean))
            With Columns("SpectrometerID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("SpectrometerID")}
        End Sub

        ''' <summary>
        ''' Rows.Count also counts rows marked Deleted until AcceptChanges runs. After
        ''' DeviceManager's Delete calls, the count stays the same until the table adapter's Update
        ''' has been applied.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so an index outside 0 to Count - 1 throws. The cast works because
        ''' NewRowFromBuilder makes every row of this table a SpectrometersRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As SpectrometersRow
            Get
                Return CType(Rows(index), SpectrometersRow)
            End Get
        End Property

        ''' <summary>
        ''' DataTable calls this for NewRow and when rows are loaded or filled, so each row is
        ''' created as the typed row class. Without it, the casts in Item and in the GetData loops
        ''' would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SpectrometersRow(builder)
        End Function

        ''' <summary>
        ''' Lets the base table create arrays of the typed row class rather than plain DataRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SpectrometersRow)
        End Function
    End Class

    Partial Public Class SpectrometersRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' A null ID in the column would make the Integer conversion throw. A row that has been
        ''' deleted cannot be read at all, which is why DeviceManager reads FilterID before calling
        ''' Delete.
        ''' </summary>
        Public Property SpectrometerID As Integer
            Get
                Return CType(Me("SpectrometerID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SpectrometerID") = value
            End Set
        End Property

        ''' <summary>
        ''' DeviceManager and the camera settings dialog compare this name to pick out
        ''' spectrometers. The comparison is exact, so several rows with the same name are all
        ''' matched.
        ''' </summary>
        Public Property SpectrometerName As String
            Get
                Return CType(Me("SpectrometerName"), String)
            End Get
            Set(ByVal value As String)
                Me("SpectrometerName") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The Filters table, one typed row per record.
    ''' </summary>
    Partial Public Class FiltersDataTable
        Inherits Global.System.Data.TypedTableBase(Of FiltersRow)

        ''' <summary>
        ''' Same layout as Spectrometers: FilterID counts down from -1 and is the unique key.
        ''' SpectrometerID is a plain integer column with no constraint on what it refers to.
        ''' </summary>
        Public Sub New()
            TableName = "Filters"
            Columns.Add("FilterID", GetType(Integer))
            Columns.Add("SpectrometerID", GetType(Integer))
            Columns.Add("FilterName", GetType(String))
            With Columns("FilterID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("FilterID")}
        End Sub

        ''' <summary>
        ''' Includes rows marked Deleted, as in Spectrometers.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As FiltersRow
            Get
                Return CType(Rows(index), FiltersRow)
            End Get
        End Property

        ''' <summary>
        ''' Ensures every row of this table is a FiltersRow, which the cast in Item relies on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FiltersRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FiltersRow)
        End Function
    End Class

    Partial Public Class FiltersRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property FilterID As Integer
            Get
                Return CType(Me("FilterID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("FilterID") = value
            End Set
        End Property

        ''' <summary>
        ''' Links the filter to a spectrometer. DeviceManager gathers a filter's FilterID whenever
        ''' this value is among the IDs of the spectrometers with the given name.
        ''' </summary>
        Public Property SpectrometerID As Integer
            Get
                Return CType(Me("SpectrometerID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SpectrometerID") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The SpectralEfficiency table, one typed row per record.
    ''' </summary>
    Partial Public Class SpectralEfficiencyDataTable
        Inherits Global.System.Data.TypedTableBase(Of SpectralEfficiencyRow)

        ''' <summary>
        ''' One row per measured point of a filter's efficiency, with Wavelength and Efficiency
        ''' stored as Single. ID counts down from -1 and is the unique key.
        ''' </summary>
        Public Sub New()
            TableName = "SpectralEfficiency"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("FilterID", GetType(Integer))
            Columns.Add("Wavelength", GetType(Single))
            Columns.Add("Efficiency", GetType(Single))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        ''' <summary>
        ''' Deleted rows stay counted until AcceptChanges. SpectralEfficiency.Update in
        ''' DeviceManager sends those deletions to the database.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As SpectralEfficiencyRow
            Get
                Return CType(Rows(index), SpectralEfficiencyRow)
            End Get
        End Property

        ''' <summary>
        ''' Makes each row a SpectralEfficiencyRow, so loops over GetData can type their variable
        ''' that way.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SpectralEfficiencyRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SpectralEfficiencyRow)
        End Function
    End Class

    Partial Public Class SpectralEfficiencyRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The only typed column of this row class. DeviceManager deletes a row when this ID
        ''' belongs to one of the matched filters.
        ''' </summary>
        Public Property FilterID As Integer
            Get
                Return CType(Me("FilterID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("FilterID") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The MoireRegion table, one typed row per record.
    ''' </summary>
    Partial Public Class MoireRegionDataTable
        Inherits Global.System.Data.TypedTableBase(Of MoireRegionRow)

        ''' <summary>
        ''' A rectangle in integer pixels, stored per camera serial number. ID counts down from -1
        ''' and is the unique key; nothing here stops two rows from sharing a serial number.
        ''' </summary>
        Public Sub New()
            TableName = "MoireRegion"
            Columns.Add("ID", GetType(Integer))
            Columns.Add("CameraSerialNumber", GetType(String))
            Columns.Add("RegionLeft", GetType(Integer))
            Columns.Add("RegionTop", GetType(Integer))
            Columns.Add("RegionWidth", GetType(Integer))
            Columns.Add("RegionHeight", GetType(Integer))
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        ''' <summary>
        ''' Counts rows marked Deleted as well, until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As MoireRegionRow
            Get
                Return CType(Rows(index), MoireRegionRow)
            End Get
        End Property

        ''' <summary>
        ''' Makes each row a MoireRegionRow, the class the cast in Item relies on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MoireRegionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MoireRegionRow)
        End Function
    End Class

    Partial Public Class MoireRegionRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' This row class has no typed properties, so its columns are read and written by name, for
        ''' example row("RegionLeft").
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
