''' <summary>
''' Picks the evaluations of a point of interest, its threshold, its L*a*b* reference colour and
''' whether an entered area is used. The caller sets the properties, shows the dialog and, on OK,
''' reads them back: EvaluationTypes keeps the criteria (and their limits) of the types still
''' ticked and gets new criteria for the types newly ticked.
''' </summary>
Public Class EvaluationTypeDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog's controls are built and placed in code by the constructor, not by a designer, so
    ''' these fields are assigned once and never replaced.
    ''' </summary>
    Private ReadOnly TypesListBox As New CheckedListBox
    Private ReadOnly ThresholdedCheckBox As New CheckBox
    Private ReadOnly ThresholdValueUpDown As New NumericUpDown
    Private ReadOnly ThresholdTypeComboBox As New ComboBox
    Private ReadOnly LABLvUpDown As New NumericUpDown
    Private ReadOnly LABCxUpDown As New NumericUpDown
    Private ReadOnly LABCyUpDown As New NumericUpDown
    Private ReadOnly AreaEntryCheckBox As New CheckBox
    Private ReadOnly ApplyToAllCheckBox As New CheckBox
    Private ReadOnly OKButton As New Button
    Private ReadOnly TheCancelButton As New Button

    ''' <summary>
    ''' Never Nothing: the EvaluationTypes setter swaps Nothing for an empty list. Callers get this
    ''' same list instance until OK replaces it in OnFormClosing.
    ''' </summary>
    Private mEvaluationTypes As New List(Of EvaluationCriteria)
    Private mUsePixelSum As Boolean
    ''' <summary>
    ''' Luminance is offered by default. Define Module is not offered until
    ''' ShowDefineModuleEvaluationType is set.
    ''' </summary>
    Private mEvaluateLuminance As Boolean = True
    Private mShowDefineModuleEvaluationType As Boolean
    Private mPOI As POI

    Public Sub New()
        Text = "Evaluation"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ' Manual start position means the dialog opens at whatever Location the caller sets before
        ' showing it.
        ClientSize = New Size(300, 420)

        TypesListBox.SetBounds(10, 10, 280, 200)
        TypesListBox.CheckOnClick = True

        ThresholdedCheckBox.SetBounds(10, 220, 100, 22)
        ThresholdedCheckBox.Text = "Threshold"
        ThresholdValueUpDown.SetBounds(115, 220, 70, 22)
        ThresholdValueUpDown.DecimalPlaces = 2
        ' Minimum stays at the NumericUpDown default of 0, which is why the ThresholdValue setter
        ' clamps negative values before assigning.
        ThresholdValueUpDown.Maximum = Decimal.MaxValue
        ThresholdTypeComboBox.SetBounds(190, 220, 100, 22)
        ThresholdTypeComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        ' The items are the enum values themselves, so ThresholdType can cast SelectedItem
        ' straight back. Index 0 makes PercentOfMax the default.
        ThresholdTypeComboBox.Items.AddRange(New Object() {ROIThresholdTypeEnum.PercentOfMax, ROIThresholdTypeEnum.Absolute})
        ThresholdTypeComboBox.SelectedIndex = 0

        Dim LABLabel As New Label
        LABLabel.SetBounds(10, 252, 280, 18)
        LABLabel.Text = "L*a*b* reference (Lv, Cx, Cy)"
        LABLvUpDown.SetBounds(10, 272, 90, 22)
        LABLvUpDown.DecimalPlaces = 2
        LABLvUpDown.Maximum = Decimal.MaxValue
        LABCxUpDown.SetBounds(105, 272, 90, 22)
        LABCxUpDown.DecimalPlaces = 4
        LABCxUpDown.Maximum = 1
        LABCyUpDown.SetBounds(200, 272, 90, 22)
        LABCyUpDown.DecimalPlaces = 4
        LABCyUpDown.Maximum = 1

        AreaEntryCheckBox.SetBounds(10, 304, 280, 22)
        AreaEntryCheckBox.Text = "Use the entered area"
        ' Area entry stays greyed out until the caller sets AllowAreaEntry.
        AreaEntryCheckBox.Enabled = False
        ApplyToAllCheckBox.SetBounds(10, 330, 280, 22)
        ApplyToAllCheckBox.Text = "Apply to all points of the module"
        ApplyToAllCheckBox.Visible = False

        OKButton.SetBounds(130, 380, 75, 26)
        OKButton.Text = "OK"
        ' Each button's DialogResult closes the dialog with that result. AcceptButton and
        ' CancelButton map Enter and Escape to them.
        OKButton.DialogResult = DialogResult.OK
        TheCancelButton.SetBounds(215, 380, 75, 26)
        TheCancelButton.Text = "Cancel"
        TheCancelButton.DialogResult = DialogResult.Cancel
        AcceptButton = OKButton
        CancelButton = TheCancelButton

        Controls.AddRange(New Control() {TypesListBox, ThresholdedCheckBox, ThresholdValueUpDown, ThresholdTypeComboBox, LABLabel,
                                         LABLvUpDown, LABCxUpDown, LABCyUpDown, AreaEntryCheckBox, ApplyToAllCheckBox, OKButton, TheCancelButton})
        ' Filled last, so the list reflects the default flags. Later property setters refill it.
        FillTypes()
    End Sub

    ''' <summary>
    ''' The criteria of the ticked types. Setting it ticks their types.
    ''' </summary>
    Public Property EvaluationTypes() As List(Of EvaluationCriteria)
        Get
            Return mEvaluationTypes
        End Get
        Set(ByVal value As List(Of EvaluationCriteria))
            ' Setting the list re-ticks the check boxes from it.
            mEvaluationTypes = If(value, New List(Of EvaluationCriteria))
            FillTypes()
        End Set
    End Property

    Public Property Thresholded() As Boolean
        Get
            Return ThresholdedCheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            ThresholdedCheckBox.Checked = value
        End Set
    End Property

    Public Property ThresholdValue() As Single
        Get
            Return CSng(ThresholdValueUpDown.Value)
        End Get
        Set(ByVal value As Single)
            ' Negative values are clamped because a NumericUpDown throws when given a value below
            ' its Minimum, so -5 is stored as 0.
            ThresholdValueUpDown.Value = CDec(Math.Max(0, value))
        End Set
    End Property

    ''' <summary>Percent of the region's maximum or an absolute value.</summary>
    Public Property ThresholdType() As ROIThresholdTypeEnum
        Get
            Return CType(ThresholdTypeComboBox.SelectedItem, ROIThresholdTypeEnum)
        End Get
        Set(ByVal value As ROIThresholdTypeEnum)
            ' Any value other than Absolute selects PercentOfMax.
            If value = ROIThresholdTypeEnum.Absolute Then
                ThresholdTypeComboBox.SelectedItem = ROIThresholdTypeEnum.Absolute
            Else
                ThresholdTypeComboBox.SelectedItem = ROIThresholdTypeEnum.PercentOfMax
            End If
        End Set
    End Property

    ''' <summary>The reference colour of the L*a*b* evaluations, as Lv and CIE 1931 x, y.</summary>
    Public Property LABRefColor() As CIEColor
        Get
            ' Each read builds a new CIEColor from the three boxes, so changing the returned
            ' object does not touch the dialog.
            Return New CIEColor(CSng(LABLvUpDown.Value), CSng(LABCxUpDown.Value), CSng(LABCyUpDown.Value), ColorSpace.CIE1931xy)
        End Get
        Set(ByVal value As CIEColor)
            ' Nothing leaves the boxes as they are.
            If value Is Nothing Then Exit Property
            LABLvUpDown.Value = CDec(Math.Max(0, value.Lv))
            ' Cx and Cy are clamped to the boxes' 0 to 1 range, so 1.2 becomes 1 and -0.1 becomes
            ' 0.
            LABCxUpDown.Value = CDec(Math.Min(1, Math.Max(0, value.Cx)))
            LABCyUpDown.Value = CDec(Math.Min(1, Math.Max(0, value.Cy)))
        End Set
    End Property

    Public Property AllowThresholdEntry() As Boolean
        Get
            ' Only the check box is read, because the setter always enables or disables all three
            ' threshold controls together.
            Return ThresholdedCheckBox.Enabled
        End Get
        Set(ByVal value As Boolean)
            ThresholdedCheckBox.Enabled = value
            ThresholdValueUpDown.Enabled = value
            ThresholdTypeComboBox.Enabled = value
        End Set
    End Property

    ''' <summary>When False the luminance evaluation is not offered.</summary>
    Public Property EvaluateLuminance() As Boolean
        Get
            Return mEvaluateLuminance
        End Get
        Set(ByVal value As Boolean)
            mEvaluateLuminance = value
            ' Refilling rebuilds the ticks from mEvaluationTypes, so ticks the user has made but
            ' not committed are lost. Set this before showing the dialog.
            FillTypes()
        End Set
    End Property

    ''' <summary>Offers the Define Module evaluation and the apply-to-all choice.</summary>
    Public Property ShowDefineModuleEvaluationType() As Boolean
        Get
            Return mShowDefineModuleEvaluationType
        End Get
        Set(ByVal value As Boolean)
            mShowDefineModuleEvaluationType = value
            ApplyToAllCheckBox.Visible = value
            FillTypes()
        End Set
    End Property

    ''' <summary>
    ''' The getter returns False whenever the Define Module option is not offered, even if the box
    ''' was checked.
    ''' </summary>
    Public Property ApplyToAllPoints() As Boolean
        Get
            ' Read after the dialog has closed, when no box of it is visible any more.
            Return mShowDefineModuleEvaluationType AndAlso ApplyToAllCheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            ApplyToAllCheckBox.Checked = value
        End Set
    End Property

    ''' <summary>The point edited; its description titles the dialog.</summary>
    Public Property poi() As POI
        Get
            Return mPOI
        End Get
        Set(ByVal value As POI)
            mPOI = value
            ' With no description, the title is left as it was, whether that is "Evaluation" or an
            ' earlier point's title.
            If value IsNot Nothing AndAlso Not String.IsNullOrEmpty(value.Description) Then Text = "Evaluation - " & value.Description
        End Set
    End Property

    ''' <summary>Names the luminance evaluation Iv, as the set sums its pixels.</summary>
    Public Property UsePixelSum() As Boolean
        Get
            Return mUsePixelSum
        End Get
        Set(ByVal value As Boolean)
            mUsePixelSum = value
            ' The flag changes only the description text of the luminance item, so the list is
            ' refilled to show the new name.
            FillTypes()
        End Set
    End Property

    Public Property AreaEntry() As Boolean
        Get
            Return AreaEntryCheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            AreaEntryCheckBox.Checked = value
        End Set
    End Property

    Public Property AllowAreaEntry() As Boolean
        Get
            Return AreaEntryCheckBox.Enabled
        End Get
        Set(ByVal value As Boolean)
            AreaEntryCheckBox.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Lists the evaluation types on offer (Define Module only when shown, luminance only when
    ''' evaluated), ticking those in EvaluationTypes.
    ''' </summary>
    Private Sub FillTypes()
        TypesListBox.Items.Clear()
        ' Walks every integer from the luminance value to the Define Module value, so the types
        ' are listed in enum-value order.
        For Value As Integer = POISets.EvaluationType.Luminance_LuminousIntensity To POISets.EvaluationType.DefineModule
            Dim Type As POISets.EvaluationType = CType(Value, POISets.EvaluationType)
            If Type = POISets.EvaluationType.DefineModule AndAlso Not mShowDefineModuleEvaluationType Then Continue For
            If Type = POISets.EvaluationType.Luminance_LuminousIntensity AndAlso Not mEvaluateLuminance Then Continue For
            ' Duplicate criteria of one type still produce a single ticked item.
            Dim Ticked As Boolean = mEvaluationTypes.Exists(Function(c) c.EvaluationType = Type)
            TypesListBox.Items.Add(New TypeItem(Type, POISets.GetEvaluationTypeDescription(Type, mUsePixelSum)), Ticked)
        Next
    End Sub

    ''' <summary>
    ''' On OK the ticked types become EvaluationTypes, in list order.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Only OK commits. Cancel, Escape or the close box leave mEvaluationTypes untouched.
        If DialogResult = DialogResult.OK Then
            Dim Chosen As New List(Of EvaluationCriteria)
            For Each Item As TypeItem In TypesListBox.CheckedItems
                ' The existing criteria object is reused so that its limits survive. When a type
                ' appears twice, Find returns the first.
                Dim Existing As EvaluationCriteria = mEvaluationTypes.Find(Function(c) c.EvaluationType = Item.Type)
                If Existing Is Nothing Then
                    Existing = New EvaluationCriteria
                    ' A newly ticked type gets a fresh criteria object with default limits.
                    Existing.EvaluationType = Item.Type
                End If
                Chosen.Add(Existing)
            Next
            ' Types unticked, and types not listed (such as Define Module when it is hidden), are
            ' dropped from the result.
            mEvaluationTypes = Chosen
        End If
        ' Calling the base method still raises the FormClosing event for any handlers.
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>An evaluation type shown by its description.</summary>
    Private Class TypeItem
        ''' <summary>
        ''' Holds the enum value, while ToString supplies the text the CheckedListBox displays.
        ''' </summary>
        Public ReadOnly Type As POISets.EvaluationType
        Private ReadOnly mName As String
        Public Sub New(ByVal Type As POISets.EvaluationType, ByVal Name As String)
            Me.Type = Type
            mName = Name
        End Sub
        Public Overrides Function ToString() As String
            Return mName
        End Function
    End Class

End Class
