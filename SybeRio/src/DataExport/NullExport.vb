Option Explicit On

Namespace DataExport
'''<summary>
''' Nul Export class. Implements the IDataExport interface to allow exporting of
''' program data to null.  It is a special case that does not export to
''' any specific output type
'''</summary>
'''<remarks></remarks>
Public Class NullExport
    Implements IDataExport

#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    ''' <summary>
    ''' Every member does nothing, so an Open, AddLine, Save, Close sequence runs unchanged and
    ''' produces no output. DataExportManager also returns this class for unknown types.
    ''' </summary>
    Public Sub Open() Implements IDataExport.Open

    End Sub

    Public Sub Close() Implements IDataExport.Close

    End Sub
    Public Sub Hide() Implements IDataExport.Hide

    End Sub

    Public Sub Show() Implements IDataExport.Show

    End Sub


    Public Property Name() As String Implements IDataExport.Name
        Get
            Name = "null"
        End Get
        Set(ByVal Value As String)
            'note that a null export is always called 
            'a nulll export and cannot have its name changed.
        End Set
    End Property

    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            ' Returns the string "null" for any cell, not Nothing, and discards writes.
            Return "null"
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    

    Public Sub Save() Implements IDataExport.Save

    End Sub

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine

    End Sub

    ''' <summary>
    ''' The filename is ignored and no file is touched.
    ''' </summary>
    Public Sub Open(ByVal filename As String) Implements IDataExport.Open

    End Sub

    Dim mVisible As Boolean

    ''' <summary>
    ''' The value is only stored and has no effect.
    ''' </summary>
    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            Return mVisible
        End Get
        Set(ByVal Value As Boolean)
            mVisible = Value
        End Set
    End Property

    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet

    End Sub

    ''' <summary>
    ''' The getter returns Nothing, and the setter discards the value.
    ''' </summary>
    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get

        End Get
        Set(ByVal value As Object)

        End Set
    End Property

End Class
End Namespace
