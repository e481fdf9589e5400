' Typed DataSet of the calibration wizard's help database: the help text and picture of each field of each step.

<Global.System.Serializable(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.ComponentModel.ToolboxItem(True)>
Partial Public Class RiCalibrationDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Built once in the constructor and never replaced, so the StepField and StepFieldImage
    ''' properties return the same table objects that sit in Tables.
    ''' </summary>
    Private ReadOnly mStepField As StepFieldDataTable
    Private ReadOnly mStepFieldImage As StepFieldImageDataTable

    Public Sub New()
        ' The two tables are added under their TableName values, StepField and StepFieldImage,
        ' which are the names the table adapters' mappings target.
        MyBase.New("RiCalibrationDataSet")
        mStepField = New StepFieldDataTable()
        Tables.Add(mStepField)
        mStepFieldImage = New StepFieldImageDataTable()
        Tables.Add(mStepFieldImage)
    End Sub

    Public ReadOnly Property StepField As StepFieldDataTable
        Get
            Return mStepField
        End Get
    End Property

    Public ReadOnly Property StepFieldImage As StepFieldImageDataTable
        Get
            Return mStepFieldImage
        End Get
    End Property

    ''' <summary>
    ''' The StepField table, one typed row per record.
    ''' </summary>
    Partial Public Class StepFieldDataTable
        Inherits Global.System.Data.TypedTableBase(Of StepFieldRow)

        Public Sub New()
            TableName = "StepField"
            Columns.Add("StepID", GetType(Integer))
            Columns.Add("StepFieldName", GetType(String))
            Columns.Add("HelpText", GetType(String))
            ' StepID plus StepFieldName form the key: a second row with the same pair is refused
            ' with a constraint error, key columns reject nulls, and a Fill without clearing
            ' refreshes the matching row instead of adding another.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("StepID"), Columns("StepFieldName")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row; an index outside 0 to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As StepFieldRow
            Get
                Return CType(Rows(index), StepFieldRow)
            End Get
        End Property

        ''' <summary>
        ''' Makes every row this table creates, through NewRow or an adapter Fill, a StepFieldRow,
        ''' which is what lets Item's cast succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New StepFieldRow(builder)
        End Function

        ''' <summary>
        ''' Reports the same row type that NewRowFromBuilder produces.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(StepFieldRow)
        End Function
    End Class

    Partial Public Class StepFieldRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend, so rows come from the table rather than from outside code.
        ''' </summary>
        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

    ''' <summary>
    ''' The StepFieldImage table, one typed row per record.
    ''' </summary>
    Partial Public Class StepFieldImageDataTable
        Inherits Global.System.Data.TypedTableBase(Of StepFieldImageRow)

        Public Sub New()
            TableName = "StepFieldImage"
            Columns.Add("StepID", GetType(Integer))
            Columns.Add("StepFieldName", GetType(String))
            ' Holds the picture as raw bytes; nothing here checks their format.
            Columns.Add("Image", GetType(Byte()))
            ' Uses the same two-column key as StepField, so each step field has at most one
            ' picture, paired with its help text row by equal StepID and StepFieldName.
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("StepID"), Columns("StepFieldName")}
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As StepFieldImageRow
            Get
                Return CType(Rows(index), StepFieldImageRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New StepFieldImageRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(StepFieldImageRow)
        End Function
    End Class

    Partial Public Class StepFieldImageRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
