Imports SybeRio

''' <summary>
''' What the luminance scaling sets on a measurement setup: the color calibration and the channel
''' it scales, the region of the detector (corner and size), the detector and lamp calibrations,
''' the ND filters used and the color filter of each channel.
''' </summary>
Partial Public Class MeasurementSetup

    ''' <summary>
    ''' The color calibration the setup applies (its ID is ColorCalID).
    ''' </summary>
    Public Property ColorCalibration As ColorCalibration
        Get
            Return mColorCalibration
        End Get
        Set(ByVal value As ColorCalibration)
            mColorCalibration = value
            If value IsNot Nothing Then ColorCalID = value.ID
        End Set
    End Property
    Private mColorCalibration As ColorCalibration

    ''' <summary>
    ''' The channel (ColorSpace.CIE_X, CIE_Y or CIE_Z) the luminance is scaled on.
    ''' </summary>
    Public Property ColorChannel As ColorSpace = ColorSpace.CIE_Y

    ''' <summary>
    ''' The top left corner and the size of the detector's region, in image pixels.
    ''' </summary>
    Public Property Xpos As Single
        Get
            Return Detector.Location.XCenter - Detector.Location.Width / 2
        End Get
        Set(ByVal value As Single)
            Detector.Location.XCenter = value + Detector.Location.Width / 2
        End Set
    End Property

    Public Property YPos As Single
        Get
            Return Detector.Location.YCenter - Detector.Location.Height / 2
        End Get
        Set(ByVal value As Single)
            Detector.Location.YCenter = value + Detector.Location.Height / 2
        End Set
    End Property

    Public Property Width As Single
        Get
            Return Detector.Location.Width
        End Get
        Set(ByVal value As Single)
            Dim left As Single = Xpos
            Detector.Location.Width = value
            Xpos = left
        End Set
    End Property

    Public Property Height As Single
        Get
            Return Detector.Location.Height
        End Get
        Set(ByVal value As Single)
            Dim top As Single = YPos
            Detector.Location.Height = value
            YPos = top
        End Set
    End Property

    ''' <summary>
    ''' The detector and lamp calibrations of the configuration the setup uses (0: none).
    ''' </summary>
    Public Property DetectorCalibrationID As Integer
    Public Property LampCalibrationID As Integer

    ''' <summary>
    ''' True when the image through the filter is taken with an ND filter.
    ''' </summary>
    Public Property NDPosition(ByVal FilterNumber As Integer) As Boolean
        Get
            Return UseNDfilter(FilterNumber)
        End Get
        Set(ByVal value As Boolean)
            UseNDfilter(FilterNumber) = value
        End Set
    End Property

    ''' <summary>
    ''' The camera's color filter for the channel: red for X, green for Y, blue for Z.
    ''' </summary>
    Public ReadOnly Property ColorFilters(ByVal Channel As ColorSpace) As Integer
        Get
            Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
            Select Case Channel
                Case ColorSpace.CIE_X
                    Return camera.RedFilterPosition
                Case ColorSpace.CIE_Y
                    Return camera.GreenFilterPosition
                Case Else
                    Return camera.BlueFilterPosition
            End Select
        End Get
    End Property

End Class
