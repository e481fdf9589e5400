Imports System.Xml

''' <summary>
''' Spectra the spectrometer measurement reads or builds: SPD text files, EyeScale XML files, the
''' CIE blackbody reference for colour rendering, a white LED and the normalized spectrum.
''' </summary>
Partial Public Class SpectrometerMeasurement

    ''' <summary>
    ''' Spreads the values evenly from WaveLengthBeg to WavelengthEnd, as ConvertSingleSPDtoPointF
    ''' does for Single values.
    ''' </summary>
    Private Sub ConvertDoubleSPDtoPointF(ByVal SPD() As Double, ByVal WaveLengthBeg As Single, ByVal WavelengthEnd As Single)
        Dim Values(SPD.Length - 1) As Single
        For i As Integer = 0 To SPD.Length - 1
            Values(i) = CSng(SPD(i))
        Next
        ConvertSingleSPDtoPointF(Values, WaveLengthBeg, WavelengthEnd)
    End Sub

    ''' <summary>
    ''' Reads an SPD text file without header: one row a wavelength, either "wavelength value" or the
    ''' value alone (the values then span 380 to 780 nm evenly). The first column of values is used.
    ''' </summary>
    Private Sub ReadSPD(ByVal FileName As String)
        Initialize()
        If Not IO.File.Exists(FileName) Then Exit Sub
        Dim Points As New List(Of PointF)
        Dim Values As New List(Of Single)
        For Each Line As String In IO.File.ReadAllLines(FileName)
            Dim Fields() As String = Line.Split(New Char() {" "c, ControlChars.Tab, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim a, b As Single
            If Fields.Length >= 2 AndAlso Single.TryParse(Fields(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, a) AndAlso
               Single.TryParse(Fields(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, b) Then
                Points.Add(New PointF(a, b))
            ElseIf Fields.Length = 1 AndAlso Single.TryParse(Fields(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, a) Then
                Values.Add(a)
            End If
        Next
        If Points.Count > 1 Then
            mIrradiance = Points.ToArray()
        ElseIf Values.Count > 1 Then
            ConvertSingleSPDtoPointF(Values.ToArray(), 380, 780)
        End If
    End Sub

    ''' <summary>
    ''' Reads an EyeScale XML file: root/measurement/sensor/data/collection with one child per point
    ''' carrying wavelength and irradiance attributes; the optional notes element gives the notes.
    ''' </summary>
    Private Sub readFromXML(ByVal filePath As String, ByVal colortype As SpectrometerColorType, Optional ByVal canBeColorGamut As Boolean = False)
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(filePath)
        Dim mroot As XmlNode = doc.DocumentElement.Item("root").Item("measurement")
        Dim notes As XmlElement = mroot.Item("notes")
        If notes IsNot Nothing Then mNotes = notes.InnerText
        Dim collection As XmlNode = mroot.Item("sensor").Item("data").Item("collection")
        Dim Points(collection.ChildNodes.Count - 1) As PointF
        For i As Integer = 0 To collection.ChildNodes.Count - 1
            Dim n As XmlNode = collection.ChildNodes(i)
            Points(i) = New PointF(Single.Parse(n.Attributes("wavelength").Value), Single.Parse(n.Attributes("irradiance").Value))
        Next
        mIrradiance = Points
    End Sub

    ''' <summary>
    ''' The spectrum scaled so that its Y, the sum of its values times the CIE 1931 ȳ, is 100: the
    ''' scale of the source's colour in CalculateCRI, where the test colour samples are lit by it.
    ''' An all-zero spectrum is returned as it is.
    ''' </summary>
    Private Function GetNormalizedSPD() As PointF()
        Dim Y As Double = 0
        For Each p As PointF In mIrradiance
            Y += p.Y * CIE1931.YBar(p.X)
        Next
        Dim Result(mIrradiance.Length - 1) As PointF
        For i As Integer = 0 To mIrradiance.Length - 1
            Result(i) = New PointF(mIrradiance(i).X, If(Y > 0, CSng(mIrradiance(i).Y * 100 / Y), mIrradiance(i).Y))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The blackbody (Planck) spectrum of BlackBodyTemp kelvin at NbrWavelengths evenly spaced
    ''' wavelengths from WaveLengthBeg to WaveLengthEnd, scaled to 100 at 560 nm: the CIE reference
    ''' illuminant for colour rendering below 5000 K. SPDColor gets its tristimulus values.
    ''' </summary>
    Private Function GenerateReferenceSPD(ByVal BlackBodyTemp As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single, ByVal NbrWavelengths As Integer, ByRef SPDColor As CIEColor) As PointF()
        Dim n As Integer = Math.Max(2, NbrWavelengths)
        Dim ir(n - 1) As PointF
        Dim Norm As Double = Planck(560, BlackBodyTemp)
        Dim X, Y, Z As Double
        For i As Integer = 0 To n - 1
            Dim wl As Single = WaveLengthBeg + (WaveLengthEnd - WaveLengthBeg) * i / (n - 1)
            Dim Value As Single = CSng(100 * Planck(wl, BlackBodyTemp) / Norm)
            ir(i) = New PointF(wl, Value)
            X += Value * CIE1931.XBar(wl)
            Y += Value * CIE1931.YBar(wl)
            Z += Value * CIE1931.ZBar(wl)
        Next
        SPDColor = New CIEColor(CSng(X), CSng(Y), CSng(Z))
        Return ir
    End Function

    ''' <summary>
    ''' Planck's law, spectral radiant exitance up to a constant factor: λ^-5 / (exp(c2 / λT) - 1)
    ''' with λ in nm and c2 = 1.4388E7 nm K.
    ''' </summary>
    Private Shared Function Planck(ByVal WavelengthNm As Double, ByVal T As Double) As Double
        Return WavelengthNm ^ -5 / (Math.Exp(14388000.0 / (WavelengthNm * T)) - 1)
    End Function

    ''' <summary>
    ''' A phosphor-converted white LED: a blue emission at 450 nm (25 nm wide at half height) and a
    ''' broad phosphor band at 560 nm (120 nm wide) at 0.75 of the blue peak, 380 to 780 nm in 2 nm
    ''' steps.
    ''' </summary>
    Private Sub GenerateWhiteLEDSpectrum()
        mMeasurementDateTime = Now
        ReDim mIrradiance(200)
        For i As Integer = 0 To 200
            Dim wl As Single = 380 + 2 * i
            mIrradiance(i) = New PointF(wl, CSng(Gauss(wl, 450, 25) + 0.75 * Gauss(wl, 560, 120)))
        Next
    End Sub

    Private Shared Function Gauss(ByVal x As Double, ByVal Center As Double, ByVal FWHM As Double) As Double
        Dim Sigma As Double = FWHM / 2.3548
        Return Math.Exp(-(x - Center) ^ 2 / (2 * Sigma * Sigma))
    End Function

End Class
