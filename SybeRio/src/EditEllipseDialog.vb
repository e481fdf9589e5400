''' <summary>
''' Lets the user edit an ellipse region's width, height and center, the distance scale each pair is
''' expressed in, and the region's dependency on another POI. Callers must set EllipseRegion,
''' CurrentPOI and PhotoTerm before showing the dialog, because Load reads them at once. Load copies
''' the region into the numeric controls, fills both scale combo boxes and the dependency controls,
''' then clears Loading. A scale change first writes the typed values into the region, lets the
''' region convert them using the Measurement, and reloads the controls. OK writes every field back
''' and records the apply-to-all choice, while Cancel only closes.
''' </summary>
Friend Class EditEllipseDialog
    ''' <summary>
    ''' Stays True until Load finishes, so selection events raised while the combo boxes are filled
    ''' and preselected do not start a scale conversion.
    ''' </summary>
    Private Loading As Boolean = True
    Private CurrentDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Friend EllipseRegion As POIGeomE
    ''' <summary>
    ''' Given to the region's scale conversion methods, which need it to convert between scales.
    ''' </summary>
    Private mMeasurement As Measurement
    Friend PhotoTerm As PhotometricTermType
    ''' <summary>
    ''' Only set by the OK button, so it stays False after Cancel.
    ''' </summary>
    Public ApplyToAllEllipses As Boolean
    Friend CurrentPOI As POI

    Public Sub New(ByRef Measurement As Measurement)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        EllipseRegion.Width = WidthRiDouble.Value
        EllipseRegion.Height = HeightRiDouble.Value
        EllipseRegion.CenterLocationX = XLocationRiDouble.Value
        EllipseRegion.CenterLocationY = YLocationRiDouble.Value
        ' Dependency settings are saved together with the geometry so OK stores the whole edit in
        ' one step.
        SavePOIDependency()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ApplyToAllEllipses = ApplyToAllEllipsesCheckBox.Checked
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadLocation()
        XLocationRiDouble.Value = EllipseRegion.CenterLocationX
        YLocationRiDouble.Value = EllipseRegion.CenterLocationY
        ' Both labels show the same unit text, and they are visible only for the Physical scale.
        UnitsLabel1.Text = UOM.GetDistanceUOMLabel(EllipseRegion.LocationDistanceUnit, PhotoTerm, True, True)
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(EllipseRegion.LocationDistanceUnit, PhotoTerm, True, True)
        If EllipseRegion.LocationDistanceScale = DistanceScaleType.Physical Then
            UnitsLabel1.Visible = True
            UnitsLabel2.Visible = True
        Else
            UnitsLabel1.Visible = False
            UnitsLabel2.Visible = False
        End If
    End Sub

    Private Sub EditEllipseControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadGeometry()
        LoadLocation()
        CommonFunctions.LoadDistanceScaleTypesComboBox(DistanceScaleTypeComboBox)
        CurrentDistanceScaleType = EllipseRegion.LocationDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(DistanceScaleTypeComboBox, CurrentDistanceScaleType)

        CommonFunctions.LoadDistanceScaleTypesComboBox(GeometryDistanceScaleTypeComboBox)
        CurrentGeomDistanceScaleType = EllipseRegion.GeometryDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(GeometryDistanceScaleTypeComboBox, CurrentGeomDistanceScaleType)

        SetupPOIDependency()
        Loading = False

    End Sub

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        If Not Loading Then
            ' The typed values go into the region before conversion, so the new scale is applied
            ' to what the user entered and not to the values from the last load. LoadLocation then
            ' shows the converted numbers.
            EllipseRegion.CenterLocationX = XLocationRiDouble.Value
            EllipseRegion.CenterLocationY = YLocationRiDouble.Value
            EllipseRegion.ChangeLocationDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(DistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
            LoadLocation()
        End If
    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged
        If Not Loading Then
            ' Works like the location handler, but for width, height and the geometry scale.
            EllipseRegion.Width = WidthRiDouble.Value
            EllipseRegion.Height = HeightRiDouble.Value
            EllipseRegion.ChangeGeometryDistanceScaleType(CType(CommonFunctions.GetListItemIDfromComboBox(GeometryDistanceScaleTypeComboBox), DistanceScaleType), mMeasurement)
            LoadGeometry()
        End If
    End Sub

    Private Sub LoadGeometry()
        WidthRiDouble.Value = EllipseRegion.Width
        HeightRiDouble.Value = EllipseRegion.Height
        RegionUnitLabel.Text = UOM.GetDistanceUOMLabel(EllipseRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        RegionUnitLabel2.Text = UOM.GetDistanceUOMLabel(EllipseRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        If EllipseRegion.GeometryDistanceScale = DistanceScaleType.Physical Then
            RegionUnitLabel.Visible = True
            RegionUnitLabel2.Visible = True
        Else
            RegionUnitLabel.Visible = False
            RegionUnitLabel2.Visible = False

        End If
    End Sub

    Private Sub SetupPOIDependency()

        chkUseDependency.Checked = CurrentPOI.POIGeometry.UsePOIDependency

        cmbDependencyReference.Items.Clear()
        cmbDependencyReference.DisplayMember = "Description"

        Dim item As POI
        ' Only POIs accepted by isPOIValidChild for this POI are offered as references.
        For Each item In CurrentPOI.POISetObj.POIs
            If POISet.isPOIValidChild(CurrentPOI, item) Then
                cmbDependencyReference.Items.Add(item)
            End If
        Next

        ' The stored dependency is preselected only when it is set and still valid. Otherwise
        ' nothing is selected, and saving would store Nothing.
        If CurrentPOI.POIGeometry.POIDependency IsNot Nothing AndAlso POISet.isPOIValidChild(CurrentPOI, CurrentPOI.POIGeometry.POIDependency) Then
            cmbDependencyReference.SelectedItem = CurrentPOI.POIGeometry.POIDependency
        End If

        POISet.fillPOIDependencyComboBox(cmbDependencyType, CurrentPOI)
        ' Called after the lists are filled so the enabled state matches the checkbox even if
        ' CheckedChanged fired earlier.
        HandleUseDependencyChange()

    End Sub

    Private Sub HandleUseDependencyChange()
        cmbDependencyReference.Enabled = chkUseDependency.Checked
        cmbDependencyType.Enabled = chkUseDependency.Checked

    End Sub

    Private Sub SavePOIDependency()

        EllipseRegion.POIDependency = CType(cmbDependencyReference.SelectedItem, POI)
        ' The combo index is cast straight to POIDependencyType, so the item order must match the
        ' enum values. With no selection the index is -1.
        EllipseRegion.POI_Dependency_Type = CType(cmbDependencyType.SelectedIndex, POIDependencyType)
        EllipseRegion.UsePOIDependency = chkUseDependency.Checked

    End Sub
    Private Sub chkUseDependency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDependency.CheckedChanged
        HandleUseDependencyChange()
    End Sub
End Class
