''' <summary>
''' A dialog that edits a rectangular region's width, height, center location, distance scale types
''' and its dependency on another POI. Before showing it, the caller must set RectangleRegion,
''' PhotoTerm and CurrentPOI, because the load handler reads all three. Each scale-type change first
''' writes the typed values into the region, has the region convert them, and then reloads the
''' inputs and unit labels. OK copies the inputs and dependency choices into the region and exposes
''' the ApplyToAllRectangles checkbox. Conversions from scale changes are written into the region
''' when they happen, before OK or Cancel.
''' </summary>
Friend Class EditRectangleDialog

    Public Sub New(ByRef Measurement As Measurement)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement
    End Sub

    ''' <summary>
    ''' Stays True until the load handler finishes, so SelectedIndexChanged events raised while the
    ''' combo boxes are filled and preselected do not start a conversion.
    ''' </summary>
    Private Loading As Boolean = True
    ''' <summary>
    ''' This field and the next are set only on load, to preselect the two scale combo boxes.
    ''' </summary>
    Private CurrentDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Friend RectangleRegion As POIGeomR
    Private mMeasurement As Measurement
    Friend PhotoTerm As PhotometricTermType
    Public ApplyToAllRectangles As Boolean

    ''' <summary>
    ''' The geometry and location are written back before the dependency, and DialogResult is set
    ''' before Close, so the caller sees OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        RectangleRegion.Width = WidthRiDouble.Value
        RectangleRegion.Height = HeightRiDouble.Value

        RectangleRegion.CenterLocationX = XLocationRiDouble.Value
        RectangleRegion.CenterLocationY = YLocationRiDouble.Value

        SavePOIDependency()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.ApplyToAllRectangles = Me.ApplyToAllRectanglesCheckBox.Checked
        Me.Close()

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both unit labels show the region's location unit, but they are visible only when the
    ''' location scale is Physical.
    ''' </summary>
    Private Sub LoadLocation()
        XLocationRiDouble.Value = RectangleRegion.CenterLocationX
        YLocationRiDouble.Value = RectangleRegion.CenterLocationY

        UnitsLabel1.Text = UOM.GetDistanceUOMLabel(RectangleRegion.LocationDistanceUnit, PhotoTerm, True, True)
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(RectangleRegion.LocationDistanceUnit, PhotoTerm, True, True)
        If RectangleRegion.LocationDistanceScale = DistanceScaleType.Physical Then
            UnitsLabel1.Visible = True
            UnitsLabel2.Visible = True
        Else
            UnitsLabel1.Visible = False
            UnitsLabel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The inputs and labels are filled before the combo boxes, and Loading is cleared last, so
    ''' preselecting the combo boxes cannot trigger a conversion.
    ''' </summary>
    Private Sub EditRectangleControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadGeometry()
        LoadLocation()

        CommonFunctions.LoadDistanceScaleTypesComboBox(DistanceScaleTypeComboBox)
        CurrentDistanceScaleType = RectangleRegion.LocationDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(DistanceScaleTypeComboBox, CurrentDistanceScaleType)

        CommonFunctions.LoadDistanceScaleTypesComboBox(GeometryDistanceScaleTypeComboBox)
        CurrentGeomDistanceScaleType = RectangleRegion.GeometryDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(GeometryDistanceScaleTypeComboBox, CurrentGeomDistanceScaleType)

        SetupPOIDependency()

        Loading = False
    End Sub

    ''' <summary>
    ''' The typed X and Y are stored first, so the region converts the user's current values rather
    ''' than the ones loaded earlier. The converted values are then shown again.
    ''' </summary>
    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        If Loading = False Then
            RectangleRegion.CenterLocationX = XLocationRiDouble.Value
            RectangleRegion.CenterLocationY = YLocationRiDouble.Value
            RectangleRegion.ChangeLocationDistanceScaleType(CommonFunctions.GetListItemIDfromComboBox(DistanceScaleTypeComboBox), mMeasurement)
            LoadLocation()
        End If

    End Sub

    ''' <summary>
    ''' This mirrors the location handler for width and height, using the geometry scale and unit.
    ''' </summary>
    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged
        If Loading = False Then
            RectangleRegion.Width = WidthRiDouble.Value
            RectangleRegion.Height = HeightRiDouble.Value
            RectangleRegion.ChangeGeometryDistanceScaleType(CommonFunctions.GetListItemIDfromComboBox(GeometryDistanceScaleTypeComboBox), mMeasurement)
            LoadGeometry()
        End If

    End Sub

    Private Sub LoadGeometry()
        WidthRiDouble.Value = RectangleRegion.Width
        HeightRiDouble.Value = RectangleRegion.Height

        RegionUnitLabel1.Text = UOM.GetDistanceUOMLabel(RectangleRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        RegionUnitLabel2.Text = UOM.GetDistanceUOMLabel(RectangleRegion.GeometryDistanceUnit, PhotoTerm, True, True)
        If RectangleRegion.GeometryDistanceScale = DistanceScaleType.Physical Then
            RegionUnitLabel1.Visible = True
            RegionUnitLabel2.Visible = True
        Else
            RegionUnitLabel1.Visible = False
            RegionUnitLabel2.Visible = False
        End If

    End Sub

#Region "Dependencies"

    Public Property CurrentPOI As POI

    ''' <summary>
    ''' The reference list holds only POIs from the same set that isPOIValidChild accepts for
    ''' CurrentPOI. The final call matches the enabled state of both combo boxes to the checkbox.
    ''' </summary>
    Private Sub SetupPOIDependency()
        Me.chkUseDependency.Checked = Me.CurrentPOI.POIGeometry.UsePOIDependency
        Me.cmbDependencyReference.Items.Clear()
        Me.cmbDependencyReference.DisplayMember = "Description"
        For Each parent As POI In Me.CurrentPOI.POISetObj.POIs
            If (POISet.isPOIValidChild(Me.CurrentPOI, parent)) Then
                Me.cmbDependencyReference.Items.Add(parent)
            End If
        Next
        ' A stored dependency is preselected only if it is present and still valid. Otherwise
        ' nothing is selected, and OK would then store Nothing as the dependency.
        If (Not CurrentPOI.POIGeometry.POIDependency Is Nothing AndAlso POISet.isPOIValidChild(Me.CurrentPOI, Me.CurrentPOI.POIGeometry.POIDependency)) Then
            Me.cmbDependencyReference.SelectedItem = Me.CurrentPOI.POIGeometry.POIDependency
        End If
        POISet.fillPOIDependencyComboBox(Me.cmbDependencyType, Me.CurrentPOI)
        HandleUseDependencyChange()
    End Sub

    Private Sub HandleUseDependencyChange()
        Me.cmbDependencyReference.Enabled = chkUseDependency.Checked
        Me.cmbDependencyType.Enabled = chkUseDependency.Checked
    End Sub

    Private Sub chkUseDependency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDependency.CheckedChanged
        HandleUseDependencyChange()
    End Sub

    Private Sub SavePOIDependency()
        ' If no reference is selected, SelectedItem is Nothing and the cast yields Nothing.
        Me.RectangleRegion.POIDependency = CType(Me.cmbDependencyReference.SelectedItem, POI)
        ' The dependency type comes from the list position, so the order of the items in
        ' cmbDependencyType must match the POIDependencyType values. With no selection, the index
        ' is -1.
        Me.RectangleRegion.POI_Dependency_Type = CType(Me.cmbDependencyType.SelectedIndex, POIDependencyType)
        Me.RectangleRegion.UsePOIDependency = Me.chkUseDependency.Checked
    End Sub

#End Region
End Class
