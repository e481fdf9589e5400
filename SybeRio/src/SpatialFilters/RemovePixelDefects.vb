' Removes defective pixels from a measurement through the * operator, which works on a clone of
' the measurement. The filter's mode, average filter, threshold and size are passed to
' ImageProcessUnSafe.RemovePixelDefects, and the points it returns are kept in PixelList. The Y
' channel is always processed, while X and Z are processed only for tristimulus content.
Imports SybeRioCS

Namespace SpatialFilters
Public Class RemovePixelDefects
  Private mFilterSize As Size

  Public Property FilterSize() As Size
    Get
      Return mFilterSize
    End Get
    Set(ByVal Value As Size)
      mFilterSize = Value
    End Set
  End Property

  Private mThreshold As Single

  Public Property Threshold() As Single
    Get
      Return mThreshold
    End Get
    Set(ByVal Value As Single)
      mThreshold = Value
    End Set
  End Property

  Private mAverageFilter As ImageProcessUnSafe.AverageFilter

  Public Property AverageFilter() As ImageProcessUnSafe.AverageFilter
    Get
      AverageFilter = mAverageFilter
    End Get
    Set(ByVal Value As ImageProcessUnSafe.AverageFilter)
      mAverageFilter = Value
    End Set
  End Property

  ''' <summary>
  ''' Each application of the operator replaces this list, so it holds points from the latest call
  ''' only, and it is Nothing before the first call.
  ''' </summary>
  Private mPixelList As List(Of Point)
  Public ReadOnly Property PixelList() As List(Of Point)
    Get
      Return mPixelList
    End Get
  End Property

  Private mPixelMode As ImageProcessUnSafe.PixelDefectMode

  Public Property PixelMode() As ImageProcessUnSafe.PixelDefectMode
    Get
      PixelMode = mPixelMode
    End Get
    Set(ByVal Value As ImageProcessUnSafe.PixelDefectMode)
      mPixelMode = Value
    End Set
  End Property

  Public Shared Operator *(ByVal Filter As RemovePixelDefects, ByVal Measurement As MeasurementF) As MeasurementF

    Dim ReturnMeasurement As MeasurementF = Measurement.Clone
    Dim ArrX(,) As Single = ReturnMeasurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
    Dim ArrY(,) As Single = ReturnMeasurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
    Dim ArrZ(,) As Single = ReturnMeasurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)

    ' Y is handled first with the configured AverageFilter, and the list it returns becomes the
    ' new PixelList.
    Filter.mPixelList = ImageProcessUnSafe.RemovePixelDefects(ArrY, ArrX, ArrZ, Filter.PixelMode, Filter.AverageFilter, Filter.Threshold, Filter.FilterSize)
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ' X and Z always use AverageFilter.Sum rather than the configured filter, and their points
      ' are appended, so the same pixel can appear more than once.
      Filter.mPixelList.AddRange(ImageProcessUnSafe.RemovePixelDefects(ArrX, ArrY, ArrZ, Filter.PixelMode, ImageProcessUnSafe.AverageFilter.Sum, Filter.Threshold, Filter.FilterSize))
      Filter.mPixelList.AddRange(ImageProcessUnSafe.RemovePixelDefects(ArrZ, ArrX, ArrY, Filter.PixelMode, ImageProcessUnSafe.AverageFilter.Sum, Filter.Threshold, Filter.FilterSize))
    End If
    ' Writes the processed arrays back into the clone that is returned.
    ReturnMeasurement.SetTristimulusArrays(ArrX, ArrY, ArrZ)

    Return ReturnMeasurement

  End Operator

  ''' <summary>
  ''' Gives the same result whichever side the filter is written on.
  ''' </summary>
  Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Filter As RemovePixelDefects) As MeasurementF
    Return Filter * Measurement
  End Operator

End Class
End Namespace
