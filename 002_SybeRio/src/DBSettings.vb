' Keeps fields for a settings table, an adapter, a command builder, a command, a connection, a
' database name and a security string, but no method here reads or writes any of them. Each read
' method returns a fixed value whatever its arguments: 0 for numbers and Nothing for strings,
' arrays and row sets. The write, delete and connection methods return without changing any state.
' Because of that, calls give the same results in any order, and the connection never needs to be
' opened first.
Imports System.Data.Common

Public Class DBSettings

#Region "Private Attributes"

  Private mDataTable As DataTable
  Private mDataAdapter As DbDataAdapter
  Private mCommandBuilder As DbCommandBuilder
  Private mCommand As DbCommand
  ''' <summary>
  ''' Starts as False, and no code in this class changes it.
  ''' </summary>
  Private mbExternalConnection As Boolean = False
  Private mConnection As DbConnection
  Private mDatabase As String
  Private mDBSecurity As String

#End Region

#Region "Constructor/Destructor"

  Public Sub New()

  End Sub

#End Region

#Region "Public Methods"

#Region "Connect to the DB"

  Public WriteOnly Property Connection() As DbConnection
    Set(ByVal value As DbConnection)

    End Set
  End Property

  ''' <summary>
  ''' Returns True whether or not openDBConnection or closeDBConnection has been called.
  ''' </summary>
  Public Function IsDBConnectionOpen() As Boolean
    Return True
  End Function

  Public Sub closeDBConnection()

  End Sub

  Public Sub openDBConnection()

  End Sub
#End Region

#Region "Read/Write Settings to DB: Read"

  ''' <summary>
  ''' Returns 0 even when a default is given, so GetSingleSetting("a", "b", 5) still yields 0.
  ''' </summary>
  Public Function GetSingleSetting(ByVal category As String, ByVal setting As String, ByVal [default] As Single) As Single
    Return 0
  End Function

  Public Function GetDoubleSetting(ByVal category As String, ByVal setting As String, ByVal [default] As Double) As Double
    Return 0
  End Function

  ''' <summary>
  ''' Returns Nothing rather than the optional default of "", so a caller that uses the result as a
  ''' string must check for Nothing first.
  ''' </summary>
  Public Function GetSetting(ByVal category As String, ByVal setting As String, Optional ByVal [default] As String = "") As String
    Return Nothing
  End Function

  ''' <summary>
  ''' Returns Nothing, so a For Each over the result throws a NullReferenceException.
  ''' </summary>
  Public Function GetSettings(ByVal category As String) As String()
    Return Nothing
  End Function

#End Region

#Region "Read/Write Settings to DB: Write"

  Public Sub SaveSetting(ByVal category As String, ByVal setting As String, ByVal value As String)

  End Sub

  Private Sub InsertSettingRow(ByVal category As String, ByVal setting As String, ByVal value As String)

  End Sub

#End Region

#Region "Delete Settings"

  Public Sub DeleteSetting(ByVal category As String, ByVal setting As String)

  End Sub

  Public Sub DeleteSettings(ByVal category As String)

  End Sub

#End Region

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Both overloads return Nothing for every category and setting.
  ''' </summary>
  Private Function GetSettingRows(ByVal category As String, ByVal setting As String) As DataRow()

    Return Nothing

  End Function

  Private Function GetSettingRows(ByVal category As String) As DataRow()
    Return Nothing
  End Function

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' This is auto-implemented, so it is the only property in this class that gives back the value
  ''' last set.
  ''' </summary>
  Public Property DatabaseEngineType As DatabaseEngineType

  ''' <summary>
  ''' The setter discards its value and the getter returns Nothing, so setting Database to "x" and
  ''' reading it back gives Nothing, and mDatabase stays unchanged.
  ''' </summary>
  Public Property Database As String
    Get
      Return Nothing
    End Get
    Set(ByVal value As String)

    End Set
  End Property

  ''' <summary>
  ''' Works like Database: writes are dropped and reads give Nothing, and mDBSecurity is never
  ''' touched.
  ''' </summary>
  Public Property DBSecurity As String
    Get
      Return Nothing
    End Get
    Set(ByVal value As String)

    End Set
  End Property


#End Region

End Class
