''' <summary>
''' A dialog for editing a POIGeomSubset. On load it sorts the valid child POIs of CurrentPOISet
''' into a "contains" box and a "does not contain" box, fills a combo of aggregation types, and sets
''' up the dependency controls from currentPOI's geometry. The Add and Remove buttons move the
''' selected POIs between the two boxes. OK writes the members, the type, the label flag and the
''' dependency settings into geometry; Cancel writes nothing. All three properties must be set
''' before the form loads, because Load reads every one of them.
''' </summary>
Public Class EditSubsetDialog


    Public Property CurrentPOISet As POISet
    Public Property geometry As POIGeomSubset
    Public Property currentPOI As POI

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Dim poiL As New List(Of POI)

        For Each poiObjO As Object In listBoxContains.Items
            poiL.Add(CType(poiObjO, POI))
        Next
        ' The member list is replaced by a new list in the contains box's display order, so POIs
        ' filtered out at load time are dropped from the subset.
        geometry.POIlist = poiL
        ' TryCast gives Nothing when no entry is selected, and groupType then keeps its previous
        ' value.
        Dim selectedType As Tuple(Of String, SubsetType) = TryCast(cmbSubsetType.SelectedItem, Tuple(Of String, SubsetType))
        If selectedType IsNot Nothing Then geometry.groupType = selectedType.Item2
        geometry.showLabels = chkShowLabels.Checked

        SavePOIDependency()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EditSubsetDialog_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        LoadListBoxes()
        LoadSubsetType()
        SetupPOIDependency()

        chkShowLabels.Checked = geometry.showLabels

    End Sub

    Private Sub LoadSubsetType()
        cmbSubsetType.Items.Clear()
        Dim t As Tuple(Of String, SubsetType)

        ' Each entry is a (name, type) tuple, so the combo shows the name string while the type
        ' travels with it.
        cmbSubsetType.DisplayMember = "Item1"
        ' Entries are listed in this order; WEIGHTED_EVALUATIONS has a name in getSubsetName but
        ' is never offered here.
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.WEIGHTED_AVERAGE), SubsetType.WEIGHTED_AVERAGE)
        cmbSubsetType.Items.Add(t)

        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.AVERAGE), SubsetType.AVERAGE)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.SUM), SubsetType.SUM)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.STD_DEV), SubsetType.STD_DEV)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.MIN), SubsetType.MIN)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.MAX), SubsetType.MAX)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.MAX_SUB_MIN), SubsetType.MAX_SUB_MIN)
        cmbSubsetType.Items.Add(t)
        t = Tuple.Create(Of String, SubsetType)(getSubsetName(SubsetType.C_MIN_DIV_MAX), SubsetType.C_MIN_DIV_MAX)
        cmbSubsetType.Items.Add(t)

        ' Tuple equality compares both items, so this fresh tuple selects the matching entry. If
        ' groupType is not among the offered entries, it matches nothing.
        cmbSubsetType.SelectedItem = Tuple.Create(Of String, SubsetType)(getSubsetName(geometry.groupType), geometry.groupType)

    End Sub

    Private Function getSubsetName(ssType As SubsetType) As String
        Dim ss As String

        Select Case ssType
            Case SubsetType.AVERAGE
                ss = "AVERAGE"
            Case SubsetType.SUM
                ss = "SUM"
            Case SubsetType.STD_DEV
                ss = "STD DEV"
            Case SubsetType.MIN
                ss = "MIN"
            Case SubsetType.MAX
                ss = "MAX"
            Case SubsetType.MAX_SUB_MIN
                ss = "MAX - MIN"
            Case SubsetType.C_MIN_DIV_MAX
                ss = "100 * MIN / MAX"
            Case SubsetType.WEIGHTED_AVERAGE
                ss = "WEIGHTED AVERAGE"
            Case SubsetType.WEIGHTED_EVALUATIONS
                ss = "WEIGHTED EVALUATIONS"
            Case Else
                ss = "UNKNOWN"
        End Select
        Return ss
    End Function

    Private Sub LoadListBoxes()
        listBoxContains.Items.Clear()
        ListBoxDoesNotContain.Items.Clear()
        listBoxContains.DisplayMember = "Description"
        ListBoxDoesNotContain.DisplayMember = "Description"

        ' Only POIs that pass isPOIValidChild for currentPOI appear in either box. Existing
        ' members that fail the check are therefore absent from the contains box and are lost on
        ' OK.
        For Each poi As POI In CurrentPOISet.POIs
            If POISet.isPOIValidChild(currentPOI, poi) Then
                If geometry.POIlist.Contains(poi) Then
                    listBoxContains.Items.Add(poi)
                Else
                    ListBoxDoesNotContain.Items.Add(poi)
                End If
            End If
        Next

    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        If ListBoxDoesNotContain.SelectedItems.Count <= 0 Then
            Return
        End If
        ' The selection is copied first because removing items from Items also changes
        ' SelectedItems.
        Dim pois As New List(Of POI)
        For Each poiO As Object In ListBoxDoesNotContain.SelectedItems
            pois.Add(CType(poiO, POI))
        Next

        ' The loop runs backwards so that each removal takes the last remaining selected item and
        ' the indices still to visit stay valid. For example, with three selected items it removes
        ' index 2, then 1, then 0.
        For i As Integer = ListBoxDoesNotContain.SelectedItems.Count - 1 To 0 Step -1
            ListBoxDoesNotContain.Items.Remove(ListBoxDoesNotContain.SelectedItems(i))
        Next
        ' AddRange appends, so moved POIs go to the end of the other box in selection order.
        listBoxContains.Items.AddRange(pois.ToArray)

    End Sub

    Private Sub btnRemove_Click(sender As System.Object, e As System.EventArgs) Handles btnRemove.Click
        If listBoxContains.SelectedItems.Count <= 0 Then
            Return
        End If
        Dim pois As New List(Of POI)
        For Each poiO As Object In listBoxContains.SelectedItems
            pois.Add(CType(poiO, POI))
        Next

        For i As Integer = listBoxContains.SelectedItems.Count - 1 To 0 Step -1
            listBoxContains.Items.Remove(listBoxContains.SelectedItems(i))
        Next

        ListBoxDoesNotContain.Items.AddRange(pois.ToArray)

    End Sub

#Region "Dependency Code"

    Private Sub SetupPOIDependency()

        'Only offer up valid dependency matches
        chkUseDependency.Checked = currentPOI.POIGeometry.UsePOIDependency
        cmbDependencyReference.Items.Clear()
        cmbDependencyReference.DisplayMember = "Description"
        For Each p As POI In currentPOI.POISetObj.POIs
            'If for instance this is a child of a group type of subset
            'then the pois reference can only be the parent "Group" of pois
            If POISet.isPOIValidChild(currentPOI, p) Then
                cmbDependencyReference.Items.Add(p)
            End If
        Next

        ' A stored dependency that is no longer a valid child is not preselected, so OK would save
        ' Nothing for it unless the user picks one.
        If currentPOI.POIGeometry.POIDependency IsNot Nothing AndAlso POISet.isPOIValidChild(currentPOI, currentPOI.POIGeometry.POIDependency) Then
            cmbDependencyReference.SelectedItem = currentPOI.POIGeometry.POIDependency
        End If

        POISet.fillPOIDependencyComboBox(cmbDependencyType, currentPOI)

        ' It is called explicitly because setting Checked raises CheckedChanged only when the
        ' value actually changes.
        HandleUseDependencyChange()


    End Sub

    Private Sub HandleUseDependencyChange()
        ' Disabling the controls keeps their selections, and SavePOIDependency saves them whether
        ' or not the box is checked.
        cmbDependencyReference.Enabled = chkUseDependency.Checked
        cmbDependencyType.Enabled = chkUseDependency.Checked
    End Sub

    Private Sub SavePOIDependency()
        geometry.POIDependency = CType(cmbDependencyReference.SelectedItem, POI)
        ' The selected index is cast directly to the enum, so the item order that
        ' fillPOIDependencyComboBox produces must match the POIDependencyType numbering.
        geometry.POI_Dependency_Type = CType(cmbDependencyType.SelectedIndex, POIDependencyType)
        geometry.UsePOIDependency = chkUseDependency.Checked
    End Sub


    Private Sub chkUseDependency_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseDependency.CheckedChanged
        HandleUseDependencyChange()
    End Sub

#End Region


End Class
