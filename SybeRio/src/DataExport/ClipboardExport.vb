Option Explicit On

Imports System.Windows.Forms

Namespace DataExport
''' <summary>
''' class to support exporting data to the OS clipboard
''' </summary>
''' <remarks></remarks>
Public Class ClipboardExport
Implements IDataExport

    ''' <summary>
    ''' Collects every line until Close. It starts as Nothing, which VB concatenation treats as an
    ''' empty string.
    ''' </summary>
    Private sText As String

    Private mVisible As Boolean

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
    ''' Get a specific cell of data
    ''' </summary>
    ''' <param name="row">row numbero</param>
    ''' <param name="col">column number</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            Return "Text"
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    ''' <summary>
    ''' Closes the current clipboard export and copies the collected text to the OS clipboard
    ''' </summary>
    ''' <remarks>Usage:
    '''<example>
    '''<code>
    '''	myExportObj.Close
    '''</code>
    '''</example></remarks>
    Public Sub Close() Implements IDataExport.Close

        ' Copies everything added since Open. With no AddLine call there is nothing to copy and the
        ' clipboard stays cleared. Clipboard calls need an STA thread.
        If Not String.IsNullOrEmpty(sText) Then Clipboard.SetText(sText)

    End Sub

    Public Sub Hide() Implements IDataExport.Hide

    End Sub

    Public Property Name() As String Implements IDataExport.Name
        Get
            Name = "Clipboard"
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' Open an clipboard export
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub Open() Implements IDataExport.Open

        ' Clears the clipboard at once, before any text is collected, and resets sText so that
        ' each Open/Close cycle on the same object copies only its own lines.
        Clipboard.Clear()
        sText = Nothing


    End Sub

    Public Sub Save() Implements IDataExport.Save

    End Sub

    Public Sub Show() Implements IDataExport.Show

    End Sub
    ''' <summary>
    ''' Add  lineadd line of text
    ''' </summary>
    ''' <param name="text">A line of text</param>
    ''' <remarks>Usage:
    '''<example>
    '''<code>
    '''	myExportObj.AddLine "Log Entry Here"
    '''</code>
    '''</example>
    ''' </remarks>
    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine

        ' Each line gets a CR LF terminator, so AddLine("a") then AddLine("b") yields "a" & vbCrLf
        ' & "b" & vbCrLf, ending in a line break.
        sText = sText & text & vbCrLf

    End Sub
    ''' <summary>
    ''' Opens file and appends data to it
    ''' </summary>
    ''' <param name="filename">Name of file to open</param>
    ''' <remarks> Usage:
    '''<example>
    '''<code>
    '''	myExportObj.Open "C:\MyExportFile.Txt"
    '''</code>
    '''</example>
    ''' </remarks>
    Public Sub Open(ByVal filename As String) Implements IDataExport.Open

    End Sub


    ''' <summary>
    ''' Sets whether the export object is to be visible or not
    ''' </summary>
    ''' <value>Boolean indicating whether to show export</value>
    ''' <remarks></remarks>
    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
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
