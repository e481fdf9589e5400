''' <summary>
''' Shared helpers for the unit pick lists. Each fill routine replaces the caller's ListItem array.
''' Conversion factors are relative to a base unit that returns 1. Labels come from localized
''' resources.
''' </summary>
Public Class UOM

#Region "Common UI boxes"
  ''' <summary>
  ''' This routine returns a list of spectral responses.
  ''' </summary>
  Public Shared Sub GetSpectralResponseTypeList(ByRef SpectralResponseTypes As ListItem())

    ' ReDim discards whatever the ByRef array held. The index order below is the order the list
    ' shows.
    ReDim SpectralResponseTypes(0 To 1)

    SpectralResponseTypes(0) = New ListItem(SpectralResponseType.Radiometric, GetSpectralResponseTypeLabel(SpectralResponseType.Radiometric))

    SpectralResponseTypes(1) = New ListItem(SpectralResponseType.Photometric, GetSpectralResponseTypeLabel(SpectralResponseType.Photometric))

  End Sub

  ''' <summary>
  ''' Gets the string to display for a SpectralReponseType.
  ''' </summary>
  ''' <param name="SpectralResponse">A SpectralResponseType</param>
  ''' <returns>A string containing the translated, localized name for the SpectralResponseType.</returns>
  Public Shared Function GetSpectralResponseTypeLabel(ByVal SpectralResponse As SpectralResponseType) As String

    ' Radiometric has no localized label and shows its name.
    Select Case SpectralResponse
      Case SpectralResponseType.Photometric
        Return My.Resources.SpectralResponsePhotometric
      Case Else
        Return SpectralResponse.ToString()
    End Select

  End Function

  ''' <summary>
  ''' Lists the five linear units in a fixed order; Degrees and Micron are not offered here. The
  ''' term argument is passed as Nothing, the enum's default, and GetDistanceUOMLabel does not read
  ''' it.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeList(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 4)

    DistanceUnitTypes(0) = New ListItem(DistanceUnitType.Feet, GetDistanceUOMLabel(DistanceUnitType.Feet, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(1) = New ListItem(DistanceUnitType.Inches, GetDistanceUOMLabel(DistanceUnitType.Inches, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(2) = New ListItem(DistanceUnitType.Meters, GetDistanceUOMLabel(DistanceUnitType.Meters, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(3) = New ListItem(DistanceUnitType.Centimeters, GetDistanceUOMLabel(DistanceUnitType.Centimeters, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(4) = New ListItem(DistanceUnitType.Millimeters, GetDistanceUOMLabel(DistanceUnitType.Millimeters, Nothing, ShortLabel, IncludeParens))

  End Sub

  ''' <summary>
  ''' Fills the same five entries as GetDistanceUnitTypeList, also without Degrees.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeListNoDegrees(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 4)

    DistanceUnitTypes(0) = New ListItem(DistanceUnitType.Feet, GetDistanceUOMLabel(DistanceUnitType.Feet, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(1) = New ListItem(DistanceUnitType.Inches, GetDistanceUOMLabel(DistanceUnitType.Inches, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(2) = New ListItem(DistanceUnitType.Meters, GetDistanceUOMLabel(DistanceUnitType.Meters, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(3) = New ListItem(DistanceUnitType.Centimeters, GetDistanceUOMLabel(DistanceUnitType.Centimeters, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(4) = New ListItem(DistanceUnitType.Millimeters, GetDistanceUOMLabel(DistanceUnitType.Millimeters, Nothing, ShortLabel, IncludeParens))

  End Sub

  ''' <summary>
  ''' Always a one-element list holding Degrees.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeListOnlyDegrees(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 0)

    DistanceUnitTypes(0) = New ListItem(DistanceUnitType.Degrees, GetDistanceUOMLabel(DistanceUnitType.Degrees, Nothing, ShortLabel, IncludeParens))

  End Sub


  ''' <summary>
  ''' This routine returns a list of the valid Photometric units for a PhotometricTerm
  ''' </summary>
  Public Shared Sub GetPhotometricUnitLabelList(ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal ShortName As Boolean, ByVal IncludeParens As Boolean, ByRef PhotometricUnitLabels As ListItem())

    ' The term alone picks the valid units, and the first one listed becomes the first entry. An
    ' unhandled term throws here, before the output array is replaced, so the caller's array is
    ' left as it was.
    Dim PhotometricUnits() As PhotometricUnitType = Nothing

    Select Case PhotometricTerm
      Case PhotometricTermType.Illuminance
        PhotometricUnits = {PhotometricUnitType.Illuminance_Lux, PhotometricUnitType.Illuminance_FtCandles, PhotometricUnitType.Illuminance_MilliLux, PhotometricUnitType.Illuminance_KiloLux}
      Case PhotometricTermType.Intensity
        PhotometricUnits = {PhotometricUnitType.Intensity_Candela, PhotometricUnitType.Intensity_MilliCandela}
      Case PhotometricTermType.Luminance
        PhotometricUnits = {PhotometricUnitType.Luminance_Nit, PhotometricUnitType.Luminance_Footlambert, PhotometricUnitType.Luminance_KiloNit, PhotometricUnitType.Luminance_Candela_Per_Square_Foot}
      Case PhotometricTermType.Lumens
        PhotometricUnits = {PhotometricUnitType.Luminous_Flux_Lumens}
      Case Else
        Throw New PhotometricTermNotDefinedException
    End Select

    Dim Photometric As Integer
    ' One label per unit.
    ReDim PhotometricUnitLabels(0 To PhotometricUnits.Length - 1)

    For Photometric = 0 To PhotometricUnits.Length - 1
      ' The label depends only on the unit and the two flags; SpectralResponse and the term are
      ' passed through but not read.
      PhotometricUnitLabels(Photometric) = New ListItem(PhotometricUnits(Photometric), GetPhotometricUnitLabel(SpectralResponse, PhotometricTerm, PhotometricUnits(Photometric), ShortName, IncludeParens))
    Next

  End Sub
#End Region

#Region "Conversion Factors"
  ''' <summary>
  ''' Gets the multiplication factor between the mother unit of measure in the specified units.
  ''' </summary>
  ''' <param name="DistanceUnit">The distance unit being considered.</param>
  ''' <returns>A Single with the conversion factor.</returns>
  Public Shared Function GetDistanceConversionFactor(ByVal DistanceUnit As DistanceUnitType) As Single

    ' Units per metre: multiply a length in metres by this factor to get it in the given unit.
    ' Example: 0.3 m × 1000 = 300 mm. Degrees give 1, so angular measurements keep their scale.
    Select Case DistanceUnit
      Case DistanceUnitType.Meters, DistanceUnitType.Degrees
        Return 1
      Case DistanceUnitType.Inches
        Return 39.37008
      Case DistanceUnitType.Feet
        Return 3.28084
      Case DistanceUnitType.Centimeters
        Return 100
      Case DistanceUnitType.Millimeters
        Return 1000
      Case DistanceUnitType.Micron
        Return 1000000
      Case Else
        Throw New UnexpectedValueException(DistanceUnit)
    End Select

  End Function

  ''' <summary>
  ''' Gets the multiplication factor betwen the mother unit of measure in the specified units.
  ''' </summary>
  ''' <param name="SpectralResponse">The SpectralResponse that the measurements are based on.</param>
  ''' <param name="PhotometricTerm">The PhotometricTerm for the measurements.</param>
  ''' <param name="PhotometricUnit">The PhotometricUnit of measure for the measurements.</param>
  ''' <returns>A Single containing the conversion factor.</returns>
  Public Shared Function GetPhotometricConversionFactor(ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal PhotometricUnit As PhotometricUnitType) As Single

    ' Values are held in the base unit of their term (lux, cd/m², cd, lm); the factor gives the
    ' chosen unit per base unit, e.g. 1 lux is 0.0929 fc. Radiometric values and the dimensionless
    ' units (contrast, gray, CLD ...) are not converted. The term is not read.
    If SpectralResponse <> SpectralResponseType.Photometric Then Return 1
    Select Case PhotometricUnit
      Case PhotometricUnitType.Illuminance_FtCandles
        Return 0.09290304
      Case PhotometricUnitType.Illuminance_MilliLux
        Return 1000
      Case PhotometricUnitType.Illuminance_KiloLux
        Return 0.001
      Case PhotometricUnitType.Illuminance_Megalux
        Return 0.000001
      Case PhotometricUnitType.Illuminance_LumensPerCm
        Return 0.0001
      Case PhotometricUnitType.Luminance_Footlambert
        Return 0.2918635
      Case PhotometricUnitType.Luminance_MilliNit
        Return 1000
      Case PhotometricUnitType.Luminance_KiloNit
        Return 0.001
      Case PhotometricUnitType.Luminance_MegaNit
        Return 0.000001
      Case PhotometricUnitType.Luminance_CandelaPerCm
        Return 0.0001
      Case PhotometricUnitType.Luminance_MilliCandelaPerCm
        Return 0.1
      Case PhotometricUnitType.Luminance_Candela_Per_Square_Foot
        Return 0.09290304
      Case PhotometricUnitType.Luminance_Candela_Per_Square_Inch
        Return 0.00064516
      Case PhotometricUnitType.Luminance_DegreeLambert
        Return 0.000314159
      Case PhotometricUnitType.Intensity_MilliCandela
        Return 1000
      Case Else
        Return 1
    End Select

  End Function
#End Region

#Region "Labels"
  ''' <summary>
  ''' Gets the String to display for a PhotometricTermType.
  ''' </summary>
  ''' <param name="PhotometricTerm">A PhotometricTermType</param>
  ''' <param name="ShortName">A Boolean returning False if the full name of the term should be used or True if the abbreviated form of the term should be used.</param>
  ''' <returns>A String containing the translated, localized name for the PhotometricTerm for the specified SpectralResponse.</returns>
  Public Shared Function GetPhotometricTermLabel(ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal ShortName As Boolean) As String

    ' The four photometric terms have localized labels, whatever the spectral response; any other
    ' term shows its name.
    Select Case PhotometricTerm
      Case PhotometricTermType.Lumens
        If ShortName Then
          Return My.Resources.PhotometricTermLuminousFlux
        Else
          Return My.Resources.PhotometricTermLuminousFluxLong
        End If
      Case PhotometricTermType.Illuminance
        If ShortName Then
          Return My.Resources.PhotometricTermIlluminance
        Else
          Return My.Resources.PhotometricTermIlluminanceLong
        End If
      Case PhotometricTermType.Intensity
        If ShortName Then
          Return My.Resources.PhotometricTermLuminousIntensity
        Else
          Return My.Resources.PhotometricTermLuminousIntensityLong
        End If
      Case PhotometricTermType.Luminance
        If ShortName Then
          Return My.Resources.PhotometricTermLuminance
        Else
          Return My.Resources.PhotometricTermLuminanceLong
        End If
      Case Else
        Return PhotometricTerm.ToString()
    End Select

  End Function

  ''' <summary>
  ''' The term argument is not read; the result depends only on the unit and the flags. With
  ''' IncludeParens the name is wrapped as "(" &amp; name &amp; ")".
  ''' </summary>
  Public Shared Function GetDistanceUOMLabel(ByVal DistanceUnit As DistanceUnitType, ByVal PhotometricTerm As PhotometricTermType, ByVal ShortLabel As Boolean, Optional ByVal IncludeParens As Boolean = True) As String

    If ShortLabel Then
      If Not IncludeParens Then
        Return GetDistanceUnitTypeEnumShortName(DistanceUnit)
      Else
        Return "(" & GetDistanceUnitTypeEnumShortName(DistanceUnit) & ")"
      End If
    Else
      If Not IncludeParens Then
        Return GetDistanceUnitTypeEnumLongName(DistanceUnit)
      Else
        Return "(" & GetDistanceUnitTypeEnumLongName(DistanceUnit) & ")"
      End If
    End If

  End Function

  ''' <summary>
  ''' Gets the String to display for a PhotometricUnitType.
  ''' </summary>
  ''' <param name="PhotometricTerm">A PhotometricTermType</param>
  ''' <returns>A String containing the translated, localized name for the PhotometricUnit.</returns>
  Public Shared Function GetPhotometricUnitLabel(ByVal SpectralResponse As SpectralResponseType, ByVal PhotometricTerm As PhotometricTermType, ByVal PhotometricUnit As PhotometricUnitType, ByVal ShortName As Boolean, ByVal IncludeParens As Boolean) As String

    ' Same shape as GetDistanceUOMLabel: SpectralResponse and the term do not change the text,
    ' only the unit and the two flags.
    If ShortName Then
      If Not IncludeParens Then
        Return GetPhotometricUnitTypeEnumShortName(PhotometricUnit)
      Else
        Return "(" & GetPhotometricUnitTypeEnumShortName(PhotometricUnit) & ")"
      End If
    Else
      If Not IncludeParens Then
        Return GetPhotometricUnitTypeEnumLongName(PhotometricUnit)
      Else
        Return "(" & GetPhotometricUnitTypeEnumLongName(PhotometricUnit) & ")"
      End If
    End If

  End Function

  Private Shared Function GetDistanceUnitTypeEnumShortName(ByVal DistanceUnit As DistanceUnitType) As String
    Select Case DistanceUnit
      Case DistanceUnitType.Meters
        Return "m"
      Case DistanceUnitType.Inches
        Return "in"
      Case DistanceUnitType.Centimeters
        Return "cm"
      Case DistanceUnitType.Feet
        Return "ft"
      Case DistanceUnitType.Millimeters
        Return "mm"
      Case DistanceUnitType.Degrees
        Return "deg"
      Case DistanceUnitType.Micron
        Return "µm"
      Case Else
        Return DistanceUnit.ToString()
    End Select
  End Function

  Private Shared Function GetDistanceUnitTypeEnumLongName(ByVal DistanceUnit As DistanceUnitType) As String
    Select Case DistanceUnit
      Case DistanceUnitType.Micron
        Return "Microns"
      Case Else
        Return DistanceUnit.ToString()
    End Select
  End Function

  ''' <summary>
  ''' The unit's symbol, e.g. "cd/m²" for Luminance_Nit; units without a symbol of their own show
  ''' the part of their name after the term.
  ''' </summary>
  Private Shared Function GetPhotometricUnitTypeEnumShortName(ByVal PhotometricUnit As PhotometricUnitType) As String
    Select Case PhotometricUnit
      Case PhotometricUnitType.Illuminance_FtCandles
        Return "fc"
      Case PhotometricUnitType.Illuminance_Lux
        Return "lux"
      Case PhotometricUnitType.Illuminance_MilliLux
        Return "mlux"
      Case PhotometricUnitType.Illuminance_KiloLux
        Return "klux"
      Case PhotometricUnitType.Illuminance_Megalux
        Return "Mlux"
      Case PhotometricUnitType.Illuminance_LuxSec
        Return "lux·s"
      Case PhotometricUnitType.Illuminance_LumensPerCm
        Return "lm/cm²"
      Case PhotometricUnitType.Luminance_Footlambert
        Return "fL"
      Case PhotometricUnitType.Luminance_Nit, PhotometricUnitType.Luminance_CandelaPerMeter
        Return "cd/m²"
      Case PhotometricUnitType.Luminance_MilliNit
        Return "mcd/m²"
      Case PhotometricUnitType.Luminance_KiloNit
        Return "kcd/m²"
      Case PhotometricUnitType.Luminance_MegaNit
        Return "Mcd/m²"
      Case PhotometricUnitType.Luminance_CandelaPerCm
        Return "cd/cm²"
      Case PhotometricUnitType.Luminance_MilliCandelaPerCm
        Return "mcd/cm²"
      Case PhotometricUnitType.Luminance_Candela_Per_Square_Foot
        Return "cd/ft²"
      Case PhotometricUnitType.Luminance_Candela_Per_Square_Inch
        Return "cd/in²"
      Case PhotometricUnitType.Intensity_Candela
        Return "cd"
      Case PhotometricUnitType.Intensity_MilliCandela
        Return "mcd"
      Case PhotometricUnitType.Luminous_Flux_Lumens
        Return "lm"
      Case PhotometricUnitType.Transmission_Percentage
        Return "%"
      Case Else
        Dim Name As String = PhotometricUnit.ToString()
        Return Name.Substring(Name.IndexOf("_"c) + 1).Replace("_", " ")
    End Select
  End Function

  Private Shared Function GetPhotometricUnitTypeEnumLongName(ByVal PhotometricUnit As PhotometricUnitType) As String
    Return PhotometricUnit.ToString().Replace("_", " ")
  End Function

#End Region

End Class
