' Provides a text-file form of IDataExport, whose members include Dispose through IDisposable.
' Every getter returns a fixed value: Nothing for cells, colours and Name, and True for Visible.
' Every method and setter returns without effect. The writer and visibility fields are never
' assigned, so no order of Open, AddLine, Save and Close is needed, and none changes what later
' calls return.
Imports System.IO

Namespace DataExport
Public Class TextExport
  Implements IDataExport

  ''' <summary>
  ''' Never assigned here, so no stream is opened or released.
  ''' </summary>
  Private mSW As StreamWriter
  Private mVisible As Boolean

#Region "Constructor/Destructor Methods"

  Public Sub New()

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Not part of IDataExport. The getter returns Nothing for any row and column, and the setter
  ''' drops its value.
  ''' </summary>
  Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
    Get
      Return Nothing
    End Get
    Set(ByVal value As Object)

    End Set
  End Property

#Region "IDataExport Implementation"

#Region "Overridden Methods"

  Public Sub Close() Implements IDataExport.Close

  End Sub

  Public Sub Hide() Implements IDataExport.Hide

  End Sub

  Public Property Name() As String Implements IDataExport.Name
    Get
      Return Nothing
    End Get
    Set(ByVal value As String)

    End Set
  End Property

  ''' <summary>
  ''' This overload and Open(filename) both implement IDataExport.Open. Neither opens a file, so a
  ''' later AddLine has no target.
  ''' </summary>
  Public Sub Open() Implements IDataExport.Open

  End Sub

  Public Sub Save() Implements IDataExport.Save

  End Sub

  Public Sub Show() Implements IDataExport.Show

  End Sub

#End Region

#Region "New Public Functions"

  ''' <summary>
  ''' The text is ignored and nothing is written or buffered.
  ''' </summary>
  Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine

  End Sub

  Public Sub Open(ByVal filename As String) Implements IDataExport.Open

  End Sub

#End Region

#End Region

#End Region

#Region "Private Methods"


#End Region

#Region "Public Properties"

#Region "IDataExport Implementation"

#Region "Overridden Functions"

  ''' <summary>
  ''' Always returns True, even after Hide or after setting Visible to False, and mVisible is never
  ''' read.
  ''' </summary>
  Public Property Visible() As Boolean Implements IDataExport.Visible
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)

    End Set
  End Property

#End Region

#Region "New Public Functions"

  ''' <summary>
  ''' Accepts any index, including negative ones, with no check.
  ''' </summary>
  Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet

  End Sub

#End Region

#End Region

#End Region

#Region "IDisposable Support"
  ''' <summary>
  ''' Never set to True, so repeated Dispose calls all behave the same.
  ''' </summary>
  Private disposedValue As Boolean

  Protected Overridable Sub Dispose(ByVal disposing As Boolean)

  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose

  End Sub

#End Region

  ''' <summary>
  ''' Like CellData, the getter gives Nothing for any cell and the setter drops its value.
  ''' </summary>
  Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
    Get
      Return Nothing
    End Get
    Set(ByVal value As Object)

    End Set
  End Property

End Class
End Namespace
