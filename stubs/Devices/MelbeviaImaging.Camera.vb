' Stand-in for the camera SDK (namespace MelbeviaImaging.Camera), written for this project: one
' simulated camera. It reports its type, sensor and cooler settings, takes exposures and hands back
' frames whose values follow from its settings (exposure time, filter, ND filter, binning, sub
' frame). RadiantImaging.Camera.CameraBase is the same camera under the SDK's other name.

Namespace MelbeviaImaging.Camera

    Namespace CameraEnumerators

        Public Enum DigitizingSpeed
            LOW
            NORMAL
            HIGH
            UNKNOWN
        End Enum

        Public Enum DarkImageOptions
            None
            TakeDarkImage
        End Enum

        ''' <summary>
        ''' How an exposure limit is given: a percent of the saturation level, or digital numbers.
        ''' </summary>
        Public Enum ExposureLimitType
            Percent
            DN
        End Enum

    End Namespace

    Namespace Exposure

        Public Enum AdjustExposureResult
            Successful
            OverExposed
            UnderExposed
        End Enum

    End Namespace

    ''' <summary>
    ''' Settings shared by every frame of one capture.
    ''' </summary>
    Public Class CaptureProperty
        Public Property BinningX As Integer = 1
        Public Property BinningY As Integer = 1
        ''' <summary>
        ''' The region read out, in unbinned sensor pixels. An empty rectangle reads the camera's sub frame.
        ''' </summary>
        Public Property SubFrame As Rectangle
        Public Property DigitizingSpeed As CameraEnumerators.DigitizingSpeed = CameraEnumerators.DigitizingSpeed.NORMAL
        Public Property NbrFramesToAverage As Integer = 1
    End Class

    ''' <summary>
    ''' One frame of a capture: which filters are in the light path and how long it is exposed.
    ''' </summary>
    Public Class CaptureFilterProperty
        Public Property ColorFilterPosition As Integer
        Public Property NDFilterPosition As Integer
        ''' <summary>Exposure time in milliseconds.</summary>
        Public Property ExposureTime As Single
    End Class

    Public Class ImageCaptureCompleteEventArgs
        Inherits EventArgs

        Public Sub New(ByVal index As Integer, ByVal filter As CaptureFilterProperty, ByVal image(,) As UShort, ByVal overExposed As Boolean)
            Me.Index = index
            Me.Filter = filter
            Me.Image = image
            Me.OverExposed = overExposed
        End Sub

        ''' <summary>Position of the frame in the capture's filter list.</summary>
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Filter As CaptureFilterProperty
        ''' <summary>The frame, indexed (column, row), in digital numbers.</summary>
        Public ReadOnly Property Image As UShort(,)
        Public ReadOnly Property OverExposed As Boolean
    End Class

    Public Class CaptureCompleteEventArgs
        Inherits EventArgs

        Public Sub New(ByVal images As List(Of UShort(,)))
            Me.Images = images
        End Sub

        ''' <summary>The frames of the capture in the order of its filter list.</summary>
        Public ReadOnly Property Images As List(Of UShort(,))
    End Class

    Public Class AdjustExposureEventArgs
        Inherits EventArgs

        Public Sub New(ByVal exposureTime As Single, ByVal result As Exposure.AdjustExposureResult)
            Me.ExposureTime = exposureTime
            Me.Result = result
        End Sub

        Public ReadOnly Property ExposureTime As Single
        Public ReadOnly Property Result As Exposure.AdjustExposureResult
    End Class

    Public Class FailureEventArgs
        Inherits EventArgs

        Public Sub New(ByVal failureType As RadiantImaging.Camera.CameraEnumerators.CameraFailureType, ByVal message As String)
            Me.FailureType = failureType
            Me.Message = message
        End Sub

        Public ReadOnly Property FailureType As RadiantImaging.Camera.CameraEnumerators.CameraFailureType
        Public ReadOnly Property Message As String
    End Class

    ''' <summary>
    ''' The simulated camera. Its light source gives each color filter a fixed rate of digital numbers
    ''' per millisecond and per binned pixel, falling off smoothly toward the sensor's corners; the ND
    ''' filters cut that rate; a fixed dark offset is added and the result is clipped at the saturation
    ''' level.
    ''' </summary>
    Partial Public Class CameraBase

        Public Event ExposureCompleted As EventHandler
        Public Event ImageCaptureCompleted As EventHandler(Of ImageCaptureCompleteEventArgs)
        Public Event CaptureCompleted As EventHandler(Of CaptureCompleteEventArgs)
        Public Event CaptureCanceled As EventHandler
        Public Event AdjustExposureCompleted As EventHandler(Of AdjustExposureEventArgs)
        Public Event AdjustExposureFailed As EventHandler(Of AdjustExposureEventArgs)
        Public Event FailureOccurred As EventHandler(Of FailureEventArgs)

        ''' <summary>Sensor size in pixels.</summary>
        Public Const SensorCols As Integer = 640
        Public Const SensorRows As Integer = 480
        ''' <summary>Digital numbers every pixel reads with no light.</summary>
        Public Const DarkOffset As Integer = 100
        ''' <summary>Digital numbers per millisecond per pixel at the sensor centre, one rate per color filter position.</summary>
        Public Shared ReadOnly ColorFilterRates() As Single = {40.0F, 25.0F, 15.0F, 30.0F}
        Public Shared ReadOnly ColorFilterNames() As String = {"Green", "Red", "Blue", "XB"}
        ''' <summary>Transmission of each ND filter position (position 0 is open).</summary>
        Public Shared ReadOnly NDTransmissions() As Single = {1.0F, 0.1F, 0.01F}
        ''' <summary>Shortest exposure the camera takes, in milliseconds.</summary>
        Public Const MinimumExposure As Double = 0.1

        Private mCanceled As Boolean

        Protected Sub New()
            SubFrame = New Rectangle(0, 0, SensorCols, SensorRows)
            CCDCenterCol = SensorCols \ 2
            CCDCenterRow = SensorRows \ 2
            TemperatureTarget = -10.0
            MaximumExposure = 15000.0
            SaturationLevel = 60000
            PercentHotPixelsLimit = 0.1
        End Sub

        ''' <summary>
        ''' The one camera on this computer.
        ''' </summary>
        Public Shared Function GetDefaultCamera() As CameraBase
            Return RadiantImaging.Camera.CameraBase.GetDefaultCamera()
        End Function

        ''' <summary>The camera types the driver knows.</summary>
        Public Shared Function GetCameraTypes() As Integer()
            Return New Integer() {0, 1, 2, 3}
        End Function

        Public Shared Function GetCameraDescription(ByVal cameraType As Integer) As String
            Return "Simulated camera " & CStr(cameraType) & " (" & CStr(SensorCols) & " x " & CStr(SensorRows) & ")"
        End Function

        Public ReadOnly Property CameraType As Integer
            Get
                Return 1
            End Get
        End Property

        ''' <summary>
        ''' The serial number the camera reports: the simulated camera is the demonstration camera.
        ''' </summary>
        Public ReadOnly Property SerialNumber As String = "81601"

        Public Property TemperatureTarget As Double
        ''' <summary>Longest exposure allowed, in milliseconds.</summary>
        Public Property MaximumExposure As Double
        Public Property SaturationLevel As Integer
        Public Property PercentHotPixelsLimit As Double
        ''' <summary>The region read out, in unbinned sensor pixels.</summary>
        Public Property SubFrame As Rectangle
        Public Property CCDCenterCol As Integer
        Public Property CCDCenterRow As Integer

        Public ReadOnly Property ColorFilterDescription(ByVal position As RadiantImaging.Camera.CameraEnumerators.FilterPosition) As String
            Get
                If position < 0 OrElse position >= ColorFilterNames.Length Then Return ""
                Return ColorFilterNames(position)
            End Get
        End Property

        ''' <summary>
        ''' The value one pixel reads: sensor column and row of its first unbinned pixel, and the
        ''' capture's settings.
        ''' </summary>
        Public Function PixelValue(ByVal col As Integer, ByVal row As Integer, ByVal binX As Integer, ByVal binY As Integer, ByVal filter As CaptureFilterProperty) As Double
            Dim dx As Double = (col + binX / 2.0 - CCDCenterCol) / SensorCols
            Dim dy As Double = (row + binY / 2.0 - CCDCenterRow) / SensorRows
            Dim falloff As Double = 1.0 / (1.0 + 2.0 * (dx * dx + dy * dy))
            Return DarkOffset + LightRate(filter) * filter.ExposureTime * binX * binY * falloff
        End Function

        ''' <summary>Digital numbers per millisecond per unbinned pixel at the centre for these filters.</summary>
        Private Function LightRate(ByVal filter As CaptureFilterProperty) As Double
            Dim rate As Double = ColorFilterRates(Math.Min(Math.Max(filter.ColorFilterPosition, 0), ColorFilterRates.Length - 1))
            Return rate * NDTransmissions(Math.Min(Math.Max(filter.NDFilterPosition, 0), NDTransmissions.Length - 1))
        End Function

        ''' <summary>
        ''' Exposes one frame. The frame is indexed (column, row) and has the sub frame's size divided
        ''' by the binning.
        ''' </summary>
        Public Function TakeExposure(ByVal capture As CaptureProperty, ByVal filter As CaptureFilterProperty, ByRef overExposed As Boolean) As UShort(,)
            Dim region As Rectangle = If(capture.SubFrame.IsEmpty, SubFrame, capture.SubFrame)
            Dim binX As Integer = Math.Max(1, capture.BinningX)
            Dim binY As Integer = Math.Max(1, capture.BinningY)
            Dim cols As Integer = Math.Max(1, region.Width \ binX)
            Dim rows As Integer = Math.Max(1, region.Height \ binY)
            Dim frame(cols - 1, rows - 1) As UShort
            overExposed = False
            For c As Integer = 0 To cols - 1
                For r As Integer = 0 To rows - 1
                    Dim v As Double = PixelValue(region.X + c * binX, region.Y + r * binY, binX, binY, filter)
                    If v >= SaturationLevel Then
                        v = SaturationLevel
                        overExposed = True
                    End If
                    frame(c, r) = CUShort(Math.Round(v))
                Next
            Next
            Return frame
        End Function

        ''' <summary>
        ''' Takes one frame for each entry of filters, raising ImageCaptureCompleted for each, then
        ''' ExposureCompleted and CaptureCompleted. CancelCapture stops it before the next frame and
        ''' raises CaptureCanceled instead.
        ''' </summary>
        Public Sub Capture(ByVal capture As CaptureProperty, ByVal filters() As CaptureFilterProperty)
            mCanceled = False
            Dim images As New List(Of UShort(,))
            For i As Integer = 0 To filters.Length - 1
                If mCanceled Then
                    RaiseEvent CaptureCanceled(Me, EventArgs.Empty)
                    Return
                End If
                If filters(i).ExposureTime > MaximumExposure Then
                    RaiseEvent FailureOccurred(Me, New FailureEventArgs(RadiantImaging.Camera.CameraEnumerators.CameraFailureType.ExposureOutOfRange,
                                               "Exposure of " & CStr(filters(i).ExposureTime) & " ms is longer than the maximum of " & CStr(MaximumExposure) & " ms."))
                    Return
                End If
                Dim overExposed As Boolean
                Dim frame(,) As UShort = TakeExposure(capture, filters(i), overExposed)
                images.Add(frame)
                RaiseEvent ImageCaptureCompleted(Me, New ImageCaptureCompleteEventArgs(i, filters(i), frame, overExposed))
            Next
            RaiseEvent ExposureCompleted(Me, EventArgs.Empty)
            RaiseEvent CaptureCompleted(Me, New CaptureCompleteEventArgs(images))
        End Sub

        Public Sub CancelCapture()
            mCanceled = True
        End Sub

        ''' <summary>
        ''' Finds the exposure that brings the brightest pixel of the region to the limit (a percent of
        ''' the saturation level, or digital numbers) and raises AdjustExposureCompleted with it, or
        ''' AdjustExposureFailed when the limit cannot be reached between the shortest and the longest
        ''' exposure.
        ''' </summary>
        Public Function AdjustExposure(ByVal capture As CaptureProperty, ByVal colorFilter As Integer, ByVal ndFilter As Integer,
                                       ByVal limitType As CameraEnumerators.ExposureLimitType, ByVal limit As Single,
                                       ByRef exposureTime As Single) As Exposure.AdjustExposureResult
            Dim target As Double = If(limitType = CameraEnumerators.ExposureLimitType.Percent, SaturationLevel * limit / 100.0, limit)
            Dim region As Rectangle = If(capture.SubFrame.IsEmpty, SubFrame, capture.SubFrame)
            Dim binX As Integer = Math.Max(1, capture.BinningX)
            Dim binY As Integer = Math.Max(1, capture.BinningY)
            Dim probe As New CaptureFilterProperty With {.ColorFilterPosition = colorFilter, .NDFilterPosition = ndFilter, .ExposureTime = 1.0F}
            ' The brightest pixel is the one nearest the sensor centre.
            Dim col As Integer = Math.Min(Math.Max(CCDCenterCol, region.Left), region.Right - binX)
            Dim row As Integer = Math.Min(Math.Max(CCDCenterRow, region.Top), region.Bottom - binY)
            Dim perMs As Double = PixelValue(col, row, binX, binY, probe) - DarkOffset
            Dim result As Exposure.AdjustExposureResult
            Dim exposureMs As Double = (target - DarkOffset) / perMs
            If exposureMs < MinimumExposure Then
                exposureMs = MinimumExposure
                result = Exposure.AdjustExposureResult.OverExposed
            ElseIf exposureMs > MaximumExposure Then
                exposureMs = MaximumExposure
                result = Exposure.AdjustExposureResult.UnderExposed
            Else
                result = Exposure.AdjustExposureResult.Successful
            End If
            exposureTime = CSng(exposureMs)
            If result = Exposure.AdjustExposureResult.Successful Then
                RaiseEvent AdjustExposureCompleted(Me, New AdjustExposureEventArgs(exposureTime, result))
            Else
                RaiseEvent AdjustExposureFailed(Me, New AdjustExposureEventArgs(exposureTime, result))
            End If
            Return result
        End Function

    End Class

End Namespace
