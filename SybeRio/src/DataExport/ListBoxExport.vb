Imports System.Windows.Forms
Namespace DataExport
'''<summary>
''' DAS Export class. Implements the IDataExport interface to allow exporting of
''' program data to the DAS LIstBox
'''</summary>
''' <remarks></remarks>
Public Class ListBoxExport
Implements IDataExport


    ''' <summary>
    ''' Must be assigned through ListBox before Open or AddLine, because both use it directly.
    ''' </summary>
    Private mListBox As ListBox

    Public Property ListBox() As ListBox
        Get
            Return mListBox
        End Get
        Set(ByVal value As ListBox)
            mListBox = value
        End Set
    End Property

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
    ''' Always returns "ListBox" and discards writes. Only AddLine reaches the control.
    ''' </summary>
    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            Return "ListBox"
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    ''' <summary>
    ''' Lines stay in the list after Close.
    ''' </summary>
    Public Sub Close() Implements IDataExport.Close

    End Sub

    Public Sub Hide() Implements IDataExport.Hide

    End Sub

    Public Property Name() As String Implements IDataExport.Name
        Get
            Name = "ListBox"

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Sub Open() Implements IDataExport.Open
        ' Each Open empties the list, so only lines from the current run remain.
        mListBox.Items.Clear()

    End Sub

    Public Sub Save() Implements IDataExport.Save

    End Sub

    Public Sub Show() Implements IDataExport.Show

    End Sub

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine

        ' Runs on the caller's thread. Windows Forms controls must be touched only from the thread
        ' that created them.
        mListBox.Items.Add(text)

    End Sub

    ''' <summary>
    ''' The filename is ignored and the items are not cleared.
    ''' </summary>
    Public Sub Open(ByVal filename As String) Implements IDataExport.Open

    End Sub

    Dim mVisible As Boolean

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

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get

        End Get
        Set(ByVal value As Object)

        End Set
    End Property
End Class
End Namespace
