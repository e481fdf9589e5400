' Typed DataSet of the device manager's data: the region a moire measurement is taken in.

<Global.System.Serializable(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.ComponentModel.ToolboxItem(True)>
Partial Public Class DeviceManagerDataSet
    Inherits Global.System.Data.DataSet

    Private ReadOnly mMoireRegion As MoireRegionDataTable

    Public Sub New()
        MyBase.New("DeviceManagerDataSet")
        mMoireRegion = New MoireRegionDataTable()
        Tables.Add(mMoireRegion)
    End Sub

    Public ReadOnly Property MoireRegion As MoireRegionDataTable
        Get
            Return mMoireRegion
        End Get
    End Property

    ''' <summary>
    ''' The MoireRegion table, one typed row per record.
    ''' </summary>
    Partial Public Class MoireRegionDataTable
        Inherits Global.System.Data.TypedTableBase(Of MoireRegionRow)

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

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MoireRegionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MoireRegionRow)
        End Function
    End Class

    Partial Public Class MoireRegionRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class

End Class
