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
    ReDim SpectralResponseTypes(0 To 2)


    SpectralResponseTypes(0).Set(SpectralResponseType.Photonic, GetSpectralResponseTypeLabel(SpectralResponseType.Photonic))

    SpectralResponseTypes(1).Set(SpectralResponseType.Photometric, GetSpectralResponseTypeLabel(SpectralResponseType.Photometric))

    SpectralResponseTypes(2).Set(SpectralResponseType.Luminous, GetSpectralResponseTypeLabel(SpectralResponseType.Luminous))

  End Sub

  ''' <summary>
  ''' Gets the string to display for a SpectralReponseType.
  ''' </summary>
  ''' <param name="SpectralResponse">A SpectralResponseType</param>
  ''' <returns>A string containing the translated, localized name for the SpectralResponseType.</returns>
  Public Shared Function GetSpectralResponseTypeLabel(ByVal SpectralResponse As SpectralResponseType) As String

    ' There is no Case Else, so a value outside these three falls out of the Select and the
    ' function returns Nothing.
    Select Case SpectralResponse
      Case SpectralResponseType.Photonic
        Return My.Resources.SpectralResponsePhotonic
      Case SpectralResponseType.Photometric
        Return My.Resources.SpectralResponsePhotometric
      Case SpectralResponseType.Luminous
        Return My.Resources.SpectralResponseLuminous
    End Select

  End Function

  ''' <summary>
  ''' Lists the five linear units in a fixed order; deg and tenthsFoot are never offered here. The
  ''' term argument is passed as Nothing, the enum's default, and GetDistanceUOMLabel does not read
  ''' it.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeList(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 4)

    DistanceUnitTypes(0).Set(DistanceUnitType.ft, GetDistanceUOMLabel(DistanceUnitType.ft, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(1).Set(DistanceUnitType.inch, GetDistanceUOMLabel(DistanceUnitType.inch, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(2).Set(DistanceUnitType.m, GetDistanceUOMLabel(DistanceUnitType.m, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(3).Set(DistanceUnitType.cm, GetDistanceUOMLabel(DistanceUnitType.cm, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(4).Set(DistanceUnitType.mm, GetDistanceUOMLabel(DistanceUnitType.mm, Nothing, ShortLabel, IncludeParens))

  End Sub

  ''' <summary>
  ''' Fills the same five entries as GetDistanceUnitTypeList, also without deg.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeListNoDegrees(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 4)

    DistanceUnitTypes(0).Set(DistanceUnitType.ft, GetDistanceUOMLabel(DistanceUnitType.ft, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(1).Set(DistanceUnitType.inch, GetDistanceUOMLabel(DistanceUnitType.inch, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(2).Set(DistanceUnitType.m, GetDistanceUOMLabel(DistanceUnitType.m, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(3).Set(DistanceUnitType.cm, GetDistanceUOMLabel(DistanceUnitType.cm, Nothing, ShortLabel, IncludeParens))

    DistanceUnitTypes(4).Set(DistanceUnitType.mm, GetDistanceUOMLabel(DistanceUnitType.mm, Nothing, ShortLabel, IncludeParens))

  End Sub

  ''' <summary>
  ''' Always a one-element list holding deg. GetDistanceConversionFactor has no case for deg and
  ''' throws for it.
  ''' </summary>
  Public Shared Sub GetDistanceUnitTypeListOnlyDegrees(ByRef DistanceUnitTypes() As ListItem, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean)

    ReDim DistanceUnitTypes(0 To 0)

    DistanceUnitTypes(0).Set(DistanceUnitType.deg, GetDistanceUOMLabel(DistanceUnitType.deg, Nothing, ShortLabel, IncludeParens))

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
        ReDim PhotometricUnits(0 To 1)
        PhotometricUnits(0) = PhotometricUnitType.fc
        PhotometricUnits(1) = PhotometricUnitType.lux
      Case PhotometricTermType.LuminousIntensity
        ReDim PhotometricUnits(0 To 1)
        PhotometricUnits(0) = PhotometricUnitType.cd
        PhotometricUnits(1) = PhotometricUnitType.cp
      Case PhotometricTermType.Luminance
        ReDim PhotometricUnits(0 To 1)
        PhotometricUnits(0) = PhotometricUnitType.fl
        PhotometricUnits(1) = PhotometricUnitType.nit
      Case PhotometricTermType.LuminousFlux
        ReDim PhotometricUnits(0 To 0)
        PhotometricUnits(0) = PhotometricUnitType.lm
      Case PhotometricTermType.Ppf
        ReDim PhotometricUnits(0 To 1)
        PhotometricUnits(0) = PhotometricUnitType.ppf
        PhotometricUnits(1) = PhotometricUnitType.umolh
      Case Else
        Throw New PhotometricTermNotDefinedException
    End Select

    Dim Photometric As Integer
    ' One label per unit, so the list has one or two entries.
    ReDim PhotometricUnitLabels(0 To PhotometricUnits.Length - 1)

    For Photometric = 0 To PhotometricUnits.Length - 1
      ' The label depends only on the unit and the two flags; SpectralResponse and the term are
      ' passed through but not read.
      PhotometricUnitLabels(Photometric).Set(PhotometricUnits(Photometric), GetPhotometricUnitLabel(SpectralResponse, PhotometricTerm, PhotometricUnits(Photometric), ShortName, IncludeParens))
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

    ' Multiply a length in the given unit by this factor to get metres. Example: 12 ft × 0.3048 =
    ' 3.6576 m. tenthsFoot is one tenth of ft, so 12 × 0.03048 = 0.36576 m. deg and any other
    ' value throw.
    Select Case DistanceUnit
      Case DistanceUnitType.inch
        Return 0.0254
      Case DistanceUnitType.ft
        Return 0.3048
      Case DistanceUnitType.tenthsFoot
        Return 0.03048
      Case DistanceUnitType.m
        Return 1
      Case DistanceUnitType.cm
        Return 0.01
      Case DistanceUnitType.mm
        Return 0.001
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

    ' Only the Photometric branch looks at the unit. For Photonic and Luminous, every accepted
    ' term returns 1 whatever unit is passed. Combinations not listed throw
    ' PhotometricTermNotDefinedException.
    Select Case SpectralResponse
      Case SpectralResponseType.Photonic
        Select Case PhotometricTerm
          ' Photonic accepts only Ppf and Illuminance.
          Case PhotometricTermType.Ppf, PhotometricTermType.Illuminance
            Return 1
          Case Else
            Throw New PhotometricTermNotDefinedException
        End Select


      Case SpectralResponseType.Luminous
        Select Case PhotometricTerm
          Case PhotometricTermType.LuminousFlux
            Return 1
          Case PhotometricTermType.Illuminance
            Return 1
          Case PhotometricTermType.LuminousIntensity
            Return 1
          Case PhotometricTermType.Luminance
            Return 1
          Case Else
            Throw New PhotometricTermNotDefinedException
        End Select

      Case SpectralResponseType.Photometric
        Select Case PhotometricTerm
          Case PhotometricTermType.Illuminance
            ' lux, nit, lm and cd are the units that return 1 within their term.
            Select Case PhotometricUnit
              Case PhotometricUnitType.lux
                Return 1
              Case PhotometricUnitType.fc
                Return 0.092903
              Case Else
                Throw New PhotometricTermNotDefinedException("Illuminance, " & PhotometricUnit.ToString)
            End Select
          Case PhotometricTermType.Luminance
            Select Case PhotometricUnit
              Case PhotometricUnitType.nit
                Return 1
              Case PhotometricUnitType.fl
                Return 3.426259
              Case Else
                Throw New PhotometricTermNotDefinedException("Luminance, " & PhotometricUnit.ToString)
            End Select
          Case PhotometricTermType.LuminousFlux
            ' This inner Select has no Case Else. A unit other than lm leaves every Select, and
            ' the function returns 0 instead of throwing.
            Select Case PhotometricUnit
              Case PhotometricUnitType.lm
                Return 1
            End Select
          Case PhotometricTermType.LuminousIntensity
            Select Case PhotometricUnit
              Case PhotometricUnitType.cd
                Return 1
              Case PhotometricUnitType.cp
                Return 0.9412
              Case Else
                Throw New PhotometricTermNotDefinedException("Luminance, " & PhotometricUnit.ToString)
            End Select
          Case Else
            Throw New PhotometricTermNotDefinedException("Luminous, " & PhotometricUnit.ToString)
        End Select

      Case Else
        Throw New PhotometricTermNotDefinedException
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

    ' Photonic labels only Ppf and Illuminance. Luminous and Photometric accept the same four
    ' terms and return the same resource strings. Any other pairing throws, with the response and
    ' term in the message.
    Select Case SpectralResponse
      Case SpectralResponseType.Photonic
        Select Case PhotometricTerm
          Case PhotometricTermType.Ppf
            If ShortName Then
              Return My.Resources.PhotometricTermPpf
            Else
              Return My.Resources.PhotometricTermPpfLong
            End If
          Case PhotometricTermType.Illuminance
            If ShortName Then
              Return My.Resources.PhotometricTermIlluminance
            Else
              Return My.Resources.PhotometricTermIlluminanceLong
            End If
          Case Else
            Throw New PhotometricTermNotDefinedException("Photonic, " & PhotometricTerm.ToString)
        End Select
      Case SpectralResponseType.Luminous
        Select Case PhotometricTerm
          Case PhotometricTermType.LuminousFlux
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
          Case PhotometricTermType.LuminousIntensity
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
            Throw New PhotometricTermNotDefinedException("Luminous, " & PhotometricTerm.ToString)
        End Select
      Case SpectralResponseType.Photometric
        Select Case PhotometricTerm
          Case PhotometricTermType.LuminousFlux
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
          Case PhotometricTermType.LuminousIntensity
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
            Throw New PhotometricTermNotDefinedException("Photometric, " & PhotometricTerm.ToString)
        End Select

      Case Else
        Throw New PhotometricTermNotDefinedException("SpectralResponse Unhandled, " & SpectralResponse.ToString)
    End Select

  End Function

  ''' <summary>
  ''' The term argument is not read; the result depends only on the unit and the flags. With
  ''' IncludeParens the name is wrapped as "(" &amp; name &amp; ")".
  ''' </summary>
  Public Shared Function GetDistanceUOMLabel(ByVal DistanceUnit As DistanceUnitType, ByVal PhotometricTerm As PhotometricTermType, ByVal ShortLabel As Boolean, ByVal IncludeParens As Boolean) As String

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

#End Region

End Class
