' Edits one circular POI region: its diameter, its centre, the distance scales each is expressed
' in, and the other POI it depends on. The caller sets CircleRegion, CurrentPOI and PhotoTerm,
' shows the dialog, and reads CircleRegion and ApplyToAllCircles after it returns OK. Load fills
' the fields under the Loading flag. After that, switching either scale list converts CircleRegion
' at once and reloads the matching fields. OK writes the fields and the dependency choices back
' into CircleRegion, so a scale conversion made before Cancel stays on the region.
Option Strict On

Public Class EditCircleDialog
    Private Loading As Boolean
    Private CurrentDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Public CircleRegion As POIGeomC
    Private mMeasurement As MeasurementBase
    Public PhotoTerm As PhotometricTermType
    ''' <summary>
    ''' This is set only on OK, from the check box, so a cancelled dialog leaves it at its earlier
    ''' value.
    ''' </summary>
    Public ApplyToAllCircles As Boolean
    Public CurrentPOI As POI

    Public Sub New(ByVal Measurement As MeasurementBase)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mMeasurement = Measurement
    End Sub

    ''' <summary>
    ''' The fields are stored as they stand, in whatever scales the region now uses, because each
    ''' scale switch has already converted the region.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        CircleRegion.Diameter = CSng(DiameterRiDouble.Value)
        CircleRegion.CenterLocationX = CSng(XLocationRiDouble.Value)
        CircleRegion.CenterLocationY = CSng(YLocationRiDouble.Value)
        SavePOIDependency()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ApplyToAllCircles = ApplyToAllCirclesCheckBox.Checked
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadLocation()
        XLocationRiDouble.Value = CircleRegion.CenterLocationX
        YLocationRiDouble.Value = CircleRegion.CenterLocationY
        UnitsLabel1.Text = UOM.GetDistanceUOMLabel(CircleRegion.LocationDistanceUnit, PhotoTerm, True, True)
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(CircleRegion.LocationDistanceUnit, PhotoTerm, True, True)
        ' The unit labels appear only for the Physical scale; for any other scale the numbers are
        ' shown without a unit.
        If CircleRegion.LocationDistanceScale = DistanceScaleType.Physical Then
            UnitsLabel1.Visible = True
            UnitsLabel2.Visible = True
        Else
            UnitsLabel1.Visible = False
            UnitsLabel2.Visible = False
        End If
    End Sub

    Private Sub LoadGeometry()
        DiameterRiDouble.Value = CircleRegion.Diameter
        RegionUnitLabel.Text = UOM.GetDistanceUOMLabel(CircleRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        ' The rule matches the location labels: a unit is shown only when the diameter is in the
        ' Physical scale.
        If CircleRegion.GeometryDistanceScale = DistanceScaleType.Physical Then
            RegionUnitLabel.Visible = True
        Else
            RegionUnitLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' CircleRegion, CurrentPOI and PhotoTerm must be set before the dialog is shown, because Load
    ''' reads all three.
    ''' </summary>
    Private Sub EditCircleControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling and selecting the scale lists raises SelectedIndexChanged; while Loading is True
        ' their handlers do not convert the region.
        Loading = True
        LoadGeometry()
        LoadLocation()
        CommonFunctions.LoadDistanceScaleTypesComboBox(DistanceScaleTypeComboBox)
        CurrentDistanceScaleType = CircleRegion.LocationDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(DistanceScaleTypeComboBox, CInt(CurrentDistanceScaleType))

        CommonFunctions.LoadDistanceScaleTypesComboBox(GeometryDistanceScaleTypeComboBox)
        CurrentGeomDistanceScaleType = CircleRegion.GeometryDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(GeometryDistanceScaleTypeComboBox, CInt(CurrentGeomDistanceScaleType))

        SetupPOIDependency()
        Loading = False
    End Sub

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        If Not Loading Then
            ' The location is converted as soon as the scale changes, then reloaded so the fields
            ' and unit labels show the converted values.
            CircleRegion.CenterLocationX = CSng(XLocationRiDouble.Value)
            CircleRegion.CenterLocationY = CSng(YLocationRiDouble.Value)
            ' The new scale is taken from the list item ID and cast to DistanceScaleType, so the
            ' IDs that LoadDistanceScaleTypesComboBox assigns must equal the enum values.
            CircleRegion.ChangeLocationDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(DistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
            LoadLocation()
        End If
    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged
        If Not Loading Then
            ' The diameter is converted immediately, then reloaded in the new scale.
            CircleRegion.Diameter = CSng(DiameterRiDouble.Value)
            CircleRegion.ChangeGeometryDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(GeometryDistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
            LoadGeometry()
        End If
    End Sub

    ''' <summary>
    ''' Only POIs from the same set that isPOIValidChild accepts for CurrentPOI are offered. A
    ''' stored dependency is preselected only if it still passes that test. Otherwise nothing is
    ''' selected, and OK then stores Nothing as the dependency.
    ''' </summary>
    Private Sub SetupPOIDependency()
        chkUseDependency.Checked = CurrentPOI.POIGeometry.UsePOIDependency

        cmbDependencyReference.Items.Clear()
        ' Each POI is listed by its Description property, while the list item itself stays the POI
        ' object.
        cmbDependencyReference.DisplayMember = "Description"
        For Each item As POI In CurrentPOI.POISetObj.POIs
            If POISet.isPOIValidChild(CurrentPOI, item) Then
                cmbDependencyReference.Items.Add(item)
            End If
        Next

        If CurrentPOI.POIGeometry.POIDependency IsNot Nothing AndAlso POISet.isPOIValidChild(CurrentPOI, CurrentPOI.POIGeometry.POIDependency) Then
            cmbDependencyReference.SelectedItem = CurrentPOI.POIGeometry.POIDependency
        End If

        POISet.fillPOIDependencyComboBox(cmbDependencyType, CurrentPOI)
        ' This call is needed because setting Checked above raises CheckedChanged only when the
        ' value changes, so an unchanged False would leave the lists' enabled state out of step.
        HandleUseDependencyChange()
    End Sub

    ''' <summary>
    ''' The lists are only disabled, not cleared, so their selections are kept while dependency is
    ''' off.
    ''' </summary>
    Private Sub HandleUseDependencyChange()
        cmbDependencyReference.Enabled = chkUseDependency.Checked
        cmbDependencyType.Enabled = chkUseDependency.Checked
    End Sub

    ''' <summary>
    ''' The reference and the type are saved even when the dependency check box is off.
    ''' </summary>
    Private Sub SavePOIDependency()
        CircleRegion.POIDependency = CType(cmbDependencyReference.SelectedItem, POI)
        ' The index is cast straight to POIDependencyType, so the list order must follow the enum
        ' values.
        CircleRegion.POI_Dependency_Type = CType(cmbDependencyType.SelectedIndex, POIDependencyType)
        CircleRegion.UsePOIDependency = chkUseDependency.Checked
    End Sub

    Private Sub chkUseDependency_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseDependency.CheckedChanged
        HandleUseDependencyChange()
    End Sub
End Class
