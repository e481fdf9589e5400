Imports SybeRio

''' <summary>
''' A measurement the calibration forms take themselves: made from a measurement setup, taken with
''' the default camera, and read on the setup's detector.
''' </summary>
Partial Public Class PMMeasurement

    Private mApplyMeasurementSetup As MeasurementSetup
    Private mFilterSaturated(-1) As Boolean

    ''' <summary>
    ''' A measurement to be taken (DoMeasurement) with the given setup.
    ''' </summary>
    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        MyBase.New()
        mApplyMeasurementSetup = MeasurementSetup
    End Sub

    ''' <summary>
    ''' The setup the measurement is taken and read with.
    ''' </summary>
    Public ReadOnly Property ApplyMeasurementSetup As MeasurementSetup
        Get
            Return mApplyMeasurementSetup
        End Get
    End Property

    ''' <summary>
    ''' Takes one image through each filter of the setup (as a calibration takes its images: see
    ''' MeasurementSetup.CalibrationCaptureSetup), with its ND filter and exposure time, and makes
    ''' the measurement from them with the standard color matrix (X from filter 2, Y from 1, Z from
    ''' 3).
    ''' </summary>
    Public Sub DoMeasurement()
        Dim setup As MeasurementSetup = mApplyMeasurementSetup.CalibrationCaptureSetup
        Dim used(Math.Min(setup.NumFilters, 6) - 1) As Boolean
        For i As Integer = 0 To used.Length - 1
            used(i) = setup.FilterState(i) = EnumRiResourceState.rs_enabled
        Next
        Dim taken() As RiImageF = setup.CaptureImages(used, 0, mFilterSaturated)
        Dim images(6) As RiImageF
        Array.Copy(taken, 0, images, 1, taken.Length)
        KeepImages(taken)
        CreateMeasurement(images, New ColorMatrix().Matrix)
    End Sub

    ''' <summary>
    ''' True when the image through the filter reached the camera's saturation level.
    ''' </summary>
    Public ReadOnly Property FilterSaturated(ByVal FilterNumber As Integer) As Boolean
        Get
            Return FilterNumber <= mFilterSaturated.GetUpperBound(0) AndAlso mFilterSaturated(FilterNumber)
        End Get
    End Property

    ''' <summary>
    ''' Shows the measurement in the control.
    ''' </summary>
    Public Sub RedrawImage(ByVal BitmapCtl As RiBitmapCtl)
        BitmapCtl.Measurement = Me
    End Sub

    ''' <summary>
    ''' The color on the setup's detector (OnDetector) or of the whole measurement, as a CIEColor
    ''' (which gives it in any color space; ColorSpace names the one the caller reads).
    ''' </summary>
    Public Function GetChromaticityValueColor(ByVal ColorSpace As ColorSpace, ByVal OnDetector As Boolean) As CIEColor
        If OnDetector Then Return GetColor(CType(mApplyMeasurementSetup.Detector, RegionOfInterest))
        Return GetAverageColor()
    End Function

    ''' <summary>
    ''' The CIE L* of the detector's color against the measurement's brightest luminance.
    ''' </summary>
    Public Function GetLightness() As Single
        Dim white As Single = GetAverageColor().Y
        Dim ratio As Double = GetColor(CType(mApplyMeasurementSetup.Detector, RegionOfInterest)).Y / If(white = 0, 1, white)
        Return CSng(If(ratio > 0.008856, 116 * ratio ^ (1 / 3) - 16, 903.3 * ratio))
    End Function

    ''' <summary>
    ''' Lets go of the setup and the saturation flags of the images it was taken with.
    ''' </summary>
    Public Sub ReleaseMeasurement()
        mApplyMeasurementSetup = Nothing
        ReDim mFilterSaturated(-1)
    End Sub

End Class
