' Shared helpers used across the application: compacting and repairing SQL CE and Jet database
' files, splitting file names and paths, building the data folder tree at the root of the
' application's drive, writing an error log, parsing numbers with either decimal separator,
' pasting clipboard CSV into a grid, finding a threshold crop rectangle, and arranging MDI child
' windows. The folder functions, and the error log through them, name their folders after an
' explicit product name or the shared CurrentApplicationName, so that property must be set before
' they are called. The help functions read the help file name and prefix flag that SetHelpFile
' stores in ValleRex. The database routines report success and failure in message boxes instead of
' throwing.
Imports System.Drawing
Imports System.ServiceProcess
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports RiOleDbEngine
Imports System.Data.SqlServerCe
Imports ICSharpCode.SharpZipLib.GZip
Public Class CommonFunctions

#Region "Constants"
    ''' <summary>
    ''' The file path is appended straight after "Data Source=". CompactAndRepairDatabase may append
    ''' further connection keys through its Security argument.
    ''' </summary>
    Public Const DBPROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    ''' <summary>
    ''' Max Database Size is in megabytes, so databases opened with this prefix may grow to 4090 MB.
    ''' The file path follows directly after "Data Source=".
    ''' </summary>
    Public Const CEDBPROVIDER As String = "Max Database Size=4090;Data Source="
#End Region

#Region "Folder Path Constants"
    ''' <summary>
    ''' The root from GetPathRoot already ends in a backslash, and the sub-folder constants start
    ''' with one. For example, "C:\" &amp; "Radiant Alvanor Data\" &amp; "X" &amp; "\AppData" gives
    ''' "C:\Radiant Alvanor Data\X\AppData".
    ''' </summary>
    Private Const BASE_DATA_PATH As String = "Radiant Alvanor Data\"
    Private Const APP_DATA_PATH As String = "\AppData"
    Private Const CALIBRATION_DATA_PATH As String = "\CalibrationData"
    Private Const USER_DATA_PATH As String = "\UserData"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Chooses the product folder name in the folder functions and in the error log path. Until it
    ''' is set, it holds the enum's default value.
    ''' </summary>
    Public Shared Property CurrentApplicationName As ApplicationName
#End Region

#Region "Public CE functions"

    Public Shared Sub CompactAndRepairCEDatabase(ByRef sFileName As String)

        ' The SqlCeEngine is disposed in Finally, whether or not the repair or compaction
        ' succeeds.
        Dim ce As New SqlServerCe.SqlCeEngine
        Dim sConString As String = CEDBPROVIDER & sFileName
        ce.LocalConnectionString = sConString
        Try

            ' Verify checks the file's integrity; Repair runs only when that check fails, and
            ' recovers the rows it can. Compact runs after either path, unless Repair has thrown.
            If Not ce.Verify Then
                ce.Repair(sConString, Data.SqlServerCe.RepairOption.RecoverCorruptedRows)
            End If
            ce.Compact(sConString)
            MessageBox.Show(My.Resources.CompactRepairSuccess & vbNewLine & sFileName, My.Resources.CompactRepairDatabase)
        Catch ex As Exception
            ' Errors are shown to the user rather than rethrown, so a caller cannot tell success
            ' from failure.
            MessageBox.Show(My.Resources.CompactRepairError & vbNewLine & ex.Message & vbNewLine & vbNewLine & My.Resources.CompactRepairDatabase)
        Finally
            ce.Dispose()
        End Try

    End Sub
#End Region

#Region "Public OLE functions"

    ''' <summary>
    ''' Compacts a Jet file into a temporary file in the same folder. The original is then deleted,
    ''' or renamed to a backup when KeepTempFile is True, and the temporary file takes the original
    ''' name. The Security text is appended only to the source connection string.
    ''' </summary>
    Public Shared Sub CompactAndRepairDatabase(ByRef sFileName As String, Optional ByRef sBakFile As String = "", Optional ByRef KeepTempFile As Boolean = False, Optional ByVal Security As String = "")

        Dim sDB As String
        Dim sTempDB As String
        Dim sExt As String

        Dim outstr As String

        Dim jro_engine As New JRO.JetEngine

        ' The name must contain a dot: LastIndexOf returns -1 otherwise, and Substring then throws
        ' before any Try is entered.
        sExt = sFileName.Substring(sFileName.LastIndexOf("."))

        ' The lock file shares the database's base name, for example "data.mdb" gives "data.ldb".
        sDB = sFileName.Replace(sExt, ".ldb")

        'Try to delete the .LDB file, since it may cause problems with the compact & repair
        Try
            If IO.File.Exists(sDB) Then
                IO.File.Delete(sDB)
            End If
        Catch ex As Exception
        End Try

        'In the above, I just ignore the error in the event
        '  the file doesn't exist (no error)
        ' or is locked by the user
        '  (no point in trying to compact in this case)

        Try

            ' The fixed temporary name sits next to the source, so the final rename stays in one
            ' folder. A leftover file from an earlier run is deleted first, because compaction
            ' needs a target that does not exist.
            sTempDB = My.Computer.FileSystem.GetFileInfo(sFileName).DirectoryName & "\TempDatabase.tmp"

            If My.Computer.FileSystem.FileExists(sTempDB) Then
                My.Computer.FileSystem.DeleteFile(sTempDB)
            End If

            ' Engine Type=5 writes the compacted copy in Jet 4.x format, whatever format the
            ' source has.
            jro_engine.CompactDatabase(DBPROVIDER & sFileName & Security, DBPROVIDER & sTempDB & ";Jet OLEDB:Engine Type=5")

            If KeepTempFile = False Then
                My.Computer.FileSystem.DeleteFile(sFileName)
                Application.DoEvents()
            Else
                ' The default backup name is the path without its extension, then "_", today's
                ' date as yyyyMMdd, then ".BAK". A second backup on the same day finds that name
                ' taken, so Rename fails and the error message is shown.
                If Len(sBakFile) = 0 And KeepTempFile = True Then
                    sBakFile = SeparateExtensionFromFile(sFileName, outstr) & "_" & Format(Today, "yyyyMMdd") & ".BAK"
                End If
                Rename(sFileName, sBakFile)
                Application.DoEvents()
            End If
            ' RenameFile takes a bare file name, so the temporary file gets the original name
            ' inside its own folder.
            My.Computer.FileSystem.RenameFile(sTempDB, My.Computer.FileSystem.GetFileInfo(sFileName).Name)
            MessageBox.Show(My.Resources.CompactRepairSuccess & vbNewLine & sFileName, My.Resources.CompactRepairDatabase)
        Catch ex As Exception
            MessageBox.Show(My.Resources.CompactRepairError & vbNewLine & ex.Message & vbNewLine & vbNewLine & My.Resources.DeleteLDBFile, My.Resources.CompactRepairDatabase)
        End Try

    End Sub

#End Region

#Region "Public String functions"

    ''' <summary>
    ''' Splits at the last dot. For example, "a.b.txt" returns "a.b" and sets FileExtension to
    ''' "txt". With no dot the result is "" and FileExtension keeps its previous value.
    ''' </summary>
    Public Shared Function SeparateExtensionFromFile(ByVal FileName As String, ByRef FileExtension As String) As String
        Dim nDotPos As Integer = InStrRev(FileName, ".")

        If nDotPos <> 0 Then
            FileExtension = Right(FileName, Len(FileName) - nDotPos)
            Return Left(FileName, nDotPos - 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Each "\" or ":" resets the collected text, so only what follows the last separator is
    ''' returned. For example, "C:\x\y.txt" gives "y.txt", "C:y" gives "y", and a path ending in "\"
    ''' gives "". Forward slashes are not treated as separators.
    ''' </summary>
    Public Shared Function GetFilenameFromPathname(ByVal Path As String) As String
        Dim i As Integer
        Dim sFileName As String = ""

        For i = 1 To Len(Path)
            If Mid(Path, i, 1) = "\" Or Mid(Path, i, 1) = ":" Then
                sFileName = ""
            Else
                sFileName &= Mid(Path, i, 1)
            End If
        Next i

        Return sFileName
    End Function

    ''' <summary>
    ''' Finds the last backslash, at 1-based position nSlashPos. For "C:\a\b.txt" (slash at 5),
    ''' IncludeBackslash gives "C:\a\" and otherwise "C:\a". For "C:\b.txt" (slash at 3) the result
    ''' without the backslash is "C:". With no backslash both modes return "".
    ''' </summary>
    Public Shared Function GetPathFromPathname(ByVal Pathname As String, ByVal IncludeBackslash As Boolean) As String
        Dim nSlashPos As Integer
        Dim i As Integer

        For i = Len(Pathname) To 1 Step -1
            If Mid(Pathname, i, 1) = "\" Then
                nSlashPos = i
                Exit For
            End If
        Next i

        If IncludeBackslash Then
            Return Left(Pathname, nSlashPos)
        ElseIf nSlashPos > 2 Then
            Return Left(Pathname, nSlashPos - 1)
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Public Data Path functions"

    Public Shared Function AllUsersFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    End Function

    ''' <summary>
    ''' Returns the folder that holds the application's executable, not a folder under the data
    ''' root.
    ''' </summary>
    Public Shared Function ProgramDataFolder() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' The name is chosen in this order: an explicit ProductName, then the assembly's ProductName
    ''' when the current application is ProMetric, then the enum name of CurrentApplicationName. The
    ''' folder is only named here, not created.
    ''' </summary>
    Public Shared Function AppDataFolder(Optional ByVal ProductName As String = Nothing) As String
        If ProductName IsNot Nothing Then
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName & APP_DATA_PATH
        ElseIf CurrentApplicationName = ApplicationName.ProMetric Then
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName & APP_DATA_PATH
        Else
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString & APP_DATA_PATH
        End If
    End Function

    Public Shared Function CameraDataFolder() As String
        ' Spells out the same base folder as BASE_DATA_PATH directly, so changing that constant
        ' does not move the camera folders.
        Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & "Radiant Alvanor Data\Camera Data"
    End Function

    Public Shared Function CameraDataCalibrationFilesFolder() As String
        Return CameraDataFolder() & "\Calibration Files"
    End Function

    Public Shared Function CameraDataCommonFolder() As String
        Return CameraDataFolder() & "\Common"
    End Function

    ''' <summary>
    ''' For example, serial "123" gives "0000000123_CalibrationDB.calx".
    ''' </summary>
    Public Shared Function BuildCalibrationDBName(ByVal cameraSerialNumber As String) As String
        Return BuildBaseFileNameForCamera(cameraSerialNumber) & "_CalibrationDB.calx"
    End Function

    ''' <summary>
    ''' Serials of ten or more characters come back unchanged.
    ''' </summary>
    Public Shared Function BuildBaseFileNameForCamera(ByVal cameraSerialNumber As String) As String
        Dim baseFileName As String = cameraSerialNumber

        ' Pad the serial number with leading zeros to 10 characters
        Do While baseFileName.Length < 10
            baseFileName = "0" & baseFileName
        Loop

        Return baseFileName
    End Function

    ''' <summary>
    ''' Chooses the product folder name the same way as AppDataFolder, and likewise does not create
    ''' the folder.
    ''' </summary>
    Public Shared Function CalDataFolder(Optional ByVal ProductName As String = Nothing) As String
        If ProductName IsNot Nothing Then
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName & CALIBRATION_DATA_PATH
        ElseIf CurrentApplicationName = ApplicationName.ProMetric Then
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName & CALIBRATION_DATA_PATH
        Else
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString & CALIBRATION_DATA_PATH
        End If
    End Function

    ''' <summary>
    ''' Chooses the product folder name the same way as AppDataFolder, but creates the base, product
    ''' and UserData folders in turn, so the returned path exists when the call succeeds.
    ''' </summary>
    Public Shared Function UserDataFolder(Optional ByVal ProductName As String = Nothing) As String
        If ProductName IsNot Nothing Then
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName & USER_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName & USER_DATA_PATH)
            End If
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & ProductName & USER_DATA_PATH
        ElseIf CurrentApplicationName = ApplicationName.ProMetric Then
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName & USER_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName & USER_DATA_PATH)
            End If
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & My.Application.Info.ProductName & USER_DATA_PATH
        Else
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString)
            End If
            If Not IO.Directory.Exists(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString & USER_DATA_PATH) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString & USER_DATA_PATH)
            End If
            Return IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & BASE_DATA_PATH & CurrentApplicationName.ToString & USER_DATA_PATH
        End If
    End Function

    ''' <summary>
    ''' Returns the folder of this assembly's file without a trailing separator, or "" when Location
    ''' has none (this system's separator: a backslash on Windows, a slash on Linux).
    ''' </summary>
    Friend Shared Function DLLPath() As String
        Dim sPath As String
        Dim nSlashPos As Integer
        Dim CurrentAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

        sPath = CurrentAssembly.Location
        ' InStrRev is 1-based, so Left with nSlashPos - 1 drops the separator. For example,
        ' "C:\App\Lib.dll" has its last separator at 7 and gives "C:\App".
        nSlashPos = InStrRev(sPath, IO.Path.DirectorySeparatorChar)
        If nSlashPos <> 0 Then
            Return Left(sPath, nSlashPos - 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Appends the exception to ProductName_ErrorLog.txt in the AppData folder. The folder is named
    ''' after the enum name of CurrentApplicationName, even for ProMetric. Any failure while writing
    ''' is swallowed, so logging never throws to the caller.
    ''' </summary>
    Public Shared Sub WriteExceptionToErrorLog(ByVal e As Exception)
        Dim CurrentCulture As Globalization.CultureInfo = My.Application.Culture
        Dim ErrorLog As IO.StreamWriter

        ' Write the log in English
        If CurrentCulture.Name <> "en-US" Then My.Application.ChangeCulture("en-US")
        ' ChangeCulture sets the formatting culture, so the time stamp below uses en-US format.
        ' The Finally block restores the earlier culture even when opening or writing the file
        ' fails.
        Try
            ' The True argument opens the log in append mode, so earlier entries are kept. The
            ' AppData folder must already exist, because nothing here creates it.
            ErrorLog = New IO.StreamWriter(AppDataFolder(CurrentApplicationName.ToString) & "\" & My.Application.Info.ProductName & "_ErrorLog.txt", True)
            ErrorLog.WriteLine()
            ErrorLog.WriteLine()
            ErrorLog.WriteLine(My.Application.Info.ProductName & " Version: " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build)
            ErrorLog.WriteLine(Now.ToString)
            ErrorLog.WriteLine(e.ToString)
            ErrorLog.Close()
        Catch ex As Exception
        Finally
            If CurrentCulture.Name <> "en-US" Then My.Application.ChangeCulture(CurrentCulture.Name)
        End Try
    End Sub

#End Region

#Region "Private Data Path functions"

    Public Shared Sub SetHelpFile(ByVal HelpFileName As String)

        ' HelpPath and HelpTopicPrefix read these two settings.
        ValleRex.HelpFile = HelpFileName
        ValleRex.UsePrefix = True

    End Sub

    Friend Shared Function HelpPath() As String
        ' The help file is looked for next to this assembly's own file.
        Return DLLPath() & "\" & ValleRex.HelpFile
    End Function

    Friend Shared Function HelpTopicPrefix() As String
        ' The prefix is used only when UsePrefix is set, which SetHelpFile always does.
        If ValleRex.UsePrefix Then
            Return "SybeRioHelp.chm::/"
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Array functions"

    ''' <summary>
    ''' Replaces NaN values with 0 in place; infinities are left as they are.
    ''' </summary>
    Public Shared Sub RemoveNaN(ByRef ImgArr(,) As Single)
        Dim i, j As Integer

        For i = 0 To ImgArr.GetUpperBound(0)
            For j = 0 To ImgArr.GetUpperBound(1)
                If Single.IsNaN(ImgArr(i, j)) Then ImgArr(i, j) = 0
            Next j
        Next i
    End Sub

#End Region

#Region "Spreadsheet functions"

    ''' <summary>
    ''' Pastes clipboard CSV into the grid, starting at the current cell, which must not be Nothing.
    ''' Each line is split on commas without any quote handling. Rows and columns are added only
    ''' when allowed; otherwise rows past the end stop the paste, and values beyond the last column
    ''' are dropped.
    ''' </summary>
    Public Shared Sub CopyFromExceltoDGV(ByRef grid As DataGridView, ByVal allowAddCols As Boolean, ByVal allowAddRows As Boolean)
        Dim dataObject As IDataObject = Clipboard.GetDataObject()


        ' see if clipboard contains csv data
        If Not dataObject.GetDataPresent(DataFormats.CommaSeparatedValue) Then
            Exit Sub
        End If

        ' get top-left-most cell of selection 
        Dim topLeft As DataGridViewCell = grid.CurrentCell

        ' create stream reader from csv stream
        Dim reader As New IO.StreamReader(CType _
           (dataObject.GetData(DataFormats.CommaSeparatedValue), IO.Stream))
        ' read csv contents
        Dim rowIndex As Integer
        ' Peek returns -1 at the end of the stream and 0 on a NUL character, so a trailing NUL
        ' also ends the loop.
        Do While reader.Peek > 0
            Dim line As String = reader.ReadLine()

            ' parse fields
            Dim values() As String = line.Split(","c)


            ' see if there are enough rows left to accomodate the
            ' csv data being pasted

            If rowIndex > grid.RowCount - topLeft.RowIndex - 1 Then
                ' For example, with the paste starting at row 3 of a grid with RowCount 5, rows 3
                ' and 4 fit; at rowIndex 2 the test 2 > 5 - 3 - 1 is true, so a row must be added.
                If allowAddRows = True Then ' can expand table by adding rows
                    grid.Rows.Add()
                Else ' cannot expand table
                    Exit Sub
                End If
            End If

            ' store each value in each cell
            Dim columnIndex As Integer
            For columnIndex = 0 To values.GetUpperBound(0)


                ' see if there are enough columns left to accomodate the
                ' csv data being pasted

                If allowAddCols Then
                    ' Adds unnamed columns until the last field fits. For example, 3 fields pasted
                    ' at column 2 of a 3-column grid need 2 < ColumnCount - 2, so columns are
                    ' added until ColumnCount is 5.
                    Do While values.GetUpperBound(0) >= grid.ColumnCount - topLeft.ColumnIndex
                        grid.Columns.Add("", "")

                    Loop
                End If

                ' store value in appropriate cell
                If rowIndex + topLeft.RowIndex <= grid.RowCount And columnIndex + topLeft.ColumnIndex < grid.ColumnCount Then

                    ' Values are stored as the raw text of each field; the grid's column types
                    ' decide any later conversion.
                    grid.Rows(rowIndex + topLeft.RowIndex).Cells(columnIndex + topLeft.ColumnIndex).Value = values(columnIndex)
                End If
            Next columnIndex

            rowIndex += 1
        Loop


    End Sub

    ''' <summary>
    ''' Parses text written with either "," or "." as the decimal separator. Blank text gives 0.
    ''' Text that already holds the culture's separator goes straight to CSng. Otherwise the other
    ''' separator is swapped in and checked with IsNumeric, and text that is not numeric gives 0.
    ''' For example, in a "," culture, "1.5" becomes "1,5", which is 1.5.
    ''' </summary>
    Public Shared Function dbCSng(ByVal StringVal As String) As Single

        Dim ConvertedValue As Single
        ' Note only need to look for decimal separator, since it is illegal to use 1000 separator in numbers converted from strings.
        Dim sCommaSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        ' Trim is called on StringVal directly, so the argument must not be Nothing.
        If StringVal.Trim = "" Then
            Return 0
        Else
            If StringVal.Contains(sCommaSeparator) Then
                ConvertedValue = CSng(StringVal)
            Else
                Dim sSeparator As String
                If sCommaSeparator = "," Then
                    sSeparator = "."
                Else
                    sSeparator = ","
                End If
                Dim TempString As String = StringVal.Replace(sSeparator, sCommaSeparator)
                If Not IsNumeric(TempString) Then
                    ConvertedValue = 0
                Else
                    ConvertedValue = CSng(TempString)
                End If
            End If

            Return ConvertedValue
        End If
    End Function

    ''' <summary>
    ''' Same rules as dbCSng, returning a Double. For example, in a "." culture, "2,25" becomes
    ''' "2.25", which is 2.25.
    ''' </summary>
    Public Shared Function dbCDbl(ByVal StringVal As String) As Double

        Dim ConvertedValue As Double
        ' Note only need to look for decimal separator, since it is illegal to use 1000 separator in numbers converted from strings.
        Dim sCommaSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If StringVal.Trim = "" Then
            Return 0
        Else
            If StringVal.Contains(sCommaSeparator) Then
                ConvertedValue = CDbl(StringVal)
            Else
                Dim sSeparator As String
                If sCommaSeparator = "," Then
                    sSeparator = "."
                Else
                    sSeparator = ","
                End If
                Dim TempString As String = StringVal.Replace(sSeparator, sCommaSeparator)
                If Not IsNumeric(TempString) Then
                    ConvertedValue = 0
                Else
                    ConvertedValue = CDbl(TempString)
                End If
            End If

            Return ConvertedValue
        End If
    End Function
#End Region

#Region "Image processing"

    ''' <summary>
    ''' Looks for the first and last columns, then rows, at which some 2x2 block's value from
    ''' FriendFunctions.CalcPelAverage exceeds ThresholdVal, and returns them as a rectangle. Each
    ''' search relies on the loop variable keeping its value after Exit For. When a loop runs to the
    ''' end, the variable lands one step past the bound.
    ''' </summary>
    Public Shared Function CalculateCropRect(ByVal ImgArr(,) As Short, ByVal ThresholdVal As Single) As Drawing.Rectangle
        Dim pelData(0 To 3) As Single
        Dim cropLowX As Integer = 0
        Dim cropLowY As Integer = 0
        Dim cropHighX As Integer = 0
        Dim cropHighY As Integer = 0
        Dim tempPelAvgData As Single
        Dim i As Integer
        Dim j As Integer

        ' Loop from Low Edge, process each pixel into a 4 pixel avg. Test it Against user threshold.
        ' If pel average is > the threshold value set cropLowX, then exit the loop.
        For i = 0 To ImgArr.GetUpperBound(0) - 1
            For j = 0 To ImgArr.GetUpperBound(1) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i, j + 1)
                pelData(2) = ImgArr(i + 1, j)
                pelData(3) = ImgArr(i + 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)
                If tempPelAvgData > ThresholdVal Then Exit For
            Next j
            If tempPelAvgData > ThresholdVal Then Exit For
        Next i
        cropLowX = i

        ' When no block is above the threshold, i ends past the last start column and a 1x1
        ' rectangle at the centre is returned. For example, with upper bounds 99 and 79,
        ' CInt(49.5) = 50 and CInt(39.5) = 40 (banker's rounding), giving (50, 40, 1, 1).
        If cropLowX >= ImgArr.GetUpperBound(0) - 1 Then
            cropLowX = CInt(ImgArr.GetUpperBound(0) / 2)
            cropHighX = cropLowX + 1
            cropLowY = CInt(ImgArr.GetUpperBound(1) / 2)
            cropHighY = cropLowY + 1

            Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)
        End If

        ' Loop again, this time at High X Edge
        For i = ImgArr.GetUpperBound(0) To cropLowX + 1 Step -1
            For j = 0 To ImgArr.GetUpperBound(1) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i, j + 1)
                pelData(2) = ImgArr(i - 1, j)
                pelData(3) = ImgArr(i - 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next j
            If tempPelAvgData > ThresholdVal Then Exit For
        Next i
        ' When no block is found, the downward loop ends with i = cropLowX, which gives a width of
        ' 0.
        cropHighX = i

        ' Loop again, this time at Low Y Edge
        For j = 0 To ImgArr.GetUpperBound(1) - 1
            For i = 0 To ImgArr.GetUpperBound(0) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i + 1, j)
                pelData(2) = ImgArr(i, j + 1)
                pelData(3) = ImgArr(i + 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next i
            If tempPelAvgData > ThresholdVal Then Exit For
        Next j
        cropLowY = j

        ' When no row is above the threshold, the height is clamped to one row near the bottom,
        ' and the X extent found above is kept.
        If cropLowY >= (ImgArr.GetUpperBound(1) - 1) Then

            cropLowY = ImgArr.GetUpperBound(1) - 1
            cropHighY = cropLowY + 1

            Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)
        End If

        ' Loop again, this time at High Y Edge
        For j = ImgArr.GetUpperBound(1) To cropLowY + 1 Step -1

            For i = 0 To ImgArr.GetUpperBound(0) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i + 1, j)
                pelData(2) = ImgArr(i, j - 1)
                pelData(3) = ImgArr(i + 1, j - 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next i

            If tempPelAvgData > ThresholdVal Then Exit For
        Next j
        cropHighY = j

        Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)

    End Function

    ''' <summary>
    ''' The same search as the Short overload, applied to Single data.
    ''' </summary>
    Public Shared Function CalculateCropRect(ByVal ImgArr(,) As Single, ByVal ThresholdVal As Single) As Drawing.Rectangle
        Dim pelData(0 To 3) As Single
        Dim cropLowX As Integer = 0
        Dim cropLowY As Integer = 0
        Dim cropHighX As Integer = 0
        Dim cropHighY As Integer = 0
        Dim tempPelAvgData As Single
        Dim i As Integer
        Dim j As Integer

        ' Loop from Low Edge, process each pixel into a 4 pixel avg. Test it Against user threshold.  
        ' If pel average is > the threshold value set cropLowX, then exit the loop.
        For i = 0 To ImgArr.GetUpperBound(0) - 1
            For j = 0 To ImgArr.GetUpperBound(1) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i, j + 1)
                pelData(2) = ImgArr(i + 1, j)
                pelData(3) = ImgArr(i + 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)
                If tempPelAvgData > ThresholdVal Then Exit For
            Next j
            If tempPelAvgData > ThresholdVal Then Exit For
        Next i
        cropLowX = i

        If cropLowX >= ImgArr.GetUpperBound(0) - 1 Then
            cropLowX = CInt(ImgArr.GetUpperBound(0) / 2)
            cropHighX = cropLowX + 1
            cropLowY = CInt(ImgArr.GetUpperBound(1) / 2)
            cropHighY = cropLowY + 1

            Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)
        End If

        ' Loop again, this time at High X Edge
        For i = ImgArr.GetUpperBound(0) To cropLowX + 1 Step -1
            For j = 0 To ImgArr.GetUpperBound(1) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i, j + 1)
                pelData(2) = ImgArr(i - 1, j)
                pelData(3) = ImgArr(i - 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next j
            If tempPelAvgData > ThresholdVal Then Exit For
        Next i
        cropHighX = i

        ' Loop again, this time at Low Y Edge
        For j = 0 To ImgArr.GetUpperBound(1) - 1
            For i = 0 To ImgArr.GetUpperBound(0) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i + 1, j)
                pelData(2) = ImgArr(i, j + 1)
                pelData(3) = ImgArr(i + 1, j + 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next i
            If tempPelAvgData > ThresholdVal Then Exit For
        Next j
        cropLowY = j

        If cropLowY >= (ImgArr.GetUpperBound(1) - 1) Then

            cropLowY = ImgArr.GetUpperBound(1) - 1
            cropHighY = cropLowY + 1

            Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)
        End If

        ' Loop again, this time at High Y Edge
        For j = ImgArr.GetUpperBound(1) To cropLowY + 1 Step -1

            For i = 0 To ImgArr.GetUpperBound(0) - 1
                ' Transfer the pixels to a buffer
                pelData(0) = ImgArr(i, j)
                pelData(1) = ImgArr(i + 1, j)
                pelData(2) = ImgArr(i, j - 1)
                pelData(3) = ImgArr(i + 1, j - 1)
                ' Calculate the average
                tempPelAvgData = FriendFunctions.CalcPelAverage(pelData)

                If tempPelAvgData > ThresholdVal Then Exit For
            Next i

            If tempPelAvgData > ThresholdVal Then Exit For
        Next j
        cropHighY = j

        Return New Rectangle(cropLowX, cropLowY, cropHighX - cropLowX, cropHighY - cropLowY)

    End Function
#End Region

#Region "Windows functions"
    ''' <summary>
    ''' Busy-waits while pumping messages, so the UI keeps responding. Event handlers can therefore
    ''' run, and re-enter code, during the wait.
    ''' </summary>
    Public Shared Sub Wait(ByVal WaitTimeMilliseconds As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do
            Application.DoEvents()
        Loop Until sw.ElapsedMilliseconds >= WaitTimeMilliseconds
        sw.Stop()
    End Sub

    Public Shared Sub TileMyWindows(ByVal MDIForm As Form)
        ' Each child is set to Normal before the layout call, so none stays minimized or maximized
        ' through the tiling.
        If MDIForm.HasChildren Then
            For ii As Integer = 0 To MDIForm.MdiChildren.Length - 1
                Dim Form As Form
                Form = MDIForm.MdiChildren(ii)
                Form.WindowState = FormWindowState.Normal
            Next
        End If
        MDIForm.LayoutMdi(MdiLayout.TileHorizontal)

    End Sub

    ''' <summary>
    ''' Restores each child to Normal, as TileMyWindows does, before cascading.
    ''' </summary>
    Public Shared Sub CascadeMyWindows(ByVal MDIForm As Form)
        If MDIForm.HasChildren Then
            For ii As Integer = 0 To MDIForm.MdiChildren.Length - 1
                Dim Form As Form
                Form = MDIForm.MdiChildren(ii)
                Form.WindowState = FormWindowState.Normal
            Next
        End If
        MDIForm.LayoutMdi(MdiLayout.Cascade)

    End Sub

    ''' <summary>
    ''' Only children that show a control box with a minimize box are minimized; the others keep
    ''' their state.
    ''' </summary>
    Public Shared Sub MinimizeMyWindows(ByVal MDIForm As Form)
        If MDIForm.HasChildren Then
            For ii As Integer = 0 To MDIForm.MdiChildren.Length - 1
                Dim Form As Form
                Form = MDIForm.MdiChildren(ii)
                If Form.ControlBox = True And Form.MinimizeBox = True Then
                    Form.WindowState = FormWindowState.Minimized
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Only children that show a control box with a maximize box are maximized.
    ''' </summary>
    Public Shared Sub MaximizeMyWindows(ByVal MDIForm As Form)
        If MDIForm.HasChildren Then
            For ii As Integer = 0 To MDIForm.MdiChildren.Length - 1
                Dim Form As Form
                Form = MDIForm.MdiChildren(ii)
                If Form.ControlBox = True And Form.MaximizeBox = True Then
                    Form.WindowState = FormWindowState.Maximized
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Closes visible children that have a control box, last first. MdiChildren is read again on
    ''' each pass, so counting down keeps the remaining indexes valid as closed forms drop out.
    ''' Forms owned by another thread are closed through BeginInvoke without waiting, and exceptions
    ''' are ignored.
    ''' </summary>
    Public Shared Sub CloseMyWindows(ByVal MDIForm As Form)
        If MDIForm.HasChildren Then
            For ii As Integer = MDIForm.MdiChildren.Length - 1 To 0 Step -1
                Dim Form As Form
                Form = MDIForm.MdiChildren(ii)
                If Form.ControlBox = True And Form.Visible = True Then
                    Try
                        If Form.InvokeRequired Then
                            Form.BeginInvoke(New CloseFormDelegate(AddressOf CloseForm), New Object() {Form})
                        Else
                            Form.Close()
                        End If

                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Matches CloseForm's signature so that it can be queued with BeginInvoke on the form's own
    ''' thread.
    ''' </summary>
    Private Delegate Sub CloseFormDelegate(ByVal MDIForm As Form)
    Private Shared Sub CloseForm(ByVal MDIForm As Form)
        MDIForm.Close()
    End Sub
#End Region

End Class
