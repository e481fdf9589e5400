' A modal dialog for editing a marker region's size and center location; the caller must set
' MarkerRegion and PhotoTerm before showing it. Load fills the controls from MarkerRegion and
' builds both scale combo boxes. Changing a scale first stores the typed values into MarkerRegion,
' then has the region convert itself using the Measurement passed to the constructor, then reloads
' the controls. Those conversions change MarkerRegion at once, so Cancel does not undo them. OK
' writes the size and location back and records the apply-to-all choice.
Partial Class EditMarkerDialog
    ''' <summary>
    ''' Stays True until Load finishes, so the SelectedIndexChanged events raised while the combo
    ''' boxes are filled and set exit without converting the region.
    ''' </summary>
    Private Loading As Boolean = True
    Private CurrentDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Friend MarkerRegion As POIGeomM
    Private mMeasurement As Measurement
    Friend PhotoTerm As PhotometricTermType
    ''' <summary>
    ''' Set only by OK; Load checks and locks the box, so after OK this is True.
    ''' </summary>
    Public ApplyToAllMarkers As Boolean
    Friend CurrentPOI As POI

    Public Sub New(ByRef Measurement As Measurement)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Values are stored as Single in the region's current scales, which may differ from the
        ' scales it had when the dialog opened.
        MarkerRegion.MarkerSize = CSng(MarkerSizeRiDouble.Value)
        MarkerRegion.CenterLocationX = CSng(XLocationRiDouble.Value)
        MarkerRegion.CenterLocationY = CSng(YLocationRiDouble.Value)
        ApplyToAllMarkers = ApplyToAllMarkersCheckBox.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadLocation()
        XLocationRiDouble.Value = MarkerRegion.CenterLocationX
        YLocationRiDouble.Value = MarkerRegion.CenterLocationY
        ' The units labels show only for the Physical location scale.
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(MarkerRegion.LocationDistanceUnit, PhotoTerm, True, True)
        If MarkerRegion.LocationDistanceScale = DistanceScaleType.Physical Then
            UnitsLabel1.Visible = True
            UnitsLabel2.Visible = True
        Else
            UnitsLabel1.Visible = False
            UnitsLabel2.Visible = False
        End If
    End Sub

    Private Sub LoadGeometry()
        MarkerSizeRiDouble.Value = MarkerRegion.MarkerSize
        RegionUnitLabel.Text = UOM.GetDistanceUOMLabel(MarkerRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        If MarkerRegion.GeometryDistanceScale = DistanceScaleType.Physical Then
            RegionUnitLabel.Visible = True
        Else
            RegionUnitLabel.Visible = False
        End If
    End Sub

    Private Sub EditMarkerControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadGeometry()
        LoadLocation()
        ' Loading is still True here, so filling and selecting these combo boxes raises no
        ' conversion.
        CommonFunctions.LoadDistanceScaleTypesComboBox(DistanceScaleTypeComboBox)
        CommonFunctions.LoadDistanceScaleTypesComboBox(GeometryDistanceScaleTypeComboBox)

        CurrentDistanceScaleType = MarkerRegion.LocationDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(DistanceScaleTypeComboBox, CInt(CurrentDistanceScaleType))
        CurrentGeomDistanceScaleType = MarkerRegion.GeometryDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(GeometryDistanceScaleTypeComboBox, CInt(CurrentGeomDistanceScaleType))

        ' The user cannot change the geometry scale here, and apply-to-all stays checked.
        GeometryDistanceScaleTypeComboBox.Enabled = False
        ApplyToAllMarkersCheckBox.Checked = True
        ApplyToAllMarkersCheckBox.Enabled = False
        Loading = False
    End Sub

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        If Loading = True Then Exit Sub
        ' The typed X and Y are taken into MarkerRegion, the scale change is applied to it at once,
        ' and LoadLocation then reloads X and Y from it in the new scale.
        MarkerRegion.CenterLocationX = CSng(XLocationRiDouble.Value)
        MarkerRegion.CenterLocationY = CSng(YLocationRiDouble.Value)
        MarkerRegion.ChangeLocationDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(DistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
        LoadLocation()
    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged
        If Loading = True Then Exit Sub
        ' The typed size is stored before conversion; otherwise LoadGeometry would overwrite an
        ' unsaved edit with the old value.
        MarkerRegion.MarkerSize = CSng(MarkerSizeRiDouble.Value)
        MarkerRegion.ChangeGeometryDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(GeometryDistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
        LoadGeometry()
    End Sub
End Class
