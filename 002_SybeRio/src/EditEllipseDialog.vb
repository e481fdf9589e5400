''' <summary>
''' Edits an ellipse region's centre and size, showing each pair of values in pixel, relative or
''' absolute units and converting them back to stored values when OK is pressed. The caller sets
''' EllipseRegion, and CurrentPOI if dependencies are edited, before the form is shown, because the
''' Load handler reads them to fill the scale combo boxes, the location and size fields and the
''' dependency controls. Relative values are fractions of the measurement definition's Width and
''' Height. Absolute values are the stored values times the distance scale's OrdinateScale. On OK
''' the region's properties are overwritten, ApplyToAllEllipses is copied from its check box, and
''' the dependency type is written to each user-defined property of the POI whose
''' DerivedPropertyName matches the region's.
''' </summary>
Public Class EditEllipseDialog
    Private Loading As Boolean
    ''' <summary>
    ''' Starting location scale: the definition's DistanceScale type, or Pixel when the definition
    ''' has no distance scale.
    ''' </summary>
    Private CurrentDistanceScaleType As DistanceScaleType
    ''' <summary>
    ''' Starting size scale, taken from the measurement's GeometricData distance scale.
    ''' </summary>
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    ''' <summary>
    ''' OK assigns this region's CenterX, CenterY, Width and Height, so the caller reads the edited
    ''' values from the same object.
    ''' </summary>
    Public EllipseRegion As POIGeomE
    Private mMeasurement As MeasurementBase
    Public PhotoTerm As PhotometricTermType
    ''' <summary>
    ''' Copied from the check box on OK, for the caller to read after the form closes.
    ''' </summary>
    Public ApplyToAllEllipses As Boolean
    ''' <summary>
    ''' Owner of the user-defined properties whose dependency settings are shown and saved; when
    ''' Nothing, None is shown and nothing is saved.
    ''' </summary>
    Public CurrentPOI As POI

    ''' <summary>
    ''' Only the measurement is taken here; the public fields are set by the caller afterwards,
    ''' before Load runs.
    ''' </summary>
    Public Sub New(ByVal Measurement As MeasurementBase)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Inverts LoadLocation: a relative X of 0.25 on a definition 800 wide gives CenterX 200.
        Select Case Me.DistanceScaleTypeComboBox.SelectedItem
            Case DistanceScaleType.Relative
                Me.EllipseRegion.CenterX = Me.XLocationRiDouble.Value * Me.mMeasurement.Definition.Width
                Me.EllipseRegion.CenterY = Me.YLocationRiDouble.Value * Me.mMeasurement.Definition.Height
            Case DistanceScaleType.Absolute
                If Me.mMeasurement.Definition.DistanceScale Is Nothing OrElse Me.mMeasurement.Definition.DistanceScale.Calibrated = False Then
                    Me.EllipseRegion.CenterX = Me.XLocationRiDouble.Value
                    Me.EllipseRegion.CenterY = Me.YLocationRiDouble.Value
                Else
                    ' Calibrated absolute values are divided by OrdinateScale, undoing the
                    ' multiplication on load: 50 shown with OrdinateScale 0.5 stores 100.
                    Me.EllipseRegion.CenterX = Me.XLocationRiDouble.Value / Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                    Me.EllipseRegion.CenterY = Me.YLocationRiDouble.Value / Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                End If
            ' Pixel, and no selection at all, store the field values unchanged.
            Case Else
                Me.EllipseRegion.CenterX = Me.XLocationRiDouble.Value
                Me.EllipseRegion.CenterY = Me.YLocationRiDouble.Value
        End Select
        ' Size is scaled only for Relative; LoadGeometry shows Absolute as pixels, so Absolute is
        ' stored unchanged like Pixel.
        Select Case Me.GeometryDistanceScaleTypeComboBox.SelectedItem
            Case DistanceScaleType.Relative
                Me.EllipseRegion.Width = Me.WidthRiDouble.Value * Me.mMeasurement.Definition.Width
                Me.EllipseRegion.Height = Me.HeightRiDouble.Value * Me.mMeasurement.Definition.Height
            Case Else
                Me.EllipseRegion.Width = Me.WidthRiDouble.Value
                Me.EllipseRegion.Height = Me.HeightRiDouble.Value
        End Select
        Me.ApplyToAllEllipses = Me.ApplyToAllEllipsesCheckBox.Checked
        ' Dependency saving comes last and reads chkUseDependency and cmbDependencyType as the
        ' user left them.
        Me.SavePOIDependency()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Only OK writes back to the region; Cancel leaves it untouched.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the location fields and unit labels for the selected location scale, converting from
    ''' the region's stored centre.
    ''' </summary>
    Private Sub LoadLocation()

        Select Case Me.DistanceScaleTypeComboBox.SelectedItem
            Case DistanceScaleType.Relative
                'relative to user 
                Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX / Me.mMeasurement.Definition.Width
                Me.XLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative
                Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY / Me.mMeasurement.Definition.Height
                Me.YLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative
                Me.UnitsLabel1.Text = "Relative"
                Me.UnitsLabel2.Text = "Relative"

            Case DistanceScaleType.Absolute

                ' Without a calibrated scale, the absolute view falls back to raw values tagged as
                ' 96 DPI pixels, matching the uncalibrated branch in OK_Button_Click.
                If Me.mMeasurement.Definition.DistanceScale Is Nothing OrElse Me.mMeasurement.Definition.DistanceScale.Calibrated = False Then
                    MessageBox.Show("No Calibration for item. Setting to default image scale of 96DPI.")
                    Me.XLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                    Me.YLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI

                    Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX
                    Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY
                Else
                    Me.XLocationRiDouble.Unit = CType(Me.mMeasurement.Definition.DistanceScale.OrdinateUnit, RiDouble.OrdinateScaleUnit)
                    Me.YLocationRiDouble.Unit = CType(Me.mMeasurement.Definition.DistanceScale.OrdinateUnit, RiDouble.OrdinateScaleUnit)

                    Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX * Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                    Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY * Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                End If

                ' The labels take the abbreviation of whatever unit was just set on each field.
                Me.UnitsLabel1.Text = Me.XLocationRiDouble.UnitAbbreviation
                Me.UnitsLabel2.Text = Me.YLocationRiDouble.UnitAbbreviation
            Case DistanceScaleType.Pixel

                'pass in either unit
                Me.XLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.YLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX
                Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY
                Me.UnitsLabel1.Text = "pixels"
                Me.UnitsLabel2.Text = "pixels"
        End Select

    End Sub

    Private Sub EditEllipseControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Pixel, Relative and Absolute are listed so SelectedItem can be set directly to a
        ' DistanceScaleType value.
        DistanceScaleTypeComboBox.Items.Clear()
        DistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Pixel)
        DistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Relative)
        DistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Absolute)
        If Me.mMeasurement.Definition.DistanceScale Is Nothing Then
            Me.CurrentDistanceScaleType = DistanceScaleType.Pixel
        Else
            Me.CurrentDistanceScaleType = Me.mMeasurement.Definition.DistanceScale.DistanceScaleType
        End If
        ' Setting SelectedItem raises SelectedIndexChanged, so the location fields are filled here
        ' once and then filled again by LoadLocation below.
        Me.DistanceScaleTypeComboBox.SelectedItem = CurrentDistanceScaleType

        Me.CurrentGeomDistanceScaleType = CType(Me.mMeasurement.GeometricData.DistanceScale.DistanceScaleType, DistanceScaleType)
        GeometryDistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Pixel)
        GeometryDistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Relative)
        GeometryDistanceScaleTypeComboBox.Items.Add(DistanceScaleType.Absolute)
        ' Pixel, Relative and Absolute are listed; any other stored type matches no item, nothing is
        ' selected and LoadGeometry fills no size fields.
        GeometryDistanceScaleTypeComboBox.SelectedItem = Me.CurrentGeomDistanceScaleType


        ' Because the field is typed POIGeomE, this is true whenever a region has been set.
        If TypeOf EllipseRegion Is POIGeomE Then
            Me.Text = "Edit Geometry"
            Me.GeometryDistanceScaleTypeComboBox.Visible = True
            Me.ApplyToAllEllipsesCheckBox.Visible = True
        Else
            Me.Text = "Edit Object"
            GeometryDistanceScaleTypeComboBox.Visible = False
            Me.ApplyToAllEllipsesCheckBox.Visible = False
        End If

        ' Both scale combo boxes hold their selections before the fields are loaded, since each
        ' loader switches on SelectedItem.
        Me.LoadLocation()
        Me.LoadGeometry()
        Me.SetupPOIDependency()
    End Sub


    ''' <summary>
    ''' Mirrors LoadLocation when the user switches scale, except that the Absolute branch always
    ''' reads the definition's DistanceScale, with no uncalibrated fallback or message.
    ''' </summary>
    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        ' Values are recomputed from the region's stored centre, not from the fields, so numbers
        ' typed before switching scale are replaced.
        Select Case Me.DistanceScaleTypeComboBox.SelectedItem
            Case DistanceScaleType.Relative
                'relative to user 
                Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX / Me.mMeasurement.Definition.Width
                Me.XLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative
                Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY / Me.mMeasurement.Definition.Height
                Me.YLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative
                Me.UnitsLabel1.Text = "Relative"
                Me.UnitsLabel2.Text = "Relative"

            Case DistanceScaleType.Absolute

                Me.XLocationRiDouble.Unit = CType(Me.mMeasurement.Definition.DistanceScale.OrdinateUnit, RiDouble.OrdinateScaleUnit)
                Me.YLocationRiDouble.Unit = CType(Me.mMeasurement.Definition.DistanceScale.OrdinateUnit, RiDouble.OrdinateScaleUnit)

                Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX * Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY * Me.mMeasurement.Definition.DistanceScale.OrdinateScale
                Me.UnitsLabel1.Text = Me.XLocationRiDouble.UnitAbbreviation
                Me.UnitsLabel2.Text = Me.YLocationRiDouble.UnitAbbreviation
            Case DistanceScaleType.Pixel

                'pass in either unit
                Me.XLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.YLocationRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.XLocationRiDouble.Value = Me.EllipseRegion.CenterX
                Me.YLocationRiDouble.Value = Me.EllipseRegion.CenterY
                Me.UnitsLabel1.Text = "pixels"
                Me.UnitsLabel2.Text = "pixels"
        End Select

    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged
        ' Size fields are likewise recomputed from the region's stored width and height when the
        ' scale changes.
        Me.LoadGeometry()
    End Sub

    Private Sub LoadGeometry()

        ' Relative divides by the definition size: Width 200 on a definition 800 wide shows 0.25.
        ' Absolute and Pixel both show the raw stored values.
        Select Case Me.GeometryDistanceScaleTypeComboBox.SelectedItem
            Case DistanceScaleType.Relative
                'relative to user 
                Me.WidthRiDouble.Value = Me.EllipseRegion.Width / Me.mMeasurement.Definition.Width
                Me.WidthRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative
                Me.HeightRiDouble.Value = Me.EllipseRegion.Height / Me.mMeasurement.Definition.Height
                Me.HeightRiDouble.Unit = RiDouble.OrdinateScaleUnit.Relative

                Me.RegionUnitLabel.Text = "Relative"
                Me.RegionUnitLabel2.Text = "Relative"

            Case DistanceScaleType.Absolute, DistanceScaleType.Pixel
                'pass in either unit
                Me.WidthRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.HeightRiDouble.Unit = RiDouble.OrdinateScaleUnit.Pixel96DPI
                Me.WidthRiDouble.Value = Me.EllipseRegion.Width
                Me.HeightRiDouble.Value = Me.EllipseRegion.Height
                Me.RegionUnitLabel.Text = "pixels"
                Me.RegionUnitLabel2.Text = "pixels"
        End Select

    End Sub


    ''' <summary>
    ''' Index 0 is None, and indexes 1 and 2 match the Absolute and Translate cases in
    ''' SavePOIDependency.
    ''' </summary>
    Private Sub SetupPOIDependency()

        ''Set focus of dependency type combo and dependency one combo
        Me.cmbDependencyType.Items.Add("None")
        Me.cmbDependencyType.Items.Add("Absolute")
        Me.cmbDependencyType.Items.Add("Translate")

        ' Without a POI nothing can be matched, so None is shown with the box unchecked and the
        ' loop is skipped.
        If CurrentPOI Is Nothing Then
            Me.cmbDependencyType.SelectedIndex = 0
            Me.chkUseDependency.Checked = False
            Exit Sub
        End If

        For Each Item As ROIBase In CurrentPOI.mUserDefinedProperties


            ' Properties without a name, and photometric derived measurements, are never matched.
            If Item.DerivedPropertyName Is Nothing OrElse TypeOf Item Is DerivedPhotometricMeasurement Then
                'do nothing
            Else

                ' Names are compared as strings; if several properties match, the last one's
                ' settings stay selected.
                If CStr(Item.DerivedPropertyName) = CStr(Me.EllipseRegion.DerivedPropertyName) Then

                    If Item.DerivedDependencyType Is Nothing = False Then
                        ' The +1 offset skips None at index 0, so the stored type's integer value
                        ' picks Absolute or Translate.
                        Me.cmbDependencyType.SelectedIndex = CType(Item.DerivedDependencyType, Integer) + 1
                        ' The box is checked whenever a type is stored, and this runs
                        ' after the index is set.
                        Me.chkUseDependency.Checked = True

                        If Me.chkUseDependency.Checked = False Then
                            'Grayed
                            Me.cmbDependencyType.Enabled = False
                        End If

                        ''Select dependency object
                        If Item.DerivedDependencyReference Is Nothing = False Then


                            ' The stored reference is added as an item of cmbDependencyReference
                            ' but is not selected.
                            Me.cmbDependencyReference.Items.Add(Item.DerivedDependencyReference)
                        End If


                    Else
                        'No Dependency
                        Me.cmbDependencyType.SelectedIndex = 0
                        Me.chkUseDependency.Checked = False
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub HandleUseDependencyChange()
        ' Setting chkUseDependency.Checked in code also runs this through CheckedChanged when the
        ' value changes, so the type combo is greyed out whenever the box is cleared.
        Me.cmbDependencyType.Enabled = Me.chkUseDependency.Checked

    End Sub

    ''' <summary>
    ''' Writes the chosen dependency type back to the matching properties; without a POI nothing is
    ''' saved.
    ''' </summary>
    Private Sub SavePOIDependency()

        If CurrentPOI Is Nothing Then
            Exit Sub
        End If

        For Each Item As ROIBase In CurrentPOI.mUserDefinedProperties

            ' Only the dependency type is written; the reference is left as it was. An unchecked
            ' box saves no dependency, whatever type is selected.
            If CStr(Item.DerivedPropertyName) = CStr(Me.EllipseRegion.DerivedPropertyName) Then
                ' A SelectedIndex of -1, with the box checked but no type chosen, matches no case
                ' and leaves the property's type unchanged.
                Select Case If(Me.chkUseDependency.Checked, Me.cmbDependencyType.SelectedIndex, 0)
                    Case 0
                        Item.DerivedDependencyType = Nothing
                        ' The box is set to match the value that was just saved.
                        Me.chkUseDependency.Checked = False

                    Case 1
                        Item.DerivedDependencyType = DerivedType.Absolute
                        Me.chkUseDependency.Checked = True
                    Case 2
                        Item.DerivedDependencyType = DerivedType.Translate
                        Me.chkUseDependency.Checked = True


                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the type combo's enabled state in step with the check box.
    ''' </summary>
    Private Sub chkUseDependency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDependency.CheckedChanged
        Me.HandleUseDependencyChange()
    End Sub
End Class
