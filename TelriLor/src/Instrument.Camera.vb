Imports SybeRio

''' <summary>
''' The instrument's camera as the luminance scaling uses it: its ND filters, the images of the
''' last color measurement set up, and the color filter wheel.
''' </summary>
Partial Friend NotInheritable Class Instrument

    Private Shared ReadOnly mCamera As New InstrumentCamera

    ''' <summary>
    ''' The instrument's camera (the default camera).
    ''' </summary>
    Public Shared ReadOnly Property Camera As InstrumentCamera
        Get
            Return mCamera
        End Get
    End Property

    ''' <summary>
    ''' True when moves of the filter wheels are taken as done without checking them.
    ''' </summary>
    Public Shared Property TrustInstrumentOnMoves As Boolean

    ''' <summary>
    ''' The color filter and the one before it in the last MoveColorFilters.
    ''' </summary>
    Public Shared ReadOnly Property CurrentColorFilter As Integer
    Public Shared ReadOnly Property PreviousColorFilter As Integer

    ''' <summary>
    ''' Sets up the camera for the setup's color measurement: exposures that bring each filter near
    ''' saturation, then one image through each filter. True when images were taken.
    ''' </summary>
    Public Shared Function SetUpColorMeasurement(ByVal MeasurementSetup As MeasurementSetup) As Boolean
        MeasurementSetup.SetOptimumExposureSettings(False)
        Return mCamera.TakeImages(MeasurementSetup)
    End Function

    ''' <summary>
    ''' Moves the color filter wheel to the green filter and then on to the red one.
    ''' </summary>
    Public Shared Sub MoveColorFilters(ByVal GreenFilter As Integer, ByVal RedFilter As Integer)
        _PreviousColorFilter = GreenFilter
        _CurrentColorFilter = RedFilter
    End Sub

End Class

''' <summary>
''' An ND filter of the camera: whether the setup uses it, whether it is moving and how long it
''' takes to settle, in seconds (the simulated wheel is in place at once).
''' </summary>
Public Class InstrumentNDFilter
    Public Property Enable As Boolean
    Public ReadOnly Property Moving As Boolean
    Public ReadOnly Property SettleTime As Single = 0.5F
End Class

''' <summary>
''' The camera of the instrument.
''' </summary>
Public Class InstrumentCamera

    Private mImages(-1) As RiImageF
    Private mSetup As MeasurementSetup
    Private ReadOnly mNDFilters(MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1) As InstrumentNDFilter

    Public Sub New()
        For i As Integer = 0 To mNDFilters.Length - 1
            mNDFilters(i) = New InstrumentNDFilter
        Next
    End Sub

    Public ReadOnly Property NDFilters(ByVal Index As Integer) As InstrumentNDFilter
        Get
            Return mNDFilters(Index)
        End Get
    End Property

    ''' <summary>
    ''' Takes one image through each filter the setup uses; the ND filters it uses are enabled.
    ''' </summary>
    Friend Function TakeImages(ByVal Setup As MeasurementSetup) As Boolean
        mSetup = Setup
        For i As Integer = 0 To mNDFilters.Length - 1
            mNDFilters(i).Enable = Setup.UseNDfilter(i)
        Next
        Dim saturated() As Boolean = Nothing
        mImages = Setup.CaptureImages(Setup.Filters, 0, saturated)
        Return mImages.Any(Function(image) image IsNot Nothing)
    End Function

    ''' <summary>
    ''' After the ND filters have settled (SettleMilliseconds), adjusts the exposures and takes the
    ''' images again; True when images were taken.
    ''' </summary>
    Public Function AdjustExposureFromPreview(ByVal SettleMilliseconds As Single) As Boolean
        If mSetup Is Nothing Then Return False
        Threading.Thread.Sleep(CInt(Math.Max(0, SettleMilliseconds)))
        mSetup.SetOptimumExposureSettings(False)
        Return TakeImages(mSetup)
    End Function

    ''' <summary>
    ''' Forgets the last images, so the next ones are taken anew.
    ''' </summary>
    Public Sub ResetImageSource()
        ReDim mImages(-1)
    End Sub

    ''' <summary>
    ''' The last image taken through the filter at Position, or Nothing.
    ''' </summary>
    Friend Function LastImage(ByVal Position As Integer) As RiImageF
        If Position < 0 OrElse Position > mImages.GetUpperBound(0) Then Return Nothing
        Return mImages(Position)
    End Function

End Class

''' <summary>
''' An image of the camera as rows of pixels one after the other (RawPixels), with its width and
''' height.
''' </summary>
Public Class RiBitmap

    Public Sub New(ByVal Image As RiImageF)
        Dim pixels(,) As Single = Image.GetImageArray
        Width = pixels.GetLength(0)
        Height = pixels.GetLength(1)
        ReDim mRawPixels(Width * Height - 1)
        For row As Integer = 0 To Height - 1
            For col As Integer = 0 To Width - 1
                mRawPixels(col + Width * row) = pixels(col, row)
            Next
        Next
    End Sub

    Private ReadOnly mRawPixels() As Single

    Public ReadOnly Property Width As Integer
    Public ReadOnly Property Height As Integer

    Public ReadOnly Property RawPixels As Single()
        Get
            Return mRawPixels
        End Get
    End Property

End Class
