' Holds the measurement's event arguments and display delegate, its light-source, measurement,
' colour and source-type enums, three built-in reference spectra, and its XML output and
' XML-loading constructors. Each reference generator stamps the time, fixes a 100 ms exposure,
' turns a fixed array of readings into irradiance points over a wavelength range, then calls
' CalculateCIEColor. The public WriteToXML builds a new document, hands it to the Friend overload
' as a White colour, and saves it only when that succeeds. The Friend overload can be called again
' on the same document to add one COLOR element per call under a single MEASUREMENT root. Both
' constructors call Initialize before readFromXML.
Option Explicit On
Option Strict On
Imports System.Xml

Partial Public Class SpectrometerMeasurement

#Region "Events"


   ''' <summary>
   ''' Carries the measurement to show and the iteration it came from, for handlers of
   ''' MeasurementDisplayEventHandler.
   ''' </summary>
   Public Class SpectrometerMeasurementDisplayEventArgs
      Inherits EventArgs

      Property Measurement As SpectrometerMeasurement
      Property IterationNbr As Integer

      ''' <summary>
      ''' Leaves Measurement as Nothing and IterationNbr as 0, so handlers should check Measurement
      ''' before using it.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub

      Public Sub New(sm As SpectrometerMeasurement, Iteration As Integer)
         Measurement = sm
         Me.IterationNbr = Iteration
      End Sub
   End Class

   ''' <summary>
   ''' Uses the standard sender-plus-EventArgs shape, with the measurement-specific arguments in
   ''' place of plain EventArgs.
   ''' </summary>
   Public Delegate Sub MeasurementDisplayEventHandler(
                       ByVal sender As Object, ByVal e As SpectrometerMeasurementDisplayEventArgs)
#End Region

   ''' <summary>
   ''' Generates a reference measurement for the TMS MHC-100U Micropack
   ''' with a 3K incandescent lamp and 1 meter integrating sphere.
   ''' </summary>
   ''' <remarks>An exposure time of 100 ms is assumed
   ''' </remarks>
   Private Sub GenerateMHC100_U_MP_3K()
      mMeasurementDateTime = Now
      mExposureTime = 100
      ' The explicit bound of 80 means the initializer must supply exactly 81 values, which are
      ' then mapped across 380 to 780.
      Dim Reading() As Single = New Single(80) {0.037614785, 0.06470665, 0.08984827, 0.11799083, _
          0.12312364, 0.16707514, 0.20412342, 0.23971494, 0.29720408, 0.25109518, 0.1869314, 0.26738068, 0.22264299, _
          0.18569188, 0.17484929, 0.19625954, 0.21129856, 0.1948964, 0.2071707, 0.1783785, 0.15198244, 0.14296247, _
          0.15544623, 0.18271244, 0.20662825, 0.19940959, 0.17998098, 0.19263864, 0.20734249, 0.19294704, 0.2589536, _
          0.8618209, 0.87738365, 0.43550828, 0.26340818, 0.2114312, 0.21911988, 0.35015878, 0.4785992, 0.33176142, _
          0.3447238, 0.5410524, 0.5042269, 0.90345055, 1, 0.8629745, 0.7257185, 0.65266997, 0.5374503, 0.49435714, _
          0.4361637, 0.3951682, 0.37070668, 0.35759714, 0.32206562, 0.34859335, 0.35217953, 0.30346277, 0.3181692, _
          0.3060011, 0.2648198, 0.24023192, 0.17686997, 0.17102973, 0.15099621, 0.13461043, 0.12569357, 0.11960119, _
          0.11756322, 0.11574819, 0.109660305, 0.10744367, 0.10935577, 0.10815318, 0.11437843, 0.13766046, 0.11687088, _
          0.10815318, 0.11437843, 0.13766046, 0.11687088}
      ' The spectrum is converted before CalculateCIEColor is called, so the colour step comes
      ' after this reading has been loaded.
      ConvertSingleSPDtoPointF(Reading, 380, 780)
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' Follows the same steps as the 3K generator, with a different 81-value reading over the same
   ''' 380 to 780 range.
   ''' </summary>
   Private Sub GenerateMHC100_U_MP_4K()
      mMeasurementDateTime = Now
      mExposureTime = 100
      Dim Reading() As Single = New Single(80) {0.0637674, 0.11239341, 0.15938792, 0.21482874, 0.21835493, 0.25416777, _
          0.30700833, 0.3747788, 0.4101333, 0.4153296, 0.36507455, 0.38157347, 0.340915, 0.34864593, 0.3002038, 0.32708895, _
          0.36501282, 0.34800273, 0.3375354, 0.32668793, 0.31618384, 0.2910747, 0.3095237, 0.32171196, 0.33845896, _
          0.3928866, 0.34786773, 0.3486181, 0.3465017, 0.35547495, 0.4279825, 1, 0.8522835, 0.522552, 0.38535395, _
          0.36268884, 0.41875744, 0.47610763, 0.47848463, 0.4560581, 0.42401847, 0.48876986, 0.7400733, 0.81561255, _
          0.6521648, 0.5257899, 0.5445559, 0.5721926, 0.47359684, 0.51848036, 0.5279852, 0.5274547, 0.5478414, _
          0.54907125, 0.4320018, 0.41644934, 0.43169475, 0.37740347, 0.34937897, 0.33724442, 0.3386207, 0.36668876, _
          0.26448083, 0.2755936, 0.23713903, 0.19580832, 0.17653619, 0.17724092, 0.17065428, 0.1579818, 0.14560576, _
          0.14035825, 0.14581527, 0.14181514, 0.15945405, 0.23877715, 0.16940337, 0.14181514, 0.15945405, 0.23877715, _
          0.16940337}
      ConvertSingleSPDtoPointF(Reading, 380, 780)
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' Generates the SDW_T_100W reference measurement
   ''' </summary>
   ''' <remarks>The exposure time is assumed to be 100 msecs
   ''' The data has been truncated at 780 nm</remarks>
   Private Sub GenerateSDW_T_100W_LV()
      mMeasurementDateTime = Now
      mExposureTime = 100
      ' The bound of 79 gives 80 values, one fewer than the other generators, and they are mapped
      ' from 385 rather than 380.
      Dim Reading() As Single = New Single(79) {0.014196163, 0.027122023, 0.03037751, 0.036269676, 0.043771286, 0.049328122, 0.05921424, 0.0715571, 0.08197547, 0.09839336, _
           0.12279308, 0.12040418, 0.12676248, 0.16733983, 0.15114264, 0.1264383, 0.19147696, 0.20059544, 0.116423815, 0.075318545, 0.0793071, 0.09726956, 0.2124118, 0.2842363, _
           0.11820607, 0.11506988, 0.17109917, 0.12780388, 0.13149236, 0.1422585, 0.15775907, 0.18731257, 0.2998456, 0.6133528, 0.77467966, 0.8536519, 0.9907093, 0.9950121, _
           0.63679004, 0.22653201, 0.0403527, 0.040860936, 0.08273978, 0.2412607, 0.5550694, 0.8194086, 1, 0.99592566, 0.9855418, 0.95750535, 0.923096, 0.8862535, 0.8487271, 0.80509156, 0.7852615, 0.74071395, 0.7390117, 0.7602337, _
           0.71464944, 0.62193847, 0.54185164, 0.49516132, 0.46987525, 0.45132682, 0.43512323, 0.4215328, 0.41040206, 0.40023988, 0.38910124, _
           0.3777022, 0.37203783, 0.36438608, 0.35941744, 0.35919648, 0.34952164, 0.34523016, 0.24522913, 0.24926138, 0.24585661, 0.24028328}
      ConvertSingleSPDtoPointF(Reading, 385, 780)
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' Lists the light sources that can be selected; the members at the end are aliases that share
   ''' the value of an earlier member.
   ''' </summary>
   Enum LightSourceEnum
      WhiteLED
      LED3
      LED4
      Phosphor
      CoolWhiteFL
      DaylightFL
      TriPhosphorFL
      MetalHalide
      Mercury
      HPS
      SuperHPS
      Incandescent
      NEODIMIUMIncandescent
      LPS
      LED3_457_540_605
      LED3_473_545_616
      LED3_465_546_614
      LED3_455_547_623
      LED3_Yellow
      LED4_461_526_576_624
      LED4_447_512_573_627
      LED4_NoYellow
      LED4_WithYellow
      Ph_LED_YAG
      LuxilonWW2880
      PHOS_1
      PHOS_2
      PHOS_3
      PHOS_4
      IllumA
      D65
      EEW
      IdealPrimeColor
      PlanckVariableT
      CIEF1
      CIEF2
      CIEF3
      CIEF4
      CIEF5
      CIEF6
      CIEF7
      CIEF8
      CIEF9
      CIEF10
      CIEF11
      CIEF12
      AW
      C100S54
      C100S54C
      F32T8_TL830
      F32T8_TL835
      F32T8_TL841
      F32T8_TL850
      F32T8_TL865_PLUS
      F34CW_RS_EW
      F34T12WW_RS_EW
      F40C50
      F40C75
      F40CWX
      F40DX
      F40DXTP
      F40N
      F34T12_LW_RS_EW
      H38HT100
      H38JA100DX
      MHC100_U_MP_3K
      MHC100_U_MP_4K
      SDW_T_100W_LV
      ' Names the light source constructor uses for the sources above.
      LED3_473_545_612 = LED3_473_545_616
      ''' <summary>
      ''' Because an alias has the same underlying value as its target, comparisons treat them as
      ''' equal, and converting the value to a string may give either name.
      ''' </summary>
      LED_Ph_Yag = Ph_LED_YAG
      Luxilon_WW2880 = LuxilonWW2880
      Imagine_D65 = EEW
      Ideal_Prime_Color = IdealPrimeColor
      F1 = CIEF1
      F2 = CIEF2
      F3 = CIEF3
      F4 = CIEF4
      F5 = CIEF5
      F6 = CIEF6
      F7 = CIEF7
      F8 = CIEF8
      F9 = CIEF9
      F10 = CIEF10
      F11 = CIEF11
      F12 = CIEF12
      H38HT100Spectrum = H38HT100
   End Enum


   ''' <summary>
   ''' GetMeasurementTypeString turns these values into the TYPE attribute of the MEASUREMENT root.
   ''' </summary>
   Enum SpectrometerMeasurementType
      OneColor
      FourColor
      DarkFrame
   End Enum

   ''' <summary>
   ''' The order gives Red 0, Green 1, Blue 2 and White 3; GetColorTypeString turns each into the
   ''' TYPE attribute of a COLOR element.
   ''' </summary>
   Public Enum SpectrometerColorType
      Red
      Green
      Blue
      White
   End Enum

   Enum SourceTypeEnum
      Unknown
      BlackBody
      WhiteLED
      MonochromeLED
      ThreeColorLED
      Fluourescent
      ''' <summary>
      ''' These two aliases share values with ThreeColorLED and BlackBody, so they cannot be told
      ''' apart from those members.
      ''' </summary>
      White3Color = ThreeColorLED
      WhiteBlackBody = BlackBody
   End Enum

#Region "Variables used as properties"
#End Region

#Region "Public Methods"
   ''' <summary>
   ''' Serializes the object to an XML file
   ''' </summary>
   ''' <returns>False if unsuccessful</returns>
   Public Function WriteToXML(ByVal FilePath As String, _
        Optional ByVal MeasurementType As SpectrometerMeasurementType = SpectrometerMeasurementType.OneColor) As Boolean
      Try
         Dim doc As New System.Xml.XmlDocument
         ' Always writes a White colour element; only the Friend overload lets the caller choose a
         ' colour type.
         Dim bRet As Boolean = WriteToXML(doc, MeasurementType, SpectrometerColorType.White)
         If bRet = True Then
            ' The file is written only after the whole element tree has been built. Errors from
            ' Save, such as a bad path, reach the Catch and give False.
            doc.Save(FilePath)
         End If
         Return bRet
      Catch
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Adds one COLOR element to doc on each call. The MEASUREMENT root and its INFO block are
   ''' created only on the first call, so for later calls on the same document the MeasurementType
   ''' argument has no effect.
   ''' </summary>
   Friend Function WriteToXML(ByRef doc As XmlDocument, ByVal MeasurementType As SpectrometerMeasurementType, _
                              ByVal ColorType As SpectrometerColorType) As Boolean
      Try
         Dim Info As XmlElement
         Dim MeasurementName As XmlElement
         Dim ColorName As XmlElement
         Dim tmp As XmlElement
         ' SelectSingleNode from the document node looks only at the root element, so an existing
         ' root with any other name is not matched.
         If doc.SelectSingleNode("MEASUREMENT") Is Nothing Then
            'Need to create the MEASUREMENT, INFO and other elements
            Dim Measurement As XmlElement
            Measurement = doc.CreateElement("MEASUREMENT")
            Measurement.SetAttribute("TYPE", GetMeasurementTypeString(MeasurementType))
            doc.AppendChild(Measurement)

            Info = doc.CreateElement("INFO")

            tmp = doc.CreateElement("MEASUREMENTDATETIME")
            ' Pinned to en-US, so the month abbreviation and the AM/PM marker do not change with
            ' the machine culture; hh is a 12-hour clock.
            tmp.InnerText = Me.MeasurementDateTime.ToString("MMM-dd-yyyy hh:mm:ss tt", New Globalization.CultureInfo("en-US"))
            Info.AppendChild(tmp)

            MeasurementName = doc.CreateElement("DESCRIPTION")
            MeasurementName.InnerText = Me.description

            Info.AppendChild(MeasurementName)

            ' DocumentElement is the MEASUREMENT element added just above, so INFO becomes its
            ' first child.
            doc.DocumentElement.AppendChild(Info)
         End If

         ColorName = doc.CreateElement("COLOR")
         ColorName.SetAttribute("TYPE", GetColorTypeString(ColorType))

         tmp = doc.CreateElement("EXPOSURETIME")
         tmp.InnerText = Me.ExposureTime.ToString
         ColorName.AppendChild(tmp)

         tmp = doc.CreateElement("WAVELENGTHBEG")
         tmp.InnerText = Me.WavelengthBeg.ToString
         ColorName.AppendChild(tmp)

         tmp = doc.CreateElement("WAVELENGTHEND")
         tmp.InnerText = Me.WavelengthEnd.ToString
         ColorName.AppendChild(tmp)

         tmp = doc.CreateElement("UOMQUANTITY")
         ' UOMQuantity and UOM are stored as their numeric enum values, not their names, so
         ' reading them back depends on the enum numbering.
         tmp.InnerText = CInt(Me.UOMQuantity).ToString
         ColorName.AppendChild(tmp)

         tmp = doc.CreateElement("UOM")
         tmp.InnerText = CInt(Me.UOM).ToString
         ColorName.AppendChild(tmp)

         tmp = doc.CreateElement("SATURATIONLEVEL")
         tmp.InnerText = Me.SaturationLevel.ToString
         ColorName.AppendChild(tmp)

         'This assumes the spectrometer was sampled at uniform wavelengths
         Dim step1 As Double = (Me.WavelengthEnd - Me.WavelengthBeg) / Me.NbrWavelengths

         tmp = doc.CreateElement("IRRADIANCE")
         Dim i As Integer = 0
         ' Each irradiance point becomes one WAVELENGTH element: X goes into the FREQ attribute
         ' and Y into the text, in the order the points are held.
         For Each p As PointF In Me.mIrradiance
            Dim wavelength As Double
            wavelength = CDbl(p.X)
            Dim value As Single
            value = p.Y
            Dim tmp2 As XmlElement
            tmp2 = doc.CreateElement("WAVELENGTH")
            ' CStr and Single.ToString use the current culture, unlike the en-US date above, so
            ' the decimal separator follows the machine settings.
            tmp2.SetAttribute("FREQ", CStr(wavelength))
            tmp2.InnerText = value.ToString
            tmp.AppendChild(tmp2)
            i += 1
         Next
         ColorName.AppendChild(tmp)


         ' Appended after any COLOR elements from earlier calls, so a multi-colour document keeps
         ' colours in the order they were written.
         doc.DocumentElement.AppendChild(ColorName)
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

#End Region

#Region "Constructors"
   ''' <summary>
   ''' Loads a single colour section, selected by colorType, from the file at filePath; the False
   ''' argument passes canBeColorGamut as off.
   ''' </summary>
   Public Sub New(ByVal filePath As String, ByVal colorType As SpectrometerColorType)
      MyBase.New()
      'Need to initialize the object so all the collections are created.
      'Otherwise there maybe problems if this constructor gets called on a
      'new instanceof the object (such as from a collect method in the collection
      'that is deserializing the object
      Initialize()
      readFromXML(filePath, colorType, False)
   End Sub

   ''' <summary>
   ''' Always requests the White section and passes canBeColorGamut through to readFromXML.
   ''' </summary>
   Public Sub New(ByVal filePath As String, ByVal canBeColorGamut As Boolean)
      MyBase.New()
      Initialize()
      readFromXML(filePath, SpectrometerColorType.White, canBeColorGamut)
   End Sub


#End Region

#Region "Private Methods"

   ''' <summary>
   ''' Any value outside the three defined members, for example one cast from an integer, is written
   ''' as UNKNOWN.
   ''' </summary>
   Private Function GetMeasurementTypeString(ByVal MeasurementType As SpectrometerMeasurementType) As String
      Select Case MeasurementType
         Case SpectrometerMeasurementType.OneColor
            Return "ONECOLOR"
         Case SpectrometerMeasurementType.FourColor
            Return "FOURCOLOR"
         Case SpectrometerMeasurementType.DarkFrame
            Return "DARKFRAME"
         Case Else
            Return "UNKNOWN"
      End Select
   End Function

   ''' <summary>
   ''' Values outside the four defined colours are written as UNKNOWN.
   ''' </summary>
   Private Function GetColorTypeString(ByVal ColorType As SpectrometerColorType) As String
      Select Case ColorType
         Case SpectrometerColorType.White
            Return "WHITE"
         Case SpectrometerColorType.Red
            Return "RED"
         Case SpectrometerColorType.Green
            Return "GREEN"
         Case SpectrometerColorType.Blue
            Return "BLUE"
         Case Else
            Return "UNKNOWN"
      End Select
   End Function

   ''' <summary>
   ''' Finds the largest Y in mIrradiance and turns its position into a wavelength from the range
   ''' ends, rather than reading the point's own X value.
   ''' </summary>
   Public Function PeakWavelength() As Double
      'This assumes the spectrometer was sampled at uniform wavelengths
      Dim Step1 As Double = (Me.WavelengthEnd - Me.WavelengthBeg) / Math.Max(1, Me.NbrWavelengths - 1)

      Dim wavelength As Double
      Dim radiance As Single
      Dim i As Integer = 0
      For Each p As PointF In Me.mIrradiance
         ' The strict greater-than keeps the first of several equal peaks. Radiance starts at 0,
         ' so if no Y is above zero the result stays 0.
         If p.Y > radiance Then
            ' For example, with a step of 5 and a peak at index 10, the result is 380 + 50 = 430.
            wavelength = Me.WavelengthBeg + (i * Step1)
            radiance = p.Y
         End If
         i += 1
      Next
      Return wavelength
   End Function


   ''' <summary>
   ''' Does not search the irradiance; it returns the value already held by CIEColor.
   ''' </summary>
   Public Function DominantWavelength() As Double
      Return CIEColor.DominantWavelength
   End Function
#End Region


End Class
