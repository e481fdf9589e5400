''' <summary>
''' This dialog shows a socket region's diameter and X/Y location and hands them back through
''' ZhagaDiameter and ZhagaLocation after OK.
''' </summary>
Public Class EditZhagaDialog
    Public POI As POI
    Private mDiameter As Single 'in meters
    Private mLocation As PointF 'location in meters from the POI's InstVertex
    Private mMeas As Measurement
    Private mPOIDistUnit As DistanceUnitType

    Public ReadOnly Property ZhagaDiameter() As Single
        Get
            Return mDiameter
        End Get
    End Property
    Public ReadOnly Property ZhagaLocation() As PointF
        Get
            Return mLocation
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist. meas is ByRef, but only
    ''' its current reference is kept.
    ''' </summary>
    Public Sub New(ByVal Diam As Single, ByVal Loc As PointF, ByRef meas As Measurement, ByVal POIDistUnit As DistanceUnitType)

        ' This call is required by the designer.
        InitializeComponent()

        mDiameter = Diam
        mLocation = Loc
        mMeas = meas
        mPOIDistUnit = POIDistUnit
        ' The boxes show the values in the POI's distance unit; locations may lie on either side.
        Dim Factor As Single = UOM.GetDistanceConversionFactor(POIDistUnit)
        ZhagaXLocationRiDouble.Minimum = Double.MinValue
        ZhagaYLocationRiDouble.Minimum = Double.MinValue
        ZhagaDiameterRiDouble.Value = Diam * Factor
        ZhagaXLocationRiDouble.Value = Loc.X * Factor
        ZhagaYLocationRiDouble.Value = Loc.Y * Factor
        RegionUnitLabel.Text = "Units: " & UOM.GetDistanceUOMLabel(POIDistUnit, Nothing, True, False)
    End Sub

    'Handles OK-Button clicking by reading back the edited values, closing the form and returning TRUE
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim Factor As Single = UOM.GetDistanceConversionFactor(mPOIDistUnit)
        mDiameter = CSng(ZhagaDiameterRiDouble.Value / Factor)
        mLocation = New PointF(CSng(ZhagaXLocationRiDouble.Value / Factor), CSng(ZhagaYLocationRiDouble.Value / Factor))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
