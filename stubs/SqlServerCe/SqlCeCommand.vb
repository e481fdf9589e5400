' Stand-in for System.Data.SqlServerCe.SqlCeCommand (SQL Server Compact), written for this project: runs the code's
' SQL on the connection's SQLite database, statement by statement, after SqlCeDialect has put it in SQLite's words.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeCommand
        Inherits DbCommand

        Private mCommandText As String = ""
        Private mCommandTimeout As Integer = 0
        Private mCommandType As CommandType = CommandType.Text
        Private mConnection As SqlCeConnection
        Private mTransaction As SqlCeTransaction
        Private ReadOnly mParameters As New SqlCeParameterCollection()
        Private mUpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Private mDesignTimeVisible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            mConnection = connection
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return mCommandText
            End Get
            Set(ByVal value As String)
                mCommandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return mCommandTimeout
            End Get
            Set(ByVal value As Integer)
                mCommandTimeout = value
            End Set
        End Property

        ''' <summary>SQL Server Compact runs Text and TableDirect commands; TableDirect names a table.</summary>
        Public Overrides Property CommandType() As CommandType
            Get
                Return mCommandType
            End Get
            Set(ByVal value As CommandType)
                mCommandType = value
            End Set
        End Property

        Public Shadows Property Connection() As SqlCeConnection
            Get
                Return mConnection
            End Get
            Set(ByVal value As SqlCeConnection)
                mConnection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return mConnection
            End Get
            Set(ByVal value As DbConnection)
                mConnection = CType(value, SqlCeConnection)
            End Set
        End Property

        Public Shadows Property Transaction() As SqlCeTransaction
            Get
                Return mTransaction
            End Get
            Set(ByVal value As SqlCeTransaction)
                mTransaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return mTransaction
            End Get
            Set(ByVal value As DbTransaction)
                mTransaction = CType(value, SqlCeTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As SqlCeParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return mUpdatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                mUpdatedRowSource = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return mDesignTimeVisible
            End Get
            Set(ByVal value As Boolean)
                mDesignTimeVisible = value
            End Set
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqlCeParameter()
        End Function

        ''' <summary>Runs every statement; the rows each one changed are added up.</summary>
        Public Overrides Function ExecuteNonQuery() As Integer
            Dim total As Integer = 0
            ' This stub runs each statement of the translated text in turn; SQL Server Compact
            ' itself takes only one statement per command.
            For Each statement As SqlCeDialect.Statement In Statements()
                If statement.Text Is Nothing Then
                    SqlCeDialect.Rebuild(mConnection.Inner, statement)
                Else
                    Using command As SqliteCommand = InnerCommand(statement.Text)
                        Dim count As Integer = command.ExecuteNonQuery()
                        ' Only positive counts are added, so a command made only of SELECTs
                        ' returns 0 here, where ADO.NET's ExecuteNonQuery, SQL Server Compact's
                        ' included, returns -1 for statements that change no rows.
                        If count > 0 Then
                            total += count
                        End If
                    End Using
                End If
            Next
            Return total
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using reader As SqlCeDataReader = ExecuteReader()
                If reader.FieldCount > 0 AndAlso reader.Read() Then
                    Return reader.GetValue(0)
                End If
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        ''' <summary>
        ''' Table rebuilds run first; the other statements go to SQLite as one text, so the reader gives the first
        ''' statement that returns columns (as after "INSERT ...; SELECT @@IDENTITY").
        ''' </summary>
        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
            Dim texts As New List(Of String)
            For Each statement As SqlCeDialect.Statement In Statements()
                If statement.Text Is Nothing Then
                    SqlCeDialect.Rebuild(mConnection.Inner, statement)
                Else
                    texts.Add(statement.Text)
                End If
            Next
            Dim command As SqliteCommand = InnerCommand(String.Join(";" & ControlChars.NewLine, texts.ToArray()))
            Dim reader As SqliteDataReader = command.ExecuteReader(behavior And Not CommandBehavior.CloseConnection)
            Return New SqlCeDataReader(command, reader, If((behavior And CommandBehavior.CloseConnection) <> 0, mConnection, Nothing))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Private Function Statements() As List(Of SqlCeDialect.Statement)
            If mConnection Is Nothing OrElse mConnection.Inner Is Nothing Then
                Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim text As String = mCommandText
            ' TableDirect becomes a query of every row of the named table; SQL Server Compact
            ' opens the base table directly instead of running a query.
            If mCommandType = CommandType.TableDirect Then
                text = "SELECT * FROM [" & mCommandText & "]"
            End If
            Dim names As New List(Of String)
            For Each parameter As SqlCeParameter In mParameters
                names.Add(If(parameter.BindName.Length > 0, parameter.BindName, "@p" & (names.Count + 1).ToString()))
            Next
            Return SqlCeDialect.Translate(text, names)
        End Function

        Private Function InnerCommand(ByVal text As String) As SqliteCommand
            Dim command As SqliteCommand = mConnection.Inner.CreateCommand()
            command.CommandText = text
            If mCommandTimeout > 0 Then
                command.CommandTimeout = mCommandTimeout
            End If
            If mTransaction IsNot Nothing AndAlso mTransaction.Inner IsNot Nothing Then
                command.Transaction = mTransaction.Inner
            End If
            Dim position As Integer = 0
            For Each parameter As SqlCeParameter In mParameters
                position += 1
                Dim inner As New SqliteParameter(If(parameter.BindName.Length > 0, parameter.BindName, "@p" & position.ToString()), parameter.DbType)
                inner.Value = parameter.BindValue
                command.Parameters.Add(inner)
            Next
            Return command
        End Function
    End Class
End Namespace
