Imports System.Drawing
Imports System.ServiceProcess
Imports System.Runtime.Remoting.Channels
Imports System.Data.SqlServerCe
Imports ICSharpCode.SharpZipLib.GZip
Partial Public Class CommonFunctions

#Region "Database Utility Functions"

    ''' <summary>
    ''' Registers the workstation as a client of the RiDbService service using IpcChannel.
    ''' </summary>
    ''' <remarks>Any future client activation requests will route through this channel.</remarks>
    Public Shared Sub RegisterChannelService()
        ' Singleton check variable.
        Static serviceRegistered As Boolean = False

        If Not serviceRegistered Then
            ' Create the channel.
            Dim channel As New Ipc.IpcClientChannel

            ' Register the channel with ChannelServices.
            If Runtime.Remoting.Channels.ChannelServices.GetChannel(channel.ChannelName) Is Nothing Then
                Runtime.Remoting.Channels.ChannelServices.RegisterChannel(channel, False)
                ' After this registration, New OleDbManager returns a remoting proxy and the work
                ' runs in the service process. The type is registered only together with the
                ' channel, so if a channel of that name already exists, neither is registered
                ' here.
                Runtime.Remoting.RemotingConfiguration.RegisterWellKnownClientType(GetType(RiOleDbEngine.OleDbManager), "ipc://MelroLia/RiDbService")
            End If

            ' Set once the status is read, so the service exists and only its start can fail.
            Dim ServiceFound As Boolean = False
            Try
                ' Ensure that required services are running.
                Dim ServiceController As New ServiceController("Radiant Database Service")
                ' Start only requests the start, so wait for Running before the first call
                ' reaches the service.
                If ServiceController.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    ServiceFound = True
                    ServiceController.Start()
                    ServiceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running)
                End If
                ServiceController.Dispose()
            Catch ex As Exception
                ' A missing service and one that fails to start, e.g. for lack of rights, get
                ' their own message; the original exception is kept as the inner exception.
                If ServiceFound Then Throw New Exception("Could not start Radiant Database Service.", ex)
                Throw New Exception("Could not find Radiant Database Service.", ex)
            End Try
            ' The flag is set only after the service check succeeds, so a failed attempt is
            ' retried on the next call.
            serviceRegistered = True
        End If
    End Sub

    ''' <summary>
    ''' Converts database to SQLCE format.
    ''' </summary>
    ''' <param name="sourcePath">Source path for the old OLE database.</param>
    ''' <param name="destPath">Destination path for the new CE database.</param>
    ''' <remarks>Does not allow to specify a template path since CE DBs do not use them.
    ''' We may not want to worry about the old OLE DBs and can later remove dependencies
    ''' on the Jet Engine altogether.</remarks>
    Public Shared Sub ConvertDatabaseToSqlCE(ByRef sourcePath As String, ByRef destPath As String)
        ' destPath must contain "|DataDirectory|". Text before the marker and the one character
        ' after it are dropped, and the rest is placed under the application base directory, so
        ' "|DataDirectory|\Meas.sdf" becomes BaseDirectory & "Meas.sdf". Without the marker, an
        ' empty path is passed on.
        Try
            ' First make service available through channel registration.
            RegisterChannelService()

            ' Establish remote connection to the service component.
            Dim OleDbManager As New RiOleDbEngine.OleDbManager

            ' Call OleDbManager method to convert the database.
            OleDbManager.ConvertOleDatabase(sourcePath, GetFilePath(destPath, "|DataDirectory|", True), "", "")
        Catch ex As Exception
            ' Throw alone rethrows with the original stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Updates database tables to the latest version of corresponding DB and 
    ''' makes a copy to SQLCE format for use in the applications.
    ''' </summary>
    ''' <param name="OleDatabaseType">The DB type to update.</param>
    ''' <param name="sourcePath">Source path for the old OLE database.</param>
    ''' <param name="destPath">Destination path for the new updated CE database.</param>
    ''' <remarks>Does not allow to specify a template path since CE DBs do not use them.
    ''' We may not want to worry about the old OLE DBs and can later remove dependencies
    ''' on the Jet Engine altogether.</remarks>
    Public Shared Sub UpdateAndConvertDatabaseToSqlCE(ByVal OleDatabaseType As RiOleDbEngine.OleDbType, ByRef sourcePath As String, ByRef destPath As String, ByVal ParamArray AdditionalDestPath() As String)
        Try
            ' First make service available through channel registration.
            RegisterChannelService()

            ' Establish remote connection to the service component.
            Dim OleDbManager As New RiOleDbEngine.OleDbManager

            ' Call OleDbManager method to update and convert the database.
            Dim convert As String = GetFilePath(destPath, "|DataDirectory|", True)
            ' Each extra path is rewritten in place. When the caller passes an array, that same
            ' array is changed. Paths without the marker become "".
            If AdditionalDestPath.Length > 0 Then
                Dim i As Integer
                For i = 0 To AdditionalDestPath.Length - 1
                    Dim additionalConvert As String = GetFilePath(AdditionalDestPath(i), "|DataDirectory|", True)
                    AdditionalDestPath(i) = additionalConvert
                Next
            End If

            OleDbManager.UpdateOleDatabase(OleDatabaseType, sourcePath, convert, AdditionalDestPath)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Converts database from SqlCE format to a brand new Jet database.
    ''' </summary>
    ''' <param name="sourcePath">Source path for the CE database.</param>
    ''' <param name="templatePath">Template path for the source OLE database.</param>
    ''' <param name="destPath">Destination path for the target OLE database.</param>
    ''' <remarks>Is intended to be used only for testing purposes to return test output DBs 
    ''' the same format as when they are provided by test services.
    ''' WARNING: Only works to 'single' table CE DBs.</remarks>
    Public Shared Sub ConvertDatabaseToOLE(ByRef sourcePath As String, ByRef templatePath As String, _
                                           ByRef sourceSecurity As String, ByRef destSecurity As String, _
                                           Optional ByVal destPath As String = "", Optional ByVal version As String = "")
        ' Paths are passed unchanged; no "|DataDirectory|" resolution is done here.
        Try
            ' First make service available through channel registration.
            RegisterChannelService()

            ' Establish remote connection to the service component.
            Dim OleDbManager As New RiOleDbEngine.OleDbManager

            ' Call OleDbManager method to convert the database.
            OleDbManager.ConvertCEDatabasetoOLE(sourcePath, templatePath, sourceSecurity, destSecurity, destPath, version)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Gets the new path removing unnecessary data from the old path.
    ''' </summary>
    ''' <param name="inputStr">Original path.</param>
    ''' <param name="splitStr">Unnecessary leading data to remove from the original path.</param>
    ''' <param name="addDirectoryStr">Whether to add the base directory information to the new path.</param>
    ''' <returns>The updated path without the unnecessary data, and optionally with the directory information.</returns>
    Public Shared Function GetFilePath(ByRef inputStr As String, ByRef splitStr As String, _
                                       Optional ByVal addDirectoryStr As Boolean = False) As String
        ' Or evaluates both tests, which is harmless here because IsNullOrEmpty accepts Nothing.
        If String.IsNullOrEmpty(inputStr) Or String.IsNullOrEmpty(splitStr) Then _
            Throw New ArgumentException("Input String Is Empty")
        ' In the case there are no split substrings, return empty
        If InStr(inputStr, splitStr) = 0 Then
            Return String.Empty
        End If

        ' Get length of the split substrings without spaces
        Dim splitLength As Integer = splitStr.Replace(" ", "").Length

        ' Return the found path string and optionally add in the directory information
        If addDirectoryStr Then
            Return AppDomain.CurrentDomain.BaseDirectory & _
                Strings.Right(inputStr, inputStr.Length _
                                        - (InStr(inputStr, splitStr) + splitLength))
        Else
            Return Strings.Right(inputStr, inputStr.Length _
                                    - (InStr(inputStr, splitStr) + splitLength))
        End If
    End Function

    ''' <summary>
    ''' Checks if the database obtained is a valid database.
    ''' </summary>
    ''' <param name="filePath">The database live path.</param>
    ''' <param name="dbType">The database expected type.</param>
    ''' <returns>True for a valid database.</returns>
    ''' <remarks>Final ISCalibration DBs do not have a populated DB version,
    ''' since they can hold multiple DBs under the same name. Hence they have
    ''' same type as Undefined, i.e. 0.</remarks>
    Public Shared Function CheckDatabaseType(ByVal filePath As String, ByVal dbType As DatabaseType) As Boolean
        ' Undefined passes for every expected type. GetDatabaseType returns Undefined on any
        ' error, so a file that cannot be read also passes.
        Dim currentDBType As DatabaseType = GetDatabaseType(filePath)
        ' Special case for PMMeasurement DBs: they could be PMMeasurement type as well
        ' as PMCalibration or ISCalibration type since most of the time they are identical.
        ' GetDatabaseType returns UnDefined (0) DBs as PMCalibration since those are older 
        ' PM DBs. Newer PMCalibration DBs are not undefined.
        If dbType = DatabaseType.PMMeasurement Then
            Return (currentDBType = DatabaseType.Undefined) Or _
                (currentDBType = DatabaseType.ApplicationOnly) Or _
                (currentDBType = DatabaseType.PMCalibration) Or _
                (currentDBType = DatabaseType.ISCalibration) Or _
                (currentDBType = DatabaseType.PMMeasurement)
        End If
        Return (currentDBType = DatabaseType.Undefined) Or _
            (dbType = currentDBType)
    End Function

    ''' <summary>
    ''' Returns whether the input file is specified as read-only by OS.
    ''' </summary>
    ''' <param name="filePath">The full path to the file.</param>
    ''' <returns>A boolean indicating whether the file is read-only or not.</returns>
    Public Shared Function CheckIfFileIsReadOnly(ByVal filePath As String) As Boolean
        ' If file does not exist, return false, i.e. not read-only
        If Not IO.File.Exists(filePath) Then Return False

        Dim file As New IO.FileInfo(filePath)
        Return file.IsReadOnly
    End Function

    ''' <summary>
    ''' Returns if the file is located under the Program Files directory.
    ''' </summary>
    ''' <param name="filePath">The full path to the file.</param>
    ''' <returns>A boolean indicating whether the file is located under the Program Files directory.</returns>
    Public Shared Function CheckIfFileIsInProgramFiles(ByVal filePath As String) As Boolean
        Dim programFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Dim programFiles86 As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        ' AndAlso binds tighter than OrElse, giving two separate folder tests. IndexOf is a
        ' case-insensitive substring test, not a path-prefix check.
        If (Not String.IsNullOrEmpty(programFiles)) AndAlso (filePath.IndexOf(programFiles, StringComparison.OrdinalIgnoreCase) >= 0) _
        OrElse (Not String.IsNullOrEmpty(programFiles86)) AndAlso (filePath.IndexOf(programFiles86, StringComparison.OrdinalIgnoreCase) >= 0) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Gets database type from the input file.
    ''' </summary>
    ''' <param name="filePath">The database file full path.</param>
    ''' <returns>The database type.</returns>
    ''' <remarks>This method only checks SqlCE DBs. The input must be a path of an existing file.
    ''' Both Undefined & ApplicationOnly databases have a type ID of 0.</remarks>
    Public Shared Function GetDatabaseType(ByVal filePath As String) As DatabaseType
        ' Open connection to input CE database
        Dim conn As New SqlCeConnection(CEDBPROVIDER & filePath)
        Try
            conn.Open()

            ' Create command
            Dim dbCommand As SqlCeCommand = conn.CreateCommand
            ' The table is checked first so that a database without DatabaseInfo yields Undefined
            ' instead of an error.
            dbCommand.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='DatabaseInfo'"
            ' If DB has no DatabaseInfo table, DB type is Undefined
            If Convert.ToInt32(dbCommand.ExecuteScalar()) > 0 Then
                dbCommand.CommandText = "SELECT * FROM DatabaseInfo"
                Dim dbReader As SqlCeDataReader = dbCommand.ExecuteReader()
                While dbReader.Read()
                    ' A DatabaseInfo that keeps only the version (a POI database's) belongs to the
                    ' application alone.
                    If Not Enumerable.Range(0, dbReader.FieldCount).Any(Function(i) dbReader.GetName(i).Equals("DatabaseType", StringComparison.OrdinalIgnoreCase)) Then Return DatabaseType.ApplicationOnly
                    ' Only the first row is read. The Finally still closes the connection on this
                    ' Return.
                    Return CType(dbReader("DatabaseType"), DatabaseType)
                End While
            End If
        Catch ex As Exception
            ' Empty on purpose
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
        ' Also returned on any exception, such as a missing or locked file.
        Return DatabaseType.Undefined
    End Function

    ''' <summary>
    ''' Checks if the input sql (*.sql) file is indeed tSQL formatted and executable.
    ''' </summary>
    ''' <param name="filePath">The path to the file.</param>
    ''' <returns>Boolean indicating whether file is valid tSQL script.</returns>
    Public Shared Function CheckSqlFileFormat(ByVal filePath As String) As Boolean
        Dim stream As IO.FileStream = Nothing
        Dim reader As IO.BinaryReader = Nothing
        Dim checkNumber As Integer
        Try
            ' Open file stream and binary reader on it.
            stream = New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            reader = New IO.BinaryReader(stream)

            ' Read the check number stored at offset 16
            stream.Seek(16, IO.SeekOrigin.Begin)

            ' Reads a little-endian Int32 at byte offset 16. Files shorter than 20 bytes throw
            ' here and return False.
            checkNumber = reader.ReadInt32()
        Catch ex As Exception
            ' Close the file and return false if an error occurs
            Return False
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If

            If stream IsNot Nothing Then
                stream.Close()
            End If
        End Try

        ' The file is accepted only when that value equals this fixed number.
        Return (checkNumber = 3505053)
    End Function
#End Region

#Region "Image Processing Functions"
    Public Shared Sub PadArrayAndCopy(ByRef ImgArr(,) As Single, ByVal nLeft As Integer, ByVal nRight As Integer, ByVal nTop As Integer, ByVal nBottom As Integer)
        ' 1. Paddees the array with the specified padding on each edge.
        ' 2. Fills the vacated pels with nearby data.
        Dim r, c, nArrayWidth, nArrayHeight As Integer


        If ImgArr Is Nothing Then Exit Sub
        ' The copies below treat column nLeft and row nTop as the first original data, so the
        ' padded array must hold the original at that offset. Zero padding on any side skips that
        ' loop.
        FriendFunctions.PadArray(ImgArr, nLeft, nRight, nTop, nBottom)

        nArrayWidth = ImgArr.GetUpperBound(0) + 1
        nArrayHeight = ImgArr.GetUpperBound(1) + 1

        ' Copy the top and bottom edges
        For r = 0 To nTop - 1
            For c = nLeft To nArrayWidth - 1 - nRight
                ImgArr(c, r) = ImgArr(c, nTop)
            Next
        Next
        For r = nArrayHeight - nBottom To nArrayHeight - 1
            For c = nLeft To nArrayWidth - 1 - nRight
                ImgArr(c, r) = ImgArr(c, nArrayHeight - 1 - nBottom)
            Next
        Next
        'Copy the right and left edges 
        For c = 0 To nLeft - 1
            For r = 0 To nArrayHeight - 1
                ImgArr(c, r) = ImgArr(nLeft, r)
            Next
        Next
        For c = nArrayWidth - nRight To nArrayWidth - 1
            For r = 0 To nArrayHeight - 1
                ImgArr(c, r) = ImgArr(nArrayWidth - 1 - nRight, r)
            Next
        Next
    End Sub

    Public Shared Sub PadArrayAndMirror(ByRef ImgArr(,) As Single, ByVal nLeft As Integer, ByVal nRight As Integer, ByVal nTop As Integer, ByVal nBottom As Integer)
        ' 1. Pads the array with the specified padding on each edge.
        ' 2. Fills the vacated pels with the image reflected at its edges (... b a | a b ...).
        If ImgArr Is Nothing Then Exit Sub
        Dim nWidth As Integer = ImgArr.GetUpperBound(0) + 1
        Dim nHeight As Integer = ImgArr.GetUpperBound(1) + 1
        FriendFunctions.PadArray(ImgArr, nLeft, nRight, nTop, nBottom)

        For c As Integer = 0 To ImgArr.GetUpperBound(0)
            For r As Integer = 0 To ImgArr.GetUpperBound(1)
                ImgArr(c, r) = ImgArr(nLeft + MirrorIndex(c - nLeft, nWidth), nTop + MirrorIndex(r - nTop, nHeight))
            Next
        Next
    End Sub

    ' The index into 0 .. n - 1 that i falls on when the line is reflected at both of its ends.
    Private Shared Function MirrorIndex(ByVal i As Integer, ByVal n As Integer) As Integer
        i = ((i Mod (2 * n)) + 2 * n) Mod (2 * n)
        Return If(i < n, i, 2 * n - 1 - i)
    End Function

    Public Shared Sub PadArrayAndCopy(ByRef ImageArray(,) As Single)
        Dim c, r, arrayWidth, arrayHeight As Integer

        If ImageArray Is Nothing Then Exit Sub

        ' Same as the general overload with one pixel on every side, except for the corner
        ' handling below.
        FriendFunctions.PadArray(ImageArray, 1, 1, 1, 1)

        arrayWidth = ImageArray.GetUpperBound(0) + 1
        arrayHeight = ImageArray.GetUpperBound(1) + 1
        ' Copy the left and right edges
        For r = 1 To arrayHeight - 2
            ImageArray(0, r) = ImageArray(1, r)
        Next
        For r = 1 To arrayHeight - 2
            ImageArray(arrayWidth - 1, r) = ImageArray(arrayWidth - 2, r)
        Next
        'Copy the top and bottom edges 
        For c = 1 To arrayWidth - 2
            ImageArray(c, 0) = ImageArray(c, 1)
        Next
        For c = 1 To arrayWidth - 2
            ImageArray(c, arrayHeight - 1) = ImageArray(c, arrayHeight - 2)
        Next
        ' Each corner averages two neighbours that are already copies of the inner corner pixel,
        ' so (0,0) ends up equal to (1,1).
        ImageArray(0, 0) = (ImageArray(1, 0) + ImageArray(0, 1)) / 2
        ImageArray(arrayWidth - 1, 0) = (ImageArray(arrayWidth - 2, 0) + ImageArray(arrayWidth - 1, 1)) / 2
        ImageArray(arrayWidth - 1, arrayHeight - 1) = (ImageArray(arrayWidth - 1, arrayHeight - 2) + ImageArray(arrayWidth - 2, arrayHeight - 1)) / 2
        ImageArray(0, arrayHeight - 1) = (ImageArray(0, arrayHeight - 2) + ImageArray(1, arrayHeight - 1)) / 2

    End Sub
#End Region
#Region "UI Functions"
    Public Shared Function getStringFormatFromContentAlignment(ByVal content As ContentAlignment) As Drawing.StringFormat
        ' The returned StringFormat is disposable and owned by the caller. Left maps to Near and
        ' Right to Far; Top maps to Near and Bottom to Far for the line alignment.
        Dim sf As New StringFormat
        Select Case content
            Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                sf.Alignment = StringAlignment.Far
        End Select

        Select Case content
            Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                sf.LineAlignment = StringAlignment.Far
            Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                sf.LineAlignment = StringAlignment.Center
            Case ContentAlignment.TopCenter, ContentAlignment.TopLeft, ContentAlignment.TopRight
                sf.LineAlignment = StringAlignment.Near
        End Select

        Return sf
    End Function
#End Region

#Region "Math Functions"
    Public Shared Function isInSphericalRangeDeg(ByVal inclinationDeg As Single, ByVal azimuthDeg As Single, _
                                             ByVal inclinationRangeBeginDeg As Single, ByVal inclinationRangeEndDeg As Single, _
                                             ByVal azimuthRangeBeginDeg As Single, ByVal azimuthRangeEndDeg As Single) As Boolean

        ' Convert all data points within +/- 360 the azimuth definitions
        While inclinationDeg < inclinationRangeBeginDeg
            inclinationDeg = inclinationDeg + 360
        End While
        While azimuthDeg < azimuthRangeBeginDeg
            azimuthDeg = azimuthDeg + 360
        End While
        While azimuthDeg - 360 >= azimuthRangeBeginDeg
            azimuthDeg = azimuthDeg - 360
        End While

        If inclinationDeg >= inclinationRangeBeginDeg And inclinationDeg <= inclinationRangeEndDeg _
            And azimuthDeg >= azimuthRangeBeginDeg And azimuthDeg <= azimuthRangeEndDeg Then
            Return True
        End If
        Return False
    End Function

    Public Shared Function isInSphericalRangeRad(ByVal inclinationRad As Single, ByVal azimuthRad As Single, _
                                                 ByVal inclinationRangeBeginRad As Single, ByVal inclinationRangeEndRad As Single, _
                                                 ByVal azimuthRangeBeginRad As Single, ByVal azimuthRangeEndRad As Single) As Boolean

        ' Convert all data points within +/- 2pi the azimuth definitions
        While inclinationRad < inclinationRangeBeginRad
            inclinationRad = inclinationRad + 2 * Math.PI
        End While
        While azimuthRad < azimuthRangeBeginRad
            azimuthRad = azimuthRad + 2 * Math.PI
        End While
        While azimuthRad - 2 * Math.PI >= azimuthRangeBeginRad
            azimuthRad = azimuthRad - 2 * Math.PI
        End While

        If inclinationRad >= inclinationRangeBeginRad And inclinationRad <= inclinationRangeEndRad _
            And azimuthRad >= azimuthRangeBeginRad And azimuthRad <= azimuthRangeEndRad Then
            Return True
        End If
        Return False

    End Function

    ' Description: Calculates the center and radius given three points that define a circle.
    '
    ' Raises: None.
    '
    Public Shared Function radiusOfCircleContainingThreePoints(ByVal point1 As PointF, ByVal point2 As PointF, ByVal point3 As PointF, ByRef xc As Double, ByRef yc As Double) As Double

        ' Local variables
        Dim m0 As Double = (point2.Y - point1.Y) / (point2.X - point1.X)
        ' m0 = m1 also catches collinear points. In that case xc and yc are left unchanged and the
        ' result is infinite. Points (0,1), (1,0), (0,-1) give m0 = -1, m1 = 1, centre (0,0) and
        ' radius 1.
        Dim m1 As Double = (point3.Y - point2.Y) / (point3.X - point2.X)
        Dim d As Double = 2 * (point1.X * (point2.Y - point3.Y) + point2.X * (point3.Y - point1.Y) + point3.X * (point1.Y - point2.Y))

        ' Points on one line do not define a circle
        If m0 = m1 OrElse d = 0 Then
            Return Double.PositiveInfinity
        Else

            ' Calculate the value of Xc
            xc = ((point1.X ^ 2 + point1.Y ^ 2) * (point2.Y - point3.Y) + (point2.X ^ 2 + point2.Y ^ 2) * (point3.Y - point1.Y) + (point3.X ^ 2 + point3.Y ^ 2) * (point1.Y - point2.Y)) / d

            ' Calculate the value of Yc
            yc = ((point1.X ^ 2 + point1.Y ^ 2) * (point3.X - point2.X) + (point2.X ^ 2 + point2.Y ^ 2) * (point1.X - point3.X) + (point3.X ^ 2 + point3.Y ^ 2) * (point2.X - point1.X)) / d

            ' Calculate the radius
            Return Math.Sqrt((point2.X - xc) ^ 2 + (point2.Y - yc) ^ 2)
        End If

    End Function
#End Region
#Region "Compression"
    Public Shared Function CompressBytes(ByVal ByteArray() As Byte) As Byte()
        Dim outStream As New IO.MemoryStream()
        Dim outArray() As Byte
        Dim deflater As New GZipOutputStream(outStream)

        ' Setting the compression level for the DeflateStream stream.
        ' One is of faster speed with moderate compression.
        deflater.SetLevel(1)

        ' Need to write uncompressed length before array. It is not required but
        ' it is a convenient way to write all the data to the database.
        deflater.Write(BitConverter.GetBytes(ByteArray.Length), 0, 4)

        ' Perform the writing to the outStream by the deflater
        deflater.Write(ByteArray, 0, ByteArray.Length)
        ' Finish writes the remaining compressed data and the gzip trailer; calling ToArray before
        ' it would return incomplete data.
        deflater.Finish()
        outArray = outStream.ToArray()

        deflater.Close()

        Return outArray

    End Function

    Public Shared Function DecompressBytes(ByVal ByteArray() As Byte) As Byte()
        Dim inStream As New IO.MemoryStream(ByteArray)
        Dim deflater As New GZipInputStream(inStream)
        Dim uncompressedArray() As Byte
        Dim uncompressedLength As Integer
        Dim chunkLength As Integer
        Dim offset As Integer

        ' First four bytes represent the uncompressed size of the buffer
        Dim uncompressed_length(3) As Byte

        ' Read them into the buffer;
        deflater.Read(uncompressed_length, 0, 4)

        ' Convert to integer
        uncompressedLength = BitConverter.ToInt32(uncompressed_length, 0)

        ' Allocate byte array for uncompressed data
        ReDim uncompressedArray(uncompressedLength - 1)


        ' Keep reading chunck by chunk until all of the data is uncompressed
        offset = 0
        Do
            chunkLength = deflater.Read(uncompressedArray, offset, uncompressedLength - offset)
            offset += chunkLength
        Loop While chunkLength > 0 And offset < uncompressedLength

        Return uncompressedArray

    End Function
#End Region
End Class
