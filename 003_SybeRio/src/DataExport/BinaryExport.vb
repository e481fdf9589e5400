Namespace DataExport
    Public Class BinaryExport
        Implements IDataExport

        Dim mVisible As Boolean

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

        Public Sub Open() Implements IDataExport.Open

        End Sub

        Public Sub Save() Implements IDataExport.Save

        End Sub

        Public Sub Show() Implements IDataExport.Show

        End Sub

        Public Sub AddLine(text As String) Implements IDataExport.AddLine

        End Sub

        Public Sub Open(filename As String) Implements IDataExport.Open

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
