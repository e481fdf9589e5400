' Stand-in for System.Data.SqlServerCe.SqlCeConnection (SQL Server Compact), written for this project: opens the
' .sdf file named by the connection string as an SQLite database through Mono.Data.Sqlite.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeConnection
        Inherits DbConnection

        Private mConnectionString As String = ""
        Private mDataSource As String = ""
        Friend Inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' Takes SQL Server Compact's keywords (Data Source, Max Database Size, Password, Encrypt, File Mode ...);
        ''' only Data Source matters to SQLite. Password and Encrypt are accepted but not applied: Debian's libsqlite3
        ''' has no encryption, so the file is a plain SQLite database.
        ''' </summary>
        Public Overrides Property ConnectionString() As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal value As String)
                If Inner IsNot Nothing Then
                    Throw New InvalidOperationException("The connection string cannot be changed while the connection is open.")
                End If
                mConnectionString = If(value, "")
                mDataSource = ""
                If mConnectionString.Length > 0 Then
                    Dim builder As New DbConnectionStringBuilder()
                    builder.ConnectionString = mConnectionString
                    Dim source As Object = Nothing
                    If builder.TryGetValue("Data Source", source) OrElse builder.TryGetValue("DataSource", source) Then
                        mDataSource = CStr(source)
                    End If
                End If
            End Set
        End Property

        ''' <summary>The file as the connection string names it.</summary>
        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return mDataSource
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return mDataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                If Inner Is Nothing Then
                    Throw New InvalidOperationException("The connection is closed.")
                End If
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If Inner Is Nothing Then
                    Return ConnectionState.Closed
                End If
                Return ConnectionState.Open
            End Get
        End Property

        ''' <summary>
        ''' The file path SQLite opens: |DataDirectory| stands for the application domain's DataDirectory (its base
        ''' directory when unset), and the backslashes the code writes become this system's separator (unless separators
        ''' is False).
        ''' </summary>
        Friend Shared Function FilePath(ByVal source As String, Optional ByVal separators As Boolean = True) As String
            Dim result As String = If(source, "").Trim()
            Const Marker As String = "|DataDirectory|"
            If result.StartsWith(Marker, StringComparison.OrdinalIgnoreCase) Then
                Dim folder As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                If String.IsNullOrEmpty(folder) Then
                    folder = AppDomain.CurrentDomain.BaseDirectory
                End If
                result = folder.TrimEnd("\"c, "/"c) & "\" & result.Substring(Marker.Length).TrimStart("\"c, "/"c)
            End If
            If separators AndAlso Path.DirectorySeparatorChar <> "\"c Then
                result = result.Replace("\"c, Path.DirectorySeparatorChar)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Like SQL Server Compact, refuses a file that does not exist instead of making an empty one.
        ''' </summary>
        Public Overrides Sub Open()
            If Inner IsNot Nothing Then
                Throw New InvalidOperationException("The connection is already open.")
            End If
            Dim file As String = FilePath(mDataSource)
            If file.Length = 0 Then
                Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            End If
            If Not IO.File.Exists(file) Then
                ' Without MONO_IOMAP the code's file operations keep the backslashes as part of the name.
                Dim literal As String = FilePath(mDataSource, False)
                If Not IO.File.Exists(literal) Then
                    Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " & mDataSource & " ]")
                End If
                file = literal
            End If
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = file
            Dim connection As New SqliteConnection(builder.ConnectionString)
            connection.Open()
            Inner = connection
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then
                Inner.Dispose()
                Inner = Nothing
                OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
            End If
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException("SQL Server Compact has one database per file.")
        End Sub

        Public Shadows Function BeginTransaction() As SqlCeTransaction
            Return BeginTransaction(IsolationLevel.ReadCommitted)
        End Function

        Public Shadows Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As SqlCeTransaction
            Return CType(BeginDbTransaction(isolationLevel), SqlCeTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If Inner Is Nothing Then
                Throw New InvalidOperationException("BeginTransaction requires an open and available Connection.")
            End If
            Return New SqlCeTransaction(Me, Inner.BeginTransaction(), isolationLevel)
        End Function

        Public Shadows Function CreateCommand() As SqlCeCommand
            Dim command As New SqlCeCommand()
            command.Connection = Me
            Return command
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Close()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
