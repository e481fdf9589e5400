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
            End Set
        End Property 'InclinationBegDeg() As Single

        Public Property InclinationEndDeg() As Single
            Get
                Return _InclinationEndDeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'InclinationEndDeg() As Single

        Public Property AzimuthXBegDeg() As Single
            Get
                Return _AzimuthXBegDeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AzimuthXBegDeg() As Single

        Public Property AzimuthXEndDeg() As Single
            Get
                Return _AzimuthXEndDeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AzimuthXEndDeg() As Single

        Public Property InclinationBeg() As Single
            Get
                Return _InclinationBeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'InclinationBeg() As Single

        Public Property InclinationEnd() As Single
            Get
                Return _InclinationEnd
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'InclinationEnd() As Single

        Public Property AzimuthXBeg() As Single
            Get
                Return _AzimuthXBeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AzimuthXBeg() As Single

        Public Property AzimuthXEnd() As Single
            Get
                Return _AzimuthXEnd
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AzimuthXEnd() As Single

        Public Property AnalysisInclinationBeg() As Single
            Get
                Return _AnalysisInclinationBeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisInclinationBeg() As Single

        Public Property AnalysisInclinationEnd() As Single
            Get
                Return _AnalysisInclinationEnd
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisInclinationEnd() As Single

        Public Property AnalysisInclinationStep() As Single
            Get
                Return _AnalysisInclinationStep
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisInclinationStep() As Single

        Public Property AnalysisInclinationNbrSteps() As Integer
            Get
                Return _AnalysisInclinationNbrSteps
            End Get
            Set(ByVal Value As Integer)
            End Set
        End Property 'AnalysisInclinationNbrSteps() As Integer

        Public Property AnalysisAzimuthXBeg() As Single
            Get
                Return _AnalysisAzimuthXBeg
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisAzimuthXBeg() As Single

        Public Property AnalysisAzimuthXEnd() As Single
            Get
                Return _AnalysisAzimuthXEnd
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisAzimuthXEnd() As Single

        Public Property AnalysisAzimuthXStep() As Single
            Get
                Return _AnalysisAzimuthXStep
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalysisAzimuthXStep() As Single

        Public Property AnalysisAzimuthXSteps() As Integer
            Get
                Return _AnalysisAzimuthXSteps
            End Get
            Set(ByVal Value As Integer)
            End Set
        End Property 'AnalysisAzimuthXSteps() As Integer

        Public Property RaysPerUnitFlux() As Single
            Get
                Return _RaysPerUnitFlux
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'RaysPerUnitFlux() As Single

        Public Property AnalyzedRatio() As Single
            Get
                Return _AnalyzedRatio
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'AnalyzedRatio() As Single

        Public Property RayFlux() As Single
            Get
                Return _RayFlux
            End Get
            Set(ByVal Value As Single)
            End Set
        End Property 'RayFlux() As Single

        Public Property SourceFlux() As Single
            Get
                Return _SourceFlux
            End Get
            Set(ByVal Value As Single)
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
        End Get
        Set(ByVal Tolerance As Single)
        End Set
    End Property 'SpectralDUVTolerance() As Single

    Public Function RectangularMeasurement() As MeasurementF
        Return Nothing
    End Function 'RectangularMeasurement() As MeasurementF

#Region "Properties"
    Public Property ProSourceVersion() As String
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property 'ProSourceVersion() As String

    Public Function GetIntegratedSPD() As SpectrometerMeasurement
        Return Nothing
    End Function 'GetIntegratedSPD() As SpectrometerMeasurement

#Region "Spherical Variables"
    ' used to store the useage of the cylindrical endcaps
    ' enabled true for a spherical source and false for an elipsoidal source
    Private mUseCylindricalEndCaps As Boolean
    Public Property UseCylindricalEndCaps() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property 'UseCylindricalEndCaps() As Boolean

    ' values used to store the bounding box of the movement of the source
    Private mBoundingBoxLowerLimitX As Single
    Public Property BoundingBoxLowerLimitX() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxLowerLimitX() As Single

    Private mBoundingBoxLowerLimitY As Single
    Public Property BoundingBoxLowerLimitY() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxLowerLimitY() As Single

    Private mBoundingBoxLowerLimitZ As Single
    Public Property BoundingBoxLowerLimitZ() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxLowerLimitZ() As Single

    Private mBoundingBoxUpperLimitX As Single
    Public Property BoundingBoxUpperLimitX() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxUpperLimitX() As Single

    Private mBoundingBoxUpperLimitY As Single
    Public Property BoundingBoxUpperLimitY() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxUpperLimitY() As Single

    Private mBoundingBoxUpperLimitZ As Single
    Public Property BoundingBoxUpperLimitZ() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'BoundingBoxUpperLimitZ() As Single
    ' bounding box for the cylindrical end caps
    Private mCylindricalEndCapLowerLimit As Single
    Public Property CylindricalEndCapLowerLimit() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'CylindricalEndCapLowerLimit() As Single

    Private mCylindricalEndCapUpperLimit As Single
    Public Property CylindricalEndCapUpperLimit() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'CylindricalEndCapUpperLimit() As Single

#End Region ' Spherical Source Variables

#Region "Source information"
    ' these propertites can be set before the first call to GetNextRay
    Private mDatabaseName As String
    Public ReadOnly Property RSM_FileName() As String
        Get
            Return Nothing
        End Get
    End Property 'RSM_FileName() As String

    Public Sub ReleaseRayGeneratorMemory()
    End Sub 'ReleaseRayGeneratorMemory()

    Public Sub RSMOpenAndConnect(ByVal rsmFileName As String, ByVal conn As SqlCeConnection)
    End Sub 'RSMOpenAndConnect(ByVal rsmFileName As String, ByVal conn As SqlCeConnection)

    ' Receiving responce and bad ray file name.
    Private mOutputFileName As String
    Public Property OutputFileName() As String
        Get
        End Get
        Set(ByVal FileName As String)
        End Set
    End Property 'OutputFileName() As String
    Private mNbrOfRaysToGenerate As Long
    Public Property NbrOfRaysToGenerate() As Long
        Get
        End Get
        Set(ByVal Value As Long)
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
        End Set
    End Property 'SpectralGenerationMethod() As RayEngine.SpectralGenerationMethodEnum

    Private mSpectralAdjustmentMethod As RayEngine.SpectralAdjustmentMethodEnum
    Public Property SpectralAdjustmentMethod() As RayEngine.SpectralAdjustmentMethodEnum
        Get
            Return mSpectralAdjustmentMethod
        End Get
        Set(ByVal Value As RayEngine.SpectralAdjustmentMethodEnum)
        End Set
    End Property 'SpectralAdjustmentMethod() As RayEngine.SpectralAdjustmentMethodEnum

    Public ReadOnly Property ColorScan() As Boolean
        Get
            Return True
        End Get
    End Property 'ColorScan() As Boolean
    Public ReadOnly Property SpectralDataIncluded() As Boolean
        Get
            Return True
        End Get
    End Property 'SpectralDataIncluded() As Boolean
    Public ReadOnly Property DateScanned() As DateTime
        Get
        End Get
    End Property 'DateScanned() As DateTime
    Public ReadOnly Property NumberOfMeasurements() As Integer
        Get
        End Get
    End Property 'NumberOfMeasurements() As Integer
    Public Property SPD_User() As SpectrometerMeasurement
        Get
        End Get
        Set(ByVal Value As SpectrometerMeasurement)
        End Set
    End Property 'SPD_User() As SpectrometerMeasurement

    Private mRayColorType As RayEngine.RayColorTypeEnum
    Public Property RayColorType() As RayEngine.RayColorTypeEnum
        Get
            Return mRayColorType
        End Get
        Set(ByVal Value As RayEngine.RayColorTypeEnum)
        End Set
    End Property 'RayColorType() As RayEngine.RayColorTypeEnum

    Private mCoordinateSystem As RayEngine.CoordinateSystemEnum
    Public Property CoordinateSystem() As RayEngine.CoordinateSystemEnum
        Get
            Return mCoordinateSystem
        End Get
        Set(ByVal Value As RayEngine.CoordinateSystemEnum)
        End Set
    End Property 'CoordinateSystem() As RayEngine.CoordinateSystemEnum

    Private mDistanceUnit As DistanceUnitType
    Public Property DistanceUnit() As DistanceUnitType
        Get
            Return mDistanceUnit
        End Get
        Set(ByVal Value As DistanceUnitType)
        End Set
    End Property 'DistanceUnit() As SybeRio.DistanceUnitType

    Private mRayOriginationMethod As RayEngine.RayOriginationMethodEnum
    Public Property RayOriginationMethod() As RayEngine.RayOriginationMethodEnum
        Get
            Return mRayOriginationMethod
        End Get
        Set(ByVal Value As RayEngine.RayOriginationMethodEnum)
        End Set
    End Property 'RayOriginationMethod() As RayEngine.RayOriginationMethodEnum

    Private mRayOriginationRadius As Single
    Public Property RayOriginationRadius() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'RayOriginationRadius() As Single

    Private mSourceIsRotated As Boolean

    Public Property SourceTranslation() As Vector
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Vector)
        End Set
    End Property 'SourceTranslation() As SybeRio.Vector

    Public Property SourceRotation() As Vector
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Vector)
        End Set
    End Property 'SourceRotation() As SybeRio.Vector

    Public Property SourceScale() As Vector
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Vector)
        End Set
    End Property 'SourceScale() As SybeRio.Vector

    Private mSourceFlux As Single
    Public Property SourceFlux() As Single
        Get
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'SourceFlux() As Single

    Private _WavelengthMin As Single
    Private _WavelengthMax As Single
    Public Property WavelengthMin() As Single
        Get
            Return _WavelengthMin
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'WavelengthMin() As Single
    Public Property WavelengthMax() As Single
        Get
            Return _WavelengthMax
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property 'WavelengthMax() As Single

    Public Sub SetGenerationRange (ByVal InclinationBeg As Single, ByVal InclinationEnd As Single, ByVal AzimuthXBeg As Single, ByVal AzimuthXEnd As Single)
    End Sub 'SetGenerationRange

    ' Return the inclination angle being read;
    Public ReadOnly Property InclinationBegDeg() As Single
        Get
            Return 0
        End Get
    End Property 'InclinationBegDeg() As Single

    Public ReadOnly Property InclinationEndDeg() As Single
        Get
            Return 0
        End Get
    End Property 'InclinationEndDeg() As Single

    Public ReadOnly Property AzimuthXBegDeg() As Single
        Get
            Return 0
        End Get
    End Property 'AzimuthXBegDeg() As Single

    Public ReadOnly Property AzimuthXEndDeg() As Single
        Get
            Return 0
        End Get
    End Property 'AzimuthXEndDeg() As Single

    Public ReadOnly Property RaySetFlux() As Single
        Get
            Return 0
        End Get
    End Property 'RaySetFlux() As Single

    Public ReadOnly Property MeasuredFlux() As Single
        Get
            Return 0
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
            Return Nothing
        End Get
    End Property 'SpectralType() As SybeRio.SpectralResponseType

    Public ReadOnly Property RatedFlux() As Single
        Get
        End Get
    End Property 'RatedFlux() As Single

    Private mSetRayIntensityZeroIfOutside As Boolean
    Public Property SetRayIntensityZeroIfOutside() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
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
    End Sub 'New(Optional ByVal ProSourveVer As Integer = 0)

    ''' <summary>
    ''' Has the shape of Comparison(Of MeasurementDirection), so it can be handed to List.Sort. A
    ''' negative result puts x first, a positive result puts y first, and zero means equal.
    ''' List.Sort is not stable, so measurements that compare equal may come out in any order.
    ''' </summary>
    Friend Function SortByAngleToZAxis(ByVal x As MeasurementDirection, ByVal y As MeasurementDirection) As Integer
        Return 0
    End Function 'SortByAngleToZAxis

    Friend Property refStatusForm() As StatusForm
        Get
            Return Nothing
        End Get
        Set(ByVal Value As StatusForm)
        End Set
    End Property 'refStatusForm() As StatusForm

    Public Function InitializeRaySet() As Long
        Return 0
    End Function 'InitializeRaySet() As Long

    Friend Function InitializeBase() As Long
        Return 0
    End Function 'InitializeBase() As Long

    Private Shared Function CheckSecurity() As RIHWSty.RZUserAuthentication.UserAuthenticationResult
        Return Nothing
    End Function 'CheckSecurity() As RIHWSty.RZUserAuthentication.UserAuthenticationResult

    Friend Sub EndRayGen()
    End Sub 'EndRayGen

    Public Function GetNextRay() As Ray
        With Me
            GetNextRay = Nothing
        End With 'Me
    End Function 'GetNextRay() As Ray

    ''' <summary>
    ''' LumensPerWatt is ByRef, a second result handed back beside the returned wavelength.
    ''' </summary>
    Private Function SelectWavelengthFromModifiedSpectrum(ByVal RayColor As CIEColor, ByRef LumensPerWatt As Single, ByVal minWavelength As Single, ByVal maxWavelength As Single) As Single
        Return 0
    End Function 'SelectWavelengthFromModifiedSpectrum(ByVal RayColor As CIEColor, ByRef LumensPerWatt As Single, ByVal minWavelength As Single, ByVal maxWavelength As Single) As Single

    ''' <summary>
    ''' ByRef lets the method replace the caller's NewRay variable outright. If Ray is a structure,
    ''' this is the only way changes reach the caller.
    ''' </summary>
    Private Sub ModifyRayOrigin(ByRef NewRay As Ray)
    End Sub 'ModifyRayOrigin(ByRef NewRay As Ray)

    Friend Sub BuildMeasurementList(Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance)
    End Sub 'BuildMeasurementList(Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance)

    Friend Sub BuildMeasurementListWavelength()
    End Sub 'BuildMeasurementListWavelength

    Friend Sub RotateSource()
    End Sub 'RotateSource()

    Private Sub CalculateAngleToZAxis()
    End Sub 'CalculateAngleToZAxis()

    ' fills in the record of interest to determine which measurements to use
    Private Sub CalculateAnalysisRangeInfo()
    End Sub 'CalculateAnalysisRangeInfo()

    ''' <summary>
    ''' CRIValue is Optional ByRef. A caller that omits it gets nothing back, because Visual Basic
    ''' passes a hidden temporary holding the default 0.
    ''' </summary>
    Public Function CalculateTotalFlux (Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance, Optional ByRef CRIValue As Single = 0) As CIEColor
        Return Nothing
    End Function 'CalculateTotalFlux (Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance, Optional ByRef CRIValue As Single = 0) As SybeRio.CIEColor

    ' returns the total spectrum of the source
    ' the generation range must be left at the default values
    ' the calibration spectra file must be set as well
    Public Function CalculateTotalSpectrum() As SpectrometerMeasurement
        Return Nothing
    End Function 'CalculateTotalSpectrum() As SpectrometerMeasurement

    Public Event StatusUpdate(ByVal Sender As Object, ByVal Status As String)
    ''' <summary>
    ''' Declared WithEvents, so any Handles clause on mStatusForm follows the field. Assigning
    ''' another form moves the handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents mStatusForm As StatusForm

    Private Sub UpdateStatus(ByVal StatusObj As RayStatusEventArg)
    End Sub 'UpdateStatus

    ''' <summary>
    ''' Matches the EventHandler signature (sender, EventArgs), so it can handle standard form
    ''' events.
    ''' </summary>
    Private Sub StatusFormCancelled(ByVal sender As Object, ByVal e As EventArgs)
    End Sub 'StatusFormCancelled

    Private Function CalculateAnalysisRatio() As Single
        Return 0
    End Function 'CalculateAnalysisRatio() As Single

    ''' <summary>
    ''' Returns a UShort, the key type of mMeasurementList, so measurement IDs are limited to 0 to
    ''' 65,535.
    ''' </summary>
    Private Function FindNearestMeasurement(ByVal Inclination As Single, ByVal azimuthX As Single) As UShort
        Return 0
    End Function ' FindNearestMeasurement()

    ''' <summary>
    ''' Returns UShort IDs of the same type the Top8Closest parameters of the GetNearestNeighbor
    ''' functions take, so the result can be passed straight to them.
    ''' </summary>
    Private Function FindNearest8Measurements (ByVal inclination As Single, ByVal azimuthX As Single) As UShort ()
        Return Nothing
    End Function 'FindNearest8Measurements (ByVal inclination As Single, ByVal azimuthX As Single) As UShort()

    Private Sub CreateRayQueue()
    End Sub 'CreateRayQueue()

    Private Function GetNearestNeighborIntensity(ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single
        Return 0
    End Function 'GetNearestNeighborIntensity (ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single

    Private Function GetNearestNeighborIntensityColor(ByVal Direction As Vector, ByVal Top8Closest() As UShort, Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As Single()
        Return Nothing
    End Function 'GetNearestNeighborIntensityColor (ByVal Direction As Vector, ByVal Top8Closest() As UShort) As Single()

    Private Function GetNearestNeighborIntensityWavelength(ByVal Direction As Vector, ByVal Wavelength As Single, ByVal Top8Closest() As UShort) As Single
        Return 0
    End Function 'GetNearestNeighborIntensityWavelength(ByVal Direction As Vector, ByVal Wavelength As Single, ByVal Top8Closest() As UShort) As Single

    Private Function GetInterpolatedIntensity(ByVal Inclination As Single, ByVal AzimuthX As Single, ByVal TrisType As MeasurementBase.TristimlusType) As Single
        Return 0
    End Function 'GetInterpolatedIntensity(ByVal Inclination As Single, ByVal AzimuthX As Single, ByVal TrisType As TristimlusType) As Single

    ''' <summary>
    ''' Returns one index and passes a second back through ClosetIndex, which is ByRef.
    ''' </summary>
    Private Function GetRandomView(ByVal ClosestIndexArray() As UShort, ByVal RayDirection As Vector, ByRef ClosetIndex As Integer) As Integer
        Return 0
    End Function 'GetRandomView(ByVal ClosestIndexArray() As UShort, ByVal RayDirection As Vector, ByRef ClosetIndex As Integer)

    Private Sub CreateImportanceWeghtedArray(ByVal m As SIGMeasurement)
    End Sub 'CreateImportanceWeghtedArray

    Private Function GetPixelNbr() As Integer
        Return 0
    End Function 'GetPixelNbr()

    Friend Function BuildRectangularMeasurement(Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As MeasurementF
        Return Nothing
    End Function 'BuildRectangularMeasurement() As MeasurementF

    ''' <summary>
    ''' X values are Integer and Y values are Double, but the result is Single. Interpolated values
    ''' therefore keep only about seven significant digits, so 1234567.891 comes back as roughly
    ''' 1234568.
    ''' </summary>
    Private Function doLinearInterpolationBetween2Points(ByVal point1X As Integer, ByVal point1Y As Double, ByVal point2X As Integer, ByVal point2Y As Double) As Single ()
        Return Nothing
    End Function 'doLinearInterpolationBetween2Points(ByVal point1X As Integer, ByVal point1Y As Double, ByVal point2X As Integer, ByVal point2Y As Double) As Single()

    Friend Function BuildRectangularWavelengthMeasurement (ByVal Wavelength As Single) As MeasurementF
        Return Nothing
    End Function 'BuildRectangularWavelengthMeasurement(ByVal Wavelength As Single) As MeasurementF

    Private Function ConvertFromFPMStoSIGCoordinates (ByVal FPMSIntArr (,) As Single, ByVal InterpolatedIncrementAzimuth As Single, ByVal InterpolatedIncrementPolar As Single) As Single (,)
        Return Nothing
    End Function 'ConvertFromFPMStoSIGCoordinates(ByVal FPMSIntArr(,) As Single, ByVal InterpolatedIncrementAzimuth As Single, ByVal InterpolatedIncrementPolar As Single) As Single(,)

    ''' <summary>
    ''' ByRef lets the method put a different MeasurementF into the caller's variable, not only
    ''' change the one passed in.
    ''' </summary>
    Private Sub RotateRectangularMatrix (ByRef RectMeasurement As MeasurementF, ByVal Rotation As RotationMatrix)
    End Sub 'RotateRectangularMatrix(ByRef RectMeasurement As MeasurementF, ByVal Rotation As RotationMatrix)

    Private Sub RotateTrisArray(ByVal Destination As MeasurementF, ByVal Source As MeasurementF, ByVal Rotation As RotationMatrix, ByVal TrisIndex As MeasurementBase.TristimlusType)
    End Sub 'RotateTrisArray(ByVal Destination As MeasurementF, ByVal Source As MeasurementF, ByVal Rotation As RotationMatrix, ByVal TrisIndex As TristimlusType)

    Private Function GetWeightedAverageValue(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, Optional ByVal type As PhotometricTermType = PhotometricTermType.Luminance) As Single()
        Return Nothing
    End Function 'GetWeightedAverageValue(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, Optional ByVal type As SybeRio.PhotometricTermType = SybeRio.PhotometricTermType.Luminance) As Single()

    Private Function GetWeightedAverageIntensityWavelength(ByVal InclinationAngle As Single, ByVal AzimuthXAngle As Single, ByVal Wavelength As Single) As Single
        Return 0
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
        Return Nothing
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
        Return Nothing
    End Function 'GetAlignmentImage

    ' gets the measurement ID based on the inclination and azimuth
    Public Function GetMeasurementID (ByVal Inclination As Double, ByVal Azimuth As Double) As Integer
        Return 0
    End Function 'GetMeasurementID (ByVal Inclination As Double, ByVal Azimuth As Double)

    Public ReadOnly Property DominantWavelength() As Integer
        Get
        End Get
    End Property 'DominantWavelength() As Integer

    Public ReadOnly Property MaxImageSize() As Size
        Get
            ' Nothing for the Size structure is Size.Empty, a width and height of 0.
            Return Nothing
        End Get
    End Property 'MaxImageSize() As Size

    Public ReadOnly Property MaxAlignmentImageSize() As Size
        Get
            Return Nothing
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
        Return True
    End Function 'getRayIntersectOfPlane (ByVal Ray_0 As Vector, ByVal Ray_Dir As Vector, ByVal planeNormalAngle As Vector, ByRef intersect As Vector, ByRef angleToNormal As Single) As Boolean

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    Public Shared Function getPointInPlane (ByVal ray As Ray, ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single, ByRef point As PointF) As Boolean
        Return True
    End Function 'getPointInPlane (ByVal ray As Ray, ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single, ByRef point As PointF) As Boolean

    ''' <summary>
    ''' Shared and takes the same two angles as the angle-based getPointInPlane. A matrix built here
    ''' can be passed to the RotationMatrix overload, so one matrix can serve many rays against the
    ''' same plane.
    ''' </summary>
    Public Shared Function getPlaneRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As RotationMatrix
        Return Nothing
    End Function 'getPlaneRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As RotationMatrix

    Private Function testRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As Boolean
        Return True
    End Function 'testRotationMatrix (ByVal PlaneNormalInclination As Single, ByVal PlaneNormalAzimuth As Single) As Boolean

    ' returns true if the ray intersects the plane located above the origine with the specified orientation
    ' returns false if the point is outside the grid defined by pointOneLocalAxis and pointOneLocalAxis
    'Angle to normal and Azimuth inputs as matrix
    Public Shared Function getPointInPlane (ByVal ray As Ray, ByVal rotationMatrix As RotationMatrix, ByRef point As PointF) As Boolean
        Return True
    End Function 'getPointInPlane (ByVal ray As Ray, ByVal rotationMatrix As RotationMatrix, ByRef point As PointF) As Boolean

    Public ReadOnly Property TotalMeasurementImages() As Integer
        Get
            Return 0
        End Get
    End Property 'TotalMeasurementImages() As Integer

    Public ReadOnly Property TotalAlignmentImages() As Integer
        Get
            Return 0
        End Get
    End Property 'TotalAlignmentImages() As Integer

    Public ReadOnly Property MaxMeasuredInclinationAngle() As Double
        Get
            Return 0
        End Get
    End Property 'MaxMeasuredInclinationAngle() As Double

    Public ReadOnly Property Watermark() As Integer
        Get
            Return 0
        End Get
    End Property 'Watermark() As Integer

    Public ReadOnly Property MachineType() As RayEngine.MachineTypes
        Get
            ' Nothing for this enum is 0, which is SIG, not Undefined.
            Return Nothing
        End Get
    End Property 'MachineType() As RayEngine.MachineTypes

    Public Function GetAlignmentImagesInfo() As DataTable
        Return Nothing
    End Function 'GetAlignmentImagesInfo() As DataTable

    Public Property RRTBufferSize() As Integer
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property 'RRTBufferSize() As Integer

    ''' <summary>
    ''' ByRef lets the method replace the caller's ray variable, not only change the ray passed in.
    ''' </summary>
    Public Sub ReverseRayTracing(ByRef ray As Ray, ByVal averagesize As Integer)
    End Sub 'ReverseRayTracing(ByRef ray As Ray, ByVal averagesize As Integer)

    Public Sub InitRayTraceLUT()
    End Sub 'InitRayTraceLUT()

    ''' <summary>
    ''' CompressBytes and DecompressBytes must stay inverse: passing the output of CompressBytes to
    ''' DecompressBytes has to give back the original bytes. Changing the format of one without the
    ''' other breaks that.
    ''' </summary>
    Private Function CompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return Nothing
    End Function 'CompressBytes(ByVal ByteArray() As Byte) As Byte()

    Private Function DecompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return Nothing
    End Function 'DecompressBytes(ByVal ByteArray() As Byte) As Byte()

    Public Sub ReverseRayTracingIntensity(ByRef ray As Ray)
    End Sub 'ReverseRayTracingIntensity(ByRef ray As Ray)

    Public Sub SeedRandom(ByVal seed As Integer)
    End Sub 'SeedRandom(ByVal seed As Integer)

    ''' <summary>
    ''' Shared, so no engine instance is needed. It works only through the connection it is handed.
    ''' </summary>
    Public Shared Function getWatermark(ByVal conn As SqlCeConnection) As Integer
        Return 0
    End Function 'getWatermark(ByVal conn As SqlCeConnection) As Integer

    Public Shared Function GetMeasurementDateTime(ByVal conn As SqlCeConnection) As DateTime
        ' Nothing for a DateTime is DateTime.MinValue. That value is the only way a receiver can
        ' tell a missing time apart from a real one.
        Return Nothing
    End Function 'GetMeasurementDateTime(ByVal conn As SqlCeConnection) As DateTime

    ''' <summary>
    ''' samples is ByRef, so the method can hand back a new array in the caller's variable, not only
    ''' fill the one passed in.
    ''' </summary>
    Public Function GetSampledFarFieldIntensity(ByRef samples(,) As RayEngine.stTrisIntensity, ByVal globalScaling As Single) As Boolean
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
            Return True
        End Get
    End Property 'ColorIntensityPresent() As Boolean

    Public Sub CalculateColorIntensity()
    End Sub 'CalculateColorIntensity()

End Class 'RayEngine
