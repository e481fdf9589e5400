Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlServerCe
Imports SybeRio
Imports RayGeneratorModule

Public Class SIGMeasurement
  Inherits Measurement

  Protected mFlatFieldCalibrationID As Integer
  Protected mScanSortSeq As Integer
  Protected mRotationFlag As Boolean
  Protected mInclinationAngleDeg As Single
  Protected mAzimuthXAngleDeg As Single
  Protected mInclinationPhysicalAngleDeg As Single
  Protected mAzimuthXPhysicalAngleDeg As Single
  Protected mIntensity As Single()
  Protected mMaxGrayLevel As Single
  Protected mCatagory As CatagoryEnum
  Private mSpectrometerMeasurement As SybeRio.SpectrometerMeasurement
  Private mIllumOnAPlaneSettings As IllumOnAPlaneGenerator.IllumOnAPlaneSettings
  Private mCx As Single
  Private mCy As Single
  Private mCCT As Single
  Private mSpectCx As Single
  Private mSpectCy As Single
  Private mSpectCCT As Single
  Private mCRI As Single

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal m As Measurement)
    MyBase.New(m)
  End Sub

  'kind of measurement
  Public Property Category() As CatagoryEnum
    Get
      Return mCatagory
    End Get
    Set(ByVal value As CatagoryEnum)
    End Set
  End Property

  Public Property ScanSortSeq() As Integer
    Get
      Return 0
    End Get
    Set(ByVal value As Integer)
    End Set
  End Property

  Public Property InclinationAngleDeg() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public ReadOnly Property InclinationAngle() As Single
    Get
      Return 0
    End Get
  End Property

  Public Property AzimuthXAngleDeg() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public ReadOnly Property AzimuthXAngle() As Single
    Get
      Return 0
    End Get
  End Property

  Public Property InclinationPhysicalAngleDeg() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property AzimuthXPhysicalAngleDeg() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property RotationFlag() As Boolean
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  Public ReadOnly Property TotalFlux() As Single
    Get
      Return 0
    End Get
  End Property

  Public Property SpectrometerMeasurement() As SybeRio.SpectrometerMeasurement
    Get
      Return Nothing
    End Get
    Set(ByVal value As SybeRio.SpectrometerMeasurement)
    End Set
  End Property

  Public Property IllumOnAPlaneSettings() As IllumOnAPlaneGenerator.IllumOnAPlaneSettings
    Get
      Return Nothing
    End Get
    Set(ByVal value As IllumOnAPlaneGenerator.IllumOnAPlaneSettings)
    End Set
  End Property

  Public Property Cx() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property Cy() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property CCT() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property SpectCx() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property SpectCy() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property SpectCCT() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public Property CRI() As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

#Region " Intensities "

  Public Sub CalcIntensity()
  End Sub

  Default Public Property Intensity(ByVal TristimlusValue As MeasurementBase.TristimlusType) As Single
    Get
      Return 0
    End Get
    Set(ByVal value As Single)
    End Set
  End Property

  Public ReadOnly Property MaxGrayLevel() As Integer
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property CameraDirection() As Vector
    Get
      Return Nothing
    End Get
  End Property

#End Region

  Public Property FlatFieldCalibrationID() As Integer
    Get
      Return 0
    End Get
    Set(ByVal value As Integer)
    End Set
  End Property

  Public Overrides Sub Initialize()
  End Sub

  Public Sub Clone(ByRef MyClone As SIGMeasurement)
  End Sub

  Public Function Clone() As SIGMeasurement
    Return Nothing
  End Function

  Friend Shared Sub CloneSIGMeasBaseMembers(ByRef MyClone As SIGMeasurement, ByVal MySource As SIGMeasurement)
  End Sub

#Region "  overload Operators "

  Public Shared Operator +(ByVal Measurement1 As SIGMeasurement, ByVal Measurement2 As SIGMeasurement) As SIGMeasurement
    Return Nothing
  End Operator

  Public Shared Operator *(ByVal ScaleFactor As Single, ByVal Measurement1 As SIGMeasurement) As SIGMeasurement
    Return Nothing
  End Operator

  Public Shared Operator *(ByVal Measurement1 As SIGMeasurement, ByVal ScaleFactor As Single) As SIGMeasurement
    Return Nothing
  End Operator

#End Region

#Region " Read from Database "

  Friend Sub ReadFromDatabase(ByVal MeasurementID As Integer)
    Dim myVersion As RSMVersionNumber

    myVersion = RSVersion

    Select Case myVersion
      Case RSMVersionNumber.v60
        Me.ReadRS6Meas(MeasurementID)
      Case RSMVersionNumber.v70
        Me.ReadRS7Meas(MeasurementID)

      Case RSMVersionNumber.v80
        Me.ReadRS8Meas(MeasurementID)
    End Select

    Me.RSTypeNumber = SIGApplication.SourceModel.gRSMModelType
  End Sub

  Friend Sub ReadFromDatabase(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)
    Dim myVersion As RSMVersionNumber

    myVersion = RSVersion

    Select Case myVersion
      Case RSMVersionNumber.v60
        Me.ReadRS6Meas(MeasurementID)
      Case RSMVersionNumber.v70
        Me.ReadRS7Meas(MeasurementID, TristimulusValue)

      Case RSMVersionNumber.v80
        Me.ReadRS8Meas(MeasurementID, TristimulusValue)
    End Select

    Me.RSTypeNumber = SIGApplication.SourceModel.gRSMModelType
  End Sub

#Region " Read LordeLio 7 Measurement "

  Private Sub ReadRS7Meas(ByVal MeasurementID As Integer)

    Me.ReadRS7BasicInfo(MeasurementID)

    Me.ReadImageData(MeasurementID)

    SetSIGMeas7FietAttributes(Me)
  End Sub

  Private Sub ReadRS7BasicInfo(ByVal MeasurementID As Integer)
  End Sub

  Private Sub ReadRS7Meas(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)

    Me.ReadRS7Meas(MeasurementID)
    Me.GetRS7DataFromTV(MeasurementID, TristimulusValue)
  End Sub

#End Region

#Region " Read Riprosan 6 "

  Private Sub ReadRS6Meas(ByVal MeasurementID As Integer)
  End Sub

  Private Sub ReadRS8Meas(ByVal MeasurementID As Integer)

    Me.RSTypeNumber = SIGApplication.SourceModel.gRSMModelType
  End Sub

  Private Sub ReadRS8Meas(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)
    Dim MeasImageTable As Object

    Me.ReadRS8Meas(MeasurementID)

    'Read Image Data from the Database
    MeasImageTable = Me.GetImage(MeasurementID, TristimulusValue)
  End Sub

  Private Sub ReadBasicRS8Info(ByVal rsSysInfoMeas As SqlCeDataReader, ByRef NbrCols As Integer, ByRef NbrRows As Integer)
  End Sub

#End Region

#End Region

#Region "Write To Database"

  'Does not include Image Data
  Public Sub WriteToDatabase(ByVal compressionFormat As CompressedFormat, ByVal compressionLevel As Long, ByVal cameraDistance As Single)

  End Sub

#End Region

  Public Enum CatagoryEnum As Integer
    Measurement = 0
    Alignment = 1
    ImageScaling = 2
    ColorCalibration = 3
    FarFieldRadarData = 4
    BallDiameter = 5
    NearFieldRadarData = 6
    IllumOnAPlaneData = 7
    CRIData = 8
    TotalSpectrum = 9
    RayTraceLUT = 10
    UGR = 11
    SPD = 12
  End Enum

End Class
