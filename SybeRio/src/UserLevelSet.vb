Imports System.Data.SqlServerCe

Friend Class UserLevelSet

#Region " Database Functions "

    ''' <summary>
    ''' Shared initializers run in textual order, so this runs before the two adapters below are
    ''' created and sets the connection they will use. If the template is missing it returns False
    ''' after the message, and the connection string is never set.
    ''' </summary>
    Private Shared mInitialized As Boolean = ResetUserDefinitionsDatabase()
    Friend Shared mUserLevelSetTA As New SybeRio.UserDefinitionsTableAdapters.UserLevelSetTableAdapter
    Friend Shared mLevelsTA As New SybeRio.UserDefinitionsTableAdapters.LevelsTableAdapter

    Public Shared Sub GetUserLevelList(ByRef UserLevelSets() As ListItem)
        'Gets the list of all User Level Sets currently defined
        Dim dt As UserDefinitions.UserLevelSetDataTable


        dt = mUserLevelSetTA.GetData


        ' One slot more than the row count; slot 0 is the "None" entry. An empty table leaves only
        ' that entry.
        ReDim UserLevelSets(dt.Count)
        UserLevelSets(0) = New ListItem(0, My.Resources.NoneString)

        For i As Integer = 1 To dt.Count
            UserLevelSets(i) = New ListItem(dt(i - 1).UserLevelSetID, dt(i - 1).Description)
        Next i
    End Sub


    Public Shared Sub GetUserLevelListNoNone(ByRef UserLevelSets() As ListItem)
        'Gets the list of all User Level Sets currently defined
        Dim dt As UserDefinitions.UserLevelSetDataTable


        dt = mUserLevelSetTA.GetData


        ' With no rows this gives a zero-length array.
        ReDim UserLevelSets(dt.Count - 1)

        For i As Integer = 1 To dt.Count
            UserLevelSets(i - 1) = New ListItem(dt(i - 1).UserLevelSetID, dt(i - 1).Description)
        Next i
    End Sub

    Public Shared Sub GetUserLevelListForQuantityWithStandard(ByRef UserLevelSets() As ListItem, _
                                                              ByVal QuantityType As QuantityEnum)
        'Gets the list of all User Level Sets for the specified QuantityType.  Also adds 
        'the standard false color option.
        Dim dt As UserDefinitions.UserLevelSetDataTable
        Dim nrows As Integer


        dt = mUserLevelSetTA.GetDataByLevelType(CInt(ColorLevelTypeEnum.FalseColor))
        ReDim UserLevelSets(dt.Count)
        UserLevelSets(0) = New ListItem(0, "Standard False Color")
        For i As Integer = 1 To dt.Count
            UserLevelSets(i) = New ListItem(dt(i - 1).UserLevelSetID, dt(i - 1).Description)
        Next i

        ' Second query's rows are appended after the first. Example: 3 rows give upper bound 3; 2
        ' more rows resize to 5 and fill indices 4 and 5.
        nrows = UserLevelSets.GetUpperBound(0)
        dt = mUserLevelSetTA.GetDataByQuantityType(CInt(QuantityType), CInt(ColorLevelTypeEnum.FalseColor))
        ReDim Preserve UserLevelSets(nrows + dt.Count)
        For i As Integer = 1 To dt.Count
            UserLevelSets(nrows + i) = New ListItem(dt(i - 1).UserLevelSetID, dt(i - 1).Description)
        Next i
    End Sub

    Public Shared Function ReadUserLevelSet(ByVal SetID As Integer) As UserLevelSet
        'Reads in the UserLevelSet with the specified SetID from the database and
        'fills the returned object with the info.
        Dim dt As UserDefinitions.UserLevelSetDataTable
        Dim dr As UserDefinitions.UserLevelSetRow
        Dim ulsObj As New UserLevelSet
        Dim langt As UserDefinitions.LevelsDataTable
        Dim lr As UserDefinitions.LevelsRow
        Dim color As System.Drawing.Color
        Dim ColorLevelsObj As ColorLevel


        dt = mUserLevelSetTA.GetUserLevelSetDataByID(SetID)

        ' Callers get Nothing for an unknown SetID and must check for it.
        If dt.Count = 0 Then
            Return Nothing
        Else
            dr = dt(0)

            With ulsObj
                .SetID = SetID
                .Description = dr.Description
                .ColorLevelType = CType(dr.LevelType, ColorLevelTypeEnum)
                .QuantityType = CType(dr.QuantityType, QuantityEnum)
                .DiscreteLevels = dr.DiscreteLevels
            End With

            'read in color levels
            langt = mLevelsTA.GetLevelsDataBySetID(SetID)
            ' Levels are kept in the order the query returns them; table building treats the first
            ' as the minimum and the last as the maximum.
            For Each lr In langt
                ColorLevelsObj = New ColorLevel
                ColorLevelsObj.Value = lr.Value
                color = System.Drawing.Color.FromArgb(lr.ColorARGB)
                ColorLevelsObj.Color = color
                ulsObj.ColorLevels.Add(ColorLevelsObj)
            Next
            Return ulsObj
        End If
    End Function

    Public Shared Sub SaveUserLevelSet(ByRef UserLevelSetObj As UserLevelSet)
        Dim ds As UserDefinitions
        Dim dr As UserDefinitions.UserLevelSetRow
        Dim langr As UserDefinitions.LevelsRow
        Dim SetID As Integer
        Dim NewSet As Boolean = False


        SetID = UserLevelSetObj.SetID

        ds = New UserDefinitions
        ' SetID 0 marks an unsaved set; list entries with ID 0 ("None", standard colour) never
        ' match a stored set.
        If SetID = 0 Then
            'this set has not yet been written to the database
            NewSet = True
            dr = ds.UserLevelSet.NewUserLevelSetRow
        Else
            'fill a datatable with all fields from the set being read
            mUserLevelSetTA.FillUserLevelSetByID(ds.UserLevelSet, SetID)
            dr = ds.UserLevelSet(0)
        End If

        'fill in known values
        With UserLevelSetObj
            dr.Description = .Description
            dr.LevelType = CInt(.ColorLevelType)
            dr.QuantityType = CInt(.QuantityType)
            dr.DiscreteLevels = .DiscreteLevels
        End With
        ' Only a new row is added; an existing row was filled from the database, so Update writes
        ' its changes in place.
        If NewSet Then ds.UserLevelSet.AddUserLevelSetRow(dr)

        'update the data
        mUserLevelSetTA.Update(ds.UserLevelSet)

        'add the new ID to the object
        If NewSet Then
            ' The new ID is read only after Update has inserted the row; the level rows below
            ' depend on it.
            SetID = CInt(mUserLevelSetTA.GetUserLevelSetID)
        End If
        UserLevelSetObj.SetID = SetID

        'add the new ID to the datarow
        dr.UserLevelSetID = SetID
        ' Clears the pending change from setting the ID, so the row is not treated as modified.
        dr.AcceptChanges()

        If Not NewSet Then
            'if this is an existing level set, then delete ALL of the associated level color
            'from the database.  To bad we don't have a many to many relationship, which would
            'allow us to be cleverer...
            mLevelsTA.DeleteLevelsQuerybySetID(UserLevelSetObj.SetID)
        End If

        'now write each color value associated with this level set
        For Each lev As ColorLevel In UserLevelSetObj.ColorLevels
            langr = ds.Levels.NewLevelsRow
            langr.Value = lev.Value
            langr.ColorARGB = lev.Color.ToArgb
            langr.SetID = SetID
            ds.Levels.AddLevelsRow(langr)
        Next

        'update the data
        mLevelsTA.Update(ds.Levels)
    End Sub


    Public Shared Sub LoadUserLevelComboBox(ByRef ComboBox As ComboBox)
        Dim dataary(0) As ListItem


        'get the list of user level sets
        GetUserLevelListNoNone(dataary)

        'if a list was returned
        LoadComboBoxNoSelect(ComboBox, dataary)
    End Sub

    ''' <summary>
    ''' Levels are removed before their set, so no level row is left pointing at a deleted set.
    ''' </summary>
    Public Shared Sub DeleteUserLevelSet(ByRef UserLevelSetID As Integer)
        'delete the associated strings
        mLevelsTA.DeleteLevelsQuerybySetID(UserLevelSetID)

        mUserLevelSetTA.DeleteQueryByUserLevelSetID(UserLevelSetID)
    End Sub


#End Region


    Public ColorLevels As New List(Of ColorLevel)
    Public ColorLevelType As ColorLevelTypeEnum
    Public SetID As Integer
    Public QuantityType As QuantityEnum
    Public Description As String
    Public DiscreteLevels As Boolean
    ''' <summary>
    ''' Built once, on the first FalseColorTable call. Later changes to ColorLevels are not
    ''' reflected until this is set back to Nothing.
    ''' </summary>
    Public mFalseColorTable() As System.Drawing.Color

    Private IsoContours As New List(Of IsoContourInfo)

    Public Sub New()
        ColorLevels = New List(Of ColorLevel)
        ColorLevelType = ColorLevelTypeEnum.PercentOfMax
        SetID = 0
        QuantityType = QuantityEnum.Luminance
        Description = ""
        DiscreteLevels = False
    End Sub

    ''' <summary>
    ''' Assumes at least one level, sorted ascending, as are the two getters here.
    ''' </summary>
    Public Function GetMinLevelValue() As Single
        Return ColorLevels(0).Value
    End Function

    Public Function GetMaxLevelValue() As Single
        Return ColorLevels(ColorLevels.Count - 1).Value
    End Function

    ''' <summary>
    ''' Levels must be in ascending Value order. Continuous mode needs at least two levels; discrete
    ''' mode uses each level's own colour without blending.
    ''' </summary>
    Private Function CreateFalseColorTable() As System.Drawing.Color()
        Dim deltaVal As Single
        Dim val As Single
        Dim i As Byte
        Dim NewRed As Byte, NewGreen As Byte, NewBlue As Byte
        Dim RedIncrement As Double, GreenIncrement As Double, BlueIncrement As Double
        Dim StartRed As Integer, StartGreen As Integer, StartBlue As Integer
        Dim EndRed As Integer, EndGreen As Integer, EndBlue As Integer
        Dim LevelNumber As Integer

        Dim ColorTable(255) As System.Drawing.Color

        LevelNumber = 0

        ' Width in value of one table entry. Example: levels from 0 to 100 give about 0.392 per
        ' entry, so entry i stands for i * 0.392.
        deltaVal = (ColorLevels(ColorLevels.Count - 1).Value - ColorLevels(0).Value) / 255

        'adjust isocontour info by 0.5 pixel to make it easier to draw countour line
        'in center of pixel
        IsoContours.Clear()
        IsoContours.Add(New IsoContourInfo(ColorLevels(0).Color, -0.5))

        i = 0
        Do
            val = i * deltaVal + ColorLevels(0).Value

            ' LevelNumber never goes past Count - 2, so LevelNumber + 1 is always a valid index.
            If LevelNumber < ColorLevels.Count - 2 AndAlso val > ColorLevels(LevelNumber + 1).Value Then
                Do While LevelNumber < ColorLevels.Count - 2 AndAlso val > ColorLevels(LevelNumber + 1).Value
                    LevelNumber += 1
                Loop
                'If we are at the end, then exit the loop
                If LevelNumber >= ColorLevels.Count - 1 Then Exit Do

                ' The contour sits halfway between entries i - 1 and i; for example, i = 128 gives
                ' 127.5.
                IsoContours.Add(New IsoContourInfo(ColorLevels(LevelNumber).Color, CSng(i - 0.5)))
            End If

            If Not DiscreteLevels Then
                StartRed = ColorLevels(LevelNumber).Color.R
                StartGreen = ColorLevels(LevelNumber).Color.G
                StartBlue = ColorLevels(LevelNumber).Color.B
                EndRed = ColorLevels(LevelNumber + 1).Color.R
                EndGreen = ColorLevels(LevelNumber + 1).Color.G
                EndBlue = ColorLevels(LevelNumber + 1).Color.B

                ' Adjacent level values must differ, or this divisor is zero.
                RedIncrement = (EndRed - StartRed) / _
                        (ColorLevels(LevelNumber + 1).Value - ColorLevels(LevelNumber).Value)
                GreenIncrement = (EndGreen - StartGreen) / _
                        (ColorLevels(LevelNumber + 1).Value - ColorLevels(LevelNumber).Value)
                BlueIncrement = (EndBlue - StartBlue) / _
                        (ColorLevels(LevelNumber + 1).Value - ColorLevels(LevelNumber).Value)

                ' CByte rounds half to even and throws outside 0-255. Example: red 0 to 255 over
                ' values 0 to 10 gives an increment of 25.5, and val 5 gives 127.5, which becomes
                ' 128.
                NewRed = CByte(StartRed + RedIncrement * (val - ColorLevels(LevelNumber).Value))
                NewGreen = CByte(StartGreen + GreenIncrement * (val - ColorLevels(LevelNumber).Value))
                NewBlue = CByte(StartBlue + BlueIncrement * (val - ColorLevels(LevelNumber).Value))

                ColorTable(i) = System.Drawing.Color.FromArgb(NewRed, NewGreen, NewBlue)
            Else
                ColorTable(i) = ColorLevels(LevelNumber).Color
            End If

            ' i is a Byte, so the loop stops at 254; one more increment past 255 would overflow.
            ' Entry 255 is set separately below.
            i += CByte(1)
        Loop While i <= 254

        ' The last entry is always exactly the top level's colour, whatever rounding did below it.
        ColorTable(255) = ColorLevels(ColorLevels.Count - 1).Color

        Return ColorTable
    End Function

    Public Function FalseColorTable() As System.Drawing.Color()
        If mFalseColorTable Is Nothing Then
            mFalseColorTable = CreateFalseColorTable()
        End If

        'Once the pre-computed color table has been determined, simply return.  Otherwise,
        'we must determine them by stepping from level to level.
        Return mFalseColorTable
    End Function

    Private Class IsoContourInfo
        Public Color As System.Drawing.Color
        Public TransitionVal As Single

        Public Sub New(ColorVal As System.Drawing.Color, TransVal As Single)
            Color = ColorVal
            TransitionVal = TransVal
        End Sub
    End Class

    ''' <summary>
    ''' IsoContours is filled only while the table is built, so it is empty before the first
    ''' FalseColorTable call.
    ''' </summary>
    Public Function GetIsoContour(ContourNbr As Integer) As Single
        Return IsoContours(ContourNbr).TransitionVal
    End Function

    Public ReadOnly Property NbrIsoContours As Integer
        Get
            Return IsoContours.Count
        End Get
    End Property

    Friend Shared Function ResetUserDefinitionsDatabase() As Boolean
        '   Description: Resets the UserDefinitions database.
        '
        '   Parameters: None
        '
        '   Returns: False if the template database cannot be found
        Dim DatabaseFile As String
        Dim AppDataPath As String
        Dim UpgradeFileName As String
        Dim SourceFileName As String


        AppDataPath = AppDataFolder(CommonFunctions.CurrentApplicationName.ToString)

        DatabaseFile = AppDataPath & "\UserDefinitions.sdf"

        'make sure the application data path exists
        If Not My.Computer.FileSystem.DirectoryExists(AppDataPath) Then
            My.Computer.FileSystem.CreateDirectory(AppDataPath)
        End If

        'Does the user definitions database exist?
        If Not My.Computer.FileSystem.FileExists(DatabaseFile) Then
            'Database does not exist, so copy over the template mdb file.  Note: there should be
            'only one master database template, so no checking to see if there as a newer version
            'is required.  Also, no need to convert from mdb to sdf for the initial version
            UpgradeFileName = DLLPath() & "\UserDefinitions\UserDefinitions.mdb"
            'check for old (representation in Access database) name - until obsolete
            If Not My.Computer.FileSystem.FileExists(UpgradeFileName) Then
                UpgradeFileName = DLLPath() & "\UserDefinitions\UserDefinitions_Master.sdf"
                'check for new (representation in SQL CE database) name
                If Not My.Computer.FileSystem.FileExists(UpgradeFileName) Then
                    MsgBox("Cannot find: " & UpgradeFileName)
                    Return False
                Else
                    My.Computer.FileSystem.CopyFile(UpgradeFileName, DatabaseFile)
                End If
            Else
                SourceFileName = AppDataPath & "\" & System.IO.Path.GetFileName(UpgradeFileName)
                ' The copy is converted below; the template itself is left untouched.
                My.Computer.FileSystem.CopyFile(UpgradeFileName, SourceFileName, True)
                'convert the template to an sdf
                Dim Dummy As String = My.Settings.CEUserColorLevelsConnectionString
                CommonFunctions.ConvertDatabaseToSqlCE(SourceFileName, Dummy)
            End If 'upgrade file exists
        End If 'database file does not exist

        My.Settings.NewUserDefintionsConnectionString = "Max Database Size=4090;Data Source=" & _
                DatabaseFile
        My.Settings.ConfigureUserDefinitionsConnection()
        'completely reset table adapters to make sure thay are synchronized with the connection
        If mUserLevelSetTA IsNot Nothing Then
            mUserLevelSetTA = New SybeRio.UserDefinitionsTableAdapters.UserLevelSetTableAdapter
        End If
        If mLevelsTA IsNot Nothing Then
            mLevelsTA = New SybeRio.UserDefinitionsTableAdapters.LevelsTableAdapter
        End If

        Return True
    End Function 'ResetUserDefinitionsDatabase

End Class

Public Class ColorLevel
    Public Value As Single
    Public Color As System.Drawing.Color
End Class
