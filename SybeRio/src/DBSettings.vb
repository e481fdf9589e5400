' Stores string settings, keyed by category and setting name, in a SQL Server Compact database and
' mirrors them in an in-memory table. Setting Database opens a connection and fills that table;
' the connection is either created here or supplied through Connection. The getters read only the
' cached table. SaveSetting and the delete methods write their changes back through the table
' adapter and then accept them. Connection and DBSecurity must both be set before Database,
' because the Database setter is where they are read.
Option Strict On
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.IO

Public Class DBSettings
    Private da As New dbSettingsDataSetTableAdapters.SettingsTableAdapter
    Private ds As New dbSettingsDataSet
    Public ApplicationSettings As ApplicationSettings
    Public UserSettings As UserSettings
    Public CameraSettings As CameraSettings

    Private mbExternalConnection As Boolean = False
    Private mConnection As SqlCeConnection
    ''' <summary>
    ''' Assigning this marks the connection as external, so the Database setter will never close or
    ''' replace it and passes it to the adapter unchanged.
    ''' </summary>
    Public WriteOnly Property Connection() As SqlCeConnection
        Set(value As SqlCeConnection)
            mConnection = value
            mbExternalConnection = True
        End Set
    End Property
    Public Function IsDBConnectionOpen() As Boolean
        If mConnection IsNot Nothing AndAlso mConnection.State = ConnectionState.Open Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub closeDBConnection()
        If mConnection IsNot Nothing AndAlso mConnection.State <> ConnectionState.Closed Then
            mConnection.Close()
        End If
    End Sub
    Public Sub openDBConnection()
        If mConnection IsNot Nothing AndAlso mConnection.State <> ConnectionState.Open Then
            mConnection.Open()
        End If
    End Sub

    ''' <summary>
    ''' Reads only the cached table, so it sees nothing until Database has filled it. The first
    ''' matching row wins, and with no match the default is returned.
    ''' </summary>
    Public Function GetSingleSetting(ByVal category As String, ByVal setting As String, ByVal [default] As Single) As Single
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
        If rows IsNot Nothing AndAlso (rows.Length > 0) Then
            Return CommonFunctions.dbCSng(rows(0).Value)
        End If

        Return [default]
    End Function
    Public Function GetDoubleSetting(ByVal category As String, ByVal setting As String, ByVal [default] As Double) As Double
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
        If rows IsNot Nothing AndAlso (rows.Length > 0) Then
            Return CommonFunctions.dbCDbl(rows(0).Value)
        End If

        Return [default]
    End Function
    ''' <summary>
    ''' For example, GetSetting("UserSettings", "Theme") returns an empty string when no such row is
    ''' cached.
    ''' </summary>
    Public Function GetSetting(ByVal category As String, ByVal setting As String, Optional ByVal [default] As String = "") As String
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
        If rows IsNot Nothing AndAlso (rows.Length > 0) Then
            Return rows(0).Value
        End If

        Return [default]
    End Function
    ''' <summary>
    ''' Returns the setting names, not the values, of each cached row in the category. With no
    ''' match, rows has length 0, so strings(-1) yields an empty array.
    ''' </summary>
    Public Function GetSettings(ByVal category As String) As String()
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "'"), dbSettingsDataSet.SettingsRow())
        Dim strings(rows.Length - 1) As String
        For i As Integer = 0 To rows.Length - 1
            strings(i) = rows(i).Setting
        Next i

        Return strings
    End Function

    ''' <summary>
    ''' A Nothing value is stored as an empty string. The first matching row is updated; otherwise a
    ''' new row stamped with the current time is added.
    ''' </summary>
    Public Sub SaveSetting(ByVal category As String, ByVal setting As String, ByVal value As String)
        If value Is Nothing Then
            value = [String].Empty
        End If

        'Find if setting already exist
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
        If (rows IsNot Nothing) AndAlso (rows.Length > 0) Then
            rows(0).Value = value
        Else
            ds.Settings.AddSettingsRow(category, setting, value, Now())
        End If

        Try
            da.Update(ds.Settings)
        Catch ex As Exception
            da.Fill(ds.Settings)
            'Find if setting already exist
            rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
            If (rows IsNot Nothing) AndAlso (rows.Length > 0) Then
                rows(0).Value = value
            Else
                ds.Settings.AddSettingsRow(category, setting, value, Now())
            End If

            da.Update(ds.Settings)
        End Try

        ' Marks all rows unchanged, so the next update sends only later edits.
        ds.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Only the first match is deleted. With no match, Update still runs but this call adds nothing
    ''' for it to send.
    ''' </summary>
    Public Sub DeleteSetting(ByVal category As String, ByVal setting As String)
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "' and Setting='" + setting + "'"), dbSettingsDataSet.SettingsRow())
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            rows(0).Delete()
        End If
        da.Update(ds.Settings)
        ds.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Every cached row of the category is deleted, and all the deletions are sent in a single
    ''' Update.
    ''' </summary>
    Public Sub DeleteSettings(ByVal category As String)
        Dim rows As dbSettingsDataSet.SettingsRow()
        rows = CType(ds.Settings.Select("Category='" + category + "'"), dbSettingsDataSet.SettingsRow())
        If rows IsNot Nothing Then
            For Each row As dbSettingsDataSet.SettingsRow In rows
                row.Delete()
            Next row
        End If
        da.Update(ds.Settings)
        ds.AcceptChanges()
    End Sub

    Private Sub ConvertDatabase()
    End Sub

    Private mDatabase As String
    ''' <summary>
    ''' An owned connection is closed and its string cleared first. An empty path stops there. A
    ''' path to a missing file is reset to an empty string and the setter returns without loading.
    ''' </summary>
    Public Property Database() As String
        Get
            Return mDatabase
        End Get
        Set(ByVal value As String)
            mDatabase = value
            If Not mbExternalConnection Then
                If mConnection IsNot Nothing Then
                    If mConnection.State = ConnectionState.Open Then
                        mConnection.Close()
                    End If
                    mConnection.ConnectionString = Nothing
                End If
            End If

            If mDatabase.Length = 0 Then
                Return
            End If

            Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(mDatabase)
            If fi.Exists = False Then
                mDatabase = ""
                Return
            End If

            ConvertDatabase()

            ' DBSecurity is appended right after the path with no separator added, so any keywords
            ' it carries need their own leading semicolon.
            My.Settings("dbSettingsConnectionString") = "Max Database Size=4090;Data Source=" + mDatabase + mDBSecurity
            If mbExternalConnection = False Then
                mConnection = New SqlCeConnection()
                mConnection.ConnectionString = My.Settings.dbSettingsConnectionString
                mConnection.Open()
            End If

            da.Connection = mConnection
            ' The table is filled on every successful set, so the getters reflect the newly chosen
            ' file.
            da.Fill(ds.Settings)
        End Set
    End Property

    ''' <summary>
    ''' This value is read only when Database is set, so changing it afterwards has no effect until
    ''' Database is set again.
    ''' </summary>
    Private mDBSecurity As String = [String].Empty
    Public Property DBSecurity() As String
        Get
            Return mDBSecurity
        End Get
        Set(ByVal Value As String)
            mDBSecurity = Value
        End Set
    End Property
End Class

''' <summary>
''' Declares only a dataset field and its category name; neither field is assigned or read here.
''' </summary>
Public Class ApplicationSettings
    Private ds As dbSettingsDataSet
    Private Category As String = "ApplicationSettings"
End Class

Public Class UserSettings
    Private ds As dbSettingsDataSet
    Private Category As String = "UserSettings"
End Class

Public Class CameraSettings
    Private ds As dbSettingsDataSet
    Private Category As String = "CameraSettings"
End Class
