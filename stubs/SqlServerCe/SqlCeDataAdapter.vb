' Stand-in for System.Data.SqlServerCe.SqlCeDataAdapter (SQL Server Compact), written for this project: fills and
' updates DataTables through SqlCeCommands (ADO.NET's DbDataAdapter does the work).
Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeDataAdapter
        Inherits DbDataAdapter

        ''' <summary>
        ''' Only the parameterless constructor is given; SQL Server Compact's adapter also has
        ''' constructors taking a select command or command text.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Shadows Property SelectCommand() As SqlCeCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand() As SqlCeCommand
            Get
                Return CType(MyBase.InsertCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand() As SqlCeCommand
            Get
                Return CType(MyBase.UpdateCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand() As SqlCeCommand
            Get
                Return CType(MyBase.DeleteCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property
    End Class
End Namespace
