''' <summary>
''' The camera settings part of the system master database: the camera types (Camera table), the
''' colour filters' image shifts and magnification, and the ND filters' shifts and transmission.
''' </summary>
Partial Public Class PMSystem_MasterDataSet

    ''' <summary>
    ''' The Camera table, added to the data set when first asked for.
    ''' </summary>
    Public ReadOnly Property Camera As CameraDataTable
        Get
            If Not Tables.Contains("Camera") Then Tables.Add(New CameraDataTable)
            Return CType(Tables("Camera"), CameraDataTable)
        End Get
    End Property

    Partial Public Class CameraDataTable
        Inherits Global.System.Data.TypedTableBase(Of CameraRow)

        Public Sub New()
            TableName = "Camera"
            Columns.Add("CameraID", GetType(Integer))
            Columns.Add("CameraType", GetType(String))
            Columns.Add("SwitchChange", GetType(Boolean))
            With Columns("CameraID")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            PrimaryKey = New Global.System.Data.DataColumn() {Columns("CameraID")}
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As CameraRow
            Get
                Return CType(Rows(index), CameraRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CameraRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CameraRow)
        End Function
    End Class

    Partial Public Class CameraRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property CameraType As String
            Get
                Return If(IsDBNull(Me("CameraType")), "", CStr(Me("CameraType")))
            End Get
            Set(ByVal value As String)
                Me("CameraType") = value
            End Set
        End Property

        ''' <summary>
        ''' True when the camera's settings changed and are to be passed on to the camera.
        ''' </summary>
        Public Property SwitchChange As Boolean
            Get
                Return Not IsDBNull(Me("SwitchChange")) AndAlso CBool(Me("SwitchChange"))
            End Get
            Set(ByVal value As Boolean)
                Me("SwitchChange") = value
            End Set
        End Property
    End Class

    Partial Public Class FilterRow

        ''' <summary>
        ''' How far, in pixels, the filter shifts the image across and down, and how much it
        ''' magnifies it.
        ''' </summary>
        Public Property XShift As Integer
            Get
                Return If(IsDBNull(Me("XShift")), 0, CInt(Me("XShift")))
            End Get
            Set(ByVal value As Integer)
                Me("XShift") = value
            End Set
        End Property

        Public Property YShift As Integer
            Get
                Return If(IsDBNull(Me("YShift")), 0, CInt(Me("YShift")))
            End Get
            Set(ByVal value As Integer)
                Me("YShift") = value
            End Set
        End Property

        Public Property Magnification As Double
            Get
                Return If(IsDBNull(Me("Magnification")), 1.0, CDbl(Me("Magnification")))
            End Get
            Set(ByVal value As Double)
                Me("Magnification") = value
            End Set
        End Property

    End Class

    Partial Public Class FilterNDRow

        ''' <summary>
        ''' How far, in pixels, the ND filter shifts the image, and the share of light it lets through.
        ''' </summary>
        Public Property XShift As Single
            Get
                Return If(IsDBNull(Me("XShift")), 0, CSng(Me("XShift")))
            End Get
            Set(ByVal value As Single)
                Me("XShift") = value
            End Set
        End Property

        Public Property YShift As Single
            Get
                Return If(IsDBNull(Me("YShift")), 0, CSng(Me("YShift")))
            End Get
            Set(ByVal value As Single)
                Me("YShift") = value
            End Set
        End Property

        Public Property Transmission As Single
            Get
                Return If(IsDBNull(Me("Transmission")), 1, CSng(Me("Transmission")))
            End Get
            Set(ByVal value As Single)
                Me("Transmission") = value
            End Set
        End Property

    End Class

End Class

Namespace PMSystem_MasterDataSetTableAdapters

    ''' <summary>
    ''' Saves the camera settings tables of a data set (colour filters and ND filters) to the system
    ''' master database.
    ''' </summary>
    Friend Class TableAdapterManager

        Public Function UpdateAll(ByVal DataSet As PMSystem_MasterDataSet) As Integer
            Dim saved As Integer
            Using filters As New FilterTableAdapter, ndFilters As New FilterNDTableAdapter
                saved += filters.Update(DataSet.Filter)
                saved += ndFilters.Update(DataSet.FilterND)
            End Using
            Return saved
        End Function

    End Class

End Namespace
