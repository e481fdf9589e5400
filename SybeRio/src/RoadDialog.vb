''' <summary>
''' Dialog for editing left, center and right line positions. It stores them in base units and shows
''' them in the unit chosen by DistanceUnit. Load multiplies the stored values by the unit's
''' conversion factor for display, and OK divides the entries back. Cancel leaves the constructor
''' values in place. DistanceUnit must be set before the form loads, and the three properties are
''' read after it closes.
''' </summary>
Public Class RoadDialog
    Public DistanceUnit As DistanceUnitType
    Dim mLeftLine As Single, mRightLine As Single, mCenterLine As Single
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Entries are divided by the factor to return to base units; with a factor of 2, a
        ' displayed 10 is stored as 5.
        mLeftLine = CSng(LeftLineRiDouble.Value) / UOM.GetDistanceConversionFactor(DistanceUnit)
        mCenterLine = CSng(CenterLineRiDouble.Value) / UOM.GetDistanceConversionFactor(DistanceUnit)
        mRightLine = CSng(RightLineRiDouble.Value) / UOM.GetDistanceConversionFactor(DistanceUnit)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RoadDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is the reverse of the OK conversion, so reopening the dialog shows the same
        ' numbers.
        LeftLineRiDouble.Value = mLeftLine * UOM.GetDistanceConversionFactor(DistanceUnit)
        CenterLineRiDouble.Value = mCenterLine * UOM.GetDistanceConversionFactor(DistanceUnit)
        RightLineRiDouble.Value = mRightLine * UOM.GetDistanceConversionFactor(DistanceUnit)
        ' All three labels get the same unit text from one call.
        UnitsLabel1.Text = UOM.GetDistanceUOMLabel(DistanceUnit, PhotometricTermType.Illuminance, True, True)
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(DistanceUnit, PhotometricTermType.Illuminance, True, True)
        UnitsLabel3.Text = UOM.GetDistanceUOMLabel(DistanceUnit, PhotometricTermType.Illuminance, True, True)
    End Sub
    ''' <summary>
    ''' Takes the three positions in base units.
    ''' </summary>
    Public Sub New(ByVal Left As Single, ByVal Center As Single, ByVal Right As Single)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mLeftLine = Left
        mCenterLine = Center
        mRightLine = Right
    End Sub
    ''' <summary>
    ''' Holds the edited value after OK, or the constructor value after Cancel.
    ''' </summary>
    Public ReadOnly Property LeftLine() As Single
        Get
            Return mLeftLine
        End Get
    End Property
    Public ReadOnly Property RightLine() As Single
        Get
            Return mRightLine
        End Get
    End Property
    Public ReadOnly Property CenterLine() As Single
        Get
            Return mCenterLine
        End Get
    End Property
End Class
