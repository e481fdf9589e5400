' Holds an RGB colour with alpha for a test pattern, sorts it into white, black, red, green, blue,
' gray or custom, and gives a display name and a Drawing.Color for it. The four channel properties
' are the only state. Every other member is worked out from them on each read, and the XmlIgnore
' members are left out of XML, so only the channels are stored. Equality checks the class first
' and compares channel values only where the class alone does not fix them.
Imports SybeRio.MeasurementBase, System.Drawing
Imports System.Xml.Serialization


<Serializable()>
Public Class PatternColor

    Public Enum PatternColorTypeEnum
        White
        Black
        Red
        Green
        Blue
        Gray
        Custom
    End Enum

    ''' <summary>
    ''' Public, so XmlSerializer writes and reads alpha with the other channels; XML without it
    ''' keeps alpha 255.
    ''' </summary>
    Public Property A As Integer = 255
    ''' <summary>
    ''' Channels are expected in 0 to 255 and nothing here clamps them; the Color property throws an
    ''' ArgumentException when FromArgb gets a value outside that range.
    ''' </summary>
    Public Property R As Integer = 255
    Public Property G As Integer = 255
    Public Property B As Integer = 255

    Public Sub New(Color As Color)
        A = Color.A
        R = Color.R
        G = Color.G
        B = Color.B
    End Sub

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; all four channels stay at 255, which classifies
    ''' as White.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Checks run in order, so white, the three primaries and black are named first, and any other
    ''' equal triple such as (128, 128, 128) is Gray; alpha plays no part.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property PatternColorType As PatternColorTypeEnum
        Get
            If (R = 255) AndAlso (G = 255) AndAlso (B = 255) Then
                Return PatternColorTypeEnum.White
            End If
            If (R = 255) AndAlso (G = 0) AndAlso (B = 0) Then
                Return PatternColorTypeEnum.Red
            End If
            If (R = 0) AndAlso (G = 255) AndAlso (B = 0) Then
                Return PatternColorTypeEnum.Green
            End If
            If (R = 0) AndAlso (G = 0) AndAlso (B = 255) Then
                Return PatternColorTypeEnum.Blue
            End If
            If (R = 0) AndAlso (G = 0) AndAlso (B = 0) Then
                Return PatternColorTypeEnum.Black
            End If
            If (R = G) AndAlso (G = B) Then
                Return PatternColorTypeEnum.Gray
            End If
            Return PatternColorTypeEnum.Custom
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property Color As Color
        Get
            Return System.Drawing.Color.FromArgb(A, R, G, B)

        End Get
    End Property

    ''' <summary>
    ''' Tests run in a different order from PatternColorType, so the name does not follow the class:
    ''' (200, 0, 0) reads "Red 200" while its class is Custom, and (255, 0, 0) reads "Red 255".
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property Description As String
        Get
            If (R = 255) AndAlso (G = 255) AndAlso (B = 255) Then
                Return "White"
            End If
            If (R = 0) AndAlso (G = 0) AndAlso (B = 0) Then
                Return "Black"
            End If
            If (R = G) And (G = B) Then
                Return "Gray " & G.ToString
            End If
            If (G = 0) AndAlso (B = 0) Then
                Return "Red " & R.ToString
            End If
            If (R = 0) AndAlso (B = 0) Then
                Return "Green " & G.ToString
            End If
            If (R = 0) AndAlso (G = 0) Then
                Return "Blue " & B.ToString
            End If
            Return "RGB = (" & R.ToString & ", " & G.ToString & ", " & B.ToString & ")"

        End Get
    End Property

    ''' <summary>
    ''' Two colours of the same fixed class (White, Black, Red, Green, Blue) are equal without a
    ''' value check, since that class already fixes R, G and B. Gray and Custom also compare the
    ''' channels, so Gray 100 differs from Gray 200. Alpha is never compared.
    ''' </summary>
    Public Shared Operator =(PatternColor1 As PatternColor, PatternColor2 As PatternColor) As Boolean
        If PatternColor1.PatternColorType <> PatternColor2.PatternColorType Then Return False
        If (PatternColor1.PatternColorType = PatternColorTypeEnum.Custom) Or (PatternColor1.PatternColorType = PatternColorTypeEnum.Gray) Then
            If PatternColor1.R <> PatternColor2.R Then Return False
            If PatternColor1.G <> PatternColor2.G Then Return False
            If PatternColor1.B <> PatternColor2.B Then Return False
        End If
        Return True
    End Operator

    Public Shared Operator <>(PatternColor1 As PatternColor, PatternColor2 As PatternColor) As Boolean
        Return Not PatternColor1 = PatternColor2
    End Operator
End Class
