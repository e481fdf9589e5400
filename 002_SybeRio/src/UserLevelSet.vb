' Keeps named color level sets in the shared UserDefinitions tables and hands them to the user
' interface. The shared methods fill the tables through the two adapters, turn the rows into
' ListItem arrays or combo box entries, read or save one set through GetDBLevelSet and
' WriteDBLevelSet, and delete a set together with its level rows. The three ListItem methods and
' ReadUserLevelSet write default sets with UserLevelsDefaultWrite when the fill finds the table
' empty, then fill again. An instance holds one set's fields and color levels.
Imports System.Windows.Forms

Class UserLevelSet

    ''' <summary>
    ''' The initializer runs with the other shared field initializers in declaration order, so it
    ''' runs before the adapters below exist; ResetUserDefinitionsDatabase returns True, so the flag
    ''' is always True.
    ''' </summary>
    Private Shared mInitialized As Boolean = ResetUserDefinitionsDatabase()

    ''' <summary>
    ''' One adapter pair serves every shared method, and all of them fill and update the same shared
    ''' UserDefinitions tables.
    ''' </summary>
    Friend Shared mUserLevelSetTA As New UserDefinitionsTableAdapters.UserLevelSetTableAdapter
    Friend Shared mLevelsTA As New UserDefinitionsTableAdapters.LevelsTableAdapter

    ''' <summary>
    ''' Provides a list of UserLevelSetTypes
    ''' </summary>
    ''' <param name="UserLevelSets">Returns an array of ListItems containing the UserTypes and their IDs</param>
    Public Shared Sub GetUserLevelList(ByRef UserLevelSets() As ListItem)
        Dim i As Integer = 0

        ' Fill returns the number of rows loaded; 0 means nothing is stored, so defaults are
        ' written and the table is loaded again.
        If mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet) = 0 Then 'the table is empty create default types
            UserLevelsDefaultWrite()
            mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet)
        End If

        ' The array has one slot more than there are rows: slot 0 is None with ID 0 and row i
        ' lands in slot i + 1, so 3 stored sets give a 4-entry array.
        ReDim UserLevelSets(0 To UserDefinitions.UserLevelSet.Count)
        UserLevelSets(0) = New ListItem
        UserLevelSets(0).Description = "None"
        UserLevelSets(0).ID = 0

        While i < UserDefinitions.UserLevelSet.Count
            UserLevelSets(i + 1) = New ListItem

            UserLevelSets(i + 1).Description = UserDefinitions.UserLevelSet(i).Description
            UserLevelSets(i + 1).ID = UserDefinitions.UserLevelSet(i).UserLevelSetID
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Provides a list of UserLevelSetTypes
    ''' </summary>
    ''' <param name="UserLevelSets">Returns an array of ListItems containing the UserTypes and their IDs</param>
    Public Shared Sub GetUserLevelListNoNone(ByRef UserLevelSets() As ListItem)
        Dim i As Integer = 0

        If mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet) = 0 Then 'the table is empty create default types
            UserLevelsDefaultWrite()
            mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet)
        End If

        ' There is no None entry here, so row i lands in slot i; 3 rows give bounds 0 to 2.
        ReDim UserLevelSets(0 To UserDefinitions.UserLevelSet.Count - 1)

        While i < UserDefinitions.UserLevelSet.Count
            UserLevelSets(i + 0) = New ListItem

            UserLevelSets(i + 0).Description = UserDefinitions.UserLevelSet(i).Description
            UserLevelSets(i + 0).ID = UserDefinitions.UserLevelSet(i).UserLevelSetID
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Provides a list of UserLevelSetTypes for a Specific Quantity
    ''' </summary>
    ''' <param name="UserLevelSets">Returns an array of ListItems containing the UserTypes and their IDs</param>
    Public Shared Sub GetUserLevelListForQuantityWithStandard(ByRef UserLevelSets() As ListItem, ByVal QuantityType As QuantityEnum)
        Dim i As Integer = 0

        If mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet) = 0 Then 'the table is empty create default types
            UserLevelsDefaultWrite()
            mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet)
        End If

        'count all of the user defined level sets with the proper quantity type
        Dim cnt As Integer = 0
        ' The filter compares the enum's integer value, so a QuantityType of 2 yields the filter
        ' QuantityTypeEnum = 2, applied to the rows just filled.
        Dim Rows() As UserDefinitions.UserLevelSetRow = UserDefinitions.UserLevelSet.Select("QuantityTypeEnum = " & CInt(QuantityType).ToString)
        For i = 0 To Rows.Length - 1
            cnt += 1
        Next

        ' cnt equals Rows.Length; slot 0 is None with ID 0, and matching row k goes to slot k + 1
        ' in the order Select returned.
        ReDim UserLevelSets(0 To cnt)
        UserLevelSets(0) = New ListItem
        UserLevelSets(0).Description = "None"
        UserLevelSets(0).ID = 0

        i = 0
        For Each row As UserDefinitions.UserLevelSetRow In Rows
            UserLevelSets(i + 1) = New ListItem

            UserLevelSets(i + 1).Description = row.Description
            UserLevelSets(i + 1).ID = row.UserLevelSetID
            i += 1
        Next

    End Sub

    ''' <summary>
    ''' GetDBLevelSet fills the returned object's fields for SetID, and SetID is stored on the
    ''' object afterwards.
    ''' </summary>
    Public Shared Function ReadUserLevelSet(ByVal SetID As Integer) As UserLevelSet
        Dim UserLevelSetObj As New UserLevelSet

        If mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet) = 0 Then 'the table is empty create default types
            UserLevelsDefaultWrite()
            mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet)
        End If

        If Not (SetID >= 0 OrElse SetID <= UserDefinitions.UserLevelSet.Count) Then
            Throw New InvalidOperationException("User Level Set ID is not valid.")
        End If

        GetDBLevelSet(SetID, UserLevelSetObj.QuantityType, UserLevelSetObj.Description, UserLevelSetObj.ColorLevels, UserLevelSetObj.ColorLevelType)

        UserLevelSetObj.SetID = SetID
        Return UserLevelSetObj
    End Function

    ''' <summary>
    ''' SetID 0, the ID the list methods give to None, is passed to WriteDBLevelSet as -1; any other
    ''' ID is passed unchanged, and the object's SetID is left as it was.
    ''' </summary>
    Public Shared Sub SaveUserLevelSet(ByRef UserLevelSetObj As UserLevelSet)

        If UserLevelSetObj.SetID = 0 Then
            WriteDBLevelSet(-1, UserLevelSetObj.QuantityType, UserLevelSetObj.Description, UserLevelSetObj.ColorLevels, UserLevelSetObj.ColorLevelType)
        Else
            WriteDBLevelSet(UserLevelSetObj.SetID, UserLevelSetObj.QuantityType, UserLevelSetObj.Description, UserLevelSetObj.ColorLevels, UserLevelSetObj.ColorLevelType)
        End If

    End Sub

    ''' <summary>
    ''' No defaults are written here, so an empty stored table leaves the box empty; each entry's
    ''' combo index equals its row index in the table.
    ''' </summary>
    Public Shared Sub LoadUserLevelComboBox(ByRef ComboBox As ComboBox)
        ComboBox.Items.Clear()
        mUserLevelSetTA.Fill(UserDefinitions.UserLevelSet)
        For SetNum As Integer = 1 To UserDefinitions.UserLevelSet.Rows.Count
            ComboBox.Items.Add(UserDefinitions.UserLevelSet.Rows(SetNum - 1)("Description"))
        Next
    End Sub

    ''' <summary>
    ''' Level rows are found in the in-memory Levels table, which this method does not fill, so only
    ''' levels already loaded are deleted; they are saved before the set rows go.
    ''' </summary>
    Public Shared Sub DeleteUserLevelSet(ByRef UserLevelSetID As Integer)

        'delete all of the levels for this ID
        Dim Rows() As UserDefinitions.LevelsRow = UserDefinitions.Levels.Select("UserLevelSetID = " & UserLevelSetID.ToString)
        For Each row As UserDefinitions.LevelsRow In Rows
            row.Delete()
        Next
        mLevelsTA.Update(UserDefinitions.Levels)

        Dim SetRows() As UserDefinitions.UserLevelSetRow = UserDefinitions.UserLevelSet.Select("UserLevelSetID = " & UserLevelSetID.ToString)
        For Each row As UserDefinitions.UserLevelSetRow In SetRows
            row.Delete()
        Next

        mLevelsTA.Update(UserDefinitions.Levels)
        mUserLevelSetTA.Update(UserDefinitions.UserLevelSet)
        ' AcceptChanges marks the remaining rows unchanged and drops deleted rows from both
        ' tables.
        UserDefinitions.UserLevelSet.AcceptChanges()
        UserDefinitions.Levels.AcceptChanges()
    End Sub

    Public ColorLevels As List(Of ColorLevel)
    Public ColorLevelType As ColorLevelTypeEnum
    Public SetID As Integer
    Public QuantityType As QuantityEnum
    Public Description As String

    Public DiscreteLevels As Boolean


    Private IsoContours As List(Of IsoContourInfo)

    Private Class IsoContourInfo
        Public Color As System.Drawing.Color
        Public TransitionVal As Single
        Public Sub New(ByVal ColorVal As System.Drawing.Color, ByVal TransVal As Single)
            Color = ColorVal
            TransitionVal = TransVal
        End Sub
    End Class

    ''' <summary>
    ''' Returns the first entry's Value, which is the minimum only if ColorLevels is kept in
    ''' ascending order; Debug.Assert checks for an empty list only in debug builds.
    ''' </summary>
    Public Function GetMinLevelValue() As Single
        Debug.Assert(ColorLevels.Count > 0)

        Return ColorLevels(0).Value

    End Function
    Public Function GetMaxLevelValue() As Single
        Debug.Assert(ColorLevels.Count > 0)

        Return ColorLevels(ColorLevels.Count - 1).Value

    End Function


    Private Function CreateFalseColorTable() As System.Drawing.Color()


    End Function
    Public mFalseColorTable() As System.Drawing.Color

    ''' <summary>
    ''' The same array is returned, not a copy, so a caller's changes show in mFalseColorTable;
    ''' debug builds require exactly 100 entries.
    ''' </summary>
    Public Function FalseColorTable() As Drawing.Color()
        Debug.Assert(mFalseColorTable.Length = 100)
        Return mFalseColorTable
    End Function

    Public Function GetIsoContour(ByVal ContourNbr As Integer) As Single

    End Function
    ''' <summary>
    ''' Two entries are not counted, so 5 IsoContours entries give 3.
    ''' </summary>
    Public ReadOnly Property NbrIsoContours() As Integer
        Get
            Return IsoContours.Count - 2
        End Get
    End Property

    Friend Shared Function ResetUserDefinitionsDatabase() As Boolean
        Return True
    End Function

End Class

Public Class ColorLevel
    Public Value As Single
    Public Color As System.Drawing.Color
End Class
