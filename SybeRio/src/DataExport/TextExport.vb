Option Explicit On
Imports System.IO
Namespace DataExport
''' <summary>
''' DAS Export class. Implements the IDataExport interface to allow exporting of
''' program data to text file
''' </summary>
''' <remarks></remarks>
Public Class TextExport
Implements IDataExport

    ''' <summary>
    ''' Created by Open. AddLine, Save and Close before Open hit Nothing.
    ''' </summary>
    Dim mSW As StreamWriter

#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Dispose closes mSW if it is still open.
            If disposing Then
                If mSW IsNot Nothing Then mSW.Close()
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

    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            Return "Text"
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    Public Sub Close() Implements IDataExport.Close

        mSW.Close()

    End Sub

    Public Sub Hide() Implements IDataExport.Hide

    End Sub

    Public Property Name() As String Implements IDataExport.Name
        Get
            Name = "Text"
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    ''' <summary>
    ''' Writes to a fixed file name in the current working directory, replacing any earlier content.
    ''' </summary>
    Public Sub Open() Implements IDataExport.Open
        'Open a new streamwriter to the default output filename

        mSW = New StreamWriter("ProMetricGeneratedDataFile.txt", False)

    End Sub

    Public Sub Save() Implements IDataExport.Save

        ' Save closes the file, so AddLine afterwards throws ObjectDisposedException, while a
        ' later Close on the same writer does nothing more. Open again to keep writing.
        mSW.Close()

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

        ' Adds Environment.NewLine. Output may stay buffered until Save or Close.
        mSW.WriteLine(text)

    End Sub
    ''' <summary>
    ''' Opens file and overwrites it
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

        ' False overwrites an existing file. The writer uses UTF-8 without a byte order mark.
        mSW = New StreamWriter(filename, False)

    End Sub

#Region "Property Visible"
    Dim mVisible As Boolean

    ''' <summary>
    ''' Gets or Sets wether text export is to be visible
    ''' </summary>	
    ''' <remarks>	Usage
    '''<example>
    '''<code> 
    '''  MyTextExportObj.Visible = True
    '''  bVisible = MyTextExportObj.Visible
    '''</code></example></remarks>
    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            Return mVisible
        End Get
        Set(ByVal Value As Boolean)
            ' The value is only stored, and nothing is shown.
            mVisible = Value
        End Set
    End Property


#End Region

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
