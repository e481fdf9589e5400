' Moves moire analysis parameters between a MoireParameters object and a DBSettings store.
' Reflection lists the public instance properties of MoireParameters and of its MidInfo and
' NearInfo parts, and each list goes to DBSettings' processing routines together with its default
' getter and setter delegates. GetMoireParamObj loads a new object through SetProperties, which
' then also reads a set of named display and text values one by one; SetMoireParamObj stores an
' existing object. The class has only shared members and a private constructor, and it also holds
' helpers that turn a color name or a '#' hex string into a Color.
Option Strict On
Imports System.Drawing
Imports System.Reflection
Imports SybeRio
Imports QuabeNix30

Friend Class MoirePropertiesManager

   Public Const MOIRE_CAT As String = "MoireParam"

    ''' <summary>
    ''' Returns only public instance properties, inherited ones included, widened to MemberInfo so
    ''' the list fits the DBSettings routines. Fields, methods and shared properties are left out,
    ''' and reflection gives no fixed order.
    ''' </summary>
    Public Shared Function GetTypeMembers(ByVal type As Type) As List(Of MemberInfo)
        Dim Members As New List(Of MemberInfo)
        Dim piArr() As PropertyInfo = type.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
        For Each pi As PropertyInfo In piArr
            Members.Add(pi)
        Next

        Return Members
    End Function


    Private Shared Sub SetProperties(
            ByVal moireParams As MoireParameters,
            ByVal DBSettings As DBSettings)

        ' The root object is processed first, then the two nested parts, each with the member list
        ' of its own type.
        DBSettings.ProcessPropertiesFromResources(moireParams, GetTypeMembers(GetType(MoireParameters)), DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)
        DBSettings.ProcessPropertiesFromResources(moireParams.MidInfo, GetTypeMembers(GetType(MoireMidLines)), DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)
        DBSettings.ProcessPropertiesFromResources(moireParams.NearInfo, GetTypeMembers(GetType(MoireNearLines)), DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)

        'Note: We do not need to set BaseFileName, since it was set already in the previous code.

        '********************************************************************
        'Dark Wind Area
        '********************************************************************
        moireParams.ShowDarkBox = DBSettings.GetDefault(Of Boolean)("ShowDarkBox")
        ' These reads run after the reflective passes, so for the named keys the values returned
        ' by GetDefault are the ones left in the object.
        moireParams.ShowBrightBox = DBSettings.GetDefault(Of Boolean)("ShowBrightBox")
        moireParams.ShowYellowText = DBSettings.GetDefault(Of Boolean)("ShowYellowText")
        moireParams.ShowRedText = DBSettings.GetDefault(Of Boolean)("ShowRedText")


        '********************************************************************
        'Moire Spectral Line Stuff
        '********************************************************************

        moireParams.TextInWhiteZone = DBSettings.GetDefault(Of Boolean)("TextInWhiteZone")
        moireParams.TextMid = DBSettings.GetDefault(Of String)("TextMid")
        moireParams.TextInOrangeZone = DBSettings.GetDefault(Of Boolean)("TextInOrangeZone")
        moireParams.TextNear1stOrder = DBSettings.GetDefault(Of String)("TextNear1stOrder")

        moireParams.TextInGreenZone = DBSettings.GetDefault(Of Boolean)("TextInGreenZone")
        moireParams.TextNear2ndOrder = DBSettings.GetDefault(Of String)("TextNear2ndOrder")

        moireParams.TextInMagentaZone = DBSettings.GetDefault(Of Boolean)("TextInMagentaZone")
        moireParams.TextNear3rdOrder = DBSettings.GetDefault(Of String)("TextNear3rdOrder")

        moireParams.TextInPinkZone = DBSettings.GetDefault(Of Boolean)("TextInPinkZone")
        moireParams.TextNear4thOrder = DBSettings.GetDefault(Of String)("TextNear4thOrder")

        moireParams.TextDegrees = DBSettings.GetDefault(Of String)("TextDegrees")

        '********************************************************************
        'Spectral Contrast Ratio
        '********************************************************************
        moireParams.ShowCenterSCR = DBSettings.GetDefault(Of Boolean)("ShowCenterSCR")
        moireParams.ShowCrossSCR = DBSettings.GetDefault(Of Boolean)("ShowCrossSCR")
        moireParams.ShowMeanSCR = DBSettings.GetDefault(Of Boolean)("ShowMeanSCR")

        'NOTE:  Load will not produce the intended results until after the blank object is loaded..
        moireParams.BorderWidth = DBSettings.GetDefault(Of Double)("BorderWidth")
    End Sub

    Public Shared Function GetMoireParamObj(ByVal DBSettings As DBSettings) As MoireParameters
        ' The object is built with the spectroradiometer report category before any stored values
        ' are applied.
        Dim RetVal As New MoireParameters(ReportIDFileCategorys.SpectroradiometerReportID)

        ' The Using block disposes the MakeNewWithoutResults object when filling ends, including
        ' when SetProperties throws.
        Using New MakeNewWithoutResults
            SetProperties(RetVal, DBSettings)
        End Using

        'Moire SLI file has no unique properties...

        Return RetVal
    End Function

    Public Shared Sub SetMoireParamObj(ByVal DBSettings As DBSettings, ByVal MoireParams As MoireParameters)
        Dim Members As List(Of MemberInfo) = GetTypeMembers(GetType(MoireParameters))

        ' This is the reverse of the load path: the same three objects, each with its type's
        ' member list, go to ProcessPropertiesForResources. The values read one by one in
        ' SetProperties have no matching writes here.
        DBSettings.ProcessPropertiesForResources(MoireParams, Members, DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)
        DBSettings.ProcessPropertiesForResources(MoireParams.MidInfo, GetTypeMembers(GetType(MoireMidLines)), DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)
        DBSettings.ProcessPropertiesForResources(MoireParams.NearInfo, GetTypeMembers(GetType(MoireNearLines)), DBSettings.GetDefaultDelegate, DBSettings.SetDefaultDelegate)
    End Sub

    Private Shared Function IsKnownColor(ByVal ColorName As String) As Boolean
        ' Any string starting with '#' is accepted without checking its digits, so '#XYZ' passes
        ' here and fails only later in HexToColor. Other names must match a KnownColor member name
        ' as Enum.IsDefined compares them, and a Nothing name throws NullReferenceException.
        If ColorName.StartsWith("#") Then
            Return True
        Else
            Return [Enum].IsDefined(GetType(KnownColor), ColorName)
        End If
    End Function

    Private Shared Function GetColorFromName(ByVal colorName As String) As Color
        If colorName.StartsWith("#") Then
            Return HexToColor(colorName)
        End If
        ' For an unrecognised name, Color.FromName returns a color with all components 0 rather
        ' than throwing.
        Return Color.FromName(colorName)
    End Function

    Private Shared Function HexToColor(ByVal HexColor As String) As Color
        'To be Hex, first char has to be '#', then either 3 or 6 hex digits
        Select Case HexColor.Length
            Case 7
                ' '#FF8000' splits into FF, 80 and 00, giving red 255, green 128 and blue 0.
                ' FromArgb with three values sets alpha to 255.
                Return Color.FromArgb(Integer.Parse(HexColor.Substring(1, 2), Globalization.NumberStyles.HexNumber), Integer.Parse(HexColor.Substring(3, 2), Globalization.NumberStyles.HexNumber), Integer.Parse(HexColor.Substring(5, 2), Globalization.NumberStyles.HexNumber))
            Case 4
                ' The short form doubles each digit: '#F80' becomes FF, 88 and 00, giving 255, 136
                ' and 0.
                Return Color.FromArgb(Integer.Parse(StrDup(2, HexColor.Chars(1)), Globalization.NumberStyles.HexNumber), Integer.Parse(StrDup(2, HexColor.Chars(2)), Globalization.NumberStyles.HexNumber), Integer.Parse(StrDup(2, HexColor.Chars(3)), Globalization.NumberStyles.HexNumber))
            Case Else
                ' Any other length, including a bare '#', ends here. Bad digits in a valid length
                ' instead raise FormatException from Integer.Parse.
                Throw New ArgumentException("Invalid hex color format")
        End Select
    End Function

    Private Sub New()
        ' Since this class provides only static methods, make the default constructor private to prevent 
        ' instances from being created with "New MoirePropertiesManager()".
    End Sub
End Class
