' Holds the settings for removing defective pixels from a measurement: a filter size, a threshold,
' a defect mode and an AverageFilter from SybeRioCS.ImageProcessUnSafe. The constructor sets all
' four, and each one is exposed as a read-write property that stores the value without checks. The
' * operators let this settings object stand on either side of a MeasurementF.
Imports System.Drawing

Imports SybeRioCS.ImageProcessUnSafe

Namespace SpatialFilters
    Public Class RemovePixelDefects
        Private mFilterSize As Size
        Private mThreshold As Single
        ''' <summary>
        ''' Keeps the reference it is given, so changes the caller makes to that AverageFilter are
        ''' seen here.
        ''' </summary>
        Private mAverageFilter As SybeRioCS.ImageProcessUnSafe.AverageFilter
        Private mPixelList As List(Of Point)
        Private mPixelMode As PixelDefectMode


        ''' <summary>
        ''' Arguments arrive in the order size, threshold, mode, filter, while the fields are
        ''' assigned in a different order. That order has no effect, since each assignment is
        ''' independent.
        ''' </summary>
        Public Sub New(ByVal FilterSize As Size, ByVal Threshold As Single, ByVal PixelMode As PixelDefectMode, ByVal AverageFilter As AverageFilter)
            mFilterSize = FilterSize
            mThreshold = Threshold
            mAverageFilter = AverageFilter
            mPixelMode = PixelMode

        End Sub

        Public Property FilterSize As Size
            Get
                Return mFilterSize
            End Get
            Set(value As Size)
                mFilterSize = value
            End Set
        End Property
        Public Property Threshold As Single
            Get
                Return mThreshold
            End Get
            Set(value As Single)
                mThreshold = value
            End Set
        End Property
        Public Property PixelMode As PixelDefectMode
            Get
                Return mPixelMode
            End Get
            Set(value As PixelDefectMode)
                mPixelMode = value
            End Set
        End Property
        Public Property AverageFilter As AverageFilter
            Get
                Return mAverageFilter
            End Get
            Set(value As AverageFilter)
                mAverageFilter = value
            End Set
        End Property
        Public ReadOnly Property PixelList As List(Of Point)
            Get
                Return mPixelList
            End Get
        End Property

        Public Shared Operator *(ByVal Filter As RemovePixelDefects, ByVal Measurement As MeasurementF) As MeasurementF


        End Operator

        Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Filter As RemovePixelDefects) As MeasurementF


        End Operator

    End Class
End Namespace
