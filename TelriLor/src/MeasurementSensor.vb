Imports SybeRio

''' <summary>
''' The camera side of a measurement setup: the default camera taking the setup's images, the
''' setup's filters and the camera's defect (bad pixel) map.
''' </summary>
Public Class MeasurementSensor

    Private ReadOnly mSetup As MeasurementSetup

    Friend Sub New(ByVal Setup As MeasurementSetup)
        mSetup = Setup
        Camera = New SensorCamera(Setup)
        Filters = New SensorFilters(Setup)
    End Sub

    Public ReadOnly Property Camera As SensorCamera
    Public ReadOnly Property Filters As SensorFilters

    ''' <summary>
    ''' The camera's bad pixels, as LoadDefectMaps last read them.
    ''' </summary>
    Public ReadOnly Property DefectMap As New List(Of BadPixelInfo)

    ''' <summary>
    ''' Reads the camera's bad pixels.
    ''' </summary>
    Public Sub LoadDefectMaps()
        DefectMap.Clear()
        DefectMap.AddRange(Calibration.BadPixelMap.BadPixelMapManager.BadPixels)
    End Sub

End Class

''' <summary>
''' The filters of a measurement setup.
''' </summary>
Public Class SensorFilters

    Private ReadOnly mSetup As MeasurementSetup

    Friend Sub New(ByVal Setup As MeasurementSetup)
        mSetup = Setup
    End Sub

    ''' <summary>
    ''' The first filter the setup takes an image through, or -1 when it takes none.
    ''' </summary>
    Public ReadOnly Property FirstFilter As Integer
        Get
            Return Array.IndexOf(mSetup.Filters, True)
        End Get
    End Property

End Class

''' <summary>
''' The default camera as a measurement setup uses it.
''' </summary>
Public Class SensorCamera
    Implements IDisposable

    Private ReadOnly mSetup As MeasurementSetup

    Friend Sub New(ByVal Setup As MeasurementSetup)
        mSetup = Setup
    End Sub

    ''' <summary>
    ''' The part of the sensor the images are taken from: the setup's sub frame, or the whole
    ''' sensor when the setup has none.
    ''' </summary>
    Public Function SetCaptureRectangle() As Rectangle
        If Not mSetup.SubFrameRegion.IsEmpty Then Return mSetup.SubFrameRegion
        Return New Rectangle(0, 0, MelbeviaImaging.Camera.CameraBase.SensorCols, MelbeviaImaging.Camera.CameraBase.SensorRows)
    End Function

    ''' <summary>
    ''' One image, indexed by filter, through each filter Filters sets (from First on), with the
    ''' setup's ND filters and exposure times.
    ''' </summary>
    Public Function GetImagesAsRiImageFs(ByVal Filters() As Boolean, ByVal First As Integer, ByVal SensorFilters As SensorFilters) As RiImageF()
        Dim saturated() As Boolean = Nothing
        Return mSetup.CaptureImages(Filters, Math.Max(0, First), saturated)
    End Function

    ''' <summary>
    ''' The setup no longer takes images with the camera (the default camera stays with the engine).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

Partial Public Class MeasurementSetup

    Private mSensor As MeasurementSensor

    Public ReadOnly Property Sensor As MeasurementSensor
        Get
            If mSensor Is Nothing Then mSensor = New MeasurementSensor(Me)
            Return mSensor
        End Get
    End Property

    ''' <summary>
    ''' Which filters the setup takes images through, by filter number (a copy).
    ''' </summary>
    Public ReadOnly Property Filters As Boolean()
        Get
            Return CType(mCaptureFilter.Clone, Boolean())
        End Get
    End Property

    ''' <summary>
    ''' Takes, with the engine's camera, one image through each filter set in Filters from First on,
    ''' with the filter's ND filter and exposure time; the images are indexed by filter number and
    ''' Saturated tells which reached the camera's saturation level.
    ''' </summary>
    Friend Function CaptureImages(ByVal Filters() As Boolean, ByVal First As Integer, ByRef Saturated() As Boolean) As RiImageF()
        Dim camera As RadiantImaging.Camera.CameraBase = EngineCamera()
        Dim capture As New MelbeviaImaging.Camera.CaptureProperty With {.BinningX = Math.Max(1, BinningX), .BinningY = Math.Max(1, BinningY), .SubFrame = SubFrameRegion}
        Dim images(Filters.Length - 1) As RiImageF
        ReDim Saturated(Filters.Length - 1)
        For i As Integer = First To Filters.Length - 1
            If Not Filters(i) Then Continue For
            Dim filter As New MelbeviaImaging.Camera.CaptureFilterProperty With {.ColorFilterPosition = i, .NDFilterPosition = mNDFilterPosition(i), .ExposureTime = mExposureTime(i)}
            images(i) = New RiImageF(CountsToSingles(camera.TakeExposure(capture, filter, Saturated(i))))
            images(i).FilterPosition = CShort(i + 1)
            images(i).FilterPositionND = CShort(filter.NDFilterPosition)
            images(i).Exposure = filter.ExposureTime
        Next
        Return images
    End Function

End Class
