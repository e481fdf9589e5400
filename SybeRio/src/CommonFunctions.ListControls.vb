' Fills WinForms ComboBox, ToolStripComboBox and ListBox controls from ListItem arrays, or from an
' enum's names and values, and reads or sets their selection by ListItem ID. The loaders clear the
' control, skip array entries that are Nothing and add the rest in array order, so a control index
' can differ from the array index. The public LoadComboBox overloads then fall back to the first
' item when no ID or description matched. The setters, checkers and getters cast each control item
' to ListItem, so they expect controls filled by these loaders. The Load...ComboBox helpers at the
' end fill a one-element array through a list builder and pass the result to a loader.
Imports System.Drawing
Partial Public Class CommonFunctions
    'IDs should be from 0 - n in the ListItem array.
    Public Shared Sub LoadComboBoxNoSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem)
        Dim i As Integer

        ' Clearing first makes a repeated load replace the list rather than append to it.
        ComboBox.Items.Clear()

        ' For an empty array GetUpperBound(0) is -1, so the loop runs zero times and the control
        ' is left empty.
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                ComboBox.Items.Add(ListItemArray(i))
            End If
        Next i

    End Sub
    'IDs should be from 0 - n in the ListItem array.
    Private Shared Sub LoadComboBoxCommonWithSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)
        Dim i As Integer

        ComboBox.Items.Clear()

        ' An empty array returns here with the control already cleared, so no item can be
        ' selected.
        If ListItemArray.GetUpperBound(0) < 0 Then Exit Sub
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                ComboBox.Items.Add(ListItemArray(i))
                If ListItemArray(i).ID = SelectedItem Then
                    ' The combo index of the item just added is used, so entries that are Nothing
                    ' do not shift it. If several IDs match, the last
                    ' one is selected.
                    ComboBox.SelectedIndex = ComboBox.Items.Count - 1
                End If
            End If
        Next i

    End Sub
    'IDs should be from 0 - n in the ListItem array.
    Private Shared Sub LoadComboBoxCommonWithSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedDescription As String)
        Dim i As Integer

        ComboBox.Items.Clear()

        If ListItemArray.GetUpperBound(0) < 0 Then Exit Sub
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                ComboBox.Items.Add(ListItemArray(i))
                ' The = operator follows the file's Option Compare setting. As in the ID overload,
                ' the last matching description ends up selected.
                If ListItemArray(i).Description = SelectedDescription Then
                    ComboBox.SelectedIndex = ComboBox.Items.Count - 1
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Selects the item whose ID equals SelectedItem, or else the first item. For example, with IDs
    ''' {3, 5} and SelectedItem 7 nothing matches, so index 0 (ID 3) is selected.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)
        CommonFunctions.LoadComboBoxCommonWithSelect(ComboBox, ListItemArray, SelectedItem)
        ' On an empty list no default is set, since setting index 0 would throw.
        If ComboBox.SelectedIndex = -1 AndAlso ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = 0  ' Set default if it does not exist in the current list.

    End Sub

    ''' <summary>
    ''' Same as the ID overload, but matches on Description; when no description matches, the first
    ''' item is selected.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedDescription As String)
        CommonFunctions.LoadComboBoxCommonWithSelect(ComboBox, ListItemArray, SelectedDescription)
        If ComboBox.SelectedIndex = -1 AndAlso ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = 0  ' Set default if it does not exist in the current list.

    End Sub

    ''' <summary>
    ''' Adds one ListItem per enum member, with the member's value as ID and its name as
    ''' Description. The control is not cleared, and SelectedIndex is set to the position in the
    ''' names array, so that position equals the combo index only when the control starts empty.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal Enumeration As Type, ByVal SelectedEnumValue As Integer)
        Dim opNames() As String = [Enum].GetNames(Enumeration)
        ' Enum.GetNames and Enum.GetValues return members in the same order (sorted by value), so
        ' opNames(i) and opType(i) belong to the same member.
        Dim opType() As Integer = [Enum].GetValues(Enumeration)
        Dim ithValue As ListItem
        Dim i As Integer
        For i = 0 To opNames.Length - 1
            ithValue = New ListItem(opType(i), opNames(i))
            ComboBox.Items.Add(ithValue)
            If opType(i) = SelectedEnumValue Then ComboBox.SelectedIndex = i
        Next i
    End Sub

    ''' <summary>
    ''' With SetDefault False, an ID that is not in the list leaves SelectedIndex at -1, so the
    ''' control shows no choice.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer, ByVal SetDefault As Boolean)
        CommonFunctions.LoadComboBoxCommonWithSelect(ComboBox, ListItemArray, SelectedItem)
        If SetDefault Then
            If ComboBox.SelectedIndex = -1 AndAlso ComboBox.Items.Count > 0 Then ComboBox.SelectedIndex = 0  ' Set default if it does not exist in the current list.
        End If
    End Sub

    ''' <summary>
    ''' Loads through the three-argument overload, then applies the same index-0 fallback as
    ''' LoadComboBox, but only when SetDefault is True and the list is not empty.
    ''' </summary>
    Public Shared Sub LoadToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer, ByVal SetDefault As Boolean)
        LoadToolStripComboBox(ToolStripComboBox, ListItemArray, SelectedItem)
        If SetDefault = True And ToolStripComboBox.Items.Count <> 0 Then
            If ToolStripComboBox.SelectedIndex = -1 Then ToolStripComboBox.SelectedIndex = 0  ' Set default if it does not exist in the current list.
        End If
    End Sub

    ''' <summary>
    ''' Same loop as the ComboBox version: Nothing entries are skipped, and the last item whose ID
    ''' matches ends up selected.
    ''' </summary>
    Public Shared Sub LoadToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)
        Dim i As Integer

        ToolStripComboBox.Items.Clear()

        If ListItemArray.GetUpperBound(0) < 0 Then Exit Sub
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                ToolStripComboBox.Items.Add(ListItemArray(i))
                If ListItemArray(i).ID = SelectedItem Then
                    ToolStripComboBox.SelectedIndex = ToolStripComboBox.Items.Count - 1
                End If
            End If
        Next i

    End Sub

    Public Shared Sub LoadToolStripComboBoxNoSelect(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem)
        Dim i As Integer

        ToolStripComboBox.Items.Clear()

        ' Unlike the other loaders, this one accepts a Nothing array and leaves the control
        ' cleared.
        If ListItemArray Is Nothing Then Exit Sub
        If ListItemArray.GetUpperBound(0) < 0 Then Exit Sub
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                ToolStripComboBox.Items.Add(ListItemArray(i))
            End If
        Next i

    End Sub

    Public Shared Sub LoadListBoxNoSelect(ByRef CurrentListBox As ListBox, ByVal ListItemArray() As ListItem)
        Dim i As Integer

        CurrentListBox.Items.Clear()

        If ListItemArray.GetUpperBound(0) < 0 Then Exit Sub
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                CurrentListBox.Items.Add(ListItemArray(i))
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Returns the Description of the first non-Nothing entry whose ID matches. It returns "" when
    ''' no entry matches, so a miss cannot be told apart from an item whose description is empty.
    ''' </summary>
    Public Shared Function GetDescriptionFromListItemArray(ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer) As String
        Dim i As Integer

        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                If ListItemArray(i).ID = SelectedItem Then
                    Return ListItemArray(i).Description
                End If
            End If
        Next i

        Return ""   ' Not found if we got here

    End Function


    ''' <summary>
    ''' Stops at the first matching item. When the ID is absent, SelectedIndex is set to -1, which
    ''' clears any earlier selection. A control item that is not a ListItem makes CType throw.
    ''' </summary>
    Public Shared Sub SetComboBoxtoListItemID(ByVal CurrentComboBox As ComboBox, ByVal ItemID As Integer)
        Dim i As Integer
        Dim CurrentListItem As ListItem
        Dim NotFound As Boolean = True

        For i = 0 To CurrentComboBox.Items.Count - 1
            CurrentListItem = CType(CurrentComboBox.Items(i), ListItem)
            If CurrentListItem.ID = ItemID Then
                CurrentComboBox.SelectedIndex = i
                NotFound = False
                Exit For
            End If
        Next i

        If NotFound Then CurrentComboBox.SelectedIndex = -1 ' Set default if it does not exist in the current list.

    End Sub

    Public Shared Sub SetListBoxtoListItemID(ByVal CurrentListBox As ListBox, ByVal ItemID As Integer)
        Dim i As Integer
        Dim CurrentListItem As ListItem
        Dim NotFound As Boolean = True

        ' There is no Exit For here, so the scan continues past a match and the last matching
        ' index is the one left selected.
        For i = 0 To CurrentListBox.Items.Count - 1
            CurrentListItem = CType(CurrentListBox.Items(i), ListItem)
            If CurrentListItem.ID = ItemID Then
                CurrentListBox.SelectedIndex = i
                NotFound = False
            End If
        Next i

        If NotFound Then CurrentListBox.SelectedIndex = -1 ' Set default if it does not exist in the current list.

    End Sub

    ''' <summary>
    ''' True on the first item whose ID matches; an empty control gives False.
    ''' </summary>
    Public Shared Function CheckComboBoxForListItemID(ByVal CurrentComboBox As ComboBox, ByVal ItemID As Integer) As Boolean
        Dim i As Integer
        Dim CurrentListItem As ListItem

        For i = 0 To CurrentComboBox.Items.Count - 1
            CurrentListItem = CType(CurrentComboBox.Items(i), ListItem)
            If CurrentListItem.ID = ItemID Then Return True
        Next i

        Return False

    End Function

    Public Shared Function CheckListBoxForListItemID(ByVal CurrentListBox As ListBox, ByVal ItemID As Integer) As Boolean
        Dim i As Integer
        Dim CurrentListItem As ListItem

        For i = 0 To CurrentListBox.Items.Count - 1
            CurrentListItem = CType(CurrentListBox.Items(i), ListItem)
            If CurrentListItem.ID = ItemID Then Return True
        Next i

        Return False

    End Function

    ''' <summary>
    ''' Unlike SetComboBoxtoListItemID, this leaves the current selection unchanged when no item has
    ''' the ID.
    ''' </summary>
    Public Shared Sub SetToolStripComboBoxtoListItemID(ByVal CurrentToolStripComboBox As ToolStripComboBox, ByVal ItemID As Integer)
        Dim i As Integer
        Dim CurrentListItem As ListItem
        For i = 0 To CurrentToolStripComboBox.Items.Count - 1
            CurrentListItem = CType(CurrentToolStripComboBox.Items(i), ListItem)
            If CurrentListItem.ID = ItemID Then
                CurrentToolStripComboBox.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns 0 when nothing is selected, so a caller cannot tell "no selection" from a selected
    ''' item whose ID is 0.
    ''' </summary>
    Public Shared Function GetListItemIDfromComboBox(ByVal CurrentComboBox As ComboBox) As Integer
        Dim CurrentListItem As ListItem

        CurrentListItem = CType(CurrentComboBox.SelectedItem, ListItem)
        If CurrentListItem Is Nothing Then Return 0
        Return CurrentListItem.ID

    End Function

    Public Shared Function GetListItemIDfromToolStripComboBox(ByVal CurrentToolStripComboBox As ToolStripComboBox) As Integer
        Dim CurrentListItem As ListItem

        CurrentListItem = CType(CurrentToolStripComboBox.SelectedItem, ListItem)
        If CurrentListItem Is Nothing Then Return 0
        Return CurrentListItem.ID

    End Function

    Public Shared Function GetListItemIDfromListBox(ByVal CurrentListBox As ListBox) As Integer
        Dim CurrentListItem As ListItem

        CurrentListItem = CType(CurrentListBox.SelectedItem, ListItem)
        If CurrentListItem Is Nothing Then Return 0
        Return CurrentListItem.ID

    End Function

    ''' <summary>
    ''' ItemID is reset to 0 before the search, so a miss reports 0 along with False. The first
    ''' entry whose description matches supplies the ID.
    ''' </summary>
    Public Shared Function CheckListItemArrayforExisting(ByVal ListItemArray() As ListItem, ByVal Description As String, ByRef ItemID As Integer) As Boolean
        Dim i As Integer

        ItemID = 0
        For i = 0 To ListItemArray.GetUpperBound(0)
            If ListItemArray(i) Is Nothing Then
                Continue For
            Else
                If ListItemArray(i).Description = Description Then
                    ItemID = ListItemArray(i).ID
                    Return True
                End If
            End If
        Next i

        Return False

    End Function


    ''' <summary>
    ''' The array is declared with one element and filled by the list builder. The LoadComboBox call
    ''' then selects the entry whose ID equals PhotometricUnit's value, or else the first entry.
    ''' </summary>
    Public Shared Sub LoadPhotometricUnitTypeComboBox(ByRef ComboBox As ComboBox, ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal PhotometricUnit As PhotometricUnitType)
        Dim ListItemArray(0) As ListItem

        UOM.GetPhotometricUnitLabelList(SpectralResponse, PhotometricTerm, True, False, ListItemArray)
        CommonFunctions.LoadComboBox(ComboBox, ListItemArray, PhotometricUnit)
    End Sub

    Public Shared Sub LoadPhotometricUnitTypeComboBoxNoSelect(ByRef ComboBox As ComboBox, ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType)
        Dim ListItemArray(0) As ListItem

        UOM.GetPhotometricUnitLabelList(SpectralResponse, PhotometricTerm, True, False, ListItemArray)
        CommonFunctions.LoadComboBoxNoSelect(ComboBox, ListItemArray)

    End Sub

    ''' <summary>
    ''' Selects the entry with ID 0, or else the first entry.
    ''' </summary>
    Public Shared Sub LoadDistanceUnitTermComboBox(ByRef ComboBox As ComboBox)
        Dim ListItemArray(0) As ListItem

        UOM.GetDistanceUnitTypeList(ListItemArray, True, False)
        CommonFunctions.LoadComboBox(ComboBox, ListItemArray, 0)
    End Sub

    Public Shared Sub LoadDistanceUnitTermComboBoxNoDegrees(ByRef ComboBox As ComboBox)
        Dim ListItemArray(0) As ListItem

        UOM.GetDistanceUnitTypeListNoDegrees(ListItemArray, True, False)
        CommonFunctions.LoadComboBoxNoSelect(ComboBox, ListItemArray)
    End Sub

    Public Shared Sub LoadDistanceUnitTermComboBoxOnlyDegrees(ByRef ComboBox As ComboBox)
        Dim ListItemArray(0) As ListItem

        UOM.GetDistanceUnitTypeListOnlyDegrees(ListItemArray, True, False)
        CommonFunctions.LoadComboBoxNoSelect(ComboBox, ListItemArray)
    End Sub

    Public Shared Sub LoadSpectralResponseTypeComboBox(ByRef ComboBox As ComboBox)
        Dim ListItemArray(0) As ListItem

        UOM.GetSpectralResponseTypeList(ListItemArray)
        ' Radiance is preselected; when it is not in the list, the first entry is selected
        ' instead.
        CommonFunctions.LoadComboBox(ComboBox, ListItemArray, SpectralResponseType.Radiance)
    End Sub

    ''' <summary>
    ''' Keeps the public properties of Color whose type is named Color, which are the named colours
    ''' such as Red, and drops Transparent. Only the names are returned, as strings.
    ''' </summary>
    Public Shared Function FillColorArray() As ArrayList
        Dim propertyInfo() As Reflection.PropertyInfo
        Dim typ As Type = GetType(Color)
        Dim aColorList As New ArrayList

        propertyInfo = typ.GetProperties()

        For Each pi As Reflection.PropertyInfo In propertyInfo
            If pi.PropertyType.Name = "Color" And pi.Name <> "Transparent" Then
                aColorList.Add(pi.Name)
            End If
        Next
        Return aColorList

    End Function


    Public Shared Sub GetDistanceScaleTypesList(ByRef DistanceScaleTypes() As ListItem)
        ' ReDim replaces whatever array the caller passed with a new three-entry array. The IDs
        ' are the DistanceScaleType values and the descriptions are resource strings.
        ReDim DistanceScaleTypes(2)
        DistanceScaleTypes(0) = New ListItem(CInt(DistanceScaleType.Pixels), My.Resources.PixelsString1)
        DistanceScaleTypes(1) = New ListItem(CInt(DistanceScaleType.Physical), My.Resources.PhysicalString)
        DistanceScaleTypes(2) = New ListItem(CInt(DistanceScaleType.Relative), My.Resources.RelativeString1)
    End Sub

    Public Shared Sub LoadDistanceScaleTypesComboBox(ByRef ComboBox As ComboBox)
        Dim ListItemArray(0) As ListItem

        GetDistanceScaleTypesList(ListItemArray)
        ' Pixels is preselected; the list always contains it, so the index-0 fallback is not
        ' needed here.
        CommonFunctions.LoadComboBox(ComboBox, ListItemArray, DistanceScaleType.Pixels)

    End Sub
End Class
