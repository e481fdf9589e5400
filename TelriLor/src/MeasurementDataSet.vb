' Typed DataSet of a measurement database (measurements and the statistics of their images), read and written by the MeasurementDataSetTableAdapters.

<Global.System.Serializable(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.ComponentModel.ToolboxItem(True)>
Partial Public Class MeasurementDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Both tables are created once in the constructor and never replaced, so the properties below
    ''' always return the same instances.
    ''' </summary>
    Private ReadOnly mMeasurement As MeasurementDataTable
    Private ReadOnly mImageStats As ImageStatsDataTable

    Public Sub New()
        ' The name passed here becomes the DataSetName, which is also the root element when the
        ' set is written as XML.
        MyBase.New("MeasurementDataSet")
        mMeasurement = New MeasurementDataTable()
        ' Each table must be added to Tables to belong to this set. No relation between
        ' ImageStats.MeasurementID and Measurement.ID is declared, so no cascade or parent check
        ' applies.
        Tables.Add(mMeasurement)
        mImageStats = New ImageStatsDataTable()
        Tables.Add(mImageStats)
    End Sub

    Public ReadOnly Property Measurement As MeasurementDataTable
        Get
            Return mMeasurement
        End Get
    End Property

    Public ReadOnly Property ImageStats As ImageStatsDataTable
        Get
            Return mImageStats
        End Get
    End Property

    ''' <summary>
    ''' The Measurement table, one typed row per record.
    ''' </summary>
    Partial Public Class MeasurementDataTable
        Inherits Global.System.Data.TypedTableBase(Of MeasurementRow)

        Public Sub New()
            TableName = "Measurement"
            ' Columns are looked up by name, such as Columns("ID") below. Renaming one means
            ' changing every lookup, and the order of the Add calls sets the order of each row's
            ' ItemArray.
            Columns.Add("ID", GetType(Integer))
            Columns.Add("Measurement", GetType(String))
            Columns.Add("SpectralComputeWidth_Min", GetType(Single))
            Columns.Add("SpectralComputeWidth_Plus", GetType(Single))
            Columns.Add("Size", GetType(Integer))
            Columns.Add("Device", GetType(String))
            Columns.Add("Synchronization", GetType(Short))
            Columns.Add("ReplayCnt", GetType(Integer))
            Columns.Add("Ra", GetType(Single))
            Columns.Add("Rz", GetType(Single))
            Columns.Add("Rq", GetType(Single))
            Columns.Add("Rmin", GetType(Single))
            Columns.Add("SF", GetType(Short))
            Columns.Add("AddFFT", GetType(Short))
            Columns.Add("SelPoints", GetType(Short))
            Columns.Add("MeasurementDesc", GetType(String))
            Columns.Add("CreationDate", GetType(Date))
            Columns.Add("ModificationDate", GetType(Date))
            Columns.Add("RDF1", GetType(Single))
            Columns.Add("RDF2", GetType(Single))
            Columns.Add("RDF3", GetType(Single))
            Columns.Add("RDF4", GetType(Single))
            Columns.Add("RDF5", GetType(Single))
            Columns.Add("RDF6", GetType(Single))
            Columns.Add("RDF7", GetType(Single))
            Columns.Add("RDF8", GetType(Single))
            Columns.Add("CoupledPeaksIDs", GetType(String))
            Columns.Add("PixelSize", GetType(Double))
            Columns.Add("EdgeMarginPercent", GetType(Single))
            Columns.Add("XCalibCoeffs", GetType(String))
            Columns.Add("YCalibCoeffs", GetType(String))
            Columns.Add("ZCalibCoeffs", GetType(String))
            Columns.Add("IsCalibrated", GetType(Boolean))
            Columns.Add("spectAq_Corr1", GetType(Single))
            Columns.Add("spectAq_Corr2", GetType(Single))
            Columns.Add("spectAq_Corr3", GetType(Single))
            Columns.Add("spectAq_Corr4", GetType(Single))
            Columns.Add("UserChar", GetType(String))
            Columns.Add("Temperature", GetType(Double))
            Columns.Add("Port", GetType(String))
            Columns.Add("BaudRate", GetType(Integer))
            Columns.Add("Parity", GetType(String))
            Columns.Add("DataBits", GetType(Integer))
            Columns.Add("StopBits", GetType(String))
            Columns.Add("Handshaking", GetType(String))
            Columns.Add("ConnectionStatus", GetType(String))
            Columns.Add("Results", GetType(String))
            ' The TrisX, TrisY and TrisZ columns hold raw byte arrays; their contents are not
            ' interpreted here.
            Columns.Add("TrisX", GetType(Byte()))
            Columns.Add("TrisY", GetType(Byte()))
            Columns.Add("TrisZ", GetType(Byte()))
            ' With a seed and step of -1, rows added in memory get IDs -1, -2, -3 and so on. These
            ' stay below zero, clear of any positive IDs loaded from a database.
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The key makes ID unique and non-null, so Rows.Find works by ID. Adding a row whose
            ' ID is already present throws a ConstraintException.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        ''' <summary>
        ''' Rows.Count includes rows marked deleted until AcceptChanges, so this count can be larger
        ''' than the number of live records.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexing goes straight to Rows, so deleted rows are returned too, and an index outside 0
        ''' to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MeasurementRow
            Get
                Return CType(Rows(index), MeasurementRow)
            End Get
        End Property

        ''' <summary>
        ''' DataTable.NewRow calls this, which is why NewRow here returns a MeasurementRow and a
        ''' CType to that type succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MeasurementRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it creates row arrays, so methods such as Select return
        ''' MeasurementRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MeasurementRow)
        End Function
    End Class

    Partial Public Class MeasurementRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend and builder-only, so rows come from the table's NewRow rather than from outside
        ''' code.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The ImageStats table, one typed row per record.
    ''' </summary>
    Partial Public Class ImageStatsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ImageStatsRow)

        Public Sub New()
            TableName = "ImageStats"
            Columns.Add("ID", GetType(Integer))
            ' MeasurementID refers to a Measurement row's ID only by value. Nothing here enforces
            ' that the parent row exists.
            Columns.Add("MeasurementID", GetType(Integer))
            Columns.Add("ImageIndex", GetType(Integer))
            Columns.Add("ExposureMS", GetType(Single))
            Columns.Add("FilterPosition", GetType(Integer))
            Columns.Add("FilterPositionDescr", GetType(String))
            Columns.Add("FilterPositionND", GetType(Integer))
            Columns.Add("FilterPositionNDDescr", GetType(String))
            Columns.Add("OverExposed", GetType(Boolean))
            Columns.Add("IsErrorImage", GetType(Boolean))
            ' Histogram is stored as raw bytes, in whatever layout the writer chose.
            Columns.Add("Histogram", GetType(Byte()))
            ' Same negative numbering as Measurement.ID, so new image rows get -1, -2 and so on.
            With Columns("ID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("ID")}
        End Sub

        ''' <summary>
        ''' Like Measurement.Count, this includes rows marked deleted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ImageStatsRow
            Get
                Return CType(Rows(index), ImageStatsRow)
            End Get
        End Property

        ''' <summary>
        ''' Makes NewRow on this table return an ImageStatsRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ImageStatsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ImageStatsRow)
        End Function
    End Class

    Partial Public Class ImageStatsRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Reached only through the table's row builder.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
