''' <summary>
''' One colour given by its CIE 1931 tristimulus values X, Y and Z (2° observer). Y is the
''' luminance; every other quantity (chromaticity x, y, CIE 1976 u', v', correlated colour
''' temperature, dominant wavelength, L*a*b*, colour differences) is worked out from X, Y and Z
''' when it is read, so only those three values and the ValidColor flag are stored.
''' </summary>
''' <remarks>
''' X, Y, Z and ValidColor are the only public read/write properties, so the binary formatter,
''' the XmlSerializer and the forms designer all save and restore exactly those four.
''' </remarks>
<Serializable()>
Public Class CIEColor

    ''' <summary>
    ''' The colour spaces a CIEColor can be expressed in.
    ''' </summary>
    Public Enum eColorSpaces
        ''' <summary>X, Y, Z</summary>
        Tristimulus
        ''' <summary>CIE 1931 x, y</summary>
        CIE1931
        ''' <summary>CIE 1960 UCS u, v</summary>
        CIE1960
        ''' <summary>CIE 1976 UCS u', v'</summary>
        CIE1976
    End Enum

#Region "Fields"

    ''' <summary>
    ''' Protected so that derived colours (GoniCIEColor) can fill them after MyBase.New().
    ''' </summary>
    Protected mTrisX As Single
    Protected mTrisY As Single
    Protected mTrisZ As Single
    Private mValidColor As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Black: X = Y = Z = 0, ValidColor False.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
        mTrisX = X
        mTrisY = Y
        mTrisZ = Z
    End Sub

    ''' <summary>
    ''' Tristimulus values worked out in Double. Without this overload a call with Double
    ''' arguments would be ambiguous with New(a, b, ColorSpace), since a Double converts to the
    ''' enum as readily as to Single.
    ''' </summary>
    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.New(CSng(X), CSng(Y), CSng(Z))
    End Sub

    ''' <summary>
    ''' A chromaticity in CIE 1931 x, y, at luminance 100.
    ''' </summary>
    Public Sub New(ByVal Cx As Single, ByVal Cy As Single)
        Me.New(100, Cx, Cy, ColorSpace.CIE1931xy)
    End Sub

    ''' <summary>
    ''' A chromaticity (a, b) in the given space, at luminance 100.
    ''' </summary>
    Public Sub New(ByVal a As Single, ByVal b As Single, ByVal Space As ColorSpace)
        Me.New(100, a, b, Space)
    End Sub

    ''' <summary>
    ''' The same for a chromaticity worked out in Double; it keeps such calls off the Double
    ''' tristimulus constructor, to which the enum would otherwise widen.
    ''' </summary>
    Public Sub New(ByVal a As Double, ByVal b As Double, ByVal Space As ColorSpace)
        Me.New(100, CSng(a), CSng(b), Space)
    End Sub

    ''' <summary>
    ''' A luminance Lv and a chromaticity (a, b): CIE 1931 x, y for CIE1931xy, CIE 1976 u', v' for
    ''' CIE1976uv, CIE 1960 u, v for CIE1960uv. Tristimulus carries no chromaticity and throws.
    ''' </summary>
    Public Sub New(ByVal Lv As Single, ByVal a As Single, ByVal b As Single, ByVal Space As ColorSpace)
        Select Case Space
            Case ColorSpace.CIE1931xy
                SetLxy(Lv, a, b)
            Case ColorSpace.CIE1976uv
                SetLuv(Lv, a, b)
            Case ColorSpace.CIE1960uv
                ' CIE 1976 u' equals CIE 1960 u, and v' is 1.5 times v.
                SetLuv(Lv, a, 1.5F * b)
            Case Else
                Throw New ArgumentException("A luminance and two chromaticity coordinates need a chromaticity space.", "Space")
        End Select
    End Sub

#End Region

#Region "Tristimulus values"

    Public Property X() As Single
        Get
            Return mTrisX
        End Get
        Set(ByVal value As Single)
            mTrisX = value
        End Set
    End Property

    Public Property Y() As Single
        Get
            Return mTrisY
        End Get
        Set(ByVal value As Single)
            mTrisY = value
        End Set
    End Property

    Public Property Z() As Single
        Get
            Return mTrisZ
        End Get
        Set(ByVal value As Single)
            mTrisZ = value
        End Set
    End Property

    ''' <summary>
    ''' Marks a colour that holds a real reading (a gamut primary, a set reference). It is only a
    ''' flag: no calculation here reads it.
    ''' </summary>
    Public Property ValidColor() As Boolean
        Get
            Return mValidColor
        End Get
        Set(ByVal value As Boolean)
            mValidColor = value
        End Set
    End Property

    ''' <summary>
    ''' Luminance: the tristimulus value Y, in the units of the measurement.
    ''' </summary>
    Public ReadOnly Property Lv() As Single
        Get
            Return mTrisY
        End Get
    End Property

    Public Sub SetTristimulus(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
        mTrisX = X
        mTrisY = Y
        mTrisZ = Z
    End Sub

    ''' <summary>
    ''' Sets the colour from luminance Lv and CIE 1931 x, y: X = x Lv / y, Y = Lv,
    ''' Z = (1 - x - y) Lv / y. A y of 0 holds no luminance, so X and Z become 0.
    ''' </summary>
    Public Sub SetLxy(ByVal Lv As Single, ByVal Cx As Single, ByVal Cy As Single)
        mTrisY = Lv
        If Cy = 0 Then
            mTrisX = 0
            mTrisZ = 0
        Else
            mTrisX = Cx * Lv / Cy
            mTrisZ = (1 - Cx - Cy) * Lv / Cy
        End If
    End Sub

    ''' <summary>
    ''' Sets the colour from luminance and CIE 1976 u', v' through x = 9u' / (6u' - 16v' + 12),
    ''' y = 4v' / (6u' - 16v' + 12).
    ''' </summary>
    Private Sub SetLuv(ByVal Lv As Single, ByVal up As Single, ByVal vp As Single)
        Dim d As Double = 6.0 * up - 16.0 * vp + 12.0
        If d = 0 Then
            SetLxy(Lv, 0, 0)
        Else
            SetLxy(Lv, CSng(9.0 * up / d), CSng(4.0 * vp / d))
        End If
    End Sub

    ''' <summary>
    ''' Multiplies X, Y and Z by Factor; the chromaticity stays the same.
    ''' </summary>
    Public Sub Scale(ByVal Factor As Single)
        mTrisX *= Factor
        mTrisY *= Factor
        mTrisZ *= Factor
    End Sub

    ''' <summary>
    ''' A copy of this colour of the same type; later changes to either do not reach the other.
    ''' </summary>
    Public Function Clone() As CIEColor
        Return DirectCast(MemberwiseClone(), CIEColor)
    End Function

#End Region

#Region "Chromaticity"

    ''' <summary>
    ''' CIE 1931 x = X / (X + Y + Z); 0 for black.
    ''' </summary>
    Public ReadOnly Property Cx() As Single
        Get
            Dim Sum As Double = CDbl(mTrisX) + mTrisY + mTrisZ
            If Sum = 0 Then Return 0
            Return CSng(mTrisX / Sum)
        End Get
    End Property

    ''' <summary>
    ''' CIE 1931 y = Y / (X + Y + Z); 0 for black.
    ''' </summary>
    Public ReadOnly Property Cy() As Single
        Get
            Dim Sum As Double = CDbl(mTrisX) + mTrisY + mTrisZ
            If Sum = 0 Then Return 0
            Return CSng(mTrisY / Sum)
        End Get
    End Property

    ''' <summary>
    ''' The CIE 1931 x, y chromaticity as a point.
    ''' </summary>
    Public ReadOnly Property CxCy() As PointF
        Get
            Return New PointF(Cx, Cy)
        End Get
    End Property

    ''' <summary>
    ''' CIE 1976 u' = 4X / (X + 15Y + 3Z); 0 for black.
    ''' </summary>
    Public ReadOnly Property u() As Single
        Get
            Dim d As Double = CDbl(mTrisX) + 15.0 * mTrisY + 3.0 * mTrisZ
            If d = 0 Then Return 0
            Return CSng(4.0 * mTrisX / d)
        End Get
    End Property

    ''' <summary>
    ''' CIE 1976 v' = 9Y / (X + 15Y + 3Z); 0 for black.
    ''' </summary>
    Public ReadOnly Property v() As Single
        Get
            Dim d As Double = CDbl(mTrisX) + 15.0 * mTrisY + 3.0 * mTrisZ
            If d = 0 Then Return 0
            Return CSng(9.0 * mTrisY / d)
        End Get
    End Property

    ''' <summary>
    ''' CIE 1960 UCS v, which is two thirds of v'. The 1960 u is the same as u'.
    ''' </summary>
    Private ReadOnly Property v1960() As Single
        Get
            Return v * 2.0F / 3.0F
        End Get
    End Property

#End Region

#Region "Colour temperature and dominant wavelength"

    ''' <summary>
    ''' Correlated colour temperature in kelvin, by Robertson's isotemperature lines in the CIE
    ''' 1960 u, v plane (CCT.ComputeCCT). 0 when the point lies outside the table's range.
    ''' </summary>
    Public ReadOnly Property CCTemp() As Single
        Get
            Return CCT.ComputeCCT(u, v1960)
        End Get
    End Property

    ''' <summary>
    ''' Correlated colour temperature in kelvin from the fine Planckian-locus table
    ''' (CCT.ComputeCCTHighAccuracy), clamped to the table's ends, about 1000 K to 20774 K.
    ''' </summary>
    Public ReadOnly Property CCTempHighAccuracy() As Single
        Get
            Return CCT.ComputeCCTHighAccuracy(u, v1960)
        End Get
    End Property

    ''' <summary>
    ''' Dominant wavelength in nm, from the spectral locus point on the line from the equal-energy
    ''' white (1/3, 1/3) through this x, y (DominantWave.ComputeDomWavelength).
    ''' </summary>
    Public ReadOnly Property DominantWavelength() As Integer
        Get
            Return DominantWave.ComputeDomWavelength(Cx, Cy)
        End Get
    End Property

#End Region

#Region "Colour differences"

    ''' <summary>
    ''' Distance to Other in the CIE 1976 u', v' plane: sqrt(du'² + dv'²).
    ''' </summary>
    Public Function DeltaUV(ByVal Other As CIEColor) As Single
        Dim du As Double = u - Other.u
        Dim dv As Double = v - Other.v
        Return CSng(System.Math.Sqrt(du * du + dv * dv))
    End Function

    ''' <summary>
    ''' Distance to Other in the CIE 1931 x, y plane: sqrt(dx² + dy²).
    ''' </summary>
    Public Function DeltaCxCy(ByVal Other As CIEColor) As Single
        Dim dx As Double = Cx - Other.Cx
        Dim dy As Double = Cy - Other.Cy
        Return CSng(System.Math.Sqrt(dx * dx + dy * dy))
    End Function

    ''' <summary>
    ''' CIE 1964 U*V*W* colour difference to Other, both seen under White, as used for the colour
    ''' rendering index (CIE 13.3): W* = 25 Y^(1/3) - 17, U* = 13 W* (u - uw), V* = 13 W* (v - vw)
    ''' in CIE 1960 u, v, with Y taken relative to the white's Y set to 100.
    ''' </summary>
    Public Function DeltaE(ByVal Other As CIEColor, ByVal White As CIEColor) As Single
        Dim Uw As Double = White.u
        Dim Vw As Double = White.v1960
        Dim YScale As Double = 1
        If White.Y <> 0 Then YScale = 100.0 / White.Y

        Dim W1 As Double = 25.0 * Cbrt(mTrisY * YScale) - 17.0
        Dim U1 As Double = 13.0 * W1 * (u - Uw)
        Dim V1 As Double = 13.0 * W1 * (v1960 - Vw)

        Dim W2 As Double = 25.0 * Cbrt(Other.Y * YScale) - 17.0
        Dim U2 As Double = 13.0 * W2 * (Other.u - Uw)
        Dim V2 As Double = 13.0 * W2 * (Other.v1960 - Vw)

        Return CSng(System.Math.Sqrt((U1 - U2) ^ 2 + (V1 - V2) ^ 2 + (W1 - W2) ^ 2))
    End Function

    ''' <summary>
    ''' This colour, seen under the source TestWhite, as it appears under the source RefWhite: the
    ''' von Kries adaptation of CIE 13.3 in CIE 1960 u, v, with c = (4 - u - 10v) / v and
    ''' d = (1.708v + 0.404 - 1.481u) / v. The test white itself maps onto the reference white.
    ''' Y keeps its ratio to the white: Y' = Y RefWhite.Y / TestWhite.Y.
    ''' </summary>
    Public Function ChromaticallyAdapt(ByVal RefWhite As CIEColor, ByVal TestWhite As CIEColor) As CIEColor
        Dim cr As Double = KriesC(RefWhite.u, RefWhite.v1960)
        Dim dr As Double = KriesD(RefWhite.u, RefWhite.v1960)
        Dim ck As Double = KriesC(TestWhite.u, TestWhite.v1960)
        Dim dk As Double = KriesD(TestWhite.u, TestWhite.v1960)
        Dim ci As Double = KriesC(u, v1960)
        Dim di As Double = KriesD(u, v1960)

        Dim Denominator As Double = 16.518 + 1.481 * (cr / ck) * ci - (dr / dk) * di
        Dim uAdapted As Double = (10.872 + 0.404 * (cr / ck) * ci - 4.0 * (dr / dk) * di) / Denominator
        Dim vAdapted As Double = 5.52 / Denominator

        Dim YAdapted As Single = mTrisY
        If TestWhite.Y <> 0 Then YAdapted = CSng(mTrisY * RefWhite.Y / TestWhite.Y)

        Return New CIEColor(YAdapted, CSng(uAdapted), CSng(vAdapted), ColorSpace.CIE1960uv)
    End Function

    Private Shared Function KriesC(ByVal u As Double, ByVal v As Double) As Double
        Return (4.0 - u - 10.0 * v) / v
    End Function

    Private Shared Function KriesD(ByVal u As Double, ByVal v As Double) As Double
        Return (1.708 * v + 0.404 - 1.481 * u) / v
    End Function

    Private Shared Function Cbrt(ByVal Value As Double) As Double
        If Value < 0 Then Return -System.Math.Pow(-Value, 1.0 / 3.0)
        Return System.Math.Pow(Value, 1.0 / 3.0)
    End Function

#End Region

#Region "CIE L*a*b*"

    ''' <summary>
    ''' CIE 1976 colour difference ΔE*ab to Reference, with Reference taken as the white of the
    ''' L*a*b* space (as for Lstar, astar and bstar). Reference itself sits at L* = 100, a* = b* = 0,
    ''' so this is sqrt((L* - 100)² + a*² + b*²).
    ''' </summary>
    Default Public ReadOnly Property DeltaEab(ByVal Reference As CIEColor) As Single
        Get
            Dim dL As Double = Lstar(Reference) - 100.0
            Dim da As Double = astar(Reference)
            Dim db As Double = bstar(Reference)
            Return CSng(System.Math.Sqrt(dL * dL + da * da + db * db))
        End Get
    End Property

    ''' <summary>
    ''' CIE 1976 lightness L* = 116 f(Y / Yn) - 16, with RefWhite as the white (Xn, Yn, Zn).
    ''' </summary>
    Public Function Lstar(ByVal RefWhite As CIEColor) As Single
        Return CSng(116.0 * LabF(mTrisY, RefWhite.Y) - 16.0)
    End Function

    ''' <summary>
    ''' CIE 1976 a* = 500 (f(X / Xn) - f(Y / Yn)), with RefWhite as the white.
    ''' </summary>
    Public Function astar(ByVal RefWhite As CIEColor) As Single
        Return CSng(500.0 * (LabF(mTrisX, RefWhite.X) - LabF(mTrisY, RefWhite.Y)))
    End Function

    ''' <summary>
    ''' CIE 1976 b* = 200 (f(Y / Yn) - f(Z / Zn)), with RefWhite as the white.
    ''' </summary>
    Public Function bstar(ByVal RefWhite As CIEColor) As Single
        Return CSng(200.0 * (LabF(mTrisY, RefWhite.Y) - LabF(mTrisZ, RefWhite.Z)))
    End Function

    ''' <summary>
    ''' f(t) = t^(1/3) above (6/29)³, else t / (3 (6/29)²) + 4/29, for t = Value / WhiteValue. A
    ''' white value of 0 gives t = 0.
    ''' </summary>
    Private Shared Function LabF(ByVal Value As Double, ByVal WhiteValue As Double) As Double
        Const Delta As Double = 6.0 / 29.0
        Dim t As Double = 0
        If WhiteValue <> 0 Then t = Value / WhiteValue
        If t > Delta * Delta * Delta Then Return System.Math.Pow(t, 1.0 / 3.0)
        Return t / (3.0 * Delta * Delta) + 4.0 / 29.0
    End Function

#End Region

#Region "Operators"

    ''' <summary>
    ''' Sum of the tristimulus values, as for adding the light of two sources or pixels.
    ''' </summary>
    Public Shared Operator +(ByVal Color1 As CIEColor, ByVal Color2 As CIEColor) As CIEColor
        Return New CIEColor(Color1.mTrisX + Color2.mTrisX, Color1.mTrisY + Color2.mTrisY, Color1.mTrisZ + Color2.mTrisZ)
    End Operator

    ''' <summary>
    ''' Channel by channel product, as for applying separate X, Y and Z correction factors.
    ''' </summary>
    Public Shared Operator *(ByVal Color As CIEColor, ByVal Factors As CIEColor) As CIEColor
        Return New CIEColor(Color.mTrisX * Factors.mTrisX, Color.mTrisY * Factors.mTrisY, Color.mTrisZ * Factors.mTrisZ)
    End Operator

    Public Shared Operator *(ByVal Color As CIEColor, ByVal Factor As Single) As CIEColor
        Return New CIEColor(Color.mTrisX * Factor, Color.mTrisY * Factor, Color.mTrisZ * Factor)
    End Operator

    Public Shared Operator /(ByVal Color As CIEColor, ByVal Divisor As Single) As CIEColor
        Return New CIEColor(Color.mTrisX / Divisor, Color.mTrisY / Divisor, Color.mTrisZ / Divisor)
    End Operator

#End Region

End Class
