Public Class DefinePOIPropertiesForm

    Private mCurrentPOISet As POISet
    Private loading As Boolean
    Private mMeasurement As MeasurementBase
    Private _CurrentPOISetsObj As POISets

    ''' <summary>
    ''' Shows the set's description, distance unit, pass and fail colours, pixel-sum choice and
    ''' notes. A colour the set does not have yet starts as green for pass and red for fail.
    ''' </summary>
    Private Sub DefinePOIPropertiesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        POIDescriptionTextBox.Text = mCurrentPOISet.POISetDescription
        CommonFunctions.LoadDistanceUnitTermComboBox(DistanceUnitTermComboBox)
        CommonFunctions.SetComboBoxtoListItemID(DistanceUnitTermComboBox, CInt(mCurrentPOISet.GeometryDistanceUnit))

        ' The colours are kept by name in the database, so only named colours are offered.
        For Each ColorValue As KnownColor In [Enum].GetValues(GetType(KnownColor))
            If Not Color.FromKnownColor(ColorValue).IsSystemColor Then
                PassColorComboBox.Items.Add(ColorValue.ToString)
                FailColorComboBox.Items.Add(ColorValue.ToString)
            End If
        Next
        PassColorComboBox.SelectedItem = If(mCurrentPOISet.PassColor.IsKnownColor, mCurrentPOISet.PassColor.Name, Color.Green.Name)
        FailColorComboBox.SelectedItem = If(mCurrentPOISet.FailColor.IsKnownColor, mCurrentPOISet.FailColor.Name, Color.Red.Name)

        chkUsePixelSum.Checked = mCurrentPOISet.UsePixelSum
        NotesTextBox.Text = mCurrentPOISet.Notes
    End Sub

    ''' <summary>
    ''' Only the reference passed in is kept; the constructor never assigns to the ByRef parameter,
    ''' so the caller's variable stays unchanged.
    ''' </summary>
    Public Sub New(ByRef CurrentPOISet As POISet, ByVal Measurement As MeasurementBase, Optional ByVal ShowAllItems As Boolean = True)
        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.mMeasurement = Measurement
        Me.mCurrentPOISet = CurrentPOISet
    End Sub

    ''' <summary>
    ''' Writes the entries into the set; a set needs a description.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If POIDescriptionTextBox.Text.Trim.Length = 0 Then
            MsgBox(My.Resources.EnterDescriptionMessage)
            Exit Sub
        End If
        mCurrentPOISet.POISetDescription = POIDescriptionTextBox.Text
        mCurrentPOISet.GeometryDistanceUnit = CType(CommonFunctions.GetListItemIDfromComboBox(DistanceUnitTermComboBox), DistanceUnitType)
        mCurrentPOISet.PassColor = Color.FromName(CStr(PassColorComboBox.SelectedItem))
        mCurrentPOISet.FailColor = Color.FromName(CStr(FailColorComboBox.SelectedItem))
        mCurrentPOISet.UsePixelSum = chkUsePixelSum.Checked
        mCurrentPOISet.Notes = NotesTextBox.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Property CurrentPOISetsObj() As POISets
        Get
            Return Nothing
        End Get
        Set(ByVal value As POISets)
        End Set
    End Property

End Class
