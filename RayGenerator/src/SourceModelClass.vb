Option Strict On
Option Explicit On
Option Infer Off

Imports RayEngine
Imports System.Data.SqlServerCe
Imports SybeRio
Imports SybeRioCS
Imports RayGeneratorModule
Imports IllumOnAPlaneGenerator
Imports SybeRioCS.Utility

''' <summary>
''' Holds the open source model: ConnecttoDB works out its version from the tables it holds, keeps
''' the connection, sets up the table adapters and reads SourceInfo, and the list methods then turn
''' the Measurement rows into MeasurementDirection objects keyed by their database ID.
''' </summary>
Friend Class SourceModelClass
#Region " Public Structures "
  Friend DBSettingsSec As DBSettings
  Private SettingsMeasurement As DBSettings

  ''' <summary>
  ''' Settings of the scanned source, filled by GetSourceInfo from the System table; a column the
  ''' file lacks or holds as NULL leaves 0, False or the default named in the read.
  ''' </summary>
  Friend Structure SourceInfoStructure
    Dim CameraDistance As Single
    Dim SourceOffsetZ As Single
    Dim ReverseZAxis As Boolean
    Dim InclinationBegDeg As Single
    Dim InclinationEndDeg As Single
    Dim InclinationIncDeg As Single
    Dim AzimuthXBegDeg As Single
    Dim AzimuthXEndDeg As Single
    Dim AzimuthXIncDeg As Single
    Dim Dimensions As Integer
    Dim IsSymmetrical As Boolean
    Dim SIG300HorizontalBaseAngle As Single
    Dim SIGModelNbr As SIGModelNbrEnum

    Dim MachineType As MachineTypes
    Dim GoniType As GoniometerType
    Dim SourceOrientation As SourceOrientationEnum
    Dim ColorScan As Boolean
    Dim ModelLumens As Single
    Dim RatedLumens As Single
    Dim PhotometerDistance As Single
    Dim SourceModelType As SourceModelTypeEnum

    Dim RS6and7PhotometricUnit As PhotometricUnitType
    Dim SpectralType As SpectralResponseType

    Dim RS6ScaleFactorCol As Single
    Dim RS6ScaleFactorRow As Single
    Dim RS6DistanceUnit As DistanceUnitType
    Dim RS6IsAlignmentImageRecorded As Boolean

    Dim SpectralMeasurementIncluded As Boolean

    Dim SourceType As SpectrometerMeasurement.SourceTypeEnum


    Dim DateScanned As String

    Dim NumMeasurement As Integer

    Dim Watermark As Integer

    Dim ColorIntensityData As Boolean

    Dim SIGOrientation As String


  End Structure

  ''' <summary>
  ''' Read from the SourceModelType column; a missing or NULL column gives Standard.
  ''' </summary>
  Friend Enum SourceModelTypeEnum
    Standard = 1
    Demo = 2
    MNI = 3
  End Enum

#End Region

  ''' <summary>
  ''' Replaced with a fresh structure and refilled by every GetSourceInfo call, and so by each
  ''' ConnecttoDB.
  ''' </summary>
  Friend SourceInfo As SourceInfoStructure
  Friend gImageStatsTA As RayGenerator.MeasurementDataSetTableAdapters.ImageStatsTableAdapter
  ''' <summary>
  ''' Made by SetMeasurementTAs on the model's connection; it serves the view list and the
  ''' measurement count.
  ''' </summary>
  Friend gMeasurementTA As MeasurementDataSetTableAdapters.MeasurementTableAdapter
  Private gVersionTA As MeasurementDataSetTableAdapters.VersionTableAdapter

  Friend Shared encryptor As New Encrypt("YOUR_PASSWORD", "YOUR_SALT", "YOUR_16_CHAR_IV!")
  ''' <summary>
  ''' Shared: every instance reads and writes this one connection through the connection property,
  ''' so connecting a second model replaces it for all of them.
  ''' </summary>
  Private Shared mConnection As System.Data.SqlServerCe.SqlCeConnection

#Region " LordeLio 8 "

  Friend RS8SystemTableObj As SqlCeConnection

#End Region

#Region " LordeLio 7 "

  Friend gRS7ImageTA As LordeLio7DataSetTableAdapters.ImageTableAdapter
  Friend gRS7MeasurementTA As LordeLio7DataSetTableAdapters.MeasurementTableAdapter
  Private gRS7SourceTA As LordeLio7DataSetTableAdapters.SourceTableAdapter
  Private gRS7SourceAlignmentTA As LordeLio7DataSetTableAdapters.SourceAlignmentImageTableAdapter
  Friend RS7SystemTableObj As SqlCeConnection

#End Region

#Region " LordeLio 6 "

  Private gRS6SourceTA As PS6DataSetTableAdapters.SourceTableAdapter
  Private gRS6SourceAlignmentTA As PS6DataSetTableAdapters.SourceAlignmentImageTableAdapter
  Friend gRS6SourceImageTA As PS6DataSetTableAdapters.SourceImageTableAdapter
  Friend RS6SystemTableObj As SqlCeConnection

  ''' <summary>
  ''' Set by RSMVersion from the tables found; every reader and list method branches on it.
  ''' </summary>
  Friend gRSMModelType As RSMType

#End Region

  Private RS6and7LuxPerGray As Double

#Region " Public Subs "

  Friend Property connection As SqlCeConnection
    Get
      Return mConnection
    End Get
    Set(ByVal value As SqlCeConnection)
      mConnection = value
    End Set
  End Property


  ''' <summary>
  ''' The steps run in order: version check and open connection, the shared connection and
  ''' gSourceModel, the version's own connection field, the table adapters, then SourceInfo, which
  ''' may read images and write intensities back through all of these. RSMVersion also gives the
  ''' connection DatabaseName when it has no data source, and leaves it open.
  ''' </summary>
  Friend Sub ConnecttoDB(ByVal DatabaseName As String, ByVal connection As SqlCeConnection)
      ' The version first: it refuses a file that is no source model.
      RSMVersion(DatabaseName, connection)
      Me.connection = connection
      ' The measurement readers reach the model through gSourceModel (SIGApplication.SourceModel).
      gSourceModel = Me
      If gRSMModelType = RSMType.RS8 Then
        RS8SystemTableObj = connection
        ' Only RS8 files go through DBUpdater.Update on this connection, before the adapters are
        ' made and the System table is read.
        DatabaseUpdate.DBUpdater.Update(connection)
      ElseIf gRSMModelType = RSMType.RS7 Then
        RS7SystemTableObj = connection
      Else
        RS6SystemTableObj = connection
      End If
      SetMeasurementTAs(connection)
      GetSourceInfo()
  End Sub

  Private Sub GetSourceInfo()
      ' A fresh structure so nothing from a previously opened model remains; MachineType is set to
      ' Undefined explicitly for the case where no System row is found.
      SourceInfo = New SourceInfoStructure
      SourceInfo.MachineType = MachineTypes.Undefined
      Select Case gRSMModelType
        Case RSMType.RS8
          ReadRS8SourceModelInfo()
        Case RSMType.RS7
          ReadRS7SourceModelInfo()
        Case Else
          ReadRS6SourceModelInfo()
      End Select
  End Sub

  Private Sub ReadRS8SourceModelInfo()
      ' Only the first System row is read; with none, every field keeps its reset value. Each
      ' column goes through Value, so a model lacking a column gets 0 or the default named beside
      ' it.
      Using command As SqlCeCommand = mConnection.CreateCommand()
        command.CommandText = "SELECT * FROM System"
        Using reader As SqlCeDataReader = command.ExecuteReader()
          If reader.Read() Then
            With SourceInfo
              .CameraDistance = CSng(Value(reader, "CameraDistance"))
              .SourceOffsetZ = CSng(Value(reader, "SourceOffsetZ"))
              .ReverseZAxis = CBool(Value(reader, "ReverseZAxis"))
              .InclinationBegDeg = CSng(Value(reader, "InclinationBegDeg"))
              .InclinationEndDeg = CSng(Value(reader, "InclinationEndDeg"))
              .InclinationIncDeg = CSng(Value(reader, "InclinationIncDeg"))
              .AzimuthXBegDeg = CSng(Value(reader, "AzimuthXBegDeg"))
              .AzimuthXEndDeg = CSng(Value(reader, "AzimuthXEndDeg"))
              .AzimuthXIncDeg = CSng(Value(reader, "AzimuthXIncDeg"))
              .IsSymmetrical = CBool(Value(reader, "IsSymmetrical"))
              .SIGModelNbr = CType(Value(reader, "SIGModelNbr", SIGModelNbrEnum.Undefined), SIGModelNbrEnum)
              .MachineType = CType(Value(reader, "MachineType", MachineTypes.Undefined), MachineTypes)
              .GoniType = CType(Value(reader, "GoniType", GoniometerType.Spherical), GoniometerType)
              .SourceOrientation = CType(Value(reader, "SourceOrientation", SourceOrientationEnum.Undefined), SourceOrientationEnum)
              .ColorScan = CBool(Value(reader, "ColorScan"))
              .ModelLumens = CSng(Value(reader, "ModelLumens"))
              .RatedLumens = CSng(Value(reader, "RatedLumens"))
              .PhotometerDistance = CSng(Value(reader, "PhotometerDistance"))
              .SourceModelType = CType(Value(reader, "SourceModelType", SourceModelTypeEnum.Standard), SourceModelTypeEnum)
              .SpectralType = CType(Value(reader, "SpectralType", SpectralResponseType.Photometric), SpectralResponseType)
              .SpectralMeasurementIncluded = CBool(Value(reader, "SpectralMeasurementIncluded"))
              .DateScanned = CStr(Value(reader, "DateScanned", ""))
              .Watermark = CInt(Value(reader, "Watermark"))
            End With
          End If
        End Using
      End Using
      ' Dimensions is always 3 for RS8 and not read from the file; NumMeasurement comes from the
      ' adapter's count, a NULL count giving 0.
      SourceInfo.Dimensions = 3
      SourceInfo.NumMeasurement = gMeasurementTA.CountMeasurement.GetValueOrDefault()
      ' A model whose views carry no intensities yet gets them from its images.
      SourceInfo.ColorIntensityData = isColorIntensityDataPresent()
      If Not SourceInfo.ColorIntensityData Then
        ' calculateIntensity writes the computed intensities back into the Measurement rows, not
        ' only into memory.
        calculateIntensity()
        SourceInfo.ColorIntensityData = True
      End If
  End Sub

  Private Sub ReadRS7SourceModelInfo()
  End Sub

  Private Sub ReadRS6SourceModelInfo()
  End Sub

  Friend Function UserDataDirectory() As String
    Return Nothing

  End Function
  Friend Sub SetDBSettings()
  End Sub
  Private Sub SetMeasurementTAs(ByVal connection As SqlCeConnection)
      gMeasurementTA = New MeasurementDataSetTableAdapters.MeasurementTableAdapter()
      gMeasurementTA.Connection = connection
      gImageStatsTA = New RayGenerator.MeasurementDataSetTableAdapters.ImageStatsTableAdapter()
      gImageStatsTA.Connection = connection
  End Sub

#Region " Public Functions "
  ''' <summary>
  ''' Views for the detected version; for RS8 they come from the Measurement table.
  ''' </summary>
  Friend Function GetMeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As List(Of MeasurementDirection)
      If gRSMModelType = RSMType.RS8 Then Return GetRS8MeasurementList(type)
      If gRSMModelType = RSMType.RS7 Then Return GetRS7MeasurementList()
      Return GetRS6MeasurementList()
  End Function
  ''' <summary>
  ''' Keyed by DatabaseID; if two views share an ID the later one replaces the earlier, since the
  ''' indexer overwrites.
  ''' </summary>
  Friend Function GetMeasurementDictionary(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As Dictionary(Of UInt16, MeasurementDirection)
      Dim dictionary As New Dictionary(Of UInt16, MeasurementDirection)
      For Each direction As MeasurementDirection In GetMeasurementList(type)
        dictionary(direction.DatabaseID) = direction
      Next
      Return dictionary
  End Function
  Friend Function GetMeasurementListWavelength() As List(Of MeasurementDirection)
      ' Only RS8 models give views with spectra here; any other version gives an empty list.
      If gRSMModelType = RSMType.RS8 Then Return GetRS8MeasurementListWavelength()
      Return New List(Of MeasurementDirection)
  End Function
  Friend Function GetMeasurementDictionaryWavelength() As Dictionary(Of UInt16, MeasurementDirection)
      Dim dictionary As New Dictionary(Of UInt16, MeasurementDirection)
      For Each direction As MeasurementDirection In GetMeasurementListWavelength()
        dictionary(direction.DatabaseID) = direction
      Next
      Return dictionary
  End Function
#End Region

#Region " LordeLio V8 Table Access "
  Private Function GetRS8MeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As List(Of MeasurementDirection)
      ' The views with their angles and intensities (cd) in X, Y and Z, and their spectra where the model has
      ' them.
      Dim list As New List(Of MeasurementDirection)
      ' Rows come from GetMeasurementIDwithAngles; NULL intensities read as 0 through Value.
      ' CUShort throws OverflowException for an ID above 65535, the range the UInt16 dictionary
      ' keys hold.
      For Each row As DataRow In gMeasurementTA.GetMeasurementIDwithAngles().Rows
        Dim direction As New MeasurementDirection
        direction.DatabaseID = CUShort(row("MeasurementID"))
        direction.InclinationAngleDeg = CSng(row("InclinationAngleDeg"))
        direction.AzimuthXAngleDeg = CSng(row("AzimuthXAngleDeg"))
        direction.MeasurementSource = MeasurementDirection.MeasurementSourcEnum.Database
        direction(MeasurementBase.TristimlusType.TrisX) = CSng(Value(row("IntensityX")))
  direction(MeasurementBase.TristimlusType.TrisY) = CSng(Value(row("IntensityY")))
  direction(MeasurementBase.TristimlusType.TrisZ) = CSng(Value(row("IntensityZ")))
        ' A spectrum is decoded only when the column is non-NULL; WavelengthBeg and WavelengthEnd
        ' are then converted without Value and must hold values.
        If Not Convert.IsDBNull(row("Spectrum")) Then
          direction.SpectrometerMeasurement = ReadSpectrum(CType(row("Spectrum"), Byte()), CSng(row("WavelengthBeg")), CSng(row("WavelengthEnd")))
        End If
        list.Add(direction)
      Next
      Return list
  End Function

  Private Function GetRS8MeasurementDictionary(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As Dictionary(Of UInt16, MeasurementDirection)
      Dim dictionary As New Dictionary(Of UInt16, MeasurementDirection)
      For Each direction As MeasurementDirection In GetRS8MeasurementList(type)
        dictionary(direction.DatabaseID) = direction
      Next
      Return dictionary
  End Function

  ''' <summary>
  ''' True when no Category 0 row lacks any of the X, Y or Z intensities; a model with no such rows
  ''' at all also gives True.
  ''' </summary>
  Public Function isColorIntensityDataPresent() As Boolean
      Using command As SqlCeCommand = mConnection.CreateCommand()
        command.CommandText = "SELECT COUNT(*) FROM Measurement WHERE Category = 0 AND (IntensityY IS NULL OR IntensityX IS NULL OR IntensityZ IS NULL)"
        Return CInt(command.ExecuteScalar()) = 0
      End Using
  End Function

  Public Sub calculateIntensity()
      ' The intensity of a view is the sum of its luminance image (cd/m2) times the area of a pixel (m2).
      Dim ids As New List(Of Integer)
      ' The IDs are collected and the reader disposed before any UPDATE runs, so reading and
      ' writing the table never overlap. Only views that have a Y image are selected.
      Using command As SqlCeCommand = mConnection.CreateCommand()
        command.CommandText = "SELECT MeasurementID FROM Measurement WHERE Category = 0 AND TrisY IS NOT NULL AND (IntensityY IS NULL OR IntensityX IS NULL OR IntensityZ IS NULL)"
        Using reader As SqlCeDataReader = command.ExecuteReader()
          While reader.Read()
            ids.Add(reader.GetInt32(0))
          End While
        End Using
      End Using
      For Each id As Integer In ids
        Dim meas As New SIGMeasurement
        ' Each call rereads the row and adds one component's image, so after three calls the view
        ' holds X, Y and Z; CalcIntensity then replaces the intensities the row read gave with the
        ' image sums.
        For Each tv As MeasurementBase.TristimlusType In New MeasurementBase.TristimlusType() {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
          meas.ReadFromDatabase(id, tv)
        Next
        meas.CalcIntensity()
        Using command As SqlCeCommand = mConnection.CreateCommand()
          command.CommandText = "UPDATE Measurement SET IntensityX = @IntensityX, IntensityY = @IntensityY, IntensityZ = @IntensityZ WHERE MeasurementID = @MeasurementID"
          ' A component without an image is written as 0, the value CalcIntensity leaves in its
          ' slot.
          command.Parameters.AddWithValue("@IntensityX", meas.Intensity(MeasurementBase.TristimlusType.TrisX))
          command.Parameters.AddWithValue("@IntensityY", meas.Intensity(MeasurementBase.TristimlusType.TrisY))
          command.Parameters.AddWithValue("@IntensityZ", meas.Intensity(MeasurementBase.TristimlusType.TrisZ))
          command.Parameters.AddWithValue("@MeasurementID", id)
          command.ExecuteNonQuery()
        End Using
      Next
  End Sub

  Private Function GetRS8MeasurementListWavelength() As List(Of MeasurementDirection)
      ' The full list is built first, with every present spectrum decoded, and only views holding
      ' a spectrum are kept.
      Return GetRS8MeasurementList().FindAll(Function(direction As MeasurementDirection) direction.SpectrometerMeasurement IsNot Nothing)
  End Function

  Private Function GetRS8MeasurementDictionaryWavelength() As Dictionary(Of UInt16, MeasurementDirection)
      Dim dictionary As New Dictionary(Of UInt16, MeasurementDirection)
      For Each direction As MeasurementDirection In GetRS8MeasurementListWavelength()
        dictionary(direction.DatabaseID) = direction
      Next
      Return dictionary
  End Function

#End Region

#Region " LordeLio V7 Table Access "

  Private Function GetRS7MeasurementList() As List(Of MeasurementDirection)
      Return New List(Of MeasurementDirection)
  End Function

#End Region

#Region " LordeLio V6 Table Access "

  Private Function GetRS6MeasurementList() As List(Of MeasurementDirection)
      Return New List(Of MeasurementDirection)
  End Function


#End Region

#End Region

#Region " Private Subs "

  Private Function CalcRS6Illuminance(ByVal TotalGrayVal As Double) As Double

    Return 0
  End Function

#End Region

#Region " RSM Version modules "
  Friend Sub RSMVersion(ByVal databaseName As String, ByVal connection As SqlCeConnection)
      ' 0, which covers a missing file, a failed open and unknown tables alike, throws
      ' InvalidDataException and leaves gRSMModelType as it was.
      Dim version As Integer = GetCurrentDBVersion(databaseName, connection)
      Select Case version
        Case RSMVersionNumber.v80
          gRSMModelType = RSMType.RS8
        Case RSMVersionNumber.v70
          gRSMModelType = RSMType.RS7
        Case RSMVersionNumber.v60
          gRSMModelType = RSMType.RS6
        Case Else
          Throw New IO.InvalidDataException(databaseName & " is no source model: it holds no source model tables.")
      End Select
  End Sub

  Private Shared Function GetCurrentDBVersion(ByVal DatabaseName As String, ByVal connection As SqlCeConnection) As Integer
      ' The version shows in the tables the file holds: RS8 keeps its views in Measurement beside DBVersion,
      ' RS7 its images in ImageData, RS6 in SourceImage. 0: no source model (or no database at all).
      Dim tables As New List(Of String)
      Try
        If Not OpenRSMConnection(connection, DatabaseName) Then Return 0
        Using command As SqlCeCommand = connection.CreateCommand()
          command.CommandText = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES"
          Using reader As SqlCeDataReader = command.ExecuteReader()
            While reader.Read()
              ' Names are upper-cased so the checks below match whatever case the file uses.
              tables.Add(reader.GetString(0).ToUpperInvariant())
            End While
          End Using
        End Using
      Catch ex As Exception
        ' Any failure while opening or listing tables gives 0, which RSMVersion turns into
        ' InvalidDataException.
        Return 0
      End Try
      ' Checked in order, so a file holding all three RS8 tables counts as v80 even if ImageData
      ' or SourceImage is also present; Measurement alone is not enough.
      If tables.Contains("MEASUREMENT") AndAlso tables.Contains("DBVERSION") AndAlso tables.Contains("SYSTEM") Then Return RSMVersionNumber.v80
      If tables.Contains("IMAGEDATA") Then Return RSMVersionNumber.v70
      If tables.Contains("SOURCEIMAGE") Then Return RSMVersionNumber.v60
      Return 0
  End Function

  Private Shared Function OpenRSMConnection(ByVal connection As SqlCeConnection, ByVal DatabaseName As String) As Boolean
      ' A connection without a file is pointed at DatabaseName; a missing file is no model (SQLite would make
      ' an empty one).
      If String.IsNullOrEmpty(connection.DataSource) Then connection.ConnectionString = "Data Source=" & DatabaseName
      ' Either DatabaseName or the connection's own data source must exist as a file; the
      ' connection is opened only if it is not open already and is left open for the caller.
      If Not IO.File.Exists(DatabaseName) AndAlso Not IO.File.Exists(connection.DataSource) Then Return False
      If connection.State <> ConnectionState.Open Then connection.Open()
      Return True
  End Function
#End Region

#Region "Get Image Information"

#Region " LordeLio 7 Table Access"

  Private Sub ReadRS7CalSourceImage()


  End Sub

#End Region

#Region " LordeLio 6 Table Access "

  Private Sub ReadRS6CalSourceImage()

  End Sub

#End Region

#Region " Values "

  ''' <summary>
  ''' The value of a column of the reader; ifMissing for a column the model lacks or a NULL.
  ''' </summary>
  Private Shared Function Value(ByVal reader As SqlCeDataReader, ByVal column As String, Optional ByVal ifMissing As Object = 0) As Object
    ' Scans the reader's columns by name, ignoring case. Example: a System table without
    ' SIGModelNbr yields SIGModelNbrEnum.Undefined, and a NULL CameraDistance yields 0.
    For i As Integer = 0 To reader.FieldCount - 1
      If String.Equals(reader.GetName(i), column, StringComparison.OrdinalIgnoreCase) Then
        If reader.IsDBNull(i) Then Return ifMissing
        Return reader.GetValue(i)
      End If
    Next
    Return ifMissing
  End Function

  Private Shared Function Value(ByVal field As Object) As Object
    ' DBNull becomes an Integer 0; any other value is returned as it is for the caller to convert.
    If Convert.IsDBNull(field) Then Return 0
    Return field
  End Function

  ''' <summary>
  ''' A spectrum as the model stores it: gzip(Int32 byte count + Single values) in 1 nm steps from
  ''' WavelengthBeg to WavelengthEnd.
  ''' </summary>
  Friend Shared Function ReadSpectrum(ByVal bytes() As Byte, ByVal wavelengthBeg As Single, ByVal wavelengthEnd As Single) As SpectrometerMeasurement
    Dim raw() As Byte = CommonFunctions.DecompressBytes(bytes)
    ' The decompressed bytes are read as Singles in the machine's byte order: raw.Length \ 4
    ' values, with any 1 to 3 trailing bytes ignored. Example: 1604 bytes give 401 values.
    Dim values(raw.Length \ 4 - 1) As Single
    Buffer.BlockCopy(raw, 0, values, 0, values.Length * 4)
    Dim spectrum As New SpectrometerMeasurement(values, wavelengthBeg, wavelengthEnd)
    ' Marks the values as a spectral power distribution.
    spectrum.UOMQuantity = PhotometricTermType.SPD
    Return spectrum
  End Function

#End Region

#Region " Calculate Lux Per Gray "
  Friend Function CalcRS6and7LuxPerGray(ByVal Illuminance As Double, ByVal ImageInfo As RiImage20NoLead.ImageType, ByVal PhotometerDistance As Double) As Double
    Return 0
  End Function

#End Region

#End Region

End Class
