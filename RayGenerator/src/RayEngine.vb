#Region "Imports"

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports SybeRio
Imports SybeRio.Interpolation
Imports SybeRioCS
Imports System.Data.SqlServerCe
Imports System.Collections.Specialized

#End Region ' Imports

''' <summary>
''' Produces rays from a measured light source. Generation range, source placement, spectral and
''' origin settings are exposed as properties, and rays are pulled one at a time through GetNextRay.
''' </summary>
Public Class RayEngine
    Inherits Object

#Region "Structures"
    ''' <summary>
    ''' Private nested class that pairs a SIGMeasurement with a RotationMatrix, so only RayEngine
    ''' can create one.
    ''' </summary>
    Private Class RayTraceMeasurement
        Inherits SIGMeasurement
        Public Property RotationMatrix() As RotationMatrix
            Get
                Return _RotationMatrix
            End Get
            Set(ByVal value As RotationMatrix)
                _RotationMatrix = value
            End Set
        End Property 'RotationMatrix()
        Private _RotationMatrix As RotationMatrix
        Public Sub New()
            MyBase.New()
        End Sub 'New()
        Public Sub New(ByVal Meas As Measurement, ByVal Matrix As RotationMatrix)
            ' MyBase.New has to be the first statement of a constructor, so the matrix can only be
            ' stored after the base part has been built from Meas.
            MyBase.New(Meas)
            RotationMatrix = Matrix
        End Sub 'New(ByVal Meas As Measurement, ByVal Matrix As RotationMatrix)
    End Class 'RayTraceMeasurement

    ''' <summary>
    ''' Public value type. The samples(,) grid of GetSampledFarFieldIntensity stores the three
    ''' values inline, and reading an element yields a copy, so changing a field of that copy does
    ''' not write back into the array.
    ''' </summary>
    Public Structure stTrisIntensity
        Public trisXIntensity As Single
        Public trisYIntensity As Single
        Public trisZIntensity As Single
    End Structure 'stTrisIntensity

    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, so PixelSum and PixelNbr are open to
    ''' all code in RayEngine even though the structure itself is Private.
    ''' </summary>
    Private Structure PixelSumStructure
        ''' <summary>
        ''' UInt32 runs from 0 to 4,294,967,295. If each added value is a byte of at most 255, the
        ''' total fits for 16,843,009 full-scale pixels (4,294,967,295 / 255). With Visual Basic's
        ''' default integer overflow checks, going past that throws OverflowException.
        ''' </summary>
        Dim PixelSum As UInt32
        ''' <summary>
        ''' Signed Integer, so the count tops out at 2,147,483,647.
        ''' </summary>
        Dim PixelNbr As Integer
    End Structure 'PixelSumStructure

    ''' <summary>
    ''' Despite the name this is a Class, a reference type. mRange and every holder of the same
    ''' reference share one instance, so a change made through one is seen through all.
    ''' </summary>
    Private Class AnalysisRangeStructure
        Private _InclinationBegDeg As Single
        Private _InclinationEndDeg As Single
        Private _AzimuthXBegDeg As Single
        Private _AzimuthXEndDeg As Single
        Private _InclinationBeg As Single
        Private _InclinationEnd As Single
        Private _AzimuthXBeg As Single
        Private _AzimuthXEnd As Single
        Private _AnalysisInclinationBeg As Single
        Private _AnalysisInclinationEnd As Single
        Private _AnalysisInclinationStep As Single
        Private _AnalysisInclinationNbrSteps As Integer
        Private _AnalysisAzimuthXBeg As Single
        Private _AnalysisAzimuthXEnd As Single
        Private _AnalysisAzimuthXStep As Single
        Private _AnalysisAzimuthXSteps As Integer
        Private _RaysPerUnitFlux As Single
        Private _AnalyzedRatio As Single
        Private _RayFlux As Single
        Private _SourceFlux As Single

        Public Property InclinationBegDeg() As Single
            Get
                Return _InclinationBegDeg
            End Get
            Set(ByVal Value As Single)
                _InclinationBegDeg = Value
            End Set
        End Property 'InclinationBegDeg() As Single

        Public Property InclinationEndDeg() As Single
            Get
                Return _InclinationEndDeg
            End Get
            Set(ByVal Value As Single)
                _InclinationEndDeg = Value
            End Set
        End Property 'InclinationEndDeg() As Single

        Public Property AzimuthXBegDeg() As Single
            Get
                Return _AzimuthXBegDeg
            End Get
            Set(ByVal Value As Single)
                _AzimuthXBegDeg = Value
            End Set
        End Property 'AzimuthXBegDeg() As Single

        Public Property AzimuthXEndDeg() As Single
            Get
                Return _AzimuthXEndDeg
            End Get
            Set(ByVal Value As Single)
                _AzimuthXEndDeg = Value
            End Set
        End Property 'AzimuthXEndDeg() As Single

        Public Property InclinationBeg() As Single
            Get
                Return _InclinationBeg
            End Get
            Set(ByVal Value As Single)
                _InclinationBeg = Value
            End Set
        End Property 'InclinationBeg() As Single

        Public Property InclinationEnd() As Single
            Get
                Return _InclinationEnd
            End Get
            Set(ByVal Value As Single)
                _InclinationEnd = Value
            End Set
        End Property 'InclinationEnd() As Single

        Public Property AzimuthXBeg() As Single
            Get
                Return _AzimuthXBeg
            End Get
            Set(ByVal Value As Single)
                _AzimuthXBeg = Value
            End Set
        End Property 'AzimuthXBeg() As Single

        Public Property AzimuthXEnd() As Single
            Get
                Return _AzimuthXEnd
            End Get
            Set(ByVal Value As Single)
                _AzimuthXEnd = Value
            End Set
        End Property 'AzimuthXEnd() As Single

        Public Property AnalysisInclinationBeg() As Single
            Get
                Return _AnalysisInclinationBeg
            End Get
            Set(ByVal Value As Single)
                _AnalysisInclinationBeg = Value
            End Set
        End Property 'AnalysisInclinationBeg() As Single

        Public Property AnalysisInclinationEnd() As Single
            Get
                Return _AnalysisInclinationEnd
            End Get
            Set(ByVal Value As Single)
                _AnalysisInclinationEnd = Value
            End Set
        End Property 'AnalysisInclinationEnd() As Single

        Public Property AnalysisInclinationStep() As Single
            Get
                Return _AnalysisInclinationStep
            End Get
            Set(ByVal Value As Single)
                _AnalysisInclinationStep = Value
            End Set
        End Property 'AnalysisInclinationStep() As Single

        Public Property AnalysisInclinationNbrSteps() As Integer
            Get
                Return _AnalysisInclinationNbrSteps
            End Get
            Set(ByVal Value As Integer)
                _AnalysisInclinationNbrSteps = Value
            End Set
        End Property 'AnalysisInclinationNbrSteps() As Integer

        Public Property AnalysisAzimuthXBeg() As Single
            Get
                Return _AnalysisAzimuthXBeg
            End Get
            Set(ByVal Value As Single)
                _AnalysisAzimuthXBeg = Value
            End Set
        End Property 'AnalysisAzimuthXBeg() As Single

        Public Property AnalysisAzimuthXEnd() As Single
            Get
                Return _AnalysisAzimuthXEnd
            End Get
            Set(ByVal Value As Single)
                _AnalysisAzimuthXEnd = Value
            End Set
        End Property 'AnalysisAzimuthXEnd() As Single

        Public Property AnalysisAzimuthXStep() As Single
            Get
                Return _AnalysisAzimuthXStep
            End Get
            Set(ByVal Value As Single)
                _AnalysisAzimuthXStep = Value
            End Set
        End Property 'AnalysisAzimuthXStep() As Single

        Public Property AnalysisAzimuthXSteps() As Integer
            Get
                Return _AnalysisAzimuthXSteps
            End Get
            Set(ByVal Value As Integer)
                _AnalysisAzimuthXSteps = Value
            End Set
        End Property 'AnalysisAzimuthXSteps() As Integer

        Public Property RaysPerUnitFlux() As Single
            Get
                Return _RaysPerUnitFlux
            End Get
            Set(ByVal Value As Single)
                _RaysPerUnitFlux = Value
            End Set
        End Property 'RaysPerUnitFlux() As Single

        Public Property AnalyzedRatio() As Single
            Get
                Return _AnalyzedRatio
            End Get
            Set(ByVal Value As Single)
                _AnalyzedRatio = Value
            End Set
        End Property 'AnalyzedRatio() As Single

        Public Property RayFlux() As Single
            Get
                Return _RayFlux
            End Get
            Set(ByVal Value As Single)
                _RayFlux = Value
            End Set
        End Property 'RayFlux() As Single

        Public Property SourceFlux() As Single
            Get
                Return _SourceFlux
            End Get
            Set(ByVal Value As Single)
                _SourceFlux = Value
            End Set
        End Property 'SourceFlux() As Single

        ''' <summary>
        ''' Sets nothing, so every angle, step, ratio and flux starts at 0 and both step counts
        ''' start at 0.
        ''' </summary>
        Public Sub New()
        End Sub 'New()
    End Class 'AnalysisRangeStructure

#End Region ' Structures

#Region "Region Type Declarations"

    ''' <summary>
    ''' Members are numbered 0 and 1 in order, so RightHanded is what an unset field such as
    ''' mCoordinateSystem holds. Inserting or reordering members changes the numbers behind them.
    ''' </summary>
    Public Enum CoordinateSystemEnum
        RightHanded
        LeftHanded
    End Enum 'CoordinateSystemEnum

    ''' <summary>
    ''' The values are fixed explicitly. Undefined is -1, so an unset field or Nothing of this type
    ''' is SIG (0), not Undefined. Undefined has to be assigned on purpose.
    ''' </summary>
    Public Enum MachineTypes
        Undefined = -1
        SIG = 0
        FPMS = 1
        NFMS = 2
    End Enum 'MachineTypes

    ''' <summary>
    ''' Numbered implicitly from 0, so Measured is what an unset mSpectralGenerationMethod holds.
    ''' Adding a member anywhere but the end shifts the numbers of the members after it.
    ''' </summary>
    Public Enum SpectralGenerationMethodEnum
        Measured
        UserSupplied
        BlackBody
        NarrowBand
        StdIlluminant
        UseAttached
    End Enum 'SpectralGenerationMethodEnum

    ''' <summary>
    ''' GlobalSPD is 0, so an unset mSpectralAdjustmentMethod holds GlobalSPD.
    ''' </summary>
    Public Enum SpectralAdjustmentMethodEnum
        GlobalSPD
        AdjustByViewAngle
        AdjustByEmmisionLocation
    End Enum 'SpectralAdjustmentMethodEnum

    ''' <summary>
    ''' Undefined comes first, so it is 0 and is what an unset mRayOriginationMethod holds. Members
    ''' added anywhere but the end shift the numbers of the ones after them.
    ''' </summary>
    Public Enum RayOriginationMethodEnum
        Undefined
        ClosestToAxisX
        ClosestToAxisY
        ClosestToAxisZ
        OnSphereSurface
        OnXCylinderSurface
        OnYCylinderSurface
        OnZCylinderSurface
        OnXPlane
        OnYPlane
        OnZPlane
        OnBoxSurface
    End Enum 'RayOriginationMethodEnum

    ''' <summary>
    ''' TrisX is 0, so an unset mRayColorType holds TrisX.
    ''' </summary>
    Public Enum RayColorTypeEnum
        TrisX
        TrisY
        TrisZ
        TrisColor
        Spectral
        Monochrome
    End Enum 'RayColorTypeEnum

#End Region ' Region Type Declarations

#Region "Events"

    Public Event UpdatingRayList (ByVal Caller As Object, ByVal e As RayStatusEventArg)
    Public Event UpdatingLUT (ByVal Caller As Object, ByVal Msg As String)
    Public Event LUTInitialized (ByVal Caller As Object)

#End Region ' Events

#Region "Fields"

    ' used to store the range that the measurement will be analyzed
    Private mRange As AnalysisRangeStructure
    ' used to store the measurement descriptions.  key=Measurement ID
    Friend mMeasurementList As Dictionary ( Of UShort, MeasurementDirection )
    ' stores ray directions to be used when pulling rays
    Private mRayQueue As List ( Of RayDirection )
    ' used to store the index of the next ray to pull from the RayQueue object
    Private mRayIndex As Integer
    ' used to store the measurement index
    Private mCurrentDatabaseID As UInt32
    ' used to store the orientation of a measurement
    Private mRotationMatrixLeftHanded As RotationMatrix
    Private mRotationMatrixRightHanded As RotationMatrix
    Private mRotationMatrixRightHandedOpposite As RotationMatrix
    Private mRotationMatrixLeftHandedOpposite As RotationMatrix
    ' used to store the current measurment
    Private mCurrentMeasurement As SIGMeasurement
    ''' <summary>
    ''' Shared, so every RayEngine in the process draws from one System.Random sequence, and
    ''' replacing or reseeding it affects all engines. System.Random is not safe for concurrent use,
    ''' so engines on different threads must not call it at the same time.
    ''' </summary>
    Friend Shared RandomNumber As New Random

    Private mRectMeasurement As MeasurementF
    Private Bilinear As New Linear

    ' used to keep track of the measurements to interpolate between
    ' inclinations used when creating interpolated measurements to fill in data gaps along the inclination direction in spherical measurements
    Private mNextInclinationStepToCreate As Integer

    ' used to store the [global] spectrul power distribution
    Private mSpectralPowerDistribution As SpectralPowerDistribution

    ' used to store the global spectrometer measurement
    Private mSpectrometerMeasurementGlobal As SpectrometerMeasurement
    ' used to store the global spectral queue
    Private mSPDQueue As List ( Of SpectralPowerDistribution )

    ' allows for SPD and data interval mis-match
    ' should not be set to low
    ' if it is set to low processing will be significantly slower
    Private _SpectralDUVTolerance As Single

    Private IntegratedSPD() As Double
    Private RGBFactor() As Single

    ''' <summary>
    ''' Byte elements, so every gray level lies in the range 0 to 255.
    ''' </summary>
    Private GrayLevelArray (,) As Byte 
    ''' <summary>
    ''' Shared, so there is one value per process rather than one per engine. It starts at 0, the
    ''' same as the default of the constructor's optional argument.
    ''' </summary>
    Private Shared mProSourceVer As Integer = 0

#End Region ' Fields

    Public Property SpectralDUVTolerance() As Single
        Get
            Return _SpectralDUVTolerance
        End Get
        Set(ByVal Tolerance As Single)
            _SpectralDUVTolerance = Tolerance
        End Set
    End Property 'SpectralDUVTolerance() As Single

    Public Function RectangularMeasurement() As MeasurementF
        If mRectMeasurement Is Nothing AndAlso mMeasurementList IsNot Nothing Then mRectMeasurement = BuildRectangularMeasurement()
        Return mRectMeasurement
    End Function 'RectangularMeasurement() As MeasurementF

#Region "Properties"
    Public Property ProSourceVersion() As String
        Get
            Return mProSourceVer.ToString()
        End Get
        Set(ByVal Value As String)
            mProSourceVer = CInt(Val(Value))
        End Set
    End Property 'ProSourceVersion() As String

    Public Function GetIntegratedSPD() As SpectrometerMeasurement
        ' The model's own integrated spectrum where it stores one, else the sum of its views' spectra.
        If mSourceModel Is Nothing Then Return Nothing
        If mSpectrometerMeasurementGlobal Is Nothing Then
            Dim stored As DataTable = mSourceModel.gMeasurementTA.GetIntegratedSpectrum()
            If stored.Rows.Count > 0 Then
                Dim row As DataRow = stored.Rows(0)
                mSpectrometerMeasurementGlobal = SourceModelClass.ReadSpectrum(CType(row("Spectrum"), Byte()), CSng(row("WavelengthBeg")), CSng(row("WavelengthEnd")))
            Else
                mSpectrometerMeasurementGlobal = CalculateTotalSpectrum()
            End If
        End If
        Return mSpectrometerMeasurementGlobal
    End Function 'GetIntegratedSPD() As SpectrometerMeasurement

#Region "Spherical Variables"
    ' used to store the useage of the cylindrical endcaps
    ' enabled true for a spherical source and false for an elipsoidal source
    Private mUseCylindricalEndCaps As Boolean
    Public Property UseCylindricalEndCaps() As Boolean
        Get
            Return mUseCylindricalEndCaps
        End Get
        Set(ByVal Value As Boolean)
            mUseCylindricalEndCaps = Value
        End Set
    End Property 'UseCylindricalEndCaps() As Boolean

    ' values used to store the bounding box of the movement of the source
    Private mBoundingBoxLowerLimitX As Single
    Public Property BoundingBoxLowerLimitX() As Single
        Get
            Return mBoundingBoxLowerLimitX
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxLowerLimitX = Value
        End Set
    End Property 'BoundingBoxLowerLimitX() As Single

    Private mBoundingBoxLowerLimitY As Single
    Public Property BoundingBoxLowerLimitY() As Single
        Get
            Return mBoundingBoxLowerLimitY
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxLowerLimitY = Value
        End Set
    End Property 'BoundingBoxLowerLimitY() As Single

    Private mBoundingBoxLowerLimitZ As Single
    Public Property BoundingBoxLowerLimitZ() As Single
        Get
            Return mBoundingBoxLowerLimitZ
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxLowerLimitZ = Value
        End Set
    End Property 'BoundingBoxLowerLimitZ() As Single

    Private mBoundingBoxUpperLimitX As Single
    Public Property BoundingBoxUpperLimitX() As Single
        Get
            Return mBoundingBoxUpperLimitX
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxUpperLimitX = Value
        End Set
    End Property 'BoundingBoxUpperLimitX() As Single

    Private mBoundingBoxUpperLimitY As Single
    Public Property BoundingBoxUpperLimitY() As Single
        Get
            Return mBoundingBoxUpperLimitY
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxUpperLimitY = Value
        End Set
    End Property 'BoundingBoxUpperLimitY() As Single

    Private mBoundingBoxUpperLimitZ As Single
    Public Property BoundingBoxUpperLimitZ() As Single
        Get
            Return mBoundingBoxUpperLimitZ
        End Get
        Set(ByVal Value As Single)
            mBoundingBoxUpperLimitZ = Value
        End Set
    End Property 'BoundingBoxUpperLimitZ() As Single
    ' bounding box for the cylindrical end caps
    Private mCylindricalEndCapLowerLimit As Single
    Public Property CylindricalEndCapLowerLimit() As Single
        Get
            Return mCylindricalEndCapLowerLimit
        End Get
        Set(ByVal Value As Single)
            mCylindricalEndCapLowerLimit = Value
        End Set
    End Property 'CylindricalEndCapLowerLimit() As Single

    Private mCylindricalEndCapUpperLimit As Single
    Public Property CylindricalEndCapUpperLimit() As Single
        Get
            Return mCylindricalEndCapUpperLimit
        End Get
        Set(ByVal Value As Single)
            mCylindricalEndCapUpperLimit = Value
        End Set
    End Property 'CylindricalEndCapUpperLimit() As Single

#End Region ' Spherical Source Variables

#Region "Source information"
    ' these propertites can be set before the first call to GetNextRay
    Private mDatabaseName As String
    Public ReadOnly Property RSM_FileName() As String
        Get
            Return mDatabaseName
        End Get
    End Property 'RSM_FileName() As String

    Public Sub ReleaseRayGeneratorMemory()
        EndRayGen()
        mMeasurementList = Nothing
        mDirections = Nothing
        mSolidAngles = Nothing
        mRectMeasurement = Nothing
        MeasurementLUT = Nothing
        RayTraceLUTList = Nothing
        mMeasurementHandler = New MeasurementHandler(Me)
        GC.Collect()
    End Sub 'ReleaseRayGeneratorMemory()

    Public Sub RSMOpenAndConnect(ByVal rsmFileName As String, ByVal conn As SqlCeConnection)
        ' Opens the model (a file that is no source model is refused by SourceModelClass), brings an older one up
        ' to date and reads its views, their intensities and its flux.
        Dim model As New SourceModelClass
        model.ConnecttoDB(rsmFileName, conn)
        mSourceModel = model
        gSourceModel = model
        mDatabaseName = rsmFileName
        mSpectrometerMeasurementGlobal = Nothing
        mRectMeasurement = Nothing
        mMeasurementHandler = New MeasurementHandler(Me)
        BuildMeasurementList()
        mMeasuredFlux = CalculateTotalFlux().Y
        If mSourceFlux = 0 Then mSourceFlux = mMeasuredFlux
    End Sub 'RSMOpenAndConnect(ByVal rsmFileName As String, ByVal conn As SqlCeConnection)

    ' Receiving responce and bad ray file name.
    Private mOutputFileName As String
    Public Property OutputFileName() As String
        Get
            Return mOutputFileName
        End Get
        Set(ByVal FileName As String)
            mOutputFileName = FileName
        End Set
    End Property 'OutputFileName() As String
    Private mNbrOfRaysToGenerate As Long
    Public Property NbrOfRaysToGenerate() As Long
        Get
            Return mNbrOfRaysToGenerate
        End Get
        Set(ByVal Value As Long)
            mNbrOfRaysToGenerate = Value
        End Set
    End Property 'NbrOfRaysToGenerate() As Long
    ' stores the number of rays to generate to fill the specs in terms of area and view angle
    Private mNbrOfRaysExpectedtoGenerate As Long
    ''' <summary>
    ''' Read-only from outside, so only code inside RayEngine can change this count. The same
    ''' applies to NbrOfRaysActuallyGenerated.
    ''' </summary>
    Public ReadOnly Property NbrOfRaysExpectedtoGenerate() As Long
        Get
            Return mNbrOfRaysExpectedtoGenerate
        End Get
    End Property 'NbrOfRaysExpectedtoGenerate() As Long
    ' stores the numbers of rays actually generated.
    Private mNbrOfRaysActuallyGenerated As Long
    Public ReadOnly Property NbrOfRaysActuallyGenerated() As Long
        Get
            Return mNbrOfRaysActuallyGenerated
        End Get
    End Property 'NbrOfRaysActuallyGenerated() As Long

    Private mSpectralGenerationMethod As RayEngine.SpectralGenerationMethodEnum
    Public Property SpectralGenerationMethod() As RayEngine.SpectralGenerationMethodEnum
        Get
            Return mSpectralGenerationMethod
        End Get
        Set(ByVal Value As RayEngine.SpectralGenerationMethodEnum)
            mSpectralGenerationMethod = Value
        End Set
    End Property 'SpectralGenerationMethod() As RayEngine.SpectralGenerationMethodEnum

    Private mSpectralAdjustmentMethod As RayEngine.SpectralAdjustmentMethodEnum
    Public Property SpectralAdjustmentMethod() As RayEngine.SpectralAdjustmentMethodEnum
        Get
            Return mSpectralAdjustmentMethod
        End Get
        Set(ByVal Value As RayEngine.SpectralAdjustmentMethodEnum)
            mSpectralAdjustmentMethod = Value
        End Set
    End Property 'SpectralAdjustmentMethod() As RayEngine.SpectralAdjustmentMethodEnum

    Public ReadOnly Property ColorScan() As Boolean
        Get
            Return mSourceModel IsNot Nothing AndAlso mSourceModel.SourceInfo.ColorScan
        End Get
    End Property 'ColorScan() As Boolean
    Public ReadOnly Property SpectralDataIncluded() As Boolean
        Get
            If mSourceModel Is Nothing Then Return False
            Return mSourceModel.SourceInfo.SpectralMeasurementIncluded OrElse CInt(mSourceModel.gMeasurementTA.CountSpectra()) > 0
        End Get
    End Property 'SpectralDataIncluded() As Boolean
    Public ReadOnly Property DateScanned() As DateTime
        Get
            If mSourceModel Is Nothing Then Return Nothing
            Dim scanned As DateTime
            If DateTime.TryParse(mSourceModel.SourceInfo.DateScanned, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, scanned) Then Return scanned
            Return GetMeasurementDateTime(mSourceModel.connection)
        End Get
    End Property 'DateScanned() As DateTime
    Public ReadOnly Property NumberOfMeasurements() As Integer
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.SourceInfo.NumMeasurement
        End Get
    End Property 'NumberOfMeasurements() As Integer
    Public Property SPD_User() As SpectrometerMeasurement
        Get
            Return mSPDUser
        End Get
        Set(ByVal Value As SpectrometerMeasurement)
            mSPDUser = Value
        End Set
    End Property 'SPD_User() As SpectrometerMeasurement

    Private mRayColorType As RayEngine.RayColorTypeEnum
    Public Property RayColorType() As RayEngine.RayColorTypeEnum
        Get
            Return mRayColorType
        End Get
        Set(ByVal Value As RayEngine.RayColorTypeEnum)
            mRayColorType = Value
        End Set
    End Property 'RayColorType() As RayEngine.RayColorTypeEnum

    Private mCoordinateSystem As RayEngine.CoordinateSystemEnum
    Public Property CoordinateSystem() As RayEngine.CoordinateSystemEnum
        Get
            Return mCoordinateSystem
        End Get
        Set(ByVal Value As RayEngine.CoordinateSystemEnum)
            mCoordinateSystem = Value
        End Set
    End Property 'CoordinateSystem() As RayEngine.CoordinateSystemEnum

    Private mDistanceUnit As DistanceUnitType
    Public Property DistanceUnit() As DistanceUnitType
        Get
            Return mDistanceUnit
        End Get
        Set(ByVal Value As DistanceUnitType)
            mDistanceUnit = Value
        End Set
    End Property 'DistanceUnit() As SybeRio.DistanceUnitType

    Private mRayOriginationMethod As RayEngine.RayOriginationMethodEnum
    Public Property RayOriginationMethod() As RayEngine.RayOriginationMethodEnum
        Get
            Return mRayOriginationMethod
        End Get
        Set(ByVal Value As RayEngine.RayOriginationMethodEnum)
            mRayOriginationMethod = Value
        End Set
    End Property 'RayOriginationMethod() As RayEngine.RayOriginationMethodEnum

    Private mRayOriginationRadius As Single
    Public Property RayOriginationRadius() As Single
        Get
            Return mRayOriginationRadius
        End Get
        Set(ByVal Value As Single)
            mRayOriginationRadius = Value
        End Set
    End Property 'RayOriginationRadius() As Single

    Private mSourceIsRotated As Boolean

    Public Property SourceTranslation() As Vector
        Get
            Return mSourceTranslation
        End Get
        Set(ByVal Value As Vector)
            mSourceTranslation = Value
        End Set
    End Property 'SourceTranslation() As SybeRio.Vector

    Public Property SourceRotation() As Vector
        Get
            Return mSourceRotation
        End Get
        Set(ByVal Value As Vector)
            mSourceRotation = Value
            mSourceIsRotated = Value IsNot Nothing AndAlso (Value.X <> 0 OrElse Value.Y <> 0 OrElse Value.Z <> 0)
        End Set
    End Property 'SourceRotation() As SybeRio.Vector

    Public Property SourceScale() As Vector
        Get
            Return mSourceScale
        End Get
        Set(ByVal Value As Vector)
            mSourceScale = Value
        End Set
    End Property 'SourceScale() As SybeRio.Vector

    Private mSourceFlux As Single
    Public Property SourceFlux() As Single
        Get
            Return mSourceFlux
        End Get
        Set(ByVal Value As Single)
            mSourceFlux = Value
        End Set
    End Property 'SourceFlux() As Single

    Private _WavelengthMin As Single
    Private _WavelengthMax As Single
    Public Property WavelengthMin() As Single
        Get
            Return _WavelengthMin
        End Get
        Set(ByVal Value As Single)
            _WavelengthMin = Value
        End Set
    End Property 'WavelengthMin() As Single
    Public Property WavelengthMax() As Single
        Get
            Return _WavelengthMax
        End Get
        Set(ByVal Value As Single)
            _WavelengthMax = Value
        End Set
    End Property 'WavelengthMax() As Single

    Public Sub SetGenerationRange (ByVal InclinationBeg As Single, ByVal InclinationEnd As Single, ByVal AzimuthXBeg As Single, ByVal AzimuthXEnd As Single)
        ' The part of the sphere rays are generated in, in degrees: inclination from +Z, azimuth from +X.
        mRange.InclinationBegDeg = Math.Max(0, Math.Min(InclinationBeg, InclinationEnd))
        mRange.InclinationEndDeg = Math.Min(180, Math.Max(InclinationBeg, InclinationEnd))
        mRange.AzimuthXBegDeg = AzimuthXBeg
        mRange.AzimuthXEndDeg = If(AzimuthXEnd < AzimuthXBeg, AzimuthXEnd + 360, AzimuthXEnd)
    End Sub 'SetGenerationRange

    ' Return the inclination angle being read;
    Public ReadOnly Property InclinationBegDeg() As Single
        Get
            Return mRange.InclinationBegDeg
        End Get
    End Property 'InclinationBegDeg() As Single

    Public ReadOnly Property InclinationEndDeg() As Single
        Get
            Return mRange.InclinationEndDeg
        End Get
    End Property 'InclinationEndDeg() As Single

    Public ReadOnly Property AzimuthXBegDeg() As Single
        Get
            Return mRange.AzimuthXBegDeg
        End Get
    End Property 'AzimuthXBegDeg() As Single

    Public ReadOnly Property AzimuthXEndDeg() As Single
        Get
            Return mRange.AzimuthXEndDeg
        End Get
    End Property 'AzimuthXEndDeg() As Single

    Public ReadOnly Property RaySetFlux() As Single
        Get
            Return mRange.RayFlux * mNbrOfRaysExpectedtoGenerate
        End Get
    End Property 'RaySetFlux() As Single

    Public ReadOnly Property MeasuredFlux() As Single
        Get
            Return mMeasuredFlux
        End Get
    End Property 'MeasuredFlux() As Single

    ''' <summary>
    ''' Returns exactly what MeasuredFlux returns, with no arithmetic, so the two properties always
    ''' give the same number.
    ''' </summary>
    Public ReadOnly Property MeasuredFluxInWatts() As Single
        Get
            Return MeasuredFlux()
        End Get
    End Property 'MeasuredFluxInWatts() As Single

    Public ReadOnly Property SpectralType() As SpectralResponseType
        Get
            If mSourceModel Is Nothing Then Return SpectralResponseType.Photometric
            Return mSourceModel.SourceInfo.SpectralType
        End Get
    End Property 'SpectralType() As SybeRio.SpectralResponseType

    Public ReadOnly Property RatedFlux() As Single
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.SourceInfo.RatedLumens
        End Get
    End Property 'RatedFlux() As Single

    Private mSetRayIntensityZeroIfOutside As Boolean
    Public Property SetRayIntensityZeroIfOutside() As Boolean
        Get
            Return mSetRayIntensityZeroIfOutside
        End Get
        Set(ByVal Value As Boolean)
            mSetRayIntensityZeroIfOutside = Value
        End Set
    End Property 'SetRayIntensityZeroIfOutside() As Boolean

    Private mCameraDistance As Single
    Private mCameraDistanceSquared As Single
    Private _ApplicationName As String

    Public Property ApplicationName() As String
        Get
            Return _ApplicationName
        End Get
        Set(ByVal Value As String)
            _ApplicationName = Value
        End Set
    End Property 'ApplicationName() As String

#End Region ' Source information

#End Region ' Properties

    Private mInitialized As Boolean
    Private _refStatusForm As StatusForm
    Private mMeasurementHandler As MeasurementHandler
    Private mBoundingBoxCenterX As Single
    Private mBoundingBoxCenterY As Single
    Private mBoundingBoxCenterZ As Single
    Private mTotalSpectrumCancelled As Boolean
    Friend mCancelled As Boolean
    Friend useLinearInterpolationToFillSparseRegions As Boolean
    Private mRRTBufferSize As Integer
    ''' <summary>
    ''' OrderedDictionary is non-generic. Keys and values are Object and must be cast back on
    ''' reading. Entries can be reached either by key or by position in insertion order.
    ''' </summary>
    Private MeasurementLUT As OrderedDictionary
    ''' <summary>
    ''' Each table is a 2-D UShort array, so every stored entry lies in the range 0 to 65,535.
    ''' </summary>
    Private RayTraceLUTList As List(Of UShort(,))
    Private InclinationDegreeStep As Double
    Private AzimuthDegreeStep As Double

    ''' <summary>
    ''' ProSourveVer is optional and defaults to 0, the same value mProSourceVer starts with.
    ''' </summary>
    Public Sub New(Optional ByVal ProSourveVer As Integer = 0)
        mProSourceVer = ProSourveVer
        mRange = New AnalysisRangeStructure
        SetGenerationRange(0, 180, 0, 360)
        mDistanceUnit = DistanceUnitType.Millimeters
        mSourceTranslation = New Vector(0, 0, 0)
        mSourceRotation = New Vector(0, 0, 0)
        mSourceScale = New Vector(1, 1, 1)
        _WavelengthMin = 380
        _WavelengthMax = 780
        _SpectralDUVTolerance = 0.001
        mRRTBufferSize = 32
        mMeasurementHandler = New MeasurementHandler(Me)
    End Sub 'New(Optional ByVal ProSourveVer As Integer = 0)

    ''' <summary>
    ''' Has the shape of Comparison(Of MeasurementDirection), so it can be handed to List.Sort. A
    ''' negative result puts x first, a positive result puts y first, and zero means equal.
    ''' List.Sort is not stable, so measurements that compare equal may come out in any order.
    ''' </summary>
    Friend Function SortByAngleToZAxis(ByVal x As MeasurementDirection, ByVal y As MeasurementDirection) As Integer
        ' Closest to the Z axis first; equal angles by azimuth.
        SortByAngleToZAxis = Math.Sign(x.AngleToZ - y.AngleToZ)
        If SortByAngleToZAxis = 0 Then SortByAngleToZAxis = Math.Sign(x.AzimuthXAngleDeg - y.AzimuthXAngleDeg)
    End Function 'SortByAngleToZAxis

    Friend Property refStatusForm() As StatusForm
        Get
            Return _refStatusForm
        End Get
        Set(ByVal Value As StatusForm)
            _refStatusForm = Value
            mStatusForm = Value
            If Value IsNot Nothing Then AddHandler Value.Cancelled, AddressOf StatusFormCancelled
        End Set
    End Property 'refStatusForm() As StatusForm

    Public Function InitializeRaySet() As Long
        ' Generating rays needs the licence: a refusal generates nothing and says so.
        If CheckSecurity() <> RIHWSty.RZUserAuthentication.UserAuthenticationResult.Authenticated Then
            RaiseEvent StatusUpdate(Me, LICENCE_REFUSED_MESSAGE)
            Return 0
        End If
        Return InitializeBase()
    End Function 'InitializeRaySet() As Long

    Friend Function InitializeBase() As Long
        If mSourceModel Is Nothing Then Throw New InvalidOperationException("No source model is open.")
        mCancelled = False
        mNbrOfRaysActuallyGenerated = 0
        mNbrOfRaysExpectedtoGenerate = 0
        If mMeasurementList Is Nothing Then BuildMeasurementList()
        RotateSource()
        CalculateAngleToZAxis()
        CalculateAnalysisRangeInfo()
        CreateRayQueue()
        mInitialized = True
        Return mNbrOfRaysExpectedtoGenerate
    End Function 'InitializeBase() As Long

    Private Shared Function CheckSecurity() As RIHWSty.RZUserAuthentication.UserAuthenticationResult
        Return RIHWSty.RZUserAuthentication.AuthenticateUser()
    End Function 'CheckSecurity() As RIHWSty.RZUserAuthentication.UserAuthenticationResult

    Friend Sub EndRayGen()
        mInitialized = False
        If mRayQueue IsNot Nothing Then mRayQueue.Clear()
        mRayIndex = 0
        mCurrentMeasurement = Nothing
        If mMeasurementHandler IsNot Nothing Then mMeasurementHandler.Clear()
    End Sub 'EndRayGen

    Public Function GetNextRay() As Ray
        ' The next queued direction: a point of the view's image picked by its luminance, leaving in that
        ' direction with the ray set's flux shared equally.
        If Not mInitialized OrElse mCancelled OrElse mRayQueue Is Nothing OrElse mRayIndex >= mRayQueue.Count Then
            If mInitialized Then EndRayGen()
            GetNextRay = Nothing
            Exit Function
        End If
        Dim queued As RayDirection = mRayQueue(mRayIndex)
        mRayIndex += 1
        mCurrentMeasurement = mMeasurementHandler.GetMeasurement(queued.MeasurementID, TrisTypeOfRays())
        If mMeasurementHandler.Importance(mCurrentMeasurement.DatabaseID) Is Nothing Then CreateImportanceWeghtedArray(mCurrentMeasurement)
        Dim pixel As Integer = GetPixelNbr()
        Dim NewRay As New Ray
        Dim col As Double = (pixel \ mCurrentMeasurement.NbrRows) + RandomNumber.NextDouble() - 0.5
        Dim row As Double = (pixel Mod mCurrentMeasurement.NbrRows) + RandomNumber.NextDouble() - 0.5
        Dim u() As Double = Nothing, v() As Double = Nothing
        ViewAxes(mCurrentMeasurement.InclinationAngleDeg, mCurrentMeasurement.AzimuthXAngleDeg, u, v)
        Dim dc As Double = (col - mCurrentMeasurement.CenterCol) * mCurrentMeasurement.ScaleFactorCol
        Dim dr As Double = (row - mCurrentMeasurement.CenterRow) * mCurrentMeasurement.ScaleFactorRow
        Dim scale As Double = MillimetresTo(mDistanceUnit)
        NewRay.mXPosition = (dc * u(0) + dr * v(0)) * scale
        NewRay.mYPosition = (dc * u(1) + dr * v(1)) * scale
        NewRay.mZPosition = (dc * u(2) + dr * v(2)) * scale
        NewRay.mCosX = queued.Direction(0) : NewRay.mCosY = queued.Direction(1) : NewRay.mCosZ = queued.Direction(2)
        NewRay.mFlux = mRange.RayFlux
        NewRay.mActive = True
        NewRay.mIntensity = GetInterpolatedIntensity(queued.InclinationDeg, queued.AzimuthXDeg, TrisTypeOfRays())
        Dim direction As MeasurementDirection = mMeasurementList(queued.MeasurementID)
        Select Case mRayColorType
            Case RayColorTypeEnum.TrisColor
                ' Y carries the ray's flux, X and Z in the proportions of the view's intensities.
                Dim y As Single = direction(MeasurementBase.TristimlusType.TrisY)
                If y > 0 Then
                    NewRay.FluxX = CSng(mRange.RayFlux * direction(MeasurementBase.TristimlusType.TrisX) / y)
                    NewRay.FluxZ = CSng(mRange.RayFlux * direction(MeasurementBase.TristimlusType.TrisZ) / y)
                End If
                NewRay.FluxY = mRange.RayFlux
                NewRay.mWavelength_nm = 555
            Case RayColorTypeEnum.Spectral
                Dim lumensPerWatt As Single
                NewRay.mWavelength_nm = SelectWavelengthFromModifiedSpectrum(New CIEColor(direction(MeasurementBase.TristimlusType.TrisX), direction(MeasurementBase.TristimlusType.TrisY), direction(MeasurementBase.TristimlusType.TrisZ)), lumensPerWatt, _WavelengthMin, _WavelengthMax)
                NewRay.FluxY = mRange.RayFlux
            Case RayColorTypeEnum.Monochrome
                NewRay.mWavelength_nm = 1
                NewRay.FluxY = mRange.RayFlux
            Case RayColorTypeEnum.TrisX
                NewRay.FluxX = mRange.RayFlux
                NewRay.mWavelength_nm = 600
            Case RayColorTypeEnum.TrisZ
                NewRay.FluxZ = mRange.RayFlux
                NewRay.mWavelength_nm = 450
            Case Else
                NewRay.FluxY = mRange.RayFlux
                NewRay.mWavelength_nm = 555
        End Select
        NewRay.WaveLength = CSng(NewRay.mWavelength_nm)
        ModifyRayOrigin(NewRay)
        mNbrOfRaysActuallyGenerated += 1
        If mNbrOfRaysActuallyGenerated Mod 10000 = 0 Then
            UpdateStatus(New RayStatusEventArg(GetTrisString(mRayColorType), "Generating rays", CInt(mNbrOfRaysActuallyGenerated)) With {.minProgress = 0, .maxProgress = CInt(Math.Max(mNbrOfRaysExpectedtoGenerate, mNbrOfRaysActuallyGenerated)), .mUpdateAll = True})
        End If
        GetNextRay = NewRay
    End Function 'GetNextRay() As Ray

    ''' <summary>
    ''' LumensPerWatt is ByRef, a second result handed back beside the returned wavelength.
    ''' </summary>
    Private Function SelectWavelengthFromModifiedSpectrum(ByVal RayColor As CIEColor, ByRef LumensPerWatt As Single, ByVal minWavelength As Single, ByVal maxWavelength As Single) As Single
        ' The spectrum of the ray: the user's, the view's own (adjusted by view angle) or the source's; its
        ' wavelength is drawn by the power the spectrum has between minWavelength and maxWavelength.
        Dim spd As SpectralPowerDistribution = Nothing
        If mSpectralGenerationMethod = SpectralGenerationMethodEnum.UserSupplied AndAlso mSPDUser IsNot Nothing Then
            If mSpectralPowerDistribution Is Nothing Then mSpectralPowerDistribution = New SpectralPowerDistribution(mSPDUser, minWavelength, maxWavelength)
            spd = mSpectralPowerDistribution
        ElseIf mSpectralAdjustmentMethod = SpectralAdjustmentMethodEnum.AdjustByViewAngle AndAlso mCurrentMeasurement IsNot Nothing AndAlso mCurrentMeasurement.SpectrometerMeasurement IsNot Nothing Then
            spd = mMeasurementHandler.GetSpectralPowerDistribution(mCurrentMeasurement, minWavelength, maxWavelength)
        Else
            If mSpectralPowerDistribution Is Nothing AndAlso GetIntegratedSPD() IsNot Nothing Then mSpectralPowerDistribution = New SpectralPowerDistribution(GetIntegratedSPD(), minWavelength, maxWavelength)
            spd = mSpectralPowerDistribution
        End If
        If spd Is Nothing OrElse spd.TotalPower <= 0 Then
            LumensPerWatt = 683
            Return 555
        End If
        LumensPerWatt = spd.LumensPerWatt
        Return spd.SelectWavelength(RandomNumber.NextDouble())
    End Function 'SelectWavelengthFromModifiedSpectrum(ByVal RayColor As CIEColor, ByRef LumensPerWatt As Single, ByVal minWavelength As Single, ByVal maxWavelength As Single) As Single

    ''' <summary>
    ''' ByRef lets the method replace the caller's NewRay variable outright. If Ray is a structure,
    ''' this is the only way changes reach the caller.
    ''' </summary>
    Private Sub ModifyRayOrigin(ByRef NewRay As Ray)
        ' The ray leaves from where its line meets the chosen origin surface; then the source is scaled,
        ' rotated and moved, and mirrored for a left-handed system.
        Dim p() As Double = {NewRay.mXPosition, NewRay.mYPosition, NewRay.mZPosition}
        Dim d() As Double = {NewRay.mCosX, NewRay.mCosY, NewRay.mCosZ}
        Dim t As Double = 0
        Select Case mRayOriginationMethod
            Case RayOriginationMethodEnum.ClosestToAxisX, RayOriginationMethodEnum.ClosestToAxisY, RayOriginationMethodEnum.ClosestToAxisZ
                Dim a As Integer = mRayOriginationMethod - RayOriginationMethodEnum.ClosestToAxisX
                Dim pp() As Double = Perpendicular(p, a), dp() As Double = Perpendicular(d, a)
                Dim dd As Double = Dot(dp, dp)
                If dd > 0.000000000001 Then t = -Dot(pp, dp) / dd
            Case RayOriginationMethodEnum.OnSphereSurface
                t = EntryOfSphere(p, d, mRayOriginationRadius)
            Case RayOriginationMethodEnum.OnXCylinderSurface, RayOriginationMethodEnum.OnYCylinderSurface, RayOriginationMethodEnum.OnZCylinderSurface
                Dim a As Integer = mRayOriginationMethod - RayOriginationMethodEnum.OnXCylinderSurface
                Dim pp() As Double = Perpendicular(p, a), dp() As Double = Perpendicular(d, a)
                If Dot(dp, dp) > 0.000000000001 Then
                    t = EntryOfSphere(pp, dp, mRayOriginationRadius, Dot(dp, dp))
                ElseIf d(a) <> 0 Then
                    t = ((If(d(a) > 0, mCylindricalEndCapLowerLimit, mCylindricalEndCapUpperLimit)) - p(a)) / d(a)
                End If
                If mUseCylindricalEndCaps AndAlso d(a) <> 0 Then
                    ' Outside the caps the ray starts on the cap it comes through.
                    Dim axial As Double = p(a) + t * d(a)
                    If axial > mCylindricalEndCapUpperLimit Then t = (mCylindricalEndCapUpperLimit - p(a)) / d(a)
                    If axial < mCylindricalEndCapLowerLimit Then t = (mCylindricalEndCapLowerLimit - p(a)) / d(a)
                End If
            Case RayOriginationMethodEnum.OnXPlane, RayOriginationMethodEnum.OnYPlane, RayOriginationMethodEnum.OnZPlane
                Dim a As Integer = mRayOriginationMethod - RayOriginationMethodEnum.OnXPlane
                If Math.Abs(d(a)) > 0.000000000001 Then t = -p(a) / d(a)
            Case RayOriginationMethodEnum.OnBoxSurface
                ' Where the line enters the bounding box (slab by slab).
                Dim lower() As Double = {mBoundingBoxLowerLimitX, mBoundingBoxLowerLimitY, mBoundingBoxLowerLimitZ}
                Dim upper() As Double = {mBoundingBoxUpperLimitX, mBoundingBoxUpperLimitY, mBoundingBoxUpperLimitZ}
                Dim tEnter As Double = Double.NegativeInfinity, tExit As Double = Double.PositiveInfinity
                For a As Integer = 0 To 2
                    If Math.Abs(d(a)) > 0.000000000001 Then
                        Dim t1 As Double = (lower(a) - p(a)) / d(a), t2 As Double = (upper(a) - p(a)) / d(a)
                        tEnter = Math.Max(tEnter, Math.Min(t1, t2))
                        tExit = Math.Min(tExit, Math.Max(t1, t2))
                    End If
                Next
                If tEnter <= tExit AndAlso Not Double.IsInfinity(tEnter) Then t = tEnter
                mBoundingBoxCenterX = (mBoundingBoxLowerLimitX + mBoundingBoxUpperLimitX) / 2
                mBoundingBoxCenterY = (mBoundingBoxLowerLimitY + mBoundingBoxUpperLimitY) / 2
                mBoundingBoxCenterZ = (mBoundingBoxLowerLimitZ + mBoundingBoxUpperLimitZ) / 2
        End Select
        For a As Integer = 0 To 2
            p(a) += t * d(a)
        Next
        If mSourceScale IsNot Nothing Then
            p(0) *= mSourceScale.X : p(1) *= mSourceScale.Y : p(2) *= mSourceScale.Z
        End If
        If mSourceIsRotated AndAlso mRotationMatrixRightHanded IsNot Nothing Then
            p = Rotate(mRotationMatrixRightHanded, p)
            d = Rotate(mRotationMatrixRightHanded, d)
        End If
        If mSourceTranslation IsNot Nothing Then
            p(0) += mSourceTranslation.X : p(1) += mSourceTranslation.Y : p(2) += mSourceTranslation.Z
        End If
        If mCoordinateSystem = CoordinateSystemEnum.LeftHanded Then
            p(1) = -p(1) : d(1) = -d(1)
        End If
        NewRay.mXPosition = p(0) : NewRay.mYPosition = p(1) : NewRay.mZPosition = p(2)
        NewRay.mCosX = d(0) : NewRay.mCosY = d(1) : NewRay.mCosZ = d(2)
        NewRay.Coordinate = New Vector(p(0), p(1), p(2))
        NewRay.Direction = New Vector(d(0), d(1), d(2))
    End Sub 'ModifyRayOrigin(ByRef NewRay As Ray)

    Friend Sub BuildMeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance)
        ' The views, and the cell of directions each stands for: from half way to the next inclination and
        ' azimuth on each side, within the model's inclination range; its solid angle weighs its intensity.
        mMeasurementList = mSourceModel.GetMeasurementDictionary(type)
        mDirections = New List(Of MeasurementDirection)(mMeasurementList.Values)
        mDirections.Sort(Function(a As MeasurementDirection, b As MeasurementDirection) If(a.InclinationAngleDeg <> b.InclinationAngleDeg, a.InclinationAngleDeg.CompareTo(b.InclinationAngleDeg), a.AzimuthXAngleDeg.CompareTo(b.AzimuthXAngleDeg)))
        mInclinationRows = New SortedList(Of Single, List(Of MeasurementDirection))
        For Each direction As MeasurementDirection In mDirections
            If Not mInclinationRows.ContainsKey(direction.InclinationAngleDeg) Then mInclinationRows.Add(direction.InclinationAngleDeg, New List(Of MeasurementDirection))
            mInclinationRows(direction.InclinationAngleDeg).Add(direction)
        Next
        Dim lowest As Double = 0, highest As Double = 180
        With mSourceModel.SourceInfo
            If .InclinationEndDeg > .InclinationBegDeg Then lowest = Math.Max(0, .InclinationBegDeg) : highest = Math.Min(180, .InclinationEndDeg)
        End With
        mCells = New Dictionary(Of UShort, Double())
        mSolidAngles = New Dictionary(Of UShort, Double)
        Dim inclinations As IList(Of Single) = mInclinationRows.Keys
        For i As Integer = 0 To inclinations.Count - 1
            Dim lo As Double = If(i = 0, Math.Max(lowest, inclinations(0) - If(inclinations.Count > 1, (inclinations(1) - inclinations(0)) / 2, 0)), (inclinations(i - 1) + inclinations(i)) / 2)
            Dim hi As Double = If(i = inclinations.Count - 1, Math.Min(highest, inclinations(i) + If(inclinations.Count > 1, (inclinations(i) - inclinations(i - 1)) / 2, 180)), (inclinations(i) + inclinations(i + 1)) / 2)
            If i = 0 AndAlso inclinations(0) <= lowest Then lo = inclinations(0)
            If i = inclinations.Count - 1 AndAlso inclinations(i) >= highest Then hi = inclinations(i)
            Dim row As List(Of MeasurementDirection) = mInclinationRows(inclinations(i))
            For k As Integer = 0 To row.Count - 1
                Dim az As Double = row(k).AzimuthXAngleDeg
                Dim azLo As Double = az - 180, azHi As Double = az + 180
                If row.Count > 1 Then
                    azLo = (If(k = 0, row(row.Count - 1).AzimuthXAngleDeg - 360, row(k - 1).AzimuthXAngleDeg) + az) / 2
                    azHi = (If(k = row.Count - 1, row(0).AzimuthXAngleDeg + 360, row(k + 1).AzimuthXAngleDeg) + az) / 2
                End If
                mCells(row(k).DatabaseID) = New Double() {lo, hi, azLo, azHi}
                mSolidAngles(row(k).DatabaseID) = SolidAngle(lo, hi, azLo, azHi)
            Next
        Next
        mRectMeasurement = Nothing
    End Sub 'BuildMeasurementList(Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance)

    Friend Sub BuildMeasurementListWavelength()
        ' The views that carry a spectrum, with the cells BuildMeasurementList gave them.
        If mMeasurementList Is Nothing Then BuildMeasurementList()
        mSPDQueue = New List(Of SpectralPowerDistribution)
        mWavelengthList = mSourceModel.GetMeasurementDictionaryWavelength()
    End Sub 'BuildMeasurementListWavelength

    Friend Sub RotateSource()
        ' The source's rotation (degrees about X, then Y, then Z) and its inverse.
        Dim r As Vector = If(mSourceRotation, New Vector(0, 0, 0))
        mRotationMatrixRightHanded = New RotationZ(r.Z * Math.PI / 180) * New RotationY(r.Y * Math.PI / 180) * New RotationX(r.X * Math.PI / 180)
        mRotationMatrixRightHandedOpposite = mRotationMatrixRightHanded.Inverse()
        Dim mirror As New RotationMatrix(0, Nothing)
        mirror.C(1, 1) = -1
        mRotationMatrixLeftHanded = mirror * mRotationMatrixRightHanded * mirror
        mRotationMatrixLeftHandedOpposite = mRotationMatrixLeftHanded.Inverse()
    End Sub 'RotateSource()

    Private Sub CalculateAngleToZAxis()
        ' The angle of each view, as the source is turned, to the Z axis; the views nearest the axis first.
        For Each direction As MeasurementDirection In mDirections
            Dim v() As Double = Rotate(mRotationMatrixRightHanded, UnitDirection(direction.InclinationAngleDeg, direction.AzimuthXAngleDeg))
            direction.AngleToZ = CSng(Math.Acos(Math.Max(-1, Math.Min(1, v(2)))) * 180 / Math.PI)
        Next
        mDirections.Sort(AddressOf SortByAngleToZAxis)
    End Sub 'CalculateAngleToZAxis()

    ' fills in the record of interest to determine which measurements to use
    Private Sub CalculateAnalysisRangeInfo()
        ' The part of each view's cell inside the generation range, the share of the flux there and the
        ' flux each ray carries.
        With mRange
            .InclinationBeg = CSng(.InclinationBegDeg * Math.PI / 180)
            .InclinationEnd = CSng(.InclinationEndDeg * Math.PI / 180)
            .AzimuthXBeg = CSng(.AzimuthXBegDeg * Math.PI / 180)
            .AzimuthXEnd = CSng(.AzimuthXEndDeg * Math.PI / 180)
            .AnalysisInclinationBeg = .InclinationBegDeg
            .AnalysisInclinationEnd = .InclinationEndDeg
            .AnalysisInclinationNbrSteps = mInclinationRows.Count
            .AnalysisInclinationStep = If(mInclinationRows.Count > 1, (.InclinationEndDeg - .InclinationBegDeg) / (mInclinationRows.Count - 1), 0)
            .AnalysisAzimuthXBeg = .AzimuthXBegDeg
            .AnalysisAzimuthXEnd = .AzimuthXEndDeg
            .AnalysisAzimuthXSteps = If(mInclinationRows.Count > 0, mInclinationRows.Values.Max(Function(row As List(Of MeasurementDirection)) row.Count), 0)
            .AnalysisAzimuthXStep = If(.AnalysisAzimuthXSteps > 0, 360.0F / .AnalysisAzimuthXSteps, 0)
            .SourceFlux = mSourceFlux
        End With
        mCellsInRange = New Dictionary(Of UShort, Double())
        For Each direction As MeasurementDirection In mDirections
            Dim cell() As Double = mCells(direction.DatabaseID)
            Dim lo As Double = Math.Max(cell(0), mRange.InclinationBegDeg), hi As Double = Math.Min(cell(1), mRange.InclinationEndDeg)
            If hi < lo OrElse (hi = lo AndAlso cell(1) > cell(0)) Then Continue For
            Dim azLo As Double = cell(2), azHi As Double = cell(3)
            If mRange.AzimuthXEndDeg - mRange.AzimuthXBegDeg < 360 Then
                ' The largest piece of the cell's azimuths inside the range, the range taken a turn either way.
                Dim bestLo As Double = 0, bestHi As Double = 0
                For turn As Integer = -1 To 1
                    Dim l As Double = Math.Max(azLo, mRange.AzimuthXBegDeg + 360 * turn), h As Double = Math.Min(azHi, mRange.AzimuthXEndDeg + 360 * turn)
                    If h - l > bestHi - bestLo Then bestLo = l : bestHi = h
                Next
                If bestHi <= bestLo Then Continue For
                azLo = bestLo : azHi = bestHi
            End If
            mCellsInRange(direction.DatabaseID) = New Double() {lo, hi, azLo, azHi, SolidAngle(lo, hi, azLo, azHi)}
        Next
        mRange.AnalyzedRatio = CalculateAnalysisRatio()
        Dim fluxOfType As Double = 0
        For Each direction As MeasurementDirection In mDirections
            fluxOfType += direction(TrisTypeOfRays()) * mSolidAngles(direction.DatabaseID)
        Next
        ' The ray set carries the source flux (lumens, Y) in the range; X or Z rays their own share of it.
        Dim setFlux As Double = 0
        If mMeasuredFlux > 0 Then setFlux = mSourceFlux / mMeasuredFlux * fluxOfType * mRange.AnalyzedRatio
        Dim rays As Long = Math.Min(Math.Max(mNbrOfRaysToGenerate, 0), MAX_RAYS)
        mRange.RaysPerUnitFlux = CSng(If(setFlux > 0, rays / setFlux, 0))
        mRange.RayFlux = CSng(If(rays > 0, setFlux / rays, 0))
    End Sub 'CalculateAnalysisRangeInfo()

    ''' <summary>
    ''' CRIValue is Optional ByRef. A caller that omits it gets nothing back, because Visual Basic
    ''' passes a hidden temporary holding the default 0.
    ''' </summary>
    Public Function CalculateTotalFlux (Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance, Optional ByRef CRIValue As Single = 0) As CIEColor
        ' The intensity of each view times the solid angle of its cell, summed: lumens in Y.
        Dim X As Double = 0, Y As Double = 0, Z As Double = 0
        If mDirections IsNot Nothing Then
            For Each direction As MeasurementDirection In mDirections
                Dim omega As Double = mSolidAngles(direction.DatabaseID)
                X += direction(MeasurementBase.TristimlusType.TrisX) * omega
                Y += direction(MeasurementBase.TristimlusType.TrisY) * omega
                Z += direction(MeasurementBase.TristimlusType.TrisZ) * omega
            Next
        End If
        If SpectralDataIncluded Then
            Try
                CRIValue = GetIntegratedSPD().CRI
            Catch ex As Exception
                CRIValue = 0
            End Try
        End If
        Return New CIEColor(CSng(X), CSng(Y), CSng(Z))
    End Function 'CalculateTotalFlux (Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance, Optional ByRef CRIValue As Single = 0) As SybeRio.CIEColor

    ' returns the total spectrum of the source
    ' the generation range must be left at the default values
    ' the calibration spectra file must be set as well
    Public Function CalculateTotalSpectrum() As SpectrometerMeasurement
        ' Each view's spectrum, scaled to its intensity (its Y equal to the view's Y), times the solid angle of
        ' its cell, summed on the first spectrum's wavelengths: the spectral flux (W/nm).
        mTotalSpectrumCancelled = False
        BuildMeasurementListWavelength()
        If mWavelengthList.Count = 0 Then Return Nothing
        Dim first As SpectrometerMeasurement = mWavelengthList.Values.First().SpectrometerMeasurement
        Dim total(first.NbrWavelengths - 1) As Double
        For Each direction As MeasurementDirection In mWavelengthList.Values
            If mCancelled Then
                mTotalSpectrumCancelled = True
                Return Nothing
            End If
            Dim spectrum As SpectrometerMeasurement = direction.SpectrometerMeasurement
            If spectrum.CIEColor.Y <= 0 OrElse Not mSolidAngles.ContainsKey(direction.DatabaseID) Then Continue For
            Dim factor As Double = direction(MeasurementBase.TristimlusType.TrisY) / spectrum.CIEColor.Y * mSolidAngles(direction.DatabaseID)
            For i As Integer = 0 To total.Length - 1
                total(i) += spectrum.Intensity(first.Irradiance(i).X) * factor
            Next
        Next
        Dim result As New SpectrometerMeasurement(total, first.WavelengthBeg, first.WavelengthEnd)
        result.UOMQuantity = PhotometricTermType.SPD
        Return result
    End Function 'CalculateTotalSpectrum() As SpectrometerMeasurement

    Public Event StatusUpdate(ByVal Sender As Object, ByVal Status As String)
    ''' <summary>
    ''' Declared WithEvents, so any Handles clause on mStatusForm follows the field. Assigning
    ''' another form moves the handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents mStatusForm As StatusForm

    Private Sub UpdateStatus(ByVal StatusObj As RayStatusEventArg)
        RaiseEvent UpdatingRayList(Me, StatusObj)
        RaiseEvent StatusUpdate(Me, StatusObj.StatusMessage)
        If mStatusForm IsNot Nothing AndAlso StatusObj.maxProgress >= StatusObj.mCurProgress AndAlso StatusObj.mCurProgress >= StatusObj.minProgress Then
            mStatusForm.UpdateStatusAll(StatusObj.StatusMessage, StatusObj.TristimulusValue, StatusObj.minProgress, StatusObj.maxProgress, StatusObj.mCurProgress)
            Application.DoEvents()
        End If
        If StatusObj.mCancelRequested Then mCancelled = True
    End Sub 'UpdateStatus

    ''' <summary>
    ''' Matches the EventHandler signature (sender, EventArgs), so it can handle standard form
    ''' events.
    ''' </summary>
    Private Sub StatusFormCancelled(ByVal sender As Object, ByVal e As EventArgs)
        mCancelled = True
    End Sub 'StatusFormCancelled

    Private Function CalculateAnalysisRatio() As Single
        ' The share of the rays' tristimulus flux inside the generation range.
        Dim inRange As Double = 0, all As Double = 0
        For Each direction As MeasurementDirection In mDirections
            Dim intensity As Double = direction(TrisTypeOfRays())
            all += intensity * mSolidAngles(direction.DatabaseID)
            If mCellsInRange.ContainsKey(direction.DatabaseID) Then inRange += intensity * mCellsInRange(direction.DatabaseID)(4)
        Next
        If all <= 0 Then Return 0
        Return CSng(inRange / all)
    End Function 'CalculateAnalysisRatio() As Single

    ''' <summary>
    ''' Returns a UShort, the key type of mMeasurementList, so measurement IDs are limited to 0 to
    ''' 65,535.
    ''' </summary>
    Private Function FindNearestMeasurement(ByVal Inclination As Single, ByVal azimuthX As Single) As UShort
        Return FindNearest8Measurements(Inclination, azimuthX)(0)
    End Function ' FindNearestMeasurement()

    ''' <summary>
    ''' Returns UShort IDs of the same type the Top8Closest parameters of the GetNearestNeighbor
    ''' functions take, so the result can be passed straight to them.
    ''' </summary>
    Private Function FindNearest8Measurements (ByVal inclination As Single, ByVal azimuthX As Single) As UShort ()
        ' The eight views (fewer in a smaller model) whose directions lie closest to the given one, closest first.
        Dim target() As Double = UnitDirection(inclination, azimuthX)
        Dim ordered As List(Of MeasurementDirection) = mDirections.OrderByDescending(Function(direction As MeasurementDirection) Dot(target, UnitDirection(direction.InclinationAngleDeg, direction.AzimuthXAngleDeg))).Take(8).ToList()
        Return ordered.Select(Function(direction As MeasurementDirection) direction.DatabaseID).ToArray()
    End Function 'FindNearest8Measurements (ByVal inclination As Single, ByVal azimuthX As Single) As UShort()

    Private Sub CreateRayQueue()
        ' Each view gets its share of the rays by the flux of its cell in the range (counted so that the shares
        ' add up to the rays asked for); each ray leaves in a direction drawn evenly over that cell's solid angle.
        mRayQueue = New List(Of RayDirection)
        mRayIndex = 0
        Dim rays As Long = Math.Min(Math.Max(mNbrOfRaysToGenerate, 0), MAX_RAYS)
        Dim total As Double = 0
        For Each id As UShort In mCellsInRange.Keys
            total += mMeasurementList(id)(TrisTypeOfRays()) * mCellsInRange(id)(4)
        Next
        If total <= 0 OrElse rays = 0 Then
            mNbrOfRaysExpectedtoGenerate = 0
            Return
        End If
        UpdateStatus(New RayStatusEventArg(GetTrisString(mRayColorType), "Building the ray list", 0) With {.minProgress = 0, .maxProgress = 1, .mUpdateAll = True})
        Dim cumulative As Double = 0
        Dim given As Long = 0
        For Each direction As MeasurementDirection In mDirections
            If Not mCellsInRange.ContainsKey(direction.DatabaseID) Then Continue For
            Dim cell() As Double = mCellsInRange(direction.DatabaseID)
            cumulative += direction(TrisTypeOfRays()) * cell(4)
            Dim upTo As Long = CLng(Math.Round(rays * cumulative / total))
            Dim cosLo As Double = Math.Cos(cell(0) * Math.PI / 180), cosHi As Double = Math.Cos(cell(1) * Math.PI / 180)
            For n As Long = given To upTo - 1
                Dim queued As New RayDirection
                queued.MeasurementID = direction.DatabaseID
                queued.InclinationDeg = CSng(Math.Acos(cosLo + RandomNumber.NextDouble() * (cosHi - cosLo)) * 180 / Math.PI)
                queued.AzimuthXDeg = CSng(cell(2) + RandomNumber.NextDouble() * (cell(3) - cell(2)))
                mRayQueue.Add(queued)
            Next
            given = Math.Max(given, upTo)
        Next
        mNbrOfRaysExpectedtoGenerate = mRayQueue.Count
        UpdateStatus(New RayStatusEventArg(GetTrisString(mRayColorType), "Ray list built", 1) With {.minProgress = 0, .maxProgress = 1, .mUpdateAll = True})
    End Sub 'CreateRayQueue()

    Private Function GetNearestNeighborIntensity(ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single
        Return GetNearestNeighborIntensityColor(Direction, Top8Closest)(MeasurementBase.TristimlusType.TrisY)
    End Function 'GetNearestNeighborIntensity (ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single

    Private Function GetNearestNeighborIntensityColor(ByVal Direction As Vector, ByVal Top8Closest() As UShort, Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As Single()
        ' The X, Y and Z intensities of the one of the given views closest to Direction.
        Dim nearest As MeasurementDirection = NearestOf(Direction, Top8Closest)
        Return New Single() {nearest(MeasurementBase.TristimlusType.TrisX), nearest(MeasurementBase.TristimlusType.TrisY), nearest(MeasurementBase.TristimlusType.TrisZ)}
    End Function 'GetNearestNeighborIntensityColor (ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single()

    Private Function GetNearestNeighborIntensityWavelength(ByVal Direction As Vector, ByVal Wavelength As Single, ByVal Top8Closest() As UShort) As Single
        ' The spectral intensity at Wavelength of the closest of the given views, its spectrum scaled to its
        ' intensity; 0 for a view without a spectrum.
        Dim nearest As MeasurementDirection = NearestOf(Direction, Top8Closest)
        Dim spectrum As SpectrometerMeasurement = nearest.SpectrometerMeasurement
        If spectrum Is Nothing OrElse spectrum.CIEColor.Y <= 0 Then Return 0
        Return CSng(spectrum.Intensity(Wavelength) * nearest(MeasurementBase.TristimlusType.TrisY) / spectrum.CIEColor.Y)
    End Function 'GetNearestNeighborIntensityWavelength(ByVal Direction As Vector, ByVal Wavelength As Single, ByVal Top8Closest() As UShort) As Single

    Private Function GetInterpolatedIntensity(ByVal Inclination As Single, ByVal AzimuthX As Single, ByVal TrisType As MeasurementBase.TristimlusType) As Single
        ' Linear along the azimuths of the two measured inclinations around Inclination, then between them.
        ' Outside the measured inclinations: 0 when SetRayIntensityZeroIfOutside, else the nearest row's.
        If mInclinationRows Is Nothing OrElse mInclinationRows.Count = 0 Then Return 0
        Dim keys As IList(Of Single) = mInclinationRows.Keys
        If Inclination < keys(0) OrElse Inclination > keys(keys.Count - 1) Then
            If mSetRayIntensityZeroIfOutside Then Return 0
            Return RowIntensity(mInclinationRows(If(Inclination < keys(0), keys(0), keys(keys.Count - 1))), AzimuthX, TrisType)
        End If
        Dim i As Integer = 0
        While i < keys.Count - 1 AndAlso keys(i + 1) < Inclination
            i += 1
        End While
        If keys(i) >= Inclination OrElse i = keys.Count - 1 Then Return RowIntensity(mInclinationRows(keys(i)), AzimuthX, TrisType)
        Dim f As Double = (Inclination - keys(i)) / (keys(i + 1) - keys(i))
        Return CSng((1 - f) * RowIntensity(mInclinationRows(keys(i)), AzimuthX, TrisType) + f * RowIntensity(mInclinationRows(keys(i + 1)), AzimuthX, TrisType))
    End Function 'GetInterpolatedIntensity(ByVal Inclination As Single, ByVal AzimuthX As Single, ByVal TrisType As TristimlusType) As Single

    ''' <summary>
    ''' Returns one index and passes a second back through ClosestIndex, which is ByRef.
    ''' </summary>
    Private Function GetRandomView(ByVal ClosestIndexArray() As UShort, ByVal RayDirection As Vector, ByRef ClosestIndex As Integer) As Integer
        ' One of the given views at random, the closer to RayDirection the likelier; ClosestIndex gets the closest.
        Dim weights(ClosestIndexArray.Length - 1) As Double
        Dim total As Double = 0
        Dim best As Double = -2
        Dim target() As Double = {RayDirection.X, RayDirection.Y, RayDirection.Z}
        For i As Integer = 0 To ClosestIndexArray.Length - 1
            Dim direction As MeasurementDirection = mMeasurementList(ClosestIndexArray(i))
            Dim cosine As Double = Dot(target, UnitDirection(direction.InclinationAngleDeg, direction.AzimuthXAngleDeg)) / Math.Sqrt(Dot(target, target))
            If cosine > best Then best = cosine : ClosestIndex = i
            weights(i) = 1 / (Math.Acos(Math.Max(-1, Math.Min(1, cosine))) + 0.001)
            total += weights(i)
        Next
        Dim r As Double = RandomNumber.NextDouble() * total
        For i As Integer = 0 To weights.Length - 1
            r -= weights(i)
            If r <= 0 Then Return i
        Next
        Return weights.Length - 1
    End Function 'GetRandomView(ByVal ClosestIndexArray() As UShort, ByVal RayDirection As Vector, ByRef ClosestIndex As Integer)

    Private Sub CreateImportanceWeghtedArray(ByVal m As SIGMeasurement)
        ' The running sum of the view's image over its pixels (in memory order, column by column): a pixel is
        ' drawn with a chance in proportion to its luminance. Negative (noise) pixels count as 0.
        Dim image As Short(,) = m.GetTristimulusArray(TrisTypeOfRays())
        If image Is Nothing Then image = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim sums(image.Length - 1) As Double
        Dim total As Double = 0
        Dim k As Integer = 0
        For Each value As Short In image
            If value > 0 Then total += value
            sums(k) = total
            k += 1
        Next
        mMeasurementHandler.SetImportance(m.DatabaseID, sums)
    End Sub 'CreateImportanceWeghtedArray

    Private Function GetPixelNbr() As Integer
        ' A pixel of the current view drawn by its luminance (a binary search of its running sum).
        Dim sums() As Double = mMeasurementHandler.Importance(mCurrentMeasurement.DatabaseID)
        Dim total As Double = sums(sums.Length - 1)
        If total <= 0 Then Return mCurrentMeasurement.CenterCol * mCurrentMeasurement.NbrRows + mCurrentMeasurement.CenterRow
        Dim r As Double = RandomNumber.NextDouble() * total
        Dim lo As Integer = 0, hi As Integer = sums.Length - 1
        While lo < hi
            Dim mid As Integer = (lo + hi) \ 2
            If sums(mid) > r Then hi = mid Else lo = mid + 1
        End While
        Return lo
    End Function 'GetPixelNbr()

    Friend Function BuildRectangularMeasurement(Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As MeasurementF
        ' The intensity (cd) in X, Y and Z over the whole sphere: a column a degree of azimuth (0 to 360), a row a
        ' degree of inclination (0 to 180), turned as the source is.
        Dim X(360, 180) As Single, Y(360, 180) As Single, Z(360, 180) As Single
        For col As Integer = 0 To 360
            For row As Integer = 0 To 180
                Dim values() As Single = GetWeightedAverageValue(row, col, type)
                X(col, row) = values(0) : Y(col, row) = values(1) : Z(col, row) = values(2)
            Next
        Next
        Dim rect As New MeasurementF(X, Y, Z)
        rect.ScaleFactorCol = 1 : rect.ScaleFactorRow = 1
        rect.DistanceUnit = DistanceUnitType.Degrees
        rect.PhotometricTerm = PhotometricTermType.Intensity
        rect.PhotometricUnit = PhotometricUnitType.Intensity_Candela
        If mSourceIsRotated Then RotateRectangularMatrix(rect, mRotationMatrixRightHanded)
        Return rect
    End Function 'BuildRectangularMeasurement() As MeasurementF

    ''' <summary>
    ''' X values are Integer and Y values are Double, but the result is Single. Interpolated values
    ''' therefore keep only about seven significant digits, so 1234567.891 comes back as roughly
    ''' 1234568.
    ''' </summary>
    Private Function doLinearInterpolationBetween2Points(ByVal point1X As Integer, ByVal point1Y As Double, ByVal point2X As Integer, ByVal point2Y As Double) As Single ()
        ' The values at point1X, point1X + 1 ... point2X on the line through the two points.
        Dim count As Integer = Math.Abs(point2X - point1X) + 1
        Dim values(count - 1) As Single
        Dim stepX As Integer = If(point2X >= point1X, 1, -1)
        For i As Integer = 0 To count - 1
            values(i) = If(count = 1, CSng(point1Y), CSng(point1Y + (point2Y - point1Y) * i / (count - 1)))
        Next
        Return values
    End Function 'doLinearInterpolationBetween2Points(ByVal point1X As Integer, ByVal point1Y As Double, ByVal point2X As Integer, ByVal point2Y As Double) As Single()

    Friend Function BuildRectangularWavelengthMeasurement (ByVal Wavelength As Single) As MeasurementF
        ' The spectral intensity (W/sr/nm) at Wavelength over the sphere, laid out as BuildRectangularMeasurement.
        Dim Y(360, 180) As Single
        For col As Integer = 0 To 360
            For row As Integer = 0 To 180
                Y(col, row) = GetWeightedAverageIntensityWavelength(row, col, Wavelength)
            Next
        Next
        Dim rect As New MeasurementF(Nothing, Y, Nothing)
        rect.ScaleFactorCol = 1 : rect.ScaleFactorRow = 1
        rect.DistanceUnit = DistanceUnitType.Degrees
        Return rect
    End Function 'BuildRectangularWavelengthMeasurement(ByVal Wavelength As Single) As MeasurementF

    Private Function ConvertFromFPMStoSIGCoordinates (ByVal FPMSIntArr (,) As Single, ByVal InterpolatedIncrementAzimuth As Single, ByVal InterpolatedIncrementPolar As Single) As Single (,)
        Return Nothing
    End Function 'ConvertFromFPMStoSIGCoordinates(ByVal FPMSIntArr(,) As Single, ByVal InterpolatedIncrementAzimuth As Single, ByVal InterpolatedIncrementPolar As Single) As Single(,)

    ''' <summary>
    ''' ByRef lets the method put a different MeasurementF into the caller's variable, not only
    ''' change the one passed in.
    ''' </summary>
    Private Sub RotateRectangularMatrix (ByRef RectMeasurement As MeasurementF, ByVal Rotation As RotationMatrix)
        ' Each of X, Y and Z turned by Rotation into a new measurement.
        Dim rotated As New MeasurementF(RectMeasurement.NbrCols, RectMeasurement.NbrRows, RectMeasurement.Content)
        For Each tv As MeasurementBase.TristimlusType In New MeasurementBase.TristimlusType() {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            If RectMeasurement.GetTristimulusArrayF(tv) IsNot Nothing Then RotateTrisArray(rotated, RectMeasurement, Rotation, tv)
        Next
        rotated.ScaleFactorCol = RectMeasurement.ScaleFactorCol : rotated.ScaleFactorRow = RectMeasurement.ScaleFactorRow
        rotated.DistanceUnit = RectMeasurement.DistanceUnit
        rotated.PhotometricTerm = RectMeasurement.PhotometricTerm : rotated.PhotometricUnit = RectMeasurement.PhotometricUnit
        RectMeasurement = rotated
    End Sub 'RotateRectangularMatrix(ByRef RectMeasurement As MeasurementF, ByVal Rotation As RotationMatrix)

    Private Sub RotateTrisArray(ByVal Destination As MeasurementF, ByVal Source As MeasurementF, ByVal Rotation As RotationMatrix, ByVal TrisIndex As MeasurementBase.TristimlusType)
        ' Destination's direction (column degrees of azimuth, row degrees of inclination) takes the value Source
        ' has in the direction Rotation brings onto it.
        Dim values As Single(,) = Source.GetTristimulusArrayF(TrisIndex)
        Dim target(values.GetUpperBound(0), values.GetUpperBound(1)) As Single
        Dim back As RotationMatrix = Rotation.Inverse()
        For col As Integer = 0 To values.GetUpperBound(0)
            For row As Integer = 0 To values.GetUpperBound(1)
                Dim v() As Double = Rotate(back, UnitDirection(row, col))
                Dim incl As Integer = CInt(Math.Acos(Math.Max(-1, Math.Min(1, v(2)))) * 180 / Math.PI)
                Dim az As Integer = CInt((Math.Atan2(v(1), v(0)) * 180 / Math.PI + 360) Mod 360)
                target(col, row) = values(Math.Min(az, values.GetUpperBound(0)), Math.Min(incl, values.GetUpperBound(1)))
            Next
        Next
        Destination(TrisIndex) = target
    End Sub 'RotateTrisArray(ByVal Destination As MeasurementF, ByVal Source As MeasurementF, ByVal Rotation As RotationMatrix, ByVal TrisIndex As TristimlusType)

    Private Function GetWeightedAverageValue(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As Single()
        Return New Single() {GetInterpolatedIntensity(InclinationAngle, AzimuthXAngle, MeasurementBase.TristimlusType.TrisX), GetInterpolatedIntensity(InclinationAngle, AzimuthXAngle, MeasurementBase.TristimlusType.TrisY), GetInterpolatedIntensity(InclinationAngle, AzimuthXAngle, MeasurementBase.TristimlusType.TrisZ)}
    End Function 'GetWeightedAverageValue(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance) As Single()

    Private Function GetWeightedAverageIntensityWavelength(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, ByVal Wavelength As Single) As Single
        Dim nearest() As UShort = FindNearest8Measurements(InclinationAngle, AzimuthXAngle)
        Dim v() As Double = UnitDirection(InclinationAngle, AzimuthXAngle)
        Return GetNearestNeighborIntensityWavelength(New Vector(v(0), v(1), v(2)), Wavelength, nearest)
    End Function 'GetWeightedAverageIntensityWavelength(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, ByVal Wavelength As Single) As Single

    ' gets the image from  the measurement with the associated image id
    Public Function GetMeasurementImage (ByVal ImageID As Integer,
                                         ByRef CenterCol As Integer,
                                         ByRef CenterRow As Integer,
                                         ByRef PixelSizeCol As Double,
                                         ByRef PixelSizeRow As Double,
                                         ByRef TotalFlux As Double,
                                         ByRef Inclination As Double,
                                         ByRef Azimuth As Double,
                                         ByVal Quantity As QuantityEnum,
                                         ByVal falseColorImage As Boolean,
                                         ByRef MinValue As Double,
                                         ByRef MaxValue As Double) As System.Drawing.Bitmap
        Return ViewImage(ImageID, CenterCol, CenterRow, PixelSizeCol, PixelSizeRow, TotalFlux, Inclination, Azimuth, Quantity, falseColorImage, MinValue, MaxValue)
    End Function 'GetMeasurementImage

    ''' <summary>
    ''' The returned Bitmap holds GDI+ resources until Dispose is called, so the receiver should
    ''' dispose it when done. Every other result comes back through the ByRef parameters.
    ''' </summary>
    Public Function GetAlignmentImage (ByVal AlignmentImageID As Integer,
                                       ByRef CenterCol As Integer,
                                       ByRef CenterRow As Integer,
                                       ByRef PixelSizeCol As Double,
                                       ByRef PixelSizeRow As Double,
                                       ByRef TotalFlux As Double,
                                       ByRef Inclination As Double,
                                       ByRef Azimuth As Double,
                                       ByVal FalseColorImage As Boolean,
                                       ByRef MinValue As Double,
                                       ByRef MaxValue As Double) As System.Drawing.Bitmap
        Return ViewImage(AlignmentImageID, CenterCol, CenterRow, PixelSizeCol, PixelSizeRow, TotalFlux, Inclination, Azimuth, QuantityEnum.Y, FalseColorImage, MinValue, MaxValue)
    End Function 'GetAlignmentImage

    ' gets the measurement ID based on the inclination and azimuth
    Public Function GetMeasurementID (ByVal Inclination As Double, ByVal Azimuth As Double) As Integer
        If mDirections Is Nothing OrElse mDirections.Count = 0 Then Return 0
        Return FindNearestMeasurement(CSng(Inclination), CSng(Azimuth))
    End Function 'GetMeasurementID (ByVal Inclination As Double, ByVal Azimuth As Double)

    Public ReadOnly Property DominantWavelength() As Integer
        Get
            Dim spectrum As SpectrometerMeasurement = GetIntegratedSPD()
            If spectrum Is Nothing Then Return 0
            Return CInt(spectrum.DominantWavelength())
        End Get
    End Property 'DominantWavelength() As Integer

    Public ReadOnly Property MaxImageSize() As Size
        Get
            Return ImageSize(0)
        End Get
    End Property 'MaxImageSize() As Size

    Public ReadOnly Property MaxAlignmentImageSize() As Size
        Get
            Return ImageSize(1)
        End Get
    End Property 'MaxAlignmentImageSize() As Size

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    Private Shared Function getRayIntersectOfPlane (ByVal Ray_0 As Vector,
                                                    ByVal Ray_Dir As Vector,
                                                    ByVal planeNormalInclination As Single,
                                                    ByVal planeNormalAzimuth As Single,
                                                    ByRef intersect As Vector,
                                                    ByRef angleToNormal As Single) As Boolean
        ' The plane through the origin whose normal points to (inclination, azimuth), in degrees: where the ray,
        ' going forward, crosses it, and the angle (radians) between the ray and the normal.
        Dim n() As Double = UnitDirection(planeNormalInclination, planeNormalAzimuth)
        Dim p() As Double = {Ray_0.X, Ray_0.Y, Ray_0.Z}, d() As Double = {Ray_Dir.X, Ray_Dir.Y, Ray_Dir.Z}
        Dim denominator As Double = Dot(d, n)
        If Math.Abs(denominator) < 0.000000000001 Then Return False
        Dim t As Double = -Dot(p, n) / denominator
        If t < 0 Then Return False
        intersect = New Vector(p(0) + t * d(0), p(1) + t * d(1), p(2) + t * d(2))
        angleToNormal = CSng(Math.Acos(Math.Min(1, Math.Abs(denominator) / Math.Sqrt(Dot(d, d)))))
        Return True
    End Function 'getRayIntersectOfPlane (ByVal Ray_0 As Vector, ByVal Ray_Dir As Vector, ByVal planeNormalInclination As Single, ByVal planeNormalAzimuth As Single, ByRef intersect As Vector) As Boolean

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    'Angle to normal and Azimuth inputs as vector
    Private Shared Function getRayIntersectOfPlane (ByVal Ray_0 As Vector,
                                                    ByVal Ray_Dir As Vector,
                                                    ByVal planeNormalAngle As Vector,
                                                    ByRef intersect As Vector,
                                                    ByRef angleToNormal As Single) As Boolean
        ' The vector holds the normal's inclination and azimuth (degrees).
        Return getRayIntersectOfPlane(Ray_0, Ray_Dir, CSng(planeNormalAngle.C(0)), CSng(planeNormalAngle.C(1)), intersect, angleToNormal)
    End Function 'getRayIntersectOfPlane (ByVal Ray_0 As Vector, ByVal Ray_Dir As Vector, ByVal planeNormalAngle As Vector, ByRef intersect As Vector, ByRef angleToNormal As Single) As Boolean

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    Public Shared Function getPointInPlane (ByVal ray As Ray, ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single, ByRef point As PointF) As Boolean
        Return getPointInPlane(ray, getPlaneRotationMatrix(PlaneNormalInclination, PlaneNormalAzimuth), point)
    End Function 'getPointInPlane (ByVal ray As Ray, ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single, ByRef point As PointF) As Boolean

    ''' <summary>
    ''' Shared and takes the same two angles as the angle-based getPointInPlane. A matrix built here
    ''' can be passed to the RotationMatrix overload, so one matrix can serve many rays against the
    ''' same plane.
    ''' </summary>
    Public Shared Function getPlaneRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As RotationMatrix
        ' Turns the world so that the plane's normal (inclination and azimuth in degrees) becomes +Z: the
        ' plane's own X and Y axes are then the first two coordinates.
        Return New RotationY(-PlaneNormalInclination * Math.PI / 180) * New RotationZ(-PlaneNormalAzimuth * Math.PI / 180)
    End Function 'getPlaneRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As RotationMatrix

    Private Function testRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As Boolean
        ' True when the matrix of these angles turns the plane's normal onto +Z.
        Dim n() As Double = Rotate(getPlaneRotationMatrix(PlaneNormalInclination, PlaneNormalAzimuth), UnitDirection(PlaneNormalInclination, PlaneNormalAzimuth))
        Return Math.Abs(n(0)) < 0.00001 AndAlso Math.Abs(n(1)) < 0.00001 AndAlso Math.Abs(n(2) - 1) < 0.00001
    End Function 'testRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As Boolean

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    'Angle to normal and Azimuth inputs as matrix
    Public Shared Function getPointInPlane (ByVal ray As Ray, ByVal rotationMatrix As RotationMatrix, ByRef point As PointF) As Boolean
        ' The ray in the plane's own axes (rotationMatrix from getPlaneRotationMatrix): where it crosses the plane
        ' through the origin, going forward, as the plane's (X, Y).
        Dim p() As Double = Rotate(rotationMatrix, New Double() {ray.mXPosition, ray.mYPosition, ray.mZPosition})
        Dim d() As Double = Rotate(rotationMatrix, New Double() {ray.mCosX, ray.mCosY, ray.mCosZ})
        If Math.Abs(d(2)) < 0.000000000001 Then Return False
        Dim t As Double = -p(2) / d(2)
        If t < 0 Then Return False
        point = New PointF(CSng(p(0) + t * d(0)), CSng(p(1) + t * d(1)))
        Return True
    End Function 'getPointInPlane (ByVal ray As Ray, ByVal rotationMatrix As RotationMatrix, ByRef point As PointF) As Boolean

    Public ReadOnly Property TotalMeasurementImages() As Integer
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.gMeasurementTA.CountMeasurementImages().GetValueOrDefault()
        End Get
    End Property 'TotalMeasurementImages() As Integer

    Public ReadOnly Property TotalAlignmentImages() As Integer
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.gMeasurementTA.CountAlignmentImages().GetValueOrDefault()
        End Get
    End Property 'TotalAlignmentImages() As Integer

    Public ReadOnly Property MaxMeasuredInclinationAngle() As Double
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.gMeasurementTA.GetMaxMeasuredInclinationAngle().GetValueOrDefault()
        End Get
    End Property 'MaxMeasuredInclinationAngle() As Double

    Public ReadOnly Property Watermark() As Integer
        Get
            If mSourceModel Is Nothing Then Return 0
            Return mSourceModel.SourceInfo.Watermark
        End Get
    End Property 'Watermark() As Integer

    Public ReadOnly Property MachineType() As RayEngine.MachineTypes
        Get
            If mSourceModel Is Nothing Then Return MachineTypes.Undefined
            Return mSourceModel.SourceInfo.MachineType
        End Get
    End Property 'MachineType() As RayEngine.MachineTypes

    Public Function GetAlignmentImagesInfo() As DataTable
        If mSourceModel Is Nothing Then Return Nothing
        Return mSourceModel.gMeasurementTA.GetAlignmentImageInfo()
    End Function 'GetAlignmentImagesInfo() As DataTable

    Public Property RRTBufferSize() As Integer
        Get
            Return mRRTBufferSize
        End Get
        Set(ByVal Value As Integer)
            mRRTBufferSize = Value
        End Set
    End Property 'RRTBufferSize() As Integer

    ''' <summary>
    ''' ByRef lets the method replace the caller's ray variable, not only change the ray passed in.
    ''' </summary>
    Public Sub ReverseRayTracing(ByRef ray As Ray, ByVal averagesize As Integer)
        ' The luminance the source shows along the ray: the view nearest its direction, at the pixel where the ray's
        ' line crosses that view's image plane, averaged over averagesize x averagesize pixels.
        If RayTraceLUTList Is Nothing Then InitRayTraceLUT()
        Dim d() As Double = {ray.mCosX, ray.mCosY, ray.mCosZ}
        Dim length As Double = Math.Sqrt(Dot(d, d))
        If length = 0 Then Return
        Dim incl As Double = Math.Acos(Math.Max(-1, Math.Min(1, d(2) / length))) * 180 / Math.PI
        Dim az As Double = (Math.Atan2(d(1), d(0)) * 180 / Math.PI + 360) Mod 360
        Dim id As UShort = RayTraceLUTList(0)(CInt(Math.Round(incl / InclinationDegreeStep)), CInt(Math.Round(az / AzimuthDegreeStep)) Mod RayTraceLUTList(0).GetLength(1))
        Dim view As SIGMeasurement = mMeasurementHandler.GetMeasurement(id, MeasurementBase.TristimlusType.TrisY)
        Dim u() As Double = Nothing, v() As Double = Nothing
        ViewAxes(view.InclinationAngleDeg, view.AzimuthXAngleDeg, u, v)
        Dim toMm As Double = 1 / MillimetresTo(mDistanceUnit)
        Dim p() As Double = {ray.mXPosition * toMm, ray.mYPosition * toMm, ray.mZPosition * toMm}
        Dim col As Integer = CInt(Math.Round(view.CenterCol + Dot(p, u) / view.ScaleFactorCol))
        Dim row As Integer = CInt(Math.Round(view.CenterRow + Dot(p, v) / view.ScaleFactorRow))
        Dim image As Single(,) = view.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim half As Integer = Math.Max(averagesize, 1) \ 2
        Dim sum As Double = 0, count As Integer = 0
        For c As Integer = Math.Max(0, col - half) To Math.Min(image.GetUpperBound(0), col - half + Math.Max(averagesize, 1) - 1)
            For r As Integer = Math.Max(0, row - half) To Math.Min(image.GetUpperBound(1), row - half + Math.Max(averagesize, 1) - 1)
                sum += image(c, r)
                count += 1
            Next
        Next
        ray.mIntensity = If(count > 0, sum / count, 0)
    End Sub 'ReverseRayTracing(ByRef ray As Ray, ByVal averagesize As Integer)

    Public Sub InitRayTraceLUT()
        ' For each whole degree of inclination (0 to 180) and azimuth (0 to 359) the nearest view: the lookup table
        ' of reverse ray tracing.
        RaiseEvent UpdatingLUT(Me, "Building the ray trace lookup table")
        MeasurementLUT = New OrderedDictionary
        For Each direction As MeasurementDirection In mDirections
            MeasurementLUT.Add(direction.DatabaseID, direction)
        Next
        InclinationDegreeStep = 1
        AzimuthDegreeStep = 1
        Dim table(180, 359) As UShort
        Dim units As List(Of Double()) = mDirections.Select(Function(direction As MeasurementDirection) UnitDirection(direction.InclinationAngleDeg, direction.AzimuthXAngleDeg)).ToList()
        For incl As Integer = 0 To 180
            For az As Integer = 0 To 359
                Dim target() As Double = UnitDirection(incl, az)
                Dim best As Integer = 0
                Dim bestDot As Double = -2
                For k As Integer = 0 To units.Count - 1
                    Dim cosine As Double = Dot(target, units(k))
                    If cosine > bestDot Then bestDot = cosine : best = k
                Next
                table(incl, az) = mDirections(best).DatabaseID
            Next
        Next
        RayTraceLUTList = New List(Of UShort(,)) From {table}
        RaiseEvent LUTInitialized(Me)
    End Sub 'InitRayTraceLUT()

    ''' <summary>
    ''' CompressBytes and DecompressBytes must stay inverse: passing the output of CompressBytes to
    ''' DecompressBytes has to give back the original bytes. Changing the format of one without the
    ''' other breaks that.
    ''' </summary>
    Private Function CompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return CommonFunctions.CompressBytes(ByteArray)
    End Function 'CompressBytes(ByVal ByteArray() As Byte) As Byte()

    Private Function DecompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return CommonFunctions.DecompressBytes(ByteArray)
    End Function 'DecompressBytes(ByVal ByteArray() As Byte) As Byte()

    Public Sub ReverseRayTracingIntensity(ByRef ray As Ray)
        ' The source's intensity in the ray's direction (cd, Y) and its X, Y and Z intensities as the ray's fluxes.
        Dim d() As Double = {ray.mCosX, ray.mCosY, ray.mCosZ}
        Dim length As Double = Math.Sqrt(Dot(d, d))
        If length = 0 Then Return
        Dim incl As Single = CSng(Math.Acos(Math.Max(-1, Math.Min(1, d(2) / length))) * 180 / Math.PI)
        Dim az As Single = CSng((Math.Atan2(d(1), d(0)) * 180 / Math.PI + 360) Mod 360)
        Dim values() As Single = GetWeightedAverageValue(incl, az)
        ray.FluxX = values(0) : ray.FluxY = values(1) : ray.FluxZ = values(2)
        ray.mIntensity = values(1)
    End Sub 'ReverseRayTracingIntensity(ByRef ray As Ray)

    Public Sub SeedRandom(ByVal seed As Integer)
        RandomNumber = New Random(seed)
    End Sub 'SeedRandom(ByVal seed As Integer)

    ''' <summary>
    ''' Shared, so no engine instance is needed. It works only through the connection it is handed.
    ''' </summary>
    Public Shared Function getWatermark(ByVal conn As SqlCeConnection) As Integer
        Try
            Using command As SqlCeCommand = conn.CreateCommand()
                command.CommandText = "SELECT Watermark FROM System"
                Dim value As Object = command.ExecuteScalar()
                If value Is Nothing OrElse Convert.IsDBNull(value) Then Return 0
                Return CInt(value)
            End Using
        Catch ex As SqlCeException
            Return 0
        End Try
    End Function 'getWatermark(ByVal conn As SqlCeConnection) As Integer

    Public Shared Function GetMeasurementDateTime(ByVal conn As SqlCeConnection) As DateTime
        ' The time of the model's first view; Nothing (DateTime.MinValue) when it has none.
        Try
            Using command As SqlCeCommand = conn.CreateCommand()
                command.CommandText = "SELECT MIN(MeasurementDateTime) FROM Measurement WHERE Category = 0"
                Dim value As Object = command.ExecuteScalar()
                If value Is Nothing OrElse Convert.IsDBNull(value) Then Return Nothing
                Return CDate(value)
            End Using
        Catch ex As SqlCeException
            Return Nothing
        End Try
    End Function 'GetMeasurementDateTime(ByVal conn As SqlCeConnection) As DateTime

    ''' <summary>
    ''' samples is ByRef, so the method can hand back a new array in the caller's variable, not only
    ''' fill the one passed in.
    ''' </summary>
    Public Function GetSampledFarFieldIntensity(ByRef samples(,) As RayEngine.stTrisIntensity, ByVal globalScaling As Single) As Boolean
        ' The intensities in X, Y and Z times globalScaling: rows of inclination from 0 to 180 degrees, columns of
        ' azimuth from 0 around the circle (181 x 360 when samples is Nothing).
        If mInclinationRows Is Nothing Then Return False
        If samples Is Nothing Then ReDim samples(180, 359)
        Dim rows As Integer = samples.GetUpperBound(0), cols As Integer = samples.GetUpperBound(1) + 1
        For i As Integer = 0 To rows
            For j As Integer = 0 To cols - 1
                Dim values() As Single = GetWeightedAverageValue(If(rows = 0, 0, 180.0F * i / rows), 360.0F * j / cols)
                samples(i, j).trisXIntensity = values(0) * globalScaling
                samples(i, j).trisYIntensity = values(1) * globalScaling
                samples(i, j).trisZIntensity = values(2) * globalScaling
            Next
        Next
        Return True
    End Function 'GetSampledFarFieldIntensity(ByRef samples(,) As RayEngine.stTrisIntensity, ByVal globalScaling As Single) As Boolean

    ''' <summary>
    ''' The returned Bitmap holds GDI+ resources until Dispose is called, so the receiver should
    ''' dispose it when done. The centre, pixel size, flux, angles and value range come back through
    ''' the ByRef parameters.
    ''' </summary>
    Public Function GetCRIRadarImage (ByVal front As Boolean,
                                      ByRef CenterCol As Integer,
                                      ByRef CenterRow As Integer,
                                      ByRef PixelSizeCol As Double,
                                      ByRef PixelSizeRow As Double,
                                      ByRef TotalFlux As Double,
                                      ByRef Inclination As Double,
                                      ByRef Azimuth As Double,
                                      ByVal falseColorImage As Boolean,
                                      ByRef MinValue As Double,
                                      ByRef MaxValue As Double) As System.Drawing.Bitmap
        Return Nothing
    End Function 'GetCRIRadarImage

    ''' <summary>
    ''' Protected, so derived classes can call it. ByRef lets it replace the caller's Meas variable,
    ''' not only change the measurement passed in.
    ''' </summary>
    Protected Sub GenerateCRIRadarPlots(ByRef Meas As SIGMeasurement, ByVal radarPlotView As RadarPlotViewEnum)
    End Sub 'GenerateCRIRadarPlots(ByRef Meas As SIGMeasurement, ByVal radarPlotView As RadarPlotViewEnum)

    Public ReadOnly Property ColorIntensityPresent() As Boolean
        Get
            Return mSourceModel IsNot Nothing AndAlso mSourceModel.isColorIntensityDataPresent()
        End Get
    End Property 'ColorIntensityPresent() As Boolean

    Public Sub CalculateColorIntensity()
        ' Intensities from the images of the views that have none, then the views read again.
        mSourceModel.calculateIntensity()
        BuildMeasurementList()
        mMeasuredFlux = CalculateTotalFlux().Y
    End Sub 'CalculateColorIntensity()

End Class 'RayEngine
