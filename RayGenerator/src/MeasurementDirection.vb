Option Explicit On
Option Strict On

Imports SybeRio.CIEColor.eColorSpaces

''' <summary>
''' One direction of a measurement: its angles, tristimulus values, source, spectrum and UGR,
''' ordered for the array generator.
''' </summary>
Friend Class MeasurementDirection
    Implements IComparable(Of MeasurementDirection)

#Region "Declarations"

    Friend AngleToZ As Single
    Private mDatabaseID As UShort
    Private mTristimulusIntensity() As Single
    Private mInclinationAngleDeg As Single
    Private mAzimuthXAngleDeg As Single
    Private mMeasurementSource As MeasurementSourcEnum

    ''' <summary>
    ''' Sorts by AngleToZ descending, then by azimuth descending. For example, 60 against 30 gives
    ''' -Sign(30) = -1, so 60 comes first. Math.Sign throws ArithmeticException when either
    ''' difference is NaN.
    ''' </summary>
    Friend Shadows Function CompareTo(ByVal x As MeasurementDirection) As Integer Implements System.IComparable(Of MeasurementDirection).CompareTo
        '
        ' Note: We're reversing the sign the AngleToZ comparison because we want to sort descending.  This is because the
        '       Store proc Measurement.PGenerateArray expects the highest angle first and angles of zero last.
        '
        CompareTo = CInt(-Math.Sign(AngleToZ - x.AngleToZ))
        If CompareTo = 0 Then Return CInt(-Math.Sign(AzimuthXAngleDeg - x.AzimuthXAngleDeg))
    End Function

    Friend Function Clone() As MeasurementDirection
        ' MemberwiseClone is shallow: the clone shares the tristimulus array and
        ' SpectrometerMeasurement with the original.
        Clone = CType(MemberwiseClone(), MeasurementDirection)
    End Function
    Friend Property DatabaseID() As UShort
        Get
            Return mDatabaseID
        End Get
        Set(ByVal value As UShort)
            mDatabaseID = value
        End Set
    End Property
    ''' <summary>
    ''' Indexes the backing array directly; it must be assigned before use, and an index outside it
    ''' throws.
    ''' </summary>
    Default Friend Property TristimulusIntensity( _
    ByVal Index As Integer) As Single
        Get
            Return mTristimulusIntensity(Index)
        End Get
        Set(ByVal value As Single)
            mTristimulusIntensity(Index) = value
        End Set
    End Property
    Friend Property InclinationAngleDeg() As Single
        Get
            Return mInclinationAngleDeg
        End Get
        Set(ByVal value As Single)
            mInclinationAngleDeg = value
        End Set
    End Property
    Friend Property AzimuthXAngleDeg() As Single
        Get
            Return mAzimuthXAngleDeg
        End Get
        Set(ByVal value As Single)
            mAzimuthXAngleDeg = value
        End Set
    End Property
    Friend Enum MeasurementSourcEnum
        Database = 0
        MissingView = 1
    End Enum
    Friend Property MeasurementSource() As MeasurementSourcEnum
        Get
            Return mMeasurementSource
        End Get
        Set(ByVal value As MeasurementSourcEnum)
            mMeasurementSource = value
        End Set
    End Property

    Private mSpectrometerMeasurement As SybeRio.SpectrometerMeasurement
    ''' <summary>
    ''' The Spectrometer data for the ray within the ray set but otherwse is not distinguishable from the other rays in the direction.
    ''' </summary>
    Public Property SpectrometerMeasurement() As SybeRio.SpectrometerMeasurement
        Get
            Return mSpectrometerMeasurement
        End Get
        Set(ByVal value As SybeRio.SpectrometerMeasurement)
            mSpectrometerMeasurement = value
        End Set
    End Property
    Private mUGR As Single
    Public Property UGR() As Single
        Get
            Return mUGR
        End Get
        Set(ByVal value As Single)
            mUGR = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Friend Sub New()
        ' One intensity a tristimulus value, indexed by MeasurementBase.TristimlusType (X, Y, Z).
        ReDim mTristimulusIntensity(2)

    End Sub


#End Region

End Class
