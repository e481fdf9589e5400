Imports System.IO.Path
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Runtime.Remoting.Channels

''' <summary>
''' Provides a set of shared common functions that can be used by the different RadiantCS projects
''' </summary>
''' <remarks>
''' This class was intended to house common functions within the RadiantCS library. Common enumerations are kept in RadiantConstants. 
''' In general, if a needed function can be placed into an appropriate object then it is better to place it there.
''' </remarks>
Public Class CommonFunctions

#Region "Constants and member variables"
    ''' <summary>
    ''' The string that is used to connect to a rdx or rdz file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DBPROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="

    ''' <summary>
    ''' The string that is used to connect to a rdp file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const CEDBPROVIDER As String = "Max Database Size=4090;Data Source="

    ''' <summary>
    ''' The string used to connect to a Sqlite 3 database.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const S3DBPROVIDER As String = "Foreign Keys=true;Pooling=false;FailIfMissing=false;Count Changes=off;Journal Mode=off;" & _
                                          "Cache Size=5000;Page Size=4096;Synchronous=off;Data Source="

    ''' <summary>
    ''' The base data folder under the ProgramData folder.
    ''' </summary>
    ''' <remarks></remarks>
    Private Const BASE_DATA_PATH As String = "Radiant Alvanor Data\"

    ''' <summary>
    ''' The subfolder of BASE_DATA_PATH where application specific data is stored
    ''' </summary>
    ''' <remarks></remarks>
    Private Const APP_DATA_PATH As String = "\" & "AppData"

    ''' <summary>
    ''' The subfolder of APP_DATA_PATH where calibration data is stored
    ''' </summary>
    ''' <remarks></remarks>
    Private Const CALIBRATION_DATA_PATH As String = "\" & "CalibrationData"

    ''' <summary>
    ''' The subfolder of BASE_DATA_PATH where user modifiable data is stored.
    ''' </summary>
    ''' <remarks></remarks>
    Private Const USER_DATA_PATH As String = "\" & "UserData"
#End Region

#Region "Properties "

    ''' <summary>
    ''' The current Radiant Alvanor application 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The ApplicationName must be set by the application.</remarks>
    Public Shared Property CurrentApplicationName As ApplicationName

    ''' <summary>
    ''' Set true if there was an ImageBrush or GridBrush save file type
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared mTransmissivityMode As Boolean = False


#End Region

#Region "Database Functions"
    ''' <summary>
    ''' Creates the connection string for a SQLite database.
    ''' </summary>
    ''' <param name="dataSource">The path to the the SQLite database file.</param>
    ''' <returns>A string that can be used to initialize a connection object that will interract with a SQLite database.</returns>
    ''' <remarks>
    ''' A sample use of this function is
    ''' <code>
    '''   Dim ccon as New SQLiteConnection
    '''   ccon.ConnectionString = SQLiteProvider("C:\MyData.s3db")
    ''' </code>
    ''' </remarks>
    Public Shared Function SQLiteProvider(ByVal dataSource As String) As String
        Return Nothing
    End Function
#End Region

#Region "File path utility functions"

    ''' <summary>
    ''' sFileName is ByRef, so the caller's path variable can hold a different file name after the
    ''' call returns. This overload returns a Boolean and takes the message-box flag, unlike the Sub
    ''' of the same name.
    ''' </summary>
    Public Shared Function CompactAndRepairCEDatabase(ByRef sFileName As String, ByVal bPramMessageBoxEnabled As Boolean) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This overload takes no message-box flag and returns nothing, so the caller gets no success
    ''' value from it.
    ''' </summary>
    Public Shared Sub CompactAndRepairCEDatabase(ByRef sFileName As String)

    End Sub

    ''' <summary>
    ''' This function compacts and repairs an OLE database, it then replaces
    ''' the original database with the compacted version. The target file
    ''' is returned twice and should only be changed if a Backup file name
    ''' was supplied.
    ''' </summary>
    ''' <example>
    ''' This function could be called as
    ''' <code>
    '''    Dim sDBFile as String
    '''    sDBFile = "C:\PrintData.rdx"
    '''    CompactAndRepairDatabase(sDBFile, , True)
    ''' </code>
    ''' </example>
    ''' <param name="sFileName">Full path file name to the database to be
    ''' compacted and simultaneously repaired.</param>
    ''' <param name="sBakFile">Optional name of where to move the original
    ''' database file after the compact operation is completed and before
    ''' the function terminates.</param>
    ''' <param name="KeepTempFile">Optional Boolean if true then a file of the
    ''' form tempTEST2.rdx is created and will NOT be deleted on exit. If
    ''' false then the temporary file is deleted on exit.  </param>
    ''' <param name="Security">Optional security string to be used when
    ''' compact and repair is being operated on a Access database. This
    ''' usually consists of User Name, Security Password, ... It is a string
    ''' where each field is delimited by a semicolon. Note: when copying
    ''' the security string from somewhere (like the Excel Macro data base
    ''' connection properties list), the field names typically begin
    ''' with "Jet OLEDB".  These should be removed or else the method will fail.
    ''' </param>
    ''' <remarks>
    ''' This function was developed due to need to specific versions
    ''' of the Jet Engine in the CompactAndRepair Function of
    ''' SingleSpectralMeasurementForm.frm. The old function would open
    ''' and save data with the 3.51 engine. This would cause problems
    ''' since the current version is 4.0. Basically, only Jet ENGINE 40 is
    ''' used in our applications and the LOG files referenced MUST
    ''' be Jet 40.  This function ensures comparability.
    ''' If a back up databases fails a compact and repair, a database
    ''' file named tempTEST2.rdx is created that can be inspected.
    ''' The caller would be responsible for deleted the temporary file
    ''' if the function returned a valid sBakFile and recommended that
    ''' the default value of KeepTempFile = False is not changed.
    ''' If KeepTempFile was set to True and the original file name
    ''' and the backup file name are the same, the temporary compact and repair
    ''' database file would be saved as the compact and repaired database.
    ''' </remarks>
    Public Shared Sub CompactAndRepairDatabase(ByRef sFileName As String, Optional ByRef sBakFile As String = "", Optional ByRef KeepTempFile As Boolean = False, Optional ByVal Security As String = "")

    End Sub

    ''' <summary>
    ''' Separates the extension from a file name.
    ''' </summary>
    ''' <param name="FileName">The name of the file containing an extension to be separated.</param>
    ''' <param name="FileExtension">Reference to the file extension to be passed back to the caller. Should be declared before calling this function.</param>
    ''' <returns>Name of the specified file without the extension.</returns>
    ''' <remarks>If there is no extension then the string length of FileExtension will be 0</remarks>
    Public Shared Function SeparateExtensionFromFile(ByVal FileName As String, ByRef FileExtension As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the filename portion of a full path.
    ''' </summary>
    ''' <param name="Path">The full path including the filename to be stripped.</param>
    ''' <returns>A string which is the filename portion of a full path. </returns>
    ''' <remarks>If the string Path does not end in "\" and the system.io.path.getfilename returns "" then 
    ''' we pass the string Path to GetFileName (which would be basic file name)</remarks>
    Public Shared Function GetFilenameFromPathname(ByVal Path As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the file base on the full file path.
    ''' </summary>
    ''' <param name="Pathname">The full path of the file.</param>
    ''' <param name="IncludeBackslash">If True a backslash character should be
    '''     included in the returned path, otherwise don't include the backslash.
    ''' </param>
    ''' <returns>The path of the file with or without the backslashes</returns>
    ''' <remarks>The function removes the backslash if one is present and the boolean value for IncludeBackslash is
    ''' False and adds one if it is not present and the boolean value for IncludeBackslash is True.</remarks>
    Public Shared Function GetPathFromPathname(ByVal Pathname As String, ByVal IncludeBackslash As Boolean) As String
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the path to the folder that holds the application data files for all
    ''' users of the PC.
    ''' </summary>
    ''' <returns>A string which is path to the folder that holds the application data files for all
    '''  users of this PC.</returns>
    ''' <remarks>
    ''' <para>
    ''' This text refers to the installation with the default installation directory.
    ''' </para>
    ''' <para>
    ''' In Vista and later versions of the Windows operating system, for all users and any user
    ''' the application data will be in a folder that starts with C:\ProgramData If this function is
    ''' called in a 32 or 64 bit version of Vista or a later version of Windows then it will
    ''' return the string C:\ProgramData</para>
    ''' <para>
    ''' In prior versions of the Windows operating system, for all users applications the
    ''' application data will be in a folder that starts with C:\Documents and Settings\All Users
    ''' Furthermore for most applications that will be found in a folder called Application Data
    ''' If this function is called in a 32 bit version of Windows XP or 2000 it will
    ''' return the string C:\Documents and Settings\All Users\Application Data
    ''' </para>
    ''' </remarks>
    Public Shared Function AllUsersFolder() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the Radiant Alvanor program data folder
    ''' </summary>
    ''' <returns>The path to the Radiant Alvanor program data folder.</returns>
    ''' <remarks>
    ''' The path is something like: C:\ProgramData\Radiant Alvanor Data .
    ''' In prior releases this functionality went by the name of  AllUsersFolder
    ''' </remarks>
    Public Shared Function ProgramDataFolder() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the Radiant Alvanor data folder
    ''' </summary>
    ''' <returns>The name of the Radiant Alvanor data folder.</returns>
    ''' <remarks>
    ''' The path is something like: C:\ProgramData\Radiant Alvanor Data .
    ''' In prior releases this functionality went by the name of  AllUsersFolder
    ''' </remarks>
    Public Shared Function RadiantAlvanorDataFolder() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the Radiant Alvanor appplication data folder.
    ''' </summary>
    ''' <returns>path to c:\Program Data\Radiant Alvanor Data\AppData </returns>
    ''' <param name="ProductName">Otional parameter currently not used. It will be used to create an application 
    '''  specific sub folder</param>
    ''' <remarks></remarks>
    Public Shared Function AppDataFolder(Optional ByVal ProductName As String = Nothing) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the camera data folder
    ''' </summary>
    ''' <returns>path to c:\Program Data\Radiant Alvanor Data\AppData  </returns>
    ''' <remarks></remarks>
    Public Shared Function CameraDataFolder() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path of Camera Calibration Files Data Folder
    ''' </summary>
    ''' <returns>path to c:\Radiant Alvanor Data\CalibrationData </returns>
    ''' <remarks></remarks>
    Public Shared Function CameraDataCalibrationFilesFolder() As String
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the path of Camera Data Common Folder
    ''' </summary>
    ''' <returns>path to c:\Radiant Alvanor Data\CalibrationData\Common </returns>
    ''' <remarks></remarks>
    Public Shared Function CameraDataCommonFolder() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the calibration database name for a specified serial number.
    ''' </summary>
    ''' <param name="cameraSerialNumber"></param>
    ''' <returns>calibration database name for the camera</returns>
    ''' <remarks></remarks>
    Public Shared Function BuildCalibrationDBName(ByVal cameraSerialNumber As String) As String
        Return Nothing
    End Function

    Public Shared Function BuildBaseFileNameForCamera(ByVal cameraSerialNumber As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path of Camera Data Calibration Files Folder
    ''' </summary>
    ''' <param name="ProductName">Optional parameter currently not used. It will be used to create an application 
    '''  specific sub folder</param>
    ''' <returns>path to c:\Documents and Settings\All Users\Application Data\Radiant Alvanor Data\CalibrationData </returns>
    ''' <remarks>Version 2.0.1 creates this new SubFolder</remarks>
    <Obsolete("Please use the function CameraDataCalibrationFilesFolder instead.")> _
    Public Shared Function CalDataFolder(Optional ByVal ProductName As String = Nothing) As String
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the path to the folder that holds the user data files for the
    ''' currently logged on user.  
    ''' </summary>
    ''' <param name="ProductName">Optional parameter currently not used. It will be used to create an application 
    '''  specific sub folder</param>
    ''' <returns>A string containing the fully qualified path to the folder that contains
    ''' the user data for the logged on user. </returns>
    ''' <remarks> This text refers to the installation with the default installation directory.
    ''' For all current versions of the Windows operating system the user data will
    ''' be in a folder that starts with C:\Documents and Settings\All Users Furthermore
    ''' for most applications that will be found in a folder called Application Data.</remarks>
    Public Shared Function UserDataFolder(Optional ByVal ProductName As String = Nothing) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the path to the Radiant system 32 - DLL directory.
    ''' </summary>
    ''' <returns>The path to the Radiant System 32 - DLL directory</returns>
    ''' <remarks>On a 32-bit OS this will be the C:\WINDOWS\System32 folder while on a 64-bit
    ''' OS it will be the C:\WINDOWS\SysWOW64 folder.</remarks>
    Friend Shared Function DLLPath() As String
        Return Nothing
    End Function

#End Region

#Region "Error Logging"

    ''' <summary>
    ''' Takes the whole Exception object; the overload below takes only message text.
    ''' </summary>
    Public Shared Sub WriteExceptionToErrorLog(ByVal e As System.Exception)

    End Sub


    ''' <summary>
    ''' Takes plain message text, for callers that have no Exception object to pass.
    ''' </summary>
    Public Shared Sub WriteExceptionToErrorLog(ByVal message As String)

    End Sub

#End Region

#Region "Help Functions"

    ''' <summary>
    ''' Set the help file
    ''' </summary>
    ''' <param name="HelpFileName">Name of help file</param>
    ''' <remarks></remarks>
    Public Shared Sub SetHelpFile(ByVal HelpFileName As String)

    End Sub

    ''' <summary>
    ''' Returns the path to the Radiant help folder
    ''' </summary>
    ''' <returns>A string which is is the path to the Radiant help folder.</returns>
    ''' <remarks></remarks>
    Public Shared Function HelpPath() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the namespace path to the current help file Topic
    ''' </summary>
    ''' <returns>A string which is the name of the namaspace path to the 
    ''' current help file topic .</returns>
    ''' <remarks></remarks>
    Public Shared Function HelpTopicPrefix() As String
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Sets all NAN values of an array of single precision values to 0 
    ''' </summary>
    ''' <param name="ImgArr">The array of single precision values to be fixed.</param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveNaN(ByRef ImgArr As Single(,))

    End Sub

#Region "DataGridView Operations"

    ''' <summary>
    ''' Copy the contents of the clipboard into a grid and add 
    ''' more rows or columns if needed according to booleans
    ''' </summary>
    ''' <param name="grid">The DataGridView object to be copied into</param>
    ''' <param name="allowAddCols">Boolean to determine whether to add columns if needed</param>
    ''' <param name="allowAddRows">Boolean to determine whether to add rows if needed</param>
    ''' <remarks></remarks>
    Public Shared Sub CopyFromExceltoDGV(ByRef grid As System.Windows.Forms.DataGridView, ByVal allowAddCols As Boolean, ByVal allowAddRows As Boolean)

    End Sub

    Public Shared Function dbCSng(ByVal StringVal As String) As Single
        Return 0
    End Function

    Public Shared Function dbCDbl(ByVal StringVal As String) As Double
        Return 0
    End Function

#End Region

    ''' <summary>
    ''' Calculate if there are pixels with values above ThresholdVal at the
    ''' North, South, East, and West borders of the array.
    ''' If so, change the borders to 'cross out' these pixels.
    ''' </summary>
    ''' <param name="ImgArr">Array of pixel values</param>
    ''' <param name="ThresholdVal">Pixel value threshold</param>
    ''' <returns>The crop rectangle after pixels with values above the threshold were removed</returns>
    ''' <remarks>Z10018 'CalculateCropRect'</remarks>
    Public Shared Function CalculateCropRect(ByVal ImgArr(,) As Short, ByVal ThresholdVal As Single) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' Find rows and columns on edges with pixels above the specified threshold.
    ''' and return the resulting crop rectangle.
    ''' </summary>
    ''' <param name="ImgArr">The array of pixel values</param>
    ''' <param name="ThresholdVal">The threshold to consider a pixel as having a value</param>
    ''' <returns>The new beginning and ending rows and columns</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateCropRect(ByVal ImgArr(,) As Single, ByVal ThresholdVal As Single) As Rectangle
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload of CalculateCropRect that takes a separate threshold for each of the four edges
    ''' instead of one shared threshold.
    ''' </summary>
    Public Shared Function CalculateCropRect(ByVal ImgArr(,) As Single, ByVal ThresholdValLeft As Single, ByVal ThresholdValRight As Single, ByVal ThresholdValTop As Single, ByVal ThresholdValBottom As Single) As Rectangle
        Return Nothing
    End Function

    Public Shared Function CalculateCropRectDark(ByVal ImgArr(,) As Single, ByVal ThresholdVal As Single) As Rectangle
        Return Nothing
    End Function

    Public Shared Sub Wait(ByVal WaitTimeMilliseconds As Integer)
    End Sub

    Public Shared Sub TileMyWindows(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Public Shared Sub TileMyWindowsVertical(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Public Shared Sub CascadeMyWindows(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Public Shared Sub MinimizeMyWindows(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Public Shared Sub MaximizeMyWindows(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Public Shared Sub CloseMyWindows(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    Private Shared Sub CloseForm(ByVal MDIForm As System.Windows.Forms.Form)
    End Sub

    ''' <summary>
    ''' Given an array of image values along with a valid pickup offset, find the
    ''' beginning and ending columns and rows for the array.  The array bounds are
    ''' stored as NON-OFFSET values.
    ''' The row bounds are calculated such that the first and last rows are
    ''' positive image values.  The column bounds are calculated such that the first
    ''' and last columns have at least one positive value.
    ''' </summary>
    ''' <param name="ImageArray2">
    ''' The one-based two-dimensional array with an offset in affect.
    ''' </param>
    ''' <param name="OffsetCol">
    ''' The offset column.
    ''' </param>
    ''' <param name="OffsetRow">
    ''' The offset row.
    ''' </param>
    ''' <param name="BegCol">
    ''' The calculated starting column (returned)
    ''' </param>
    ''' <param name="BegRow">
    ''' The calculated starting row (returned)
    ''' </param>
    ''' <param name="EndCol">
    ''' The calculated ending column (returned)
    ''' </param>
    ''' <param name="EndRow">
    ''' The calculated ending row (returned)
    ''' </param>
    ''' <remarks></remarks>
    Public Shared Sub FindArrayBounds(Of T)(ByVal ImageArray2(,) As T, ByVal OffsetCol As Integer, ByVal OffsetRow As Integer, ByRef BegCol As Integer, ByRef BegRow As Integer, ByRef EndCol As Integer, ByRef EndRow As Integer)

    End Sub

#Region "Interpolate Array"
    ''' <summary>
    ''' A one-based array is  processed and an interpolated value at
    ''' location Col,Row is returned.
    ''' </summary>
    ''' <param name="ImgArr">A one-based image array.  Values are integers.</param>
    ''' <param name="Col">Column single precision value that can be fractional.</param>
    ''' <param name="Row">Row single precision value that can be fractional.</param>
    ''' <returns>Interpolated value of point Col,Row.</returns>
    ''' <remarks></remarks>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Short, ByVal Col As Single, ByVal Row As Single) As Single
        Return 0
    End Function

    ''' <summary>
    ''' A one-based array is  processed and an interpolated value at
    ''' location Col,Row is returned.
    ''' </summary>
    ''' <param name="ImgArr">A one-based image array.  Values are single precision.</param>
    ''' <param name="Col">Column single precision value that can be fractional.</param>
    ''' <param name="Row">Row single precision value that can be fractional.</param>
    ''' <returns>Interpolated value of point Col,Row.</returns>
    ''' <remarks></remarks>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Single, ByVal Col As Single, ByVal Row As Single) As Single
        Return 0
    End Function

    ''' <summary>
    ''' A one-based array is interpolated.  PixelLocation is a point in the form
    ''' (Column,Row).
    ''' </summary>
    ''' <param name="ImgArr">A one-based image array.  Values are integers.</param>
    ''' <param name="PixelLocation">The point expressed as (Column,Row).</param>
    ''' <returns>Interpolated array value at Column,Row.</returns>
    ''' <remarks></remarks>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Short, ByVal PixelLocation As PointF) As Single
        Return 0
    End Function

    ''' <summary>
    ''' A one-based array is interpolated.  PixelLocation is a point in the form
    ''' (Column,Row).
    ''' </summary>
    ''' <param name="ImgArr">A one-based image array.  Values are single precision.</param>
    ''' <param name="PixelLocation">The point expressed as (Column,Row).</param>
    ''' <returns>Interpolated array value at Column,Row.</returns>
    ''' <remarks></remarks>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Single, ByVal PixelLocation As PointF) As Single
        Return 0
    End Function
#End Region

#Region "Combo Box helper functions"

    Public Shared Sub LoadComboBoxNoSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem)

    End Sub

    ''' <summary>
    ''' The Integer and String overloads of this helper are chosen at compile time by the static
    ''' type of the argument. A numeric description held in a String variable therefore still goes
    ''' to the String version, and an Integer is never read as a description.
    ''' </summary>
    Private Shared Sub LoadComboBoxCommonWithSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)

    End Sub

    ''' <summary>
    ''' Selects by description text rather than by index. It shares the overload rule above, so the
    ''' argument's declared type decides which version runs.
    ''' </summary>
    Private Shared Sub LoadComboBoxCommonWithSelect(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedDescription As String)

    End Sub

    ''' <summary>
    ''' This subroutine loads up a ComboBox with the given ListItemArray array and either selects the item indicated by the SelectedItem index number OR if SelectedItem is
    ''' negative, it selects the listItemArray item whose .ItemId value equals -(SelectedItem+1) (eg, if SelectedItem is -13, it selects the ListItemArray elemant with ItemId= 12).
    ''' </summary>
    ''' <param name="ComboBox">A ComboBox to add the items to.</param>
    ''' <param name="ListItemArray">The array of items to add to the combo box.</param>
    ''' <param name="SelectedItem"></param>
    ''' <remarks>This function handles ComboBoxes</remarks>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)

    End Sub

    ''' <summary>
    ''' This is an overloaded subroutine for the LoadComboBox subroutine that has an integer SelectedItem parameter as second parameter.
    ''' This string version should only be call if the SelectedDescription is not numeric (but then a description should not be numeric).
    ''' </summary>
    ''' <param name="ComboBox">A ComboBox to add the items to.</param>
    ''' <param name="ListItemArray">The array of items to add to the combo box.</param>
    ''' <param name="SelectedDescription">The string description of the item to select by default.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedDescription As String)

    End Sub

    ''' <summary>
    ''' The enumeration is passed as a System.Type, for example GetType of an enum, rather than as a
    ''' ListItem array like the other LoadComboBox overloads.
    ''' </summary>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal Enumeration As Type, ByVal SelectedEnumValue As Integer)

    End Sub

    ''' <summary>
    ''' This overloaded version of the subroutine lets the user specify if the defaults should be set. 
    ''' If SetDefault is true then values that match default values will be the selected items. (The SelectedItem
    ''' parameters are then ignored or can be seto to 0.)
    ''' </summary>
    ''' <param name="ComboBox"></param>
    ''' <param name="ListItemArray"></param>
    ''' <param name="SelectedItem"></param>
    ''' <param name="SetDefault"></param>
    ''' <remarks></remarks>
    Public Shared Sub LoadComboBox(ByRef ComboBox As ComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer, ByVal SetDefault As Boolean)

    End Sub

    ''' <summary>
    ''' ToolStripComboBox counterpart of the LoadComboBox overload that takes a SetDefault flag.
    ''' </summary>
    Public Shared Sub LoadToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer, ByVal SetDefault As Boolean)

    End Sub

    ''' <summary>
    ''' ToolStripComboBox counterpart of the LoadComboBox overload that selects by Integer, without
    ''' a SetDefault flag.
    ''' </summary>
    Public Shared Sub LoadToolStripComboBox(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer)

    End Sub

    Public Shared Sub LoadToolStripComboBoxNoSelect(ByRef ToolStripComboBox As ToolStripComboBox, ByVal ListItemArray() As ListItem)

    End Sub

    Public Shared Sub LoadListBoxNoSelect(ByRef CurrentListBox As ListBox, ByVal ListItemArray() As ListItem)

    End Sub

    Public Shared Function GetDescriptionFromListItemArray(ByVal ListItemArray() As ListItem, ByVal SelectedItem As Integer) As String
        Return Nothing
    End Function


    ''' <summary>
    ''' A ByVal control parameter still refers to the caller's control, so changes to its items or
    ''' selection are visible to the caller. Only the caller's variable cannot be pointed at another
    ''' control.
    ''' </summary>
    Public Shared Sub SetComboBoxtoListItemID(ByVal CurrentComboBox As ComboBox, ByVal ItemID As Integer)

    End Sub


    Public Shared Sub SetListBoxtoListItemID(ByVal CurrentListBox As ListBox, ByVal ItemID As Integer)

    End Sub

    Public Shared Function CheckComboBoxForListItemID(ByVal CurrentComboBox As ComboBox, ByVal ItemID As Integer) As Boolean
        Return True
    End Function

    Public Shared Function CheckListBoxForListItemID(ByVal CurrentListBox As ListBox, ByVal ItemID As Integer) As Boolean
        Return True
    End Function

    Public Shared Sub SetToolStripComboBoxtoListItemID(ByVal CurrentToolStripComboBox As ToolStripComboBox, ByVal ItemID As Integer)

    End Sub


    Public Shared Function GetListItemIDfromComboBox(ByVal CurrentComboBox As ComboBox) As Integer
        Return 0
    End Function

    Public Shared Function GetListItemIDfromToolStripComboBox(ByVal CurrentToolStripComboBox As ToolStripComboBox) As Integer
        Return 0
    End Function


    Public Shared Function GetListItemIDfromListBox(ByVal CurrentListBox As ListBox) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' This function checks a ListItem array to see if a given string exists in the Description field
    ''' </summary>
    ''' <param name="ListItemArray">A ListItem array to be searched.</param>
    ''' <param name="Description">A string description to find in the ListItemArray.</param>
    ''' <param name="ItemID">The function will return the ID of the found Listitem if a match is found</param>
    ''' <returns>True if found; False if not found</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckListItemArrayforExisting(ByVal ListItemArray() As ListItem, ByVal Description As String, ByRef ItemID As Integer) As Boolean
        Return True
    End Function

#Region "Load ComboBoxes with units"
    ''' <summary>
    ''' This function loads a combo box with the following strings based on the parameter values of
    ''' MeasurementType. If the parameter MeasurementType = VL and the parameter LambertianLevel
    ''' equals LL_PER_AREA or LL_PER_SOLID_ANGLE then the strings in the combo box are
    ''' (1) RL cd/cm^2
    ''' (2) RL cd/in^2
    ''' (3) RL cd/m^2
    ''' (4) RL cd/ft^2 
    ''' (5) RL fL
    ''' (6) RL cd/ft
    ''' If the parameter MeasurementType  = CP and the parameter LambertianLevel
    ''' equals LL_PER_AREA or LL_PER_SOLID_ANGLE then the strings in the combo box are
    ''' (1) DL cd
    ''' (2) DL cd/sr
    ''' (3) DL Mcd
    ''' (4) DL Mcd/sr 
    ''' </summary>
    ''' <param name="ComboBox">The ComboBox to be loaded.</param>
    ''' <param name="SpectralResponse">Photopic, Scotopic or Radiant Energy Response selection.</param>
    ''' <param name="PhotometricTerm">CP, VL or IR value selection.</param>
    ''' <param name="PhotometricUnit">Normal, Per Area Or Per Solid Angle value selection.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadPhotometricUnitTypeComboBox(ByRef ComboBox As ComboBox, ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal PhotometricUnit As PhotometricUnitType)

    End Sub

    ''' <summary>
    ''' This method combines the capabilities of the LoadPhotometricUnitTypeComboBox with the capability
    ''' to use a combobox with no beginning selection as is used in several places in different applications.
    ''' </summary>
    ''' <param name="ComboBox">The combobox to load.</param>
    ''' <param name="SpectralResponse">The spectral response</param>
    ''' <param name="PhotometricTerm">The photometric term</param>
    Public Shared Sub LoadPhotometricUnitTypeComboBoxNoSelect(ByRef ComboBox As ComboBox, ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType)

    End Sub

    ''' <summary>
    ''' Load combo box with text strings consisting of units  like NanoMeters, MicroMeters, ..., Meters, Degrees
    ''' </summary>
    ''' <param name="ComboBox">The combobox to load.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDistanceUnitTermComboBox(ByRef ComboBox As ComboBox)

    End Sub

    ''' <summary>
    ''' Load combo box with text strings consisting of  units like NanoMeters, MicroMeters, ..., Meters, without Degrees
    ''' </summary>
    ''' <param name="ComboBox">The combobox to load.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDistanceUnitTermComboBoxNoDegrees(ByRef ComboBox As ComboBox)

    End Sub

    Public Shared Sub LoadDistanceUnitTermComboBoxOnlyDegrees(ByRef ComboBox As ComboBox)

    End Sub

    ''' <summary>
    ''' Load combo box with text strings consisting Photopic, Scotopic or Radiant Energy Response selection
    ''' </summary>
    ''' <param name="ComboBox">The combobox to load.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadSpectralResponseTypeComboBox(ByRef ComboBox As ComboBox)

    End Sub

#End Region

#End Region

    Public Shared Function FillColorArray() As System.Collections.ArrayList
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the array  of distance scale types
    ''' </summary>
    ''' <param name="DistanceScaleTypes">The array  of distance scale types. (This parameter is passed by
    ''' reference and is the returned value.)</param>
    ''' <remarks>The names in the array are the same as those in the distance scale types enumeration.</remarks>
    Public Shared Sub GetDistanceScaleTypesList(ByRef DistanceScaleTypes As ListItem())

    End Sub

    ''' <summary>
    ''' Load a Combo Box with the names of the distance scale types.
    ''' </summary>
    ''' <param name="ComboBox">The ComboBox box to be loaded.</param>
    ''' <remarks>The names in the ComboBox are the same as those in the distance scale types enumeration.</remarks>
    Public Shared Sub LoadDistanceScaleTypesComboBox(ByRef ComboBox As ComboBox)

    End Sub

    ''' <summary>
    ''' Calculates the RMS noise between two images.
    ''' </summary>
    ''' <param name="image1">The first image to compare</param>
    ''' <param name="image2">The second image to compare</param>
    ''' <returns>The RMS noise</returns>
    ''' <remarks>Arrays must be the same size</remarks>
    Public Shared Function CalculateRMSNoise(ByVal image1 As RiImage, ByVal image2 As RiImage) As Double
        Return 0
    End Function

    ''' <summary>
    ''' Generates a random integer on a scale from MinumumNumber to MaximumNumber 
    ''' </summary>
    ''' <param name="MinNumber">Minimum number in the random number series</param>
    ''' <param name="MaxNumber">Maximum number in the random number series</param>
    ''' <returns>random integer</returns>
    ''' <remarks></remarks>
    Public Shared Function RandomInteger(ByVal MinNumber As Integer, ByVal MaxNumber As Integer) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Generates a random double on a scale from MinNumber to MaxNumber
    ''' </summary>
    ''' <param name="MinNumber">The minimum number in the random number series</param>
    ''' <param name="MaxNumber">The maximum number in the random number series</param>
    ''' <returns>random double</returns>
    ''' <remarks></remarks>
    Public Shared Function RandomDouble(ByVal MinNumber As Double, ByVal MaxNumber As Double) As Double
        Return 0
    End Function

    ''' <summary>
    ''' Registers a channel with the remoting service.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub RegisterChannelService()

    End Sub

    ''' <summary>
    ''' Converts an existing database to the SQL CE format and stores it in the specified database.
    ''' </summary>
    ''' <param name="sourcePath"></param>
    ''' <param name="destPath"></param>
    ''' <remarks></remarks>
    Public Shared Sub ConvertDatabaseToSqlCE(ByRef sourcePath As String, ByRef destPath As String)

    End Sub

    ''' <summary>
    ''' Converts a given database to a SQL CE database.
    ''' </summary>
    ''' <param name="OleDatabaseType">The type of OleDatbase type that is currently used.</param>
    ''' <param name="sourcePath">The path to the current database.</param>
    ''' <param name="destPath">The detination path to store the database in.</param>
    ''' <param name="AdditionalDestPath">An optional array of additional paths to store the SQL CE database in.</param>
    ''' <remarks></remarks>
    Public Shared Sub UpdateAndConvertDatabaseToSqlCE(ByVal OleDatabaseType As RiOleDbEngine.OleDbType, ByRef sourcePath As String, ByRef destPath As String, ByVal ParamArray AdditionalDestPath() As String)

    End Sub

    ''' <summary>
    ''' Converts an existing database to the OLE format and stores it in the specified database.
    ''' </summary>
    ''' <param name="sourcePath"></param>
    ''' <param name="templatePath"></param>
    ''' <param name="sourceSecurity"></param>
    ''' <param name="destSecurity"></param>
    ''' <param name="destPath"></param>
    ''' <param name="version"></param>
    ''' <remarks></remarks>
    Public Shared Sub ConvertDatabaseToOLE(ByRef sourcePath As String, ByRef templatePath As String, ByRef sourceSecurity As String, ByRef destSecurity As String, Optional destPath As String = "", Optional version As String = "")

    End Sub


    ''' <summary>
    ''' Returns a string which only contains the file path.
    ''' </summary>
    ''' <param name="inputStr">Name of the string which contains the entire path + file.</param>
    ''' <param name="splitStr">Name of the string which contains the additional directory.</param>
    ''' <param name="addDirectoryStr">If true then the directory needs to be appended to the end of the current directory.</param>
    ''' <remarks></remarks>
    Public Shared Function GetFilePath(ByRef inputStr As String, ByRef splitStr As String, Optional ByVal addDirectoryStr As Boolean = False) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Return true if the database at filePath is of the database type/version dbType.
    ''' </summary>
    ''' <param name="filePath">The path to the file to be checked.</param>
    ''' <param name="dbType">The DatabaseType to compare with the file path.</param>
    ''' <remarks>This function replaces the CheckSqlFileFormat function.</remarks>
    Public Shared Function CheckDatabaseType(ByVal filePath As String, ByVal dbType As DatabaseType) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns true if the file is marked read-only or is located in the Program Files folder.
    ''' </summary>
    ''' <param name="filePath">The path to the file to check.</param>
    ''' <remarks></remarks>
    Public Shared Function CheckIfFileIsReadOnly(ByVal filePath As String) As Boolean
        Return True
    End Function

    Public Shared Function CheckIfFileIsInProgramFiles(ByVal filePath As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns the database type the specified file path. Will return Unknown if it cannot be determined.
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Public Shared Function GetDatabaseType(ByVal filePath As String) As DatabaseType
        Return Nothing
    End Function

    ''' <summary>
    ''' Check the file extension of the specified file path.
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Public Shared Function CheckSqlFileFormat(ByVal filePath As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Pads all sides of an array using the mirror method
    ''' </summary>
    ''' <param name="ImgArr">The image array to pad</param>
    ''' <param name="nLeft">The amount to pad at the left</param>
    ''' <param name="nRight">The amount to pad at the right</param>
    ''' <param name="nTop">The amount to pad at the top</param>
    ''' <param name="nBottom">The amount to pad on the bottom</param>
    ''' <remarks></remarks>
    Public Shared Sub PadArrayAndMirror(ByRef ImgArr(,) As Single, ByVal nLeft As Int32, ByVal nRight As Int32, ByVal nTop As Int32, ByVal nBottom As Int32)

    End Sub

    ''' <summary>
    ''' Pads all sides of an array by copying the edge values to the space being padded
    ''' </summary>
    ''' <param name="ImgArr">The image array to pad</param>
    ''' <param name="nLeft">The amount to pad at the left</param>
    ''' <param name="nRight">The amount to pad at the right</param>
    ''' <param name="nTop">The amount to pad at the top</param>
    ''' <param name="nBottom">The amount to pad on the bottom</param>
    ''' <remarks></remarks>
    Public Shared Sub PadArrayAndCopy(ByRef ImgArr(,) As Single, ByVal nLeft As Int32, ByVal nRight As Int32, ByVal nTop As Int32, ByVal nBottom As Int32)

    End Sub

    ''' <summary>
    ''' Pads all sides of an array by copying the edge values equally to all sides
    ''' </summary>
    ''' <param name="ImageArray">The image array to pad</param>
    ''' <remarks></remarks>
    Public Shared Sub PadArrayAndCopy(ByRef ImageArray(,) As Single)

    End Sub

    ''' <summary>
    ''' Gets a string format from a content alignment
    ''' </summary>
    ''' <param name="content">The content alignment to use when the format is created.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getStringFormatFromContentAlignment(ByVal content As System.Drawing.ContentAlignment) As StringFormat
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns true if the given azimuth and inclination is in within 
    ''' the spherical range represented by the Begin and End Inclination and 
    ''' azimuth angles. All angles are assumed to be in degrees.
    ''' </summary>
    ''' <param name="inclinationDeg">The inclination that should be tested</param>
    ''' <param name="azimuthDeg">The azimuth that should be tested</param>
    ''' <param name="inclinationRangeBeginDeg">The beginning inclination that must be crossed to be considered in the range</param>
    ''' <param name="inclinationRangeEndDeg">The ending inclination that must be crossed to be considered in the range</param>
    ''' <param name="azimuthRangeBeginDeg">The beginning azimuth that must be crossed to be considered in the range</param>
    ''' <param name="azimuthRangeEndDeg">The ending azimuth that must be crossed to be considered in the range</param>
    ''' <returns>Returns true is the azimuth and inclination is in the spherical range specified by beginning and end angles. </returns>
    ''' <remarks></remarks>
    Public Shared Function isInSphericalRangeDeg(ByVal inclinationDeg As Single, ByVal azimuthDeg As Single, ByVal inclinationRangeBeginDeg As Single, ByVal inclinationRangeEndDeg As Single, ByVal azimuthRangeBeginDeg As Single, ByVal azimuthRangeEndDeg As Single) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns true if the given azimuth and inclination is in within 
    ''' the spherical range represented by the Begin and End Inclination and 
    ''' azimuth angles. All angles are assumed to be in radians.
    ''' </summary>
    ''' <param name="inclinationRad">The inclination that should be tested, in radians</param>
    ''' <param name="azimuthRad">The azimuth that should be tested, in radians</param>
    ''' <param name="inclinationRangeBeginRad">The beginning inclination that must be crossed to be considered in the range</param>
    ''' <param name="inclinationRangeEndRad">The ending inclination that must be crossed to be considered in the range</param>
    ''' <param name="azimuthRangeBeginRad">The beginning azimuth that must be crossed to be considered in the range</param>
    ''' <param name="azimuthRangeEndRad">The ending azimuth that must be crossed to be considered in the range</param>
    ''' <returns>Returns true is the azimuth and inclination is in the spherical range specified by beginning and end angles. </returns>
    ''' <remarks></remarks>
    Public Shared Function isInSphericalRangeRad(ByVal inclinationRad As Single, ByVal azimuthRad As Single, ByVal inclinationRangeBeginRad As Single, ByVal inclinationRangeEndRad As Single, ByVal azimuthRangeBeginRad As Single, ByVal azimuthRangeEndRad As Single) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Three collinear points, or any two coincident points, lie on no single circle, so such input
    ''' has no defined radius or centre. xc and yc are ByRef, so the caller's variables receive
    ''' values from this call.
    ''' </summary>
    Public Shared Function radiusOfCircleContainingThreePoints(ByVal point1 As System.Drawing.PointF, ByVal point2 As System.Drawing.PointF, ByVal point3 As System.Drawing.PointF, ByRef xc As Double, ByRef yc As Double) As Double
        Return 0
    End Function

    ''' <summary>
    ''' Compresses a given byte array
    ''' </summary>
    ''' <param name="ByteArray">The byte array to compress</param>
    ''' <returns>Compressed byte array</returns>
    ''' <remarks></remarks>
    Public Shared Function CompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return Nothing
    End Function

    ''' <summary>
    ''' Decompresses a given byte array
    ''' </summary>
    ''' <param name="ByteArray">The byte array to decompress</param>
    ''' <returns>Decompressed byte array</returns>
    ''' <remarks></remarks>
    Public Shared Function DecompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return Nothing
    End Function

    ''' <summary>
    ''' Global transmissivity boolean.  If applications are being used separatley then the defaulted value of false should be
    ''' determined by the user. If applications are being as DDE (RadiantVS linkages) then
    ''' the current macro file will contain a statement whether to use the default value of false
    ''' or the value of true.
    ''' </summary>
    ''' <returns>If true then the current application is in the transmissivity data mode.</returns>
    ''' <remarks>Should only be used for Grid Filters data or Image Brushes data</remarks>
    Public Shared Property TransmissivityMode() As Boolean
        Get
            ' Reads False until some caller sets the property, because the Shared backing field is
            ' initialised to False.
            Return mTransmissivityMode
        End Get
        Set(ByVal value As Boolean)
            ' The backing field is Shared, so this setter changes the mode for every form and
            ' caller in the application domain at once, not only for the caller that sets it.
            mTransmissivityMode = value
        End Set
    End Property

    ''' <summary>
    ''' A least-squares line needs at least two points with differing X values; if every X is equal,
    ''' the slope's denominator is zero. YIntercept is ByRef, so the caller's variable receives a
    ''' value from this call. For example, the points (0,1), (1,3) and (2,5) lie exactly on y = 2x +
    ''' 1, which gives an intercept of 1.
    ''' </summary>
    Public Shared Function LinearLeastSquares(ByVal points As List(Of PointD), ByRef YIntercept As Double) As Double
        Return 0
    End Function

    ''' <summary>
    ''' The array is passed ByVal, but arrays are reference types, so this function sees the
    ''' caller's elements rather than a copy. Only the caller's array variable is protected from
    ''' being reassigned.
    ''' </summary>
    Private Shared Function FindBegCol(ByVal ImgArr(,) As Short, ByVal ThresholdVal As Single) As Integer
        Return 0
    End Function


    ''' <summary>
    ''' ByRef on the array lets this helper reassign the caller's array variable itself. FindBegCol
    ''' receives its array ByVal and cannot do that.
    ''' </summary>
    Private Shared Function FindBegColProcess(ByRef ImgArr(,) As Short, ByVal ThresholdVal As Single) As Integer
        Return 0
    End Function

    Private Shared Function FindEndColProcess(ByRef ImgArr(,) As Short, ByVal ThresholdVal As Single) As Integer
        Return 0
    End Function

    Private Shared Function FindBegRowProcess(ByRef ImgArr(,) As Short, ByVal ThresholdVal As Single) As Integer
        Return 0
    End Function

    Private Shared Function FindEndRowProcess(ByRef ImgArr(,) As Short, ByVal ThresholdVal As Single) As Integer
        Return 0
    End Function

End Class
