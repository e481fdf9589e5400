Imports SybeRio.XMLMeasurements

Public Class EditSubsetDialog

    Private _CurrentPOISet As POISet
    Private _geometry As POIGeomSubset 'tied to the current subset type
    Private _currentPOI As POI 'tied to the current subset type

#Region " Properties "

    Public Property CurrentPOISet() As POISet
        Get
            Return _CurrentPOISet
        End Get
        Set(ByVal value As POISet)
            _CurrentPOISet = value
        End Set
    End Property

    Public Property geometry() As POIGeomSubset
        Get
            Return _geometry
        End Get
        Set(ByVal value As POIGeomSubset)
            _geometry = value
        End Set
    End Property

    Public Property currentPOI() As POI
        Get
            Return _currentPOI
        End Get
        Set(ByVal value As POI)
            _currentPOI = value
        End Set
    End Property

#End Region

    'Handles OK-Button clicking by closing the form and returning TRUE
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    'Handles Cancel-Button clicking by closing the form and returning FALSE.
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    'Handles form loading, initializes form to current subset set values
    Private Sub EditSubsetDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        LoadSubsetType() 'load dropdown
    End Sub

    'Loads the subset types currently configured for the POI
    Private Sub LoadSubsetType()
        'the subset is handled by a combobox drop down
        Dim idx As Integer = 0 'to track the current index selected

        'load in all of the dropdown options
        Me.cmbSubsetType.Items.Clear()
        ' _currentPOI and _geometry must be set before the form loads, because this loop and the
        ' Type comparison dereference both.
        For Each subSet As POIGeomSubset In _currentPOI.Geometry

            ' None and RectTubeSize are never listed. idx only counts listed items, so it stays
            ' equal to the combobox position.
            If Not (subSet.Type = SubsetType.None Or subSet.Type = SubsetType.RectTubeSize) Then
                'determine the string name to load into the list
                Dim ssName As String = getSubsetName(subSet.Type)

                'load the combobox
                Me.cmbSubsetType.Items.Add(ssName)

                'load the selected
                If subSet.Type = _geometry.Type Then
                    ' Matching is by Type, not by instance, and if two subsets share a type the
                    ' later one wins. If no listed subset has _geometry.Type, nothing is selected
                    ' here.
                    cmbSubsetType.SelectedIndex = idx
                End If

                idx += 1
            End If
        Next

    End Sub

    'gets a nice label to display for each type of subset
    Private Function getSubsetName(ByVal ssType As SubsetType) As String
        Select Case ssType
            Case SubsetType.AzimuthalSym
                Return "Azimuthal Symmetric"

            Case SubsetType.Continuous
                Return "Continuous"

            Case SubsetType.FixedIncrements
                Return "Fixed Increments"

            Case SubsetType.FourStepSubset
                Return "Four Step Subset"
            Case SubsetType.ThreeStepSubset
                Return "Three Step Subset"
            Case SubsetType.TwoStepSubset
                Return "Two Step Subset"

            Case SubsetType.OneStepSubset
                Return "One Step Subset"

            Case SubsetType.Povatube
                'ASP Hot POV
                Return "Povatube Hot POV"

            Case SubsetType.HalfSymLeft
                Return "Half Sym Left"

            Case SubsetType.HalfSymRight
                Return "Half Sym Right"

            Case SubsetType.HalfSymTop
                Return "Half Sym Top"

            Case SubsetType.HalfSymBottom
                Return "Half Sym Bottom"

            ' Every type not named above shares this label.
            Case Else
                Return "Unknown Subset"
        End Select
    End Function

    'loads the listboxes with the subsets
    Private Sub LoadListBoxes()
        'now the listboxes
        Dim lstTopx As Integer = Int32.MaxValue
        Dim lstLeftx As Integer = Int32.MaxValue
        Dim lstWidth As Integer
        Dim lstHeight As Integer
        Const ySpacer As Integer = 10
        Const xSpacer As Integer = 10

        'load ASP parameters
        Me.listBoxContains.Items.Clear()
        Me.ListBoxDoesNotContain.Items.Clear()

        Dim aParam As ParameterType
        For Each aParam In _geometry.parameters
            ' Both lists are Sorted, so an item's index reflects alphabetical order, not its
            ' position in _geometry.parameters.
            Me.listBoxContains.Items.Add(aParam.Name)
        Next

        For Each aParam In Me._CurrentPOISet.Definition.Parameters

            ' Contains compares with Equals, so subset parameters must match the definition's
            ' objects, or they appear in both lists.
            If Not _geometry.parameters.Contains(aParam) Then
                Me.ListBoxDoesNotContain.Items.Add(aParam.Name)
            End If
        Next

    End Sub

    'handles adding parameters to the subset
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim selInd(Me.ListBoxDoesNotContain.SelectedIndices.Count - 1) As Integer
        ' The indices are copied first because removing items changes SelectedIndices while the
        ' loop runs. With nothing selected the array is empty and the loop does not run.
        Me.ListBoxDoesNotContain.SelectedIndices.CopyTo(selInd, 0)
        Dim index As Integer

        'remove from listboxdoesnotcontain
        'be sure to loop in descending order so that smaller indeces don't get rearranged on longer indeces
        For i As Integer = selInd.Length - 1 To 0 Step -1
            index = selInd(i)
            'get the parameter
            Dim aParam As ParameterType = _currentPOI.CurrentPOISet.Definition.GetParameter(Me.ListBoxDoesNotContain.Items(index).ToString)
            ' The lookup goes through _currentPOI.CurrentPOISet, while the lists are filled from
            ' CurrentPOISet. A name not found there stays in its list.
            If Not aParam Is Nothing Then
                'remove from the list
                Me.ListBoxDoesNotContain.Items.RemoveAt(index)

                'add to the list
                Me.listBoxContains.Items.Add(aParam.Name)

            End If
        Next

    End Sub

    'handles removing parameters from the subset
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim selInd(Me.listBoxContains.SelectedIndices.Count - 1) As Integer
        ' Copied for the same reason as in btnAdd_Click, since RemoveAt changes SelectedIndices.
        Me.listBoxContains.SelectedIndices.CopyTo(selInd, 0)
        Dim index As Integer

        'remove from listbox limit to one subset
        For i As Integer = selInd.Length - 1 To 0 Step -1
            index = selInd(i)
            ' The guard tests the count of parameters left in the subset list, which drops as
            ' items are removed, so at least one parameter always remains.
            If Me.listBoxContains.Items.Count > 1 Then
                'remove from listboxcontains and add to listboxdoesnotcontain
                'get the parameter
                Dim aParam As ParameterType = _currentPOI.CurrentPOISet.Definition.GetParameter(Me.listBoxContains.Items(index).ToString)
                If Not aParam Is Nothing Then
                    'remove from the list
                    Me.listBoxContains.Items.RemoveAt(index)

                    'add to the list
                    Me.ListBoxDoesNotContain.Items.Add(aParam.Name)

                End If

            End If
        Next
    End Sub


    'handles the setup of the POI dependency choices (if available)
    'tied to changing the current subsettype
    Private Sub SetupPOIDependency()
        'indicates the current subset type has a dependency availability
        If Not _geometry.Dependency Is Nothing Then
            'we can use a dependency
            'fill the combo boxes
            Me.cmbDependencyType.Items.Clear()
            Me.cmbDependencyReference.Items.Clear()

            ' Setting Checked raises CheckedChanged only when the value differs. Only in that case
            ' does HandleUseDependencyChange update the combos' enabled state.
            Me.chkUseDependency.Checked = _geometry.Dependency.Use
            'load dependency types
            'the geometry file indicates the dependency type available
            'but the POI definition indicates the dependency primary type
            Dim depPrimary As PointType = _currentPOI.CurrentPOISet.Definition.Primary.Type
            ' SelectedIndex 0, 1 and 2 below depend on the items being added in the order
            ' Cylindrical, Polar, Spherical. Loading also writes DependencyPrimary.Type from the
            ' definition's primary type, falling back to the first item when that type is not
            ' offered. A Dependency.Type outside these three cases leaves cmbDependencyType empty.
            Select Case _geometry.Dependency.Type

                Case CoordinateSysType.Cylindrical
                    Me.cmbDependencyType.Items.Add(PointTypeCylindrical)
                    Me.cmbDependencyType.Items.Add(PointTypePolar)
                    Me.cmbDependencyType.Items.Add(PointTypeSpherical)

                    'set the dependency primary point type

                    Select Case depPrimary
                        Case PointType.Cylindrical
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Cylindrical
                            Me.cmbDependencyType.SelectedIndex = 0

                        Case PointType.Polar
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Polar
                            Me.cmbDependencyType.SelectedIndex = 1

                        Case PointType.Spherical
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Spherical
                            Me.cmbDependencyType.SelectedIndex = 2

                            'invalid default to cylindrical
                        Case Else
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Cylindrical
                            Me.cmbDependencyType.SelectedIndex = 0

                    End Select

                Case CoordinateSysType.Rectangular
                    Me.cmbDependencyType.Items.Add(PointTypeRectangular)

                    'set the dependency primary point type

                    Select Case depPrimary
                        Case PointType.Rectangular
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Rectangular
                            Me.cmbDependencyType.SelectedIndex = 0 'rectang is always 0


                            'invalid default to rectangular
                        Case Else
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Rectangular
                            Me.cmbDependencyType.SelectedIndex = 0 'rectang is always 0

                    End Select
                Case CoordinateSysType.Spherical
                    Me.cmbDependencyType.Items.Add(PointTypeCylindrical)
                    Me.cmbDependencyType.Items.Add(PointTypePolar)
                    Me.cmbDependencyType.Items.Add(PointTypeSpherical)

                    'set the dependency primary point type

                    Select Case depPrimary
                        Case PointType.Cylindrical
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Cylindrical
                            Me.cmbDependencyType.SelectedIndex = 0

                        Case PointType.Polar
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Polar
                            Me.cmbDependencyType.SelectedIndex = 1

                        Case PointType.Spherical
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Spherical
                            Me.cmbDependencyType.SelectedIndex = 2

                            'invalid default to cylindrical
                        Case Else
                            _geometry.Dependency.DependencyPrimary.Type = PointType.Cylindrical
                            Me.cmbDependencyType.SelectedIndex = 0

                    End Select

            End Select

            Me.cmbDependencyReference.Items.Clear()
            'now the dependency reference criteria... should be all the other poi and geometric points in the current set
            Dim idx As Integer = 0
            For Each aPrim As PointPrimary In Me._CurrentPOISet.Points
                Me.cmbDependencyReference.Items.Add(aPrim.Name)
                ' This uses Is, so the reference is preselected only when it is the same instance
                ' held in Points, not an equal copy.
                If aPrim Is _geometry.Dependency.DependencyReference Then
                    Me.cmbDependencyReference.SelectedIndex = idx
                End If
                idx += 1
            Next

        End If
    End Sub

#Region " POI Dependency Handlers "

    'sets the dependency fields to their appropriate enabled/disabled state
    Private Sub HandleUseDependencyChange()
        ' This reads _geometry.Dependency without a Nothing check, so the checkbox must only
        ' toggle for subsets that have a dependency.
        If Me.chkUseDependency.Checked Then
            'enabling dependency
            Me.cmbDependencyReference.Enabled = True
            Me.cmbDependencyType.Enabled = True
            Me._geometry.Dependency.Use = True

        Else
            Me.cmbDependencyReference.Enabled = False
            Me.cmbDependencyType.Enabled = False
            Me._geometry.Dependency.Use = False
        End If
    End Sub

    'sub to save the POI dependency criteria
    Private Sub SavePOIDependency()
        If Not _geometry.Dependency Is Nothing Then 'the subset file supports a dependency
            ' With Use set, cmbDependencyType needs a selection, because Items(-1) below throws
            ' ArgumentOutOfRangeException. A missing or unknown reference leaves the previous
            ' DependencyReference in place.
            If _geometry.Dependency.Use Then 'we are using a dependency
                'save the reference
                If Not cmbDependencyReference.SelectedIndex = -1 Then
                    If Not _CurrentPOISet Is Nothing Then
                        ' GetPoint receives the item object as stored, which is a point name added
                        ' in SetupPOIDependency.
                        If Not _CurrentPOISet.GetPoint(cmbDependencyReference.Items(cmbDependencyReference.SelectedIndex)) Is Nothing Then
                            'the reference exists
                            _geometry.Dependency.DependencyReference = _CurrentPOISet.GetPoint(cmbDependencyReference.Items(cmbDependencyReference.SelectedIndex))
                        End If

                    End If


                End If

                'save the dependency type (primary)
                'need to specify that this is the primary dimension
                Select Case cmbDependencyType.Items(cmbDependencyType.SelectedIndex)
                    Case PointTypeCylindrical
                        _geometry.Dependency.DependencyPrimary.Type = PointType.Cylindrical

                    Case PointTypePolar
                        _geometry.Dependency.DependencyPrimary.Type = PointType.Polar

                    Case PointTypeRectangular
                        _geometry.Dependency.DependencyPrimary.Type = PointType.Rectangular

                    Case PointTypeSpherical

                        _geometry.Dependency.DependencyPrimary.Type = PointType.Spherical

                End Select
            End If 'if we are using a dependency
        End If 'if no dependency is supported by this subset method

    End Sub

    'handles toggling the use of a POI dependency
    Private Sub chkUseDependency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDependency.CheckedChanged

        HandleUseDependencyChange()

    End Sub

#End Region

End Class
