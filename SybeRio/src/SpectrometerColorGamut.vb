' Groups red, green, blue and white spectrometer measurements into one colour gamut. Each
' constructor either takes the measurements as arguments or reads them from an XML file. It then
' points each measurement's colorGambit back at this object, sets ValidColor on the red, green and
' blue CIE colours, and builds a CIEColorGamut from those three, marked Selected. The white
' measurement is not in that list and supplies only CCTemp and WhiteCIEColor. SaveToXML writes all
' four measurements into one document in the order white, red, green, blue.
Option Strict On

Imports System.Xml

<Serializable()> _
Public Class SpectrometerColorGamut
#Region "Private Variables"
    Private mRed As SpectrometerMeasurement
    Private mGreen As SpectrometerMeasurement
    Private mBlue As SpectrometerMeasurement
    Private mWhite As SpectrometerMeasurement
    ''' <summary>
    ''' Holds the red, green and blue CIE colours at indexes 0 to 2; a VB upper bound of 2 gives
    ''' three slots, and white is not stored here.
    ''' </summary>
    Private mCIEColorList(2) As CIEColor
    Private mCIEColorGamut As CIEColorGamut
#End Region
#Region "Public Enums"
    ''' <summary>
    ''' Numbers the four measurements 0 to 3; the first three match the indexes used in
    ''' mCIEColorList.
    ''' </summary>
    Public Enum SpectrometerColorGamutEnum As Integer
        Red = 0
        Green = 1
        Blue = 2
        White = 3
    End Enum
#End Region
#Region "Public Properties"
    Public ReadOnly Property RedSpectrum() As SpectrometerMeasurement
        Get
            Return mRed
        End Get
    End Property
    Public ReadOnly Property GreenSpectrum() As SpectrometerMeasurement
        Get
            Return mGreen
        End Get
    End Property
    Public ReadOnly Property BlueSpectrum() As SpectrometerMeasurement
        Get
            Return mBlue
        End Get
    End Property
    Public ReadOnly Property WhiteSpectrum() As SpectrometerMeasurement
        Get
            Return mWhite
        End Get
    End Property
    Public ReadOnly Property CCTemp() As Single
        Get
            ' With no white measurement the temperature reads 0 instead of failing.
            If mWhite IsNot Nothing Then
                Return mWhite.CCTemp
            End If
            Return 0
        End Get
    End Property
    Public ReadOnly Property RedCIEColor() As CIEColor
        Get
            If Not (mCIEColorList Is Nothing) Then
                Return mCIEColorList(0)
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property GreenCIEColor() As CIEColor
        Get
            If Not (mCIEColorList Is Nothing) Then
                Return mCIEColorList(1)
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property BlueCIEColor() As CIEColor
        Get
            If Not (mCIEColorList Is Nothing) Then
                Return mCIEColorList(2)
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property WhiteCIEColor() As CIEColor
        Get
            If Not (mWhite Is Nothing) Then
                Return mWhite.CIEColor
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Returns the array itself, not a copy, so changes made through it reach this object's
    ''' entries.
    ''' </summary>
    Public ReadOnly Property CIEColorList() As CIEColor()
        Get
            Return mCIEColorList
        End Get
    End Property
    Public ReadOnly Property CIEColorGamut() As CIEColorGamut
        Get
            Return mCIEColorGamut
        End Get
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' All four measurements must be non-null, since each one is dereferenced to set colorGambit.
    ''' </summary>
    Public Sub New(ByVal Red As SpectrometerMeasurement, ByVal Green As SpectrometerMeasurement, ByVal Blue As SpectrometerMeasurement, ByVal White As SpectrometerMeasurement)
        mRed = Red
        mGreen = Green
        mBlue = Blue
        mWhite = White
        mRed.colorGambit = Me
        mGreen.colorGambit = Me
        mBlue.colorGambit = Me
        mWhite.colorGambit = Me
        mCIEColorList(0) = mRed.CIEColor
        ' ValidColor is set on each entry before the list is handed to CIEColorGamut.
        mCIEColorList(0).ValidColor = True
        mCIEColorList(1) = mGreen.CIEColor
        mCIEColorList(1).ValidColor = True
        mCIEColorList(2) = mBlue.CIEColor
        mCIEColorList(2).ValidColor = True
        ' The gamut gets only red, green and blue, and starts out Selected.
        mCIEColorGamut = New CIEColorGamut(mCIEColorList)
        mCIEColorGamut.Selected = True
    End Sub
    ''' <summary>
    ''' Reads red, green and blue from the file but takes white from the caller; only the three
    ''' measurements read from the file get colorGambit set here.
    ''' </summary>
    Public Sub New(ByVal XMLFilePath As String, ByVal white As SpectrometerMeasurement)
        mWhite = white
        mRed = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Red)
        mGreen = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Green)
        mBlue = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Blue)
        mRed.colorGambit = Me
        mGreen.colorGambit = Me
        mBlue.colorGambit = Me
        mCIEColorList(0) = mRed.CIEColor
        mCIEColorList(0).ValidColor = True
        mCIEColorList(1) = mGreen.CIEColor
        mCIEColorList(1).ValidColor = True
        mCIEColorList(2) = mBlue.CIEColor
        mCIEColorList(2).ValidColor = True
        mCIEColorGamut = New CIEColorGamut(mCIEColorList)
        mCIEColorGamut.Selected = True
    End Sub
    ''' <summary>
    ''' Reads all four measurements from the same file, each picked out by its
    ''' SpectrometerColorType.
    ''' </summary>
    Public Sub New(ByVal XMLFilePath As String)
        mRed = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Red)
        mGreen = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Green)
        mBlue = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.Blue)
        mWhite = New SpectrometerMeasurement(XMLFilePath, SpectrometerMeasurement.SpectrometerColorType.White)
        mRed.colorGambit = Me
        mGreen.colorGambit = Me
        mBlue.colorGambit = Me
        mWhite.colorGambit = Me
        mCIEColorList(0) = mRed.CIEColor
        mCIEColorList(0).ValidColor = True
        mCIEColorList(1) = mGreen.CIEColor
        mCIEColorList(1).ValidColor = True
        mCIEColorList(2) = mBlue.CIEColor
        mCIEColorList(2).ValidColor = True
        mCIEColorGamut = New CIEColorGamut(mCIEColorList)
        mCIEColorGamut.Selected = True
    End Sub
#End Region
#Region "Public Methods"
    Public Function SaveToXML(ByVal XMLFilePath As String) As Boolean
        ' Builds a new document, has each measurement write itself under the FourColor measurement
        ' type, then saves it. Any exception, such as a path that cannot be written, makes the
        ' method return False instead of throwing.
        Try
            Dim doc As System.Xml.XmlDocument = New XmlDocument()
            mWhite.WriteToXML(doc, SpectrometerMeasurement.SpectrometerMeasurementType.FourColor, SpectrometerMeasurement.SpectrometerColorType.White)
            mRed.WriteToXML(doc, SpectrometerMeasurement.SpectrometerMeasurementType.FourColor, SpectrometerMeasurement.SpectrometerColorType.Red)
            mGreen.WriteToXML(doc, SpectrometerMeasurement.SpectrometerMeasurementType.FourColor, SpectrometerMeasurement.SpectrometerColorType.Green)
            mBlue.WriteToXML(doc, SpectrometerMeasurement.SpectrometerMeasurementType.FourColor, SpectrometerMeasurement.SpectrometerColorType.Blue)
            doc.Save(XMLFilePath)
            Return True
        Catch
            Return False
        End Try
    End Function
#End Region
End Class
