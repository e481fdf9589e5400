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

Friend Class SourceModelClass
#Region " Public Structures "
  Friend DBSettingsSec As DBSettings
  Private SettingsMeasurement As DBSettings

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

  Friend Enum SourceModelTypeEnum
    Standard = 1
    Demo = 2
    MNI = 3
  End Enum

#End Region

  Friend SourceInfo As SourceInfoStructure
  Friend gImageStatsTA As RayGenerator.MeasurementDataSetTableAdapters.ImageStatsTableAdapter
  Friend gMeasurementTA As MeasurementDataSetTableAdapters.MeasurementTableAdapter
  Private gVersionTA As MeasurementDataSetTableAdapters.VersionTableAdapter

  Friend Shared encryptor As New Encrypt("YOUR_PASSWORD", "YOUR_SALT", "YOUR_16_CHAR_IV!")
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

  Friend gRSMModelType As RSMType

#End Region

  Private RS6and7LuxPerGray As Double

#Region " Public Subs "

  Friend Property connection As SqlCeConnection
    Get
      Return Nothing
    End Get
    Set(ByVal value As SqlCeConnection)
    End Set
  End Property


  Friend Sub ConnecttoDB(ByVal DatabaseName As String, ByVal connection As SqlCeConnection)
  End Sub

  Private Sub GetSourceInfo()
  End Sub

  Private Sub ReadRS8SourceModelInfo()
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
  End Sub

#Region " Public Functions "
  Friend Function GetMeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As List(Of MeasurementDirection)
    Return Nothing

  End Function
  Friend Function GetMeasurementDictionary(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As Dictionary(Of UInt16, MeasurementDirection)
    Return Nothing
  End Function
  Friend Function GetMeasurementListWavelength() As List(Of MeasurementDirection)
    Return Nothing
  End Function
  Friend Function GetMeasurementDictionaryWavelength() As Dictionary(Of UInt16, MeasurementDirection)
    Return Nothing
  End Function
#End Region

#Region " LordeLio V8 Table Access "
  Private Function GetRS8MeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As List(Of MeasurementDirection)

    Return Nothing

  End Function

  Private Function GetRS8MeasurementDictionary(Optional ByVal type As PhotometricTermType = PhotometricTermType.CIE_1931_CandelasNoLens) As Dictionary(Of UInt16, MeasurementDirection)

    Return Nothing

  End Function

  Public Function isColorIntensityDataPresent() As Boolean

    Return True

  End Function

  Public Sub calculateIntensity()

  End Sub

  Private Function GetRS8MeasurementListWavelength() As List(Of MeasurementDirection)

    Return Nothing
  End Function

  Private Function GetRS8MeasurementDictionaryWavelength() As Dictionary(Of UInt16, MeasurementDirection)
    Return Nothing
  End Function

#End Region

#Region " LordeLio V7 Table Access "

  Private Function GetRS7MeasurementList() As List(Of MeasurementDirection)

    Return Nothing

  End Function

#End Region

#Region " LordeLio V6 Table Access "

  Private Function GetRS6MeasurementList() As List(Of MeasurementDirection)

    Return Nothing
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
  End Sub

  Private Shared Function GetCurrentDBVersion(ByVal DatabaseName As String, ByVal connection As SqlCeConnection) As Integer
    Return 0
  End Function

  Private Shared Function OpenRSMConnection(ByVal connection As SqlCeConnection, ByVal DatabaseName As String) As Boolean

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

#Region " Calculate Lux Per Gray "
  Friend Function CalcRS6and7LuxPerGray(ByVal Illuminance As Double, ByVal ImageInfo As RiImage20NoLead.ImageType, ByVal PhotometerDistance As Double) As Double
    Return 0
  End Function

#End Region

#End Region

End Class
