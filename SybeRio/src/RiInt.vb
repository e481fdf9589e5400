''' <summary>
''' Integer form of RiDouble. It always formats with zero decimal places, so the period key is
''' blocked and Value holds whole numbers.
''' </summary>
Public Class RiInt
    Inherits SybeRio.RiDouble

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        MyBase.Text = "0"
        MyBase.SaveTextInfo()

        MyBase.DecimalPlaces = 0

        DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
    End Sub
    Public Overloads Property Value() As Integer
        Get
            Return CInt(MyBase.Value)
        End Get
        Set(ByVal value As Integer)
            MyBase.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden because changing it would let fractions into an Integer value.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overloads Property DecimalPlaces() As Integer
        Get
            Return MyBase.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            MyBase.DecimalPlaces = value
        End Set
    End Property

End Class
