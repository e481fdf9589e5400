' Satisfies the IDataExport contract with members that take no action. Getters return Nothing,
' Visible reports True, and setters, commands and both Open overloads return without effect, so
' the Open, AddLine, Save, Close flow runs in any order and nothing is written or kept.
Namespace DataExport

Public Class BinaryExport
    Implements IDataExport

    Private mVisible As Boolean

#Region "IDataExport Members"

    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            ' Reads of any cell, including negative or very large row and column numbers, yield
            ' Nothing because no grid is kept.
            Return Nothing
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

    Public Sub Close() Implements IDataExport.Close
    End Sub

    Public Sub Hide() Implements IDataExport.Hide
    End Sub

    Public Property Name() As String Implements IDataExport.Name
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Sub Open() Implements IDataExport.Open
    End Sub

    Public Sub Save() Implements IDataExport.Save
    End Sub

    Public Sub Show() Implements IDataExport.Show
    End Sub

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine
    End Sub

    Public Sub Open(ByVal filename As String) Implements IDataExport.Open
    End Sub

    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            ' Always True, whatever was last assigned, since the setter keeps no value.
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Does not route into Dispose(Boolean), so overriding that method in a subclass has no effect
    ''' when disposing through IDisposable.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
#End Region

#End Region

#Region " IDataExport Members "

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

#End Region

End Class
End Namespace
