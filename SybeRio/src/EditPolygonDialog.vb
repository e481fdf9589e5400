' Dialog for editing a POI's polygon center location, the distance scale it is expressed in, and
' an optional dependency on another POI. On load it clones the POI's region for the measurement
' into a working copy and fills the controls from the POI. While the dialog is open, changing the
' scale converts the shown X/Y through that copy. OK writes the location, the scale and the
' dependency back to the POI's geometry, while Cancel leaves the POI untouched. The POI field must
' be assigned before the dialog loads, because the load handler reads it.
Imports System.Windows.Forms

Friend Class EditPolygonDialog
    ''' <summary>
    ''' Stays True until the load handler finishes, so the SelectedIndexChanged raised while the
    ''' scale combo is filled and preselected does not run a scale conversion.
    ''' </summary>
    Dim Loading As Boolean = True
    Dim CurrentDistanceScaleType As DistanceScaleType
    Friend POI As POI
    Private mMeasurement As Measurement
    Friend PhotoTerm As PhotometricTermType
    ''' <summary>
    ''' Working copy of the POI's region; its location scale follows the scale chosen in the dialog.
    ''' </summary>
    Private PolygonRegion As RegionOfInterest

    Public Sub New(ByRef Measurement As Measurement)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        ' The X/Y boxes already hold values in the selected scale, because each scale change
        ' converts them, so the scale and the coordinates are stored as a matching pair.
        POI.POIGeometry.LocationDistanceScale = CommonFunctions.GetListItemIDfromComboBox(Me.DistanceScaleTypeComboBox)
        POI.POIGeometry.CenterLocationX = CSng(Me.XLocationRiDouble.Value)
        POI.POIGeometry.CenterLocationY = CSng(Me.YLocationRiDouble.Value)

        SavePOIDependency()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub LoadLocation()

        ' The unit text is always refreshed, but it is shown only for the Physical scale.
        UnitsLabel1.Text = UOM.GetDistanceUOMLabel(PolygonRegion.LocationDistanceUnit, PhotoTerm, True)
        UnitsLabel2.Text = UOM.GetDistanceUOMLabel(PolygonRegion.LocationDistanceUnit, PhotoTerm, True)

        If PolygonRegion.LocationDistanceScale = DistanceScaleType.Physical Then
            UnitsLabel1.Visible = True
            UnitsLabel2.Visible = True
        Else
            UnitsLabel1.Visible = False
            UnitsLabel2.Visible = False
        End If

    End Sub

    Private Sub EditPolygonControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The working copy lets scale conversions happen without changing the POI until OK is
        ' pressed.
        PolygonRegion = POI(mMeasurement).Clone()

        XLocationRiDouble.Value = POI.POIGeometry.CenterLocationX
        YLocationRiDouble.Value = POI.POIGeometry.CenterLocationY

        LoadLocation()
        CommonFunctions.LoadDistanceScaleTypesComboBox(Me.DistanceScaleTypeComboBox)

        CurrentDistanceScaleType = PolygonRegion.LocationDistanceScale
        CommonFunctions.SetComboBoxtoListItemID(Me.DistanceScaleTypeComboBox, CurrentDistanceScaleType)

        SetupPOIDependency()

        Loading = False

    End Sub

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged

        If Not Loading Then
            ' Pushes the current box values into the copy first so that user edits are converted
            ' rather than lost; the converted coordinates are then written back to the boxes.
            PolygonRegion.Location = New PointF(CSng(Me.XLocationRiDouble.Value), CSng(Me.YLocationRiDouble.Value))
            PolygonRegion.ChangeLocationDistanceScaleType(CommonFunctions.GetListItemIDfromComboBox(Me.DistanceScaleTypeComboBox), mMeasurement)
            Me.XLocationRiDouble.Value = PolygonRegion.Location.X
            Me.YLocationRiDouble.Value = PolygonRegion.Location.Y
            LoadLocation()
        End If

    End Sub

    Private Sub SetupPOIDependency()

        Me.chkUseDependency.Checked = POI.POIGeometry.UsePOIDependency

        'Populate POI reference combo box with the other POIs that are valid references.
        Me.cmbDependencyReference.Items.Clear()
        Me.cmbDependencyReference.DisplayMember = "Description"
        ' Only POIs that the set accepts as valid children of this POI are offered as references.
        For Each childPOI As POI In POI.POISetObj.POIs
            If POISet.isPOIValidChild(POI, childPOI) Then
                Me.cmbDependencyReference.Items.Add(childPOI)
            End If
        Next

        'Set the selected POI associated with POI
        If (POI.POIGeometry.POIDependency IsNot Nothing) AndAlso POISet.isPOIValidChild(POI, POI.POIGeometry.POIDependency) Then
            ' A stored reference that is no longer valid is not preselected; saving with no
            ' selection then sets the dependency to Nothing.
            Me.cmbDependencyReference.SelectedItem = POI.POIGeometry.POIDependency
        End If

        POISet.fillPOIDependencyComboBox(Me.cmbDependencyType, POI)
        Me.cmbDependencyType.Items.Clear()
        Me.cmbDependencyType.Items.Add("Difference")
        Me.cmbDependencyType.Items.Add("Ratio")
        ' The stored type is used as the index into the list, so 0 selects Difference and 1
        ' selects Ratio.
        Me.cmbDependencyType.SelectedIndex = POI.POIGeometry.POI_Dependency_Type

        HandleUseDependencyChange()

    End Sub

    Private Sub HandleUseDependencyChange()

        ' The reference and type combos are editable only while the dependency box is checked,
        ' although their values are saved either way.
        Me.cmbDependencyReference.Enabled = Me.chkUseDependency.Checked
        Me.cmbDependencyType.Enabled = Me.chkUseDependency.Checked

    End Sub

    Private Sub SavePOIDependency()

        POI.POIGeometry.POIDependency = DirectCast(cmbDependencyReference.SelectedItem, POI)
        POI.POIGeometry.POI_Dependency_Type = cmbDependencyType.SelectedIndex
        POI.POIGeometry.UsePOIDependency = chkUseDependency.Checked

    End Sub

    Private Sub chkUseDependency_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseDependency.CheckedChanged

        HandleUseDependencyChange()

    End Sub
End Class
