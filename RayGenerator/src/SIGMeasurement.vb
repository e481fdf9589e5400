Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlServerCe
Imports SybeRio
Imports RayGeneratorModule

''' <summary>
''' A measured view of the source: the base Measurement's tristimulus images plus the view's angles,
''' category, three intensities, chromaticity values and an optional spectrum. ReadFromDatabase
''' fills it from the open source model, CalcIntensity derives the intensities from the images, and
''' the + and * operators build their results from a clone of the first operand.
''' </summary>
Public Class SIGMeasurement
  Inherits Measurement

  Protected mFlatFieldCalibrationID As Integer
  Protected mScanSortSeq As Integer
  Protected mRotationFlag As Boolean
  Protected mInclinationAngleDeg As Single
  Protected mAzimuthXAngleDeg As Single
  Protected mInclinationPhysicalAngleDeg As Single
  Protected mAzimuthXPhysicalAngleDeg As Single
  ''' <summary>
  ''' Three slots indexed by TristimlusType (X, Y, Z); Nothing until Initialize, CalcIntensity, the
  ''' Intensity setter or a database read creates it, and a clone of a view without it has none
  ''' either.
  ''' </summary>
  Protected mIntensity As Single()
  ''' <summary>
  ''' Largest pixel value CalcIntensity has met across all three images together; only Initialize
  ''' sets it back to 0.
  ''' </summary>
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
      mCatagory = value
    End Set
  End Property

  Public Property ScanSortSeq() As Integer
    Get
      Return mScanSortSeq
    End Get
    Set(ByVal value As Integer)
      mScanSortSeq = value
    End Set
  End Property

  Public Property InclinationAngleDeg() As Single
    Get
      Return mInclinationAngleDeg
    End Get
    Set(ByVal value As Single)
      mInclinationAngleDeg = value
    End Set
  End Property

  ''' <summary>
  ''' Radians from the stored degrees, computed in Double and narrowed to Single; 90 degrees gives
  ''' pi/2, about 1.5708.
  ''' </summary>
  Public ReadOnly Property InclinationAngle() As Single
    Get
      Return CSng(mInclinationAngleDeg * Math.PI / 180)
    End Get
  End Property

  Public Property AzimuthXAngleDeg() As Single
    Get
      Return mAzimuthXAngleDeg
    End Get
    Set(ByVal value As Single)
      mAzimuthXAngleDeg = value
    End Set
  End Property

  Public ReadOnly Property AzimuthXAngle() As Single
    Get
      Return CSng(mAzimuthXAngleDeg * Math.PI / 180)
    End Get
  End Property

  ''' <summary>
  ''' ReadBasicRS8Info sets these equal to InclinationAngleDeg and AzimuthXAngleDeg when a view is
  ''' read.
  ''' </summary>
  Public Property InclinationPhysicalAngleDeg() As Single
    Get
      Return mInclinationPhysicalAngleDeg
    End Get
    Set(ByVal value As Single)
      mInclinationPhysicalAngleDeg = value
    End Set
  End Property

  Public Property AzimuthXPhysicalAngleDeg() As Single
    Get
      Return mAzimuthXPhysicalAngleDeg
    End Get
    Set(ByVal value As Single)
      mAzimuthXPhysicalAngleDeg = value
    End Set
  End Property

  Public Property RotationFlag() As Boolean
    Get
      Return mRotationFlag
    End Get
    Set(ByVal value As Boolean)
      mRotationFlag = value
    End Set
  End Property

  Public ReadOnly Property TotalFlux() As Single
    Get
      ' The Y image summed over the area of its pixels: the intensity (cd) of a luminance view, the flux (lm)
      ' of an illuminance plane.
      Dim image As Single(,) = GetTristimulusArrayF(TristimlusType.TrisY)
      ' A view without a Y image gives 0 rather than an error; the pixel sum runs in Double before
      ' the single narrowing to Single at the end.
      If image Is Nothing Then Return 0
      Dim sum As Double = 0
      For Each v As Single In image
        sum += v
      Next
      ' Example: 10,000 pixels of 200 with 0.5 by 0.5 mm pixels sum to 2,000,000, and times 2.5e-7
      ' square metres give 0.5.
      Return CSng(sum * PixelAreaM2())
    End Get
  End Property

  Public Property SpectrometerMeasurement() As SybeRio.SpectrometerMeasurement
    Get
      Return mSpectrometerMeasurement
    End Get
    Set(ByVal value As SybeRio.SpectrometerMeasurement)
      mSpectrometerMeasurement = value
    End Set
  End Property

  Public Property IllumOnAPlaneSettings() As IllumOnAPlaneGenerator.IllumOnAPlaneSettings
    Get
      Return mIllumOnAPlaneSettings
    End Get
    Set(ByVal value As IllumOnAPlaneGenerator.IllumOnAPlaneSettings)
      mIllumOnAPlaneSettings = value
    End Set
  End Property

  Public Property Cx() As Single
    Get
      Return mCx
    End Get
    Set(ByVal value As Single)
      mCx = value
    End Set
  End Property

  Public Property Cy() As Single
    Get
      Return mCy
    End Get
    Set(ByVal value As Single)
      mCy = value
    End Set
  End Property

  Public Property CCT() As Single
    Get
      Return mCCT
    End Get
    Set(ByVal value As Single)
      mCCT = value
    End Set
  End Property

  Public Property SpectCx() As Single
    Get
      Return mSpectCx
    End Get
    Set(ByVal value As Single)
      mSpectCx = value
    End Set
  End Property

  Public Property SpectCy() As Single
    Get
      Return mSpectCy
    End Get
    Set(ByVal value As Single)
      mSpectCy = value
    End Set
  End Property

  Public Property SpectCCT() As Single
    Get
      Return mSpectCCT
    End Get
    Set(ByVal value As Single)
      mSpectCCT = value
    End Set
  End Property

  Public Property CRI() As Single
    Get
      Return mCRI
    End Get
    Set(ByVal value As Single)
      mCRI = value
    End Set
  End Property

#Region " Intensities "

  Public Sub CalcIntensity()
    ' Each tristimulus image (cd/m2) summed over the area of its pixels (m2): the intensity (cd).
    ReDim mIntensity(2)
    ' A component without an image keeps the 0 the ReDim gave it. The max gray level is compared
    ' over X, Y and Z together and is not reset here, so repeated calls can only raise it.
    For Each tv As TristimlusType In New TristimlusType() {TristimlusType.TrisX, TristimlusType.TrisY, TristimlusType.TrisZ}
      Dim image As Single(,) = GetTristimulusArrayF(tv)
      If image Is Nothing Then Continue For
      Dim sum As Double = 0
      For Each v As Single In image
        sum += v
        If v > mMaxGrayLevel Then mMaxGrayLevel = v
      Next
      ' Example: a 100 by 100 image all at 200 cd/m2 with 0.5 mm square pixels sums to 2,000,000;
      ' times 2.5e-7 m2 that gives an intensity of 0.5 cd.
      mIntensity(tv) = CSng(sum * PixelAreaM2())
    Next
  End Sub

  ''' <summary>
  ''' The area of a pixel in square metres, its sides ScaleFactorCol and ScaleFactorRow in DistanceUnit.
  ''' </summary>
  Friend Function PixelAreaM2() As Double
    Dim metres As Double
    ' Each unit maps to its length in metres; Millimeters is not listed and, like any other
    ' unlisted unit, falls to Case Else at 0.001. Example: 0.5 by 0.5 mm gives 0.0005 times
    ' 0.0005, or 2.5e-7 square metres.
    Select Case DistanceUnit
      Case DistanceUnitType.Meters : metres = 1
      Case DistanceUnitType.Centimeters : metres = 0.01
      Case DistanceUnitType.Inches : metres = 0.0254
      Case DistanceUnitType.Feet : metres = 0.3048
      Case DistanceUnitType.Micron : metres = 0.000001
      Case Else : metres = 0.001
    End Select
    Return ScaleFactorCol * metres * ScaleFactorRow * metres
  End Function

  ''' <summary>
  ''' Reads 0 while no intensity array exists; the setter creates the three-slot array on first use,
  ''' so one component can be set on its own.
  ''' </summary>
  Default Public Property Intensity(ByVal TristimlusValue As MeasurementBase.TristimlusType) As Single
    Get
      If mIntensity Is Nothing Then Return 0
      Return mIntensity(TristimlusValue)
    End Get
    Set(ByVal value As Single)
      If mIntensity Is Nothing Then ReDim mIntensity(2)
      mIntensity(TristimlusValue) = value
    End Set
  End Property

  ''' <summary>
  ''' CInt rounds the Single to the nearest integer, halves to even, so 2.5 becomes 2 and 3.5
  ''' becomes 4.
  ''' </summary>
  Public ReadOnly Property MaxGrayLevel() As Integer
    Get
      Return CInt(mMaxGrayLevel)
    End Get
  End Property

  Public ReadOnly Property CameraDirection() As Vector
    Get
      ' The unit vector from the source towards the camera: inclination from +Z, azimuth from +X.
      Return New Vector(InclinationAngle, AzimuthXAngle, GoniometerType.Spherical)
    End Get
  End Property

#End Region

  Public Property FlatFieldCalibrationID() As Integer
    Get
      Return mFlatFieldCalibrationID
    End Get
    Set(ByVal value As Integer)
      mFlatFieldCalibrationID = value
    End Set
  End Property

  ''' <summary>
  ''' After the base reset the intensities become three zeros and the max gray level 0, so the
  ''' Intensity getter returns 0 and a following CalcIntensity starts from nothing.
  ''' </summary>
  Public Overrides Sub Initialize()
    MyBase.Initialize()
    ReDim mIntensity(2)
    mMaxGrayLevel = 0
  End Sub

  ''' <summary>
  ''' Fills an existing instance: the base members are copied through a Measurement-typed variable
  ''' that refers to the same object, then the SIG members are copied from Me.
  ''' </summary>
  Public Sub Clone(ByRef MyClone As SIGMeasurement)
    Dim copy As Measurement = MyClone
    MyBase.Clone(copy)
    CloneSIGMeasBaseMembers(MyClone, Me)
  End Sub

  ''' <summary>
  ''' A new SIGMeasurement filled by the Sub overload; both operators start their results from it.
  ''' </summary>
  Public Function Clone() As SIGMeasurement
    Dim MyClone As New SIGMeasurement
    Clone(MyClone)
    Return MyClone
  End Function

  ''' <summary>
  ''' The intensity array is copied, so changing the clone's intensities leaves the source
  ''' untouched; the spectrometer measurement and the illumination settings are copied as
  ''' references, so both views share those objects.
  ''' </summary>
  Friend Shared Sub CloneSIGMeasBaseMembers(ByRef MyClone As SIGMeasurement, ByVal MySource As SIGMeasurement)
    With MyClone
      .mFlatFieldCalibrationID = MySource.mFlatFieldCalibrationID
      .mScanSortSeq = MySource.mScanSortSeq
      .mRotationFlag = MySource.mRotationFlag
      .mInclinationAngleDeg = MySource.mInclinationAngleDeg
      .mAzimuthXAngleDeg = MySource.mAzimuthXAngleDeg
      .mInclinationPhysicalAngleDeg = MySource.mInclinationPhysicalAngleDeg
      .mAzimuthXPhysicalAngleDeg = MySource.mAzimuthXPhysicalAngleDeg
      .mIntensity = If(MySource.mIntensity Is Nothing, Nothing, CType(MySource.mIntensity.Clone(), Single()))
      .mMaxGrayLevel = MySource.mMaxGrayLevel
      .mCatagory = MySource.mCatagory
      .mSpectrometerMeasurement = MySource.mSpectrometerMeasurement
      .mIllumOnAPlaneSettings = MySource.mIllumOnAPlaneSettings
      .mCx = MySource.mCx : .mCy = MySource.mCy : .mCCT = MySource.mCCT
      .mSpectCx = MySource.mSpectCx : .mSpectCy = MySource.mSpectCy : .mSpectCCT = MySource.mSpectCCT
      .mCRI = MySource.mCRI
      .RSTypeNumber = MySource.RSTypeNumber
    End With
  End Sub

#Region "  overload Operators "

  Public Shared Operator +(ByVal Measurement1 As SIGMeasurement, ByVal Measurement2 As SIGMeasurement) As SIGMeasurement
    ' Pixel by pixel sums of the images both have (of one size), with the first one's settings; the
    ' intensities add up.
    Dim sums(2)(,) As Single
    ' The largest absolute sum over all three images, so one scale serves every component stored
    ' below.
    Dim maxValue As Single = 0
    For Each tv As TristimlusType In New TristimlusType() {TristimlusType.TrisX, TristimlusType.TrisY, TristimlusType.TrisZ}
      ' A component is skipped unless both operands have an image for it; its slot in sums then
      ' stays Nothing, which ToShort passes on as Nothing. The loops take their bounds from the
      ' first image.
      If Measurement1.GetTristimulusArray(tv) Is Nothing OrElse Measurement2.GetTristimulusArray(tv) Is Nothing Then Continue For
      Dim a As Single(,) = Measurement1.GetTristimulusArrayF(tv), b As Single(,) = Measurement2.GetTristimulusArrayF(tv)
      Dim sum(a.GetUpperBound(0), a.GetUpperBound(1)) As Single
      For col As Integer = 0 To a.GetUpperBound(0)
        For row As Integer = 0 To a.GetUpperBound(1)
          sum(col, row) = a(col, row) + b(col, row)
          maxValue = Math.Max(maxValue, Math.Abs(sum(col, row)))
        Next
      Next
      sums(tv) = sum
    Next
    ' Sums are stored as Short in steps of scale, so the largest magnitude maps to 32767. Example:
    ' a peak of 65534 gives a scale of 2 and a sum of 1000 is stored as 500. With no image summed,
    ' or only zeros, the scale is 1.
    Dim scale As Single = If(maxValue > 0, maxValue / 32767, 1)
    Dim result As SIGMeasurement = Measurement1.Clone()
    result.SetTristimulusArrays(ToShort(sums(0), scale), ToShort(sums(1), scale), ToShort(sums(2), scale), scale)
    ' Intensities are added from the operands' stored values, not from the new images; an operand
    ' without an intensity array counts as 0 through the Intensity getter.
    For tv As Integer = 0 To 2
      result.mIntensity(tv) = Measurement1.Intensity(CType(tv, TristimlusType)) + Measurement2.Intensity(CType(tv, TristimlusType))
    Next
    Return result
  End Operator

  ''' <summary>
  ''' Each value is divided by the step and rounded with Math.Round (halves to even) before CShort;
  ''' with the scale the + operator picks, every quotient stays within plus or minus 32767.
  ''' </summary>
  Private Shared Function ToShort(ByVal values As Single(,), ByVal scale As Single) As Short(,)
    If values Is Nothing Then Return Nothing
    Dim result(values.GetUpperBound(0), values.GetUpperBound(1)) As Short
    For col As Integer = 0 To values.GetUpperBound(0)
      For row As Integer = 0 To values.GetUpperBound(1)
        result(col, row) = CShort(Math.Round(values(col, row) / scale))
      Next
    Next
    Return result
  End Function

  ''' <summary>
  ''' The factor-first form forwards to the overload below, so both operand orders give the same
  ''' result.
  ''' </summary>
  Public Shared Operator *(ByVal ScaleFactor As Single, ByVal Measurement1 As SIGMeasurement) As SIGMeasurement
    Return Measurement1 * ScaleFactor
  End Operator

  Public Shared Operator *(ByVal Measurement1 As SIGMeasurement, ByVal ScaleFactor As Single) As SIGMeasurement
    ' The images and intensities times the factor (through the images' scale factor).
    Dim result As SIGMeasurement = Measurement1.Clone()
    ' Only the scale factor changes; the stored pixel values are not touched.
    result.TrisScaleFactor = Measurement1.TrisScaleFactor * ScaleFactor
    For tv As Integer = 0 To 2
      result.mIntensity(tv) = Measurement1.Intensity(CType(tv, TristimlusType)) * ScaleFactor
    Next
    Return result
  End Operator

#End Region

#Region " Read from Database "

  ''' <summary>
  ''' Picks the reader for RSVersion; a version outside the three cases reads nothing, but
  ''' RSTypeNumber is still taken from the model.
  ''' </summary>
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

  ''' <summary>
  ''' As the overload above with one tristimulus image added; the v60 path takes no component.
  ''' </summary>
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

  ''' <summary>
  ''' The whole view is read first, then the data for the one component.
  ''' </summary>
  Private Sub ReadRS7Meas(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)

    Me.ReadRS7Meas(MeasurementID)
    Me.GetRS7DataFromTV(MeasurementID, TristimulusValue)
  End Sub

#End Region

#Region " Read Riprosan 6 "

  Private Sub ReadRS6Meas(ByVal MeasurementID As Integer)
  End Sub

  ''' <summary>
  ''' Reads only the Measurement row, through a parameterized query; images come from the overload
  ''' below. An ID with no row throws ArgumentException instead of leaving the fields at their
  ''' defaults.
  ''' </summary>
  Private Sub ReadRS8Meas(ByVal MeasurementID As Integer)
    Dim NbrCols As Integer
    Dim NbrRows As Integer

    Using command As SqlCeCommand = SIGApplication.SourceModel.connection.CreateCommand()
      command.CommandText = "SELECT * FROM Measurement WHERE MeasurementID = @MeasurementID"
      command.Parameters.AddWithValue("@MeasurementID", MeasurementID)
      Using reader As SqlCeDataReader = command.ExecuteReader()
        If Not reader.Read() Then Throw New ArgumentException("The source model has no measurement " & MeasurementID & ".")
        ReadBasicRS8Info(reader, NbrCols, NbrRows)
      End Using
    End Using
    Me.RSTypeNumber = SIGApplication.SourceModel.gRSMModelType
  End Sub

  ''' <summary>
  ''' The row is read first so settings, units and intensities are in place, then the first row of
  ''' the image table for this component is used. A NULL image leaves that component and
  ''' TrisScaleFactor as they were; otherwise the scale factor is set after the array.
  ''' </summary>
  Private Sub ReadRS8Meas(ByVal MeasurementID As Integer, ByVal TristimulusValue As MeasurementBase.TristimlusType)
    Me.ReadRS8Meas(MeasurementID)

    'Read Image Data from the Database
    Dim row As DataRow = Me.GetImage(MeasurementID, TristimulusValue).Rows(0)
    If Not Convert.IsDBNull(row("Image")) Then
      Me.SetTristimulusArray(TristimulusValue, CType(CInt(row("CompressionFormat")), CompressedFormat), CType(row("Image"), Byte()), CInt(row("NbrCols")), CInt(row("NbrRows")))
      Me.TrisScaleFactor = CSng(row("TrisScaleFactor"))
    End If
  End Sub

  ''' <summary>
  ''' Nullable numeric columns pass through Number, so NULL reads as 0; MeasurementID and Category
  ''' are converted directly and must hold values. Units are fixed rather than read: millimetre
  ''' pixels, a spherical goniometer and luminance in cd/m2, which PixelAreaM2 and CalcIntensity
  ''' then rely on.
  ''' </summary>
  Private Sub ReadBasicRS8Info(ByVal rsSysInfoMeas As SqlCeDataReader, ByRef NbrCols As Integer, ByRef NbrRows As Integer)
    With rsSysInfoMeas
      Me.DatabaseID = CInt(.Item("MeasurementID"))
      mCatagory = CType(CInt(.Item("Category")), CatagoryEnum)
      mScanSortSeq = CInt(Number(.Item("ScanSortSeq")))
      mInclinationAngleDeg = CSng(Number(.Item("InclinationAngleDeg")))
      mAzimuthXAngleDeg = CSng(Number(.Item("AzimuthXAngleDeg")))
      mInclinationPhysicalAngleDeg = mInclinationAngleDeg
      mAzimuthXPhysicalAngleDeg = mAzimuthXAngleDeg
      NbrCols = CInt(Number(.Item("NbrCols")))
      NbrRows = CInt(Number(.Item("NbrRows")))
      Me.CenterCol = CInt(Number(.Item("CenterCol")))
      Me.CenterRow = CInt(Number(.Item("CenterRow")))
      Me.ScaleFactorCol = CSng(Number(.Item("ScaleFactorCol")))
      Me.ScaleFactorRow = CSng(Number(.Item("ScaleFactorRow")))
      Me.DistanceUnit = DistanceUnitType.Millimeters
      Me.GoniType = GoniometerType.Spherical
      Me.PhotometricTerm = PhotometricTermType.Luminance
      Me.PhotometricUnit = PhotometricUnitType.Luminance_CandelaPerMeter
      ReDim mIntensity(2)
      mIntensity(TristimlusType.TrisX) = CSng(Number(.Item("IntensityX")))
      mIntensity(TristimlusType.TrisY) = CSng(Number(.Item("IntensityY")))
      mIntensity(TristimlusType.TrisZ) = CSng(Number(.Item("IntensityZ")))
      mCx = CSng(Number(.Item("Cx"))) : mCy = CSng(Number(.Item("Cy"))) : mCCT = CSng(Number(.Item("CCT"))) : mCRI = CSng(Number(.Item("CRI")))
      ' The spectrum is optional; when it is present, WavelengthBeg and WavelengthEnd are
      ' converted without Number and must not be NULL.
      If Not Convert.IsDBNull(.Item("Spectrum")) Then
        mSpectrometerMeasurement = SourceModelClass.ReadSpectrum(CType(.Item("Spectrum"), Byte()), CSng(.Item("WavelengthBeg")), CSng(.Item("WavelengthEnd")))
      End If
      If Not Convert.IsDBNull(.Item("MeasurementDateTime")) Then Me.MeasurementDateTime = CDate(.Item("MeasurementDateTime"))
    End With
  End Sub

  ''' <summary>
  ''' DBNull becomes an Integer 0 boxed as Object, which the callers' CInt or CSng turn into a 0 of
  ''' their own type.
  ''' </summary>
  Private Shared Function Number(ByVal field As Object) As Object
    If Convert.IsDBNull(field) Then Return 0
    Return field
  End Function

#End Region

#End Region

#Region "Write To Database"

  'Does not include Image Data
  Public Sub WriteToDatabase(ByVal compressionFormat As CompressedFormat, ByVal compressionLevel As Long, ByVal cameraDistance As Single)

  End Sub

#End Region

  ''' <summary>
  ''' Stored as the Integer Category column; the source model's queries treat Category = 0
  ''' (Measurement) as the views whose intensities are checked and computed.
  ''' </summary>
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
