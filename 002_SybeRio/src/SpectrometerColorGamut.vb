''' <summary>
''' Stores group of ColorGamut calculations to show full screen composite of colors/color temperature
''' </summary>
<Serializable()> Public Class SpectrometerColorGamut

    ''' <summary>
    ''' Red spectrometer measurment
    ''' </summary>
    Private mRed As SpectrometerMeasurement
    ''' <summary>
    ''' Green spectrometer measurment
    ''' </summary>
    Private mGreen As SpectrometerMeasurement
    ''' <summary>
    ''' Blue spectrometer measurment
    ''' </summary>
    Private mBlue As SpectrometerMeasurement
    ''' <summary>
    ''' White spectrometer measurment
    ''' </summary>
    Private mWhite As SpectrometerMeasurement
    ''' <summary>
    ''' CIE Color Coordinates
    ''' </summary>
    Private mCIEColorList() As CIEColor

    ''' <summary>
    ''' Is the red spectrum data selected
    ''' </summary>
    Private _RedSelected As Boolean
    ''' <summary>
    ''' Is the green spectrum data selected
    ''' </summary>
    Private _GreenSelected As Boolean
    ''' <summary>
    ''' Is the blue spectrum data selected
    ''' </summary>
    Private _BlueSelected As Boolean
    ''' <summary>
    ''' Is the white spectrum data selected
    ''' </summary>
    Private _WhiteSelected As Boolean

    ''' <summary>
    ''' CIE ColorGamut derived from just the selected spectrum
    ''' </summary>
    Private mCIEColorGamut As CIEColorGamut

    ''' <summary>
    ''' Enumerates the possible choices of SpectrometerColorGamutEnum
    ''' Makes code more understanable, e.g. SpectrometerColorGamutEnum.Red instead of 0
    ''' </summary>
    Public Enum SpectrometerColorGamutEnum
        ''' <summary>
        ''' The values are set explicitly, so each channel keeps its number even if members are
        ''' reordered or new ones are inserted.
        ''' </summary>
        Red = 0
        Green = 1
        Blue = 2
        White = 3
    End Enum

    ''' <summary>
    ''' Is the red spectrum data selected
    ''' </summary>
    Public Property RedSelected() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Is the green spectrum data selected
    ''' </summary>
    Public Property GreenSelected() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Is the blue spectrum data selected
    ''' </summary>
    Public Property BlueSelected() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Is the white spectrum data selected
    ''' </summary>
    Public Property WhiteSelected() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Return SpectrometerMeasurement of Red Spectrum
    ''' </summary>
    Public ReadOnly Property RedSpectrum() As SpectrometerMeasurement
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return SpectrometerMeasurement of Green Spectrum
    ''' </summary>
    Public ReadOnly Property GreenSpectrum() As SpectrometerMeasurement
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return SpectrometerMeasurement of Blue's Spectrum
    ''' </summary>
    Public ReadOnly Property BlueSpectrum() As SpectrometerMeasurement
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return SpectrometerMeasurement of White Spectrum
    ''' </summary>
    Public ReadOnly Property WhiteSpectrum() As SpectrometerMeasurement
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CCTemp() As Single
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Return CIEColor of Red Spectrum
    ''' </summary>
    Public ReadOnly Property RedCIEColor() As CIEColor
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return CIEColor of Green's Spectrum
    ''' </summary>
    Public ReadOnly Property GreenCIEColor() As CIEColor
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return CIEColors of Blue's spectrum
    ''' </summary>
    Public ReadOnly Property BlueCIEColor() As CIEColor
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return CIEColors of White Spectrum
    ''' </summary>
    Public ReadOnly Property WhiteCIEColor() As CIEColor
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return list of CIEColors
    ''' </summary>
    Public ReadOnly Property CIEColorList() As CIEColor()
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Return CIEColorGamut for selected spectrums
    ''' </summary>
    Public ReadOnly Property CIEColorGamut() As CIEColorGamut
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Red">Spectrometer Red measurement</param>
    ''' <param name="Green">Spectrometer Green measurment</param>
    ''' <param name="Blue">Spectrometer Blue measurement</param>
    ''' <param name="White">Spectrometer White measurment</param>
    Public Sub New(ByVal Red As SpectrometerMeasurement, ByVal Green As SpectrometerMeasurement, ByVal Blue As SpectrometerMeasurement, ByVal White As SpectrometerMeasurement)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal XMLFilePath As String, ByVal white As SpectrometerMeasurement)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal XMLFilePath As String)
    End Sub

    ''' <summary>
    ''' Saves to XML
    ''' </summary>
    ''' <param name="XMLFilePath">Filepath to save results to</param>
    Public Function SaveToXML(ByVal XMLFilePath As String) As Boolean
        Return True
    End Function

End Class
