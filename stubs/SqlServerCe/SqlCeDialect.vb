' Stand-in for System.Data.SqlServerCe (SQL Server Compact), written for this project: where SQL Server Compact's
' SQL differs from SQLite's, this does the same work on SQLite. The code's SQL is read as it is, statement by
' statement; string literals, [names] and "names" are kept out of every rule.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Friend NotInheritable Class SqlCeDialect

        ''' <summary>One statement of a command text, as SQLite takes it.</summary>
        Friend NotInheritable Class Statement
            ''' <summary>The statement in SQLite's words; Nothing where the table is rebuilt instead.</summary>
            Friend Text As String
            ''' <summary>A table SQLite cannot alter in place (ALTER COLUMN ... SET DEFAULT, ADD with a default that is
            ''' no constant): it is made anew with the changed column list.</summary>
            Friend RebuildTable As String
            Friend AddColumn As String
            Friend DefaultColumn As String
            Friend DefaultValue As String
        End Class

        Private Const Open As Char = ChrW(1)
        Private Const Close As Char = ChrW(2)
        Private Const Options As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ' INFORMATION_SCHEMA's views over SQLite's catalogue. Names compare without regard to case, as in SQL Server
        ' Compact.
        Private Const InformationSchemaTables As String = _
            "(SELECT name COLLATE NOCASE AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master " & _
            "WHERE type = 'table' AND substr(name, 1, 7) <> 'sqlite_')"
        ''' <summary>
        ''' This view has only six columns, and DATA_TYPE is SQLite's declared type text. SQL Server
        ''' Compact's COLUMNS view has more, such as CHARACTER_MAXIMUM_LENGTH, and a query that
        ''' names one of those finds no such column here.
        ''' </summary>
        Private Const InformationSchemaColumns As String = _
            "(SELECT m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " & _
            "p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" = 0 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE, " & _
            "p.type AS DATA_TYPE FROM sqlite_master AS m JOIN pragma_table_info(m.name) AS p " & _
            "WHERE m.type = 'table' AND substr(m.name, 1, 7) <> 'sqlite_')"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Splits a command text into SQLite statements. Each ? placeholder takes the name of the parameter at its
        ''' position.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String, ByVal parameterNames As IList(Of String)) As List(Of Statement)
            Dim literals As New List(Of String)
            Dim masked As String = Mask(If(sql, ""), literals)
            Dim placeholder As Integer = 0
            masked = Regex.Replace(masked, "\?", Function(m As Match)
                                                     If placeholder >= parameterNames.Count Then
                                                         Throw New SqlCeException("A parameter is missing. [ Parameter ordinal = " & (placeholder + 1).ToString() & " ]")
                                                     End If
                                                     placeholder += 1
                                                     Return parameterNames(placeholder - 1)
                                                 End Function)

            Dim result As New List(Of Statement)
            ' Each part between semicolons becomes its own statement, so one command text can hold
            ' a batch here; SQL Server Compact itself refuses more than one statement per command.
            For Each part As String In masked.Split(";"c)
                If part.Trim().Length = 0 Then
                    Continue For
                End If
                result.Add(TranslateStatement(part, literals))
            Next
            Return result
        End Function

        Private Shared Function TranslateStatement(ByVal masked As String, ByVal literals As List(Of String)) As Statement
            Dim statement As New Statement()

            Dim m As Match = Regex.Match(masked, "^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\S+)\s+SET\s+DEFAULT\s+(.+?)\s*$", Options)
            If m.Success Then
                statement.RebuildTable = Unquote(Unmask(m.Groups(1).Value, literals))
                statement.DefaultColumn = Unquote(Unmask(m.Groups(2).Value, literals))
                statement.DefaultValue = Unmask(DefaultExpression(m.Groups(3).Value), literals)
                Return statement
            End If

            m = Regex.Match(masked, "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?:COLUMN\s+)?(?!CONSTRAINT\b|PRIMARY\b|UNIQUE\b|FOREIGN\b|CHECK\b)(.+?)\s*$", Options)
            If m.Success Then
                Dim column As String = m.Groups(2).Value
                Dim d As Match = Regex.Match(column, "\bDEFAULT\s+(\w+\s*\(\s*\))", Options)
                If d.Success Then
                    ' SQLite adds a column only with a constant default; a function such as newid() is given to
                    ' every existing row by making the table anew.
                    statement.RebuildTable = Unquote(Unmask(m.Groups(1).Value, literals))
                    statement.AddColumn = Unmask(column.Substring(0, d.Groups(1).Index) & DefaultExpression(d.Groups(1).Value) & _
                                                 column.Substring(d.Groups(1).Index + d.Groups(1).Length), literals)
                    Return statement
                End If
            End If

            Dim text As String = masked
            ' The owner prefix: SQLite has one schema per file.
            text = Regex.Replace(text, "\bdbo\s*\.\s*", "", Options)
            text = Regex.Replace(text, "@@IDENTITY\b", "last_insert_rowid()", Options)
            text = Regex.Replace(text, "\bIDENT_CURRENT\s*\(\s*(" & Open & "\d+" & Close & ")\s*\)", _
                                 "(SELECT seq FROM sqlite_sequence WHERE name = $1 COLLATE NOCASE)", Options)
            ' randomblob(16) gives a BLOB of 16 random bytes. SQL Server Compact's newid() gives a
            ' uniqueidentifier value.
            text = Regex.Replace(text, "\bnewid\s*\(\s*\)", "randomblob(16)", Options)
            text = Regex.Replace(text, "\bINFORMATION_SCHEMA\s*\.\s*TABLES\b", InformationSchemaTables, Options)
            text = Regex.Replace(text, "\bINFORMATION_SCHEMA\s*\.\s*COLUMNS\b", InformationSchemaColumns, Options)
            ' SELECT TOP (n) ... becomes SELECT ... LIMIT n.
            m = Regex.Match(text, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))\s*", Options)
            If m.Success Then
                Dim count As String = If(m.Groups(2).Success, m.Groups(2).Value, m.Groups(3).Value)
                text = m.Groups(1).Value & text.Substring(m.Length).TrimEnd() & " LIMIT " & count
            End If
            statement.Text = Unmask(text, literals)
            Return statement
        End Function

        ''' <summary>A default that calls a function is put in brackets, as SQLite asks; newid() is 16 random bytes,
        ''' which is how a GUID is stored here.</summary>
        Private Shared Function DefaultExpression(ByVal value As String) As String
            Dim result As String = value.Trim()
            result = Regex.Replace(result, "\bnewid\s*\(\s*\)", "randomblob(16)", Options)
            If Regex.IsMatch(result, "^\w+\s*\(") Then
                result = "(" & result & ")"
            End If
            Return result
        End Function

        ''' <summary>Replaces each string literal, [name] and "name" by a numbered mark, and drops comments.</summary>
        Private Shared Function Mask(ByVal sql As String, ByVal literals As List(Of String)) As String
            Dim result As New StringBuilder()
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = """"c OrElse c = "["c Then
                    Dim closing As Char = If(c = "["c, "]"c, c)
                    Dim j As Integer = i + 1
                    Do While j < sql.Length
                        If sql(j) = closing Then
                            ' A doubled quote stays inside a literal or "name". A doubled ]] does
                            ' not stay inside a [name]: the first ] ends it, where SQL Server
                            ' Compact reads ]] as one ] in the name.
                            If closing <> "]"c AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = closing Then
                                j += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        j += 1
                    Loop
                    literals.Add(sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1))
                    result.Append(Open).Append(literals.Count - 1).Append(Close)
                    i = j + 1
                ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    Dim j As Integer = sql.IndexOf(ControlChars.Lf, i)
                    i = If(j < 0, sql.Length, j)
                    result.Append(" "c)
                ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                    Dim j As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    i = If(j < 0, sql.Length, j + 2)
                    result.Append(" "c)
                Else
                    result.Append(c)
                    i += 1
                End If
            End While
            Return result.ToString()
        End Function

        Private Shared Function Unmask(ByVal masked As String, ByVal literals As List(Of String)) As String
            Return Regex.Replace(masked, Open & "(\d+)" & Close, Function(m As Match) literals(Integer.Parse(m.Groups(1).Value)))
        End Function

        Private Shared Function Unquote(ByVal name As String) As String
            If name.Length >= 2 AndAlso ((name.StartsWith("[") AndAlso name.EndsWith("]")) OrElse _
                                         (name.StartsWith("""") AndAlso name.EndsWith(""""))) Then
                Return name.Substring(1, name.Length - 2)
            End If
            Return name
        End Function

        ''' <summary>
        ''' Makes the table anew with the statement's change to its column list, keeping its rows, indexes and identity
        ''' seed (SQLite's own way for changes ALTER TABLE cannot make). Runs inside the caller's transaction, if any.
        ''' </summary>
        Friend Shared Sub Rebuild(ByVal connection As SqliteConnection, ByVal statement As Statement)
            Dim createSql As String = Nothing
            Dim table As String = Nothing
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "SELECT name, sql FROM sqlite_master WHERE type = 'table' AND name = @name COLLATE NOCASE"
                command.Parameters.Add(New SqliteParameter("@name", statement.RebuildTable))
                Using reader As SqliteDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        table = reader.GetString(0)
                        createSql = reader.GetString(1)
                    End If
                End Using
            End Using
            If createSql Is Nothing Then
                Throw New SqlCeException("The specified table does not exist. [ " & statement.RebuildTable & " ]")
            End If

            Dim literals As New List(Of String)
            Dim masked As String = Mask(createSql, literals)
            Dim first As Integer = masked.IndexOf("("c)
            Dim last As Integer = masked.LastIndexOf(")"c)
            Dim definitions As List(Of String) = SplitTopLevel(masked.Substring(first + 1, last - first - 1))
            Dim tail As String = masked.Substring(last + 1)

            Dim lastColumn As Integer = -1
            Dim found As Boolean = False
            For i As Integer = 0 To definitions.Count - 1
                Dim definition As String = definitions(i).Trim()
                If Regex.IsMatch(definition, "^(CONSTRAINT|PRIMARY|UNIQUE|FOREIGN|CHECK)\b", Options) Then
                    Continue For
                End If
                lastColumn = i
                If statement.DefaultColumn IsNot Nothing AndAlso _
                   String.Equals(Unquote(Unmask(Regex.Match(definition, "^\S+").Value, literals)), statement.DefaultColumn, StringComparison.OrdinalIgnoreCase) Then
                    definitions(i) = SetDefault(definition, statement.DefaultValue)
                    found = True
                End If
            Next
            If statement.DefaultColumn IsNot Nothing AndAlso Not found Then
                Throw New SqlCeException("The column name is not valid. [ Node name (if any) = " & table & ", Column name = " & statement.DefaultColumn & " ]")
            End If
            If statement.AddColumn IsNot Nothing Then
                definitions.Insert(lastColumn + 1, " " & Mask(statement.AddColumn, literals))
            End If

            Dim columns As New List(Of String)
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "PRAGMA table_info(""" & table.Replace("""", """""") & """)"
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        columns.Add("[" & reader.GetString(1) & "]")
                    End While
                End Using
            End Using
            Dim indexes As New List(Of String)
            Dim seed As Object = Nothing
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @name AND sql IS NOT NULL"
                command.Parameters.Add(New SqliteParameter("@name", table))
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        indexes.Add(reader.GetString(0))
                    End While
                End Using
                command.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE name = 'sqlite_sequence'"
                If Convert.ToInt32(command.ExecuteScalar()) > 0 Then
                    command.CommandText = "SELECT seq FROM sqlite_sequence WHERE name = @name"
                    seed = command.ExecuteScalar()
                End If
            End Using

            Dim rebuilt As String = "SqlCe_rebuild_" & table
            Dim list As String = String.Join(", ", columns.ToArray())
            Execute(connection, "CREATE TABLE [" & rebuilt & "] (" & Unmask(String.Join(",", definitions.ToArray()), literals) & ")" & Unmask(tail, literals))
            Execute(connection, "INSERT INTO [" & rebuilt & "] (" & list & ") SELECT " & list & " FROM [" & table & "]")
            Execute(connection, "DROP TABLE [" & table & "]")
            Execute(connection, "ALTER TABLE [" & rebuilt & "] RENAME TO [" & table & "]")
            If seed IsNot Nothing AndAlso Not TypeOf seed Is DBNull Then
                Using command As SqliteCommand = connection.CreateCommand()
                    command.CommandText = "UPDATE sqlite_sequence SET seq = MAX(seq, @seed) WHERE name = @name"
                    command.Parameters.Add(New SqliteParameter("@seed", seed))
                    command.Parameters.Add(New SqliteParameter("@name", table))
                    command.ExecuteNonQuery()
                End Using
            End If
            For Each index As String In indexes
                Execute(connection, index)
            Next
        End Sub

        Private Shared Sub Execute(ByVal connection As SqliteConnection, ByVal sql As String)
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = sql
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>Splits a masked column list at the commas outside brackets.</summary>
        Private Shared Function SplitTopLevel(ByVal text As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth As Integer = 0
            Dim start As Integer = 0
            For i As Integer = 0 To text.Length - 1
                Select Case text(i)
                    Case "("c
                        depth += 1
                    Case ")"c
                        depth -= 1
                    Case ","c
                        If depth = 0 Then
                            parts.Add(text.Substring(start, i - start))
                            start = i + 1
                        End If
                End Select
            Next
            parts.Add(text.Substring(start))
            Return parts
        End Function

        ''' <summary>Drops a masked column definition's DEFAULT clause, if any, and gives it the new one.</summary>
        Private Shared Function SetDefault(ByVal definition As String, ByVal value As String) As String
            Dim m As Match = Regex.Match(definition, "\s+DEFAULT\s+", Options)
            Dim result As String = definition
            If m.Success Then
                Dim i As Integer = m.Index + m.Length
                If i < definition.Length AndAlso definition(i) = "("c Then
                    Dim depth As Integer = 0
                    Do
                        If definition(i) = "("c Then depth += 1
                        If definition(i) = ")"c Then depth -= 1
                        i += 1
                    Loop While depth > 0 AndAlso i < definition.Length
                ElseIf i < definition.Length AndAlso definition(i) = Open Then
                    i = definition.IndexOf(Close, i) + 1
                Else
                    Dim word As Match = Regex.Match(definition.Substring(i), "^[-+]?[\w.]+")
                    i += word.Length
                End If
                result = definition.Substring(0, m.Index) & definition.Substring(i)
            End If
            Return result.TrimEnd() & " DEFAULT " & value
        End Function
    End Class
End Namespace
