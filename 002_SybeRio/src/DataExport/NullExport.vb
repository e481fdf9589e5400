' Gives IDataExport callers an object whose every operation does nothing, so export code can run
' its full Open, AddLine, Save, Close sequence without a real destination. Getters return Nothing
' and Visible returns True.
Namespace DataExport

    Public Class NullExport
        Implements IDataExport

        ''' <summary>
        ''' With no modifier, Dim makes this field Private, while the Sub and Property members below
        ''' default to Public.
        ''' </summary>
        Dim mVisible As Boolean
        Sub Open() Implements IDataExport.Open

        End Sub

        Public Sub Close() Implements IDataExport.Close

        End Sub

        Sub Hide() Implements IDataExport.Hide

        End Sub

        Sub Show() Implements IDataExport.Show

        End Sub

        Property Name() As String Implements IDataExport.Name
            Get
                Return Nothing
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                ' Every cell reads as Nothing, for any row or column.
                Return Nothing
            End Get
            Set(ByVal Value As Object)

            End Set
        End Property

        Sub Save() Implements IDataExport.Save

        End Sub

        ''' <summary>
        ''' Text is dropped, so a run of AddLine calls followed by Save leaves nothing behind.
        ''' </summary>
        Sub AddLine(ByVal text As String) Implements IDataExport.AddLine

        End Sub

        Sub Open(ByVal filename As String) Implements IDataExport.Open

        End Sub

        Property Visible() As Boolean Implements IDataExport.Visible
            Get
                ' Reports True even after Hide or after False is assigned.
                Return True
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet

        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub

#Region " IDisposable Support "
        ''' <summary>
        ''' Does not call Dispose(Boolean), so disposing twice or never makes no difference.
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
