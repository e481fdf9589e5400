Imports System.IO
Namespace DataExport
    ''' <summary>
    ''' Exports to a binary file: each line is written as a length-prefixed UTF-8 string, as
    ''' BinaryWriter writes one and BinaryReader.ReadString reads it back.
    ''' </summary>
    Public Class BinaryExport
        Implements IDataExport

        Dim mVisible As Boolean
        ''' <summary>
        ''' Created by Open; Close closes the file.
        ''' </summary>
        Dim mWriter As BinaryWriter

        Public Sub New()
        End Sub

        Default Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return "Binary"
            End Get
            Set(ByVal value As Object)

            End Set
        End Property

        Public Sub Close() Implements IDataExport.Close
            mWriter.Close()
        End Sub

        Public Sub Hide() Implements IDataExport.Hide

        End Sub

        Public Property Name() As String Implements IDataExport.Name
            Get
                Return "Binary"
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Writes to a fixed file name in the current working directory, as TextExport does.
        ''' </summary>
        Public Sub Open() Implements IDataExport.Open
            Open("ProMetricGeneratedDataFile.bin")
        End Sub

        Public Sub Save() Implements IDataExport.Save
            mWriter.Flush()
        End Sub

        Public Sub Show() Implements IDataExport.Show

        End Sub

        Public Sub AddLine(text As String) Implements IDataExport.AddLine
            mWriter.Write(text)
        End Sub

        ''' <summary>
        ''' Opens the file and overwrites it.
        ''' </summary>
        Public Sub Open(filename As String) Implements IDataExport.Open
            mWriter = New BinaryWriter(File.Create(filename))
        End Sub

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

#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If mWriter IsNot Nothing Then mWriter.Close()
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDataExport.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

        Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
            Get
                Return Nothing
            End Get
            Set(ByVal value As Object)

            End Set
        End Property
    End Class
End Namespace
