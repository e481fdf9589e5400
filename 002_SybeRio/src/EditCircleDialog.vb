Option Strict On

''' <summary>
''' Option Strict On rejects implicit narrowing and late binding here, so conversions need explicit
''' casts.
''' </summary>
Public Class EditCircleDialog
    Private Loading As Boolean
    Private CurrentDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Public CircleRegion As POIGeomC
    Private mMeasurement As MeasurementBase
    Public PhotoTerm As PhotometricTermType
    Public ApplyToAllCircles As Boolean
    Public CurrentPOI As POI

    ''' <summary>
    ''' Measurement is stored as given, with no null check.
    ''' </summary>
    Public Sub New(ByVal Measurement As MeasurementBase)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mMeasurement = Measurement
    End Sub

    ''' <summary>
    ''' These handlers have no Handles clause, so they run only if attached with AddHandler.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LoadLocation()
    End Sub

    Private Sub LoadGeometry()
    End Sub

    Private Sub EditCircleControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub SetupPOIDependency()
    End Sub

    Private Sub HandleUseDependencyChange()
    End Sub

    Private Sub SavePOIDependency()
    End Sub

    Private Sub chkUseDependency_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class
