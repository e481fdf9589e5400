''' <summary>
''' Measures how far apart the chromaticities of CIEColor measurements lie, in CIE 1976 or CIE 1960
''' coordinates, either against a single reference or across every pair, and rates luminance
''' non-uniformity as a percentage of the highest Lv. Each function returns 0 for a Nothing list or
''' too few entries, and the chromaticity functions also return 0 for Tristimulus. All of them keep
''' a running maximum that starts at 0.
''' </summary>
Public Class ColorDifference

    ''' <summary>
    ''' Returns the maximum color difference a reference
    ''' color and array of CIEXYZ colors for the selected color space.
    ''' </summary>
    Public Shared Function FindMaxColorDifference(
        ByVal CIEColorList As List(Of CIEColor),
        ByVal CIEReference As CIEColor,
        ByVal ColorSpace As ColorSpace) As Single
        If ColorSpace = SybeRio.ColorSpace.Tristimulus Then Return 0
        If CIEColorList Is Nothing Then Return 0
        If CIEColorList.Count = 0 Then Return 0

        Dim ColorDifference As Double
        Dim MaxColorDifference As Double = 0

        For MeasurementNbr As Integer = 0 To CIEColorList.Count - 1
            ' Only CIE1976 and CIE1960 assign ColorDifference, so the chosen space decides which
            ' CIEColor distance method is used.
            Select Case ColorSpace
                Case SybeRio.ColorSpace.CIE1976
                    ColorDifference = CIEColorList(MeasurementNbr).DeltaCxCy(CIEReference)
                Case SybeRio.ColorSpace.CIE1960
                    ColorDifference = CIEColorList(MeasurementNbr).DeltaUV(CIEReference)
            End Select

            ' Starting the maximum at 0 means the result is never negative.
            If ColorDifference > MaxColorDifference Then MaxColorDifference = ColorDifference
        Next

        Return MaxColorDifference
    End Function

    ''' <summary>
    ''' Returns the maximum color difference among all combinations
    ''' of an aray of CIEXYZ colors for the selected color space.
    ''' </summary>
    Public Shared Function FindMaxColorDifference(
        ByVal CIEColorList As List(Of CIEColor),
        ByVal ColorSpace As ColorSpace) As Single
        If ColorSpace = SybeRio.ColorSpace.Tristimulus Then Return 0
        If CIEColorList Is Nothing Then Return 0
        ' A pairwise maximum needs at least two colors.
        If CIEColorList.Count < 2 Then Return 0

        Dim ColorDifference As Double
        Dim MaxColorDifference As Double = 0

        For MeasurementNbr1 As Integer = 0 To CIEColorList.Count - 1
            ' Starting the inner loop one past the outer index visits each unordered pair exactly
            ' once, so four colors give six comparisons.
            For MeasurementNbr2 As Integer = MeasurementNbr1 + 1 To CIEColorList.Count - 1
                Select Case ColorSpace
                    Case SybeRio.ColorSpace.CIE1976
                        ColorDifference = CIEColorList(MeasurementNbr1).DeltaCxCy(CIEColorList(MeasurementNbr2))
                    Case SybeRio.ColorSpace.CIE1960
                        ColorDifference = CIEColorList(MeasurementNbr1).DeltaUV(CIEColorList(MeasurementNbr2))
                End Select

                If ColorDifference > MaxColorDifference Then MaxColorDifference = ColorDifference
            Next
        Next

        Return MaxColorDifference
    End Function

    ''' <summary>
    ''' Returns the maximum color difference among all combinations
    ''' of an aray of CIEXYZ colors for the selected color space.
    ''' </summary>
    Public Shared Function FindMaxColorDifference(
        ByVal CIEColorList As List(Of CIEColor),
        ByVal ColorSpace As ColorSpace,
        ByRef Index1 As Integer,
        ByRef Index2 As Integer) As Single
        If ColorSpace = SybeRio.ColorSpace.Tristimulus Then Return 0
        If CIEColorList Is Nothing Then Return 0
        If CIEColorList.Count < 2 Then Return 0

        Dim DeltaX As Single
        Dim DeltaY As Single
        Dim ColorDifference As Double
        Dim MaxColorDifference As Double = 0

        ' With no pair farther apart than 0, for example when all colors are identical, both
        ' indices stay 0 and the result is 0.
        Index1 = 0
        Index2 = 0

        For MeasurementNbr1 As Integer = 0 To CIEColorList.Count - 1
            For MeasurementNbr2 As Integer = MeasurementNbr1 + 1 To CIEColorList.Count - 1
                Select Case ColorSpace
                    Case SybeRio.ColorSpace.CIE1976
                        DeltaX = CIEColorList(MeasurementNbr1).Cx - CIEColorList(MeasurementNbr2).Cx
                        DeltaY = CIEColorList(MeasurementNbr1).Cy - CIEColorList(MeasurementNbr2).Cy
                    Case SybeRio.ColorSpace.CIE1960
                        DeltaX = CIEColorList(MeasurementNbr1).u - CIEColorList(MeasurementNbr2).u
                        DeltaY = CIEColorList(MeasurementNbr1).v - CIEColorList(MeasurementNbr2).v
                End Select

                ' This is the Euclidean distance in the selected diagram, so deltas of 0.003 and
                ' 0.004 give 0.005.
                ColorDifference = Math.Sqrt(DeltaX * DeltaX + DeltaY * DeltaY)

                ' The strict comparison keeps the first pair found when distances tie.
                If ColorDifference > MaxColorDifference Then
                    MaxColorDifference = ColorDifference
                    Index1 = MeasurementNbr1
                    Index2 = MeasurementNbr2
                End If
            Next
        Next

        Return MaxColorDifference
    End Function

    ''' <summary>
    ''' Returns (max Lv - min Lv) / max Lv as a percentage and reports through MaxLoc and MinLoc the
    ''' list positions of the brightest and dimmest entries.
    ''' </summary>
    Public Shared Function FindLuminanceNonUniformity(
        ByVal CIEColorList As List(Of CIEColor),
        ByRef MaxLoc As Integer,
        ByRef MinLoc As Integer) As Single
        If CIEColorList Is Nothing Then Return 0
        If CIEColorList.Count < 2 Then Return 0

        ' Minimum starts at Single.MaxValue so the first entry always replaces it, while the
        ' maximum starts at 0 and only positive Lv values replace it.
        Dim MaxLuminance As Single = 0
        Dim MinLuminance As Single = Single.MaxValue
        Dim CurrentLuminance As Single

        MaxLoc = 0
        MinLoc = 0

        For MeasurementNbr As Integer = 0 To CIEColorList.Count - 1
            CurrentLuminance = CIEColorList(MeasurementNbr).Lv
            If CurrentLuminance > MaxLuminance Then
                MaxLuminance = CurrentLuminance
                MaxLoc = MeasurementNbr
            End If
            If CurrentLuminance < MinLuminance Then
                MinLuminance = CurrentLuminance
                MinLoc = MeasurementNbr
            End If
        Next

        ' When no entry has a positive Lv, the maximum stays 0, and returning here avoids dividing
        ' by zero.
        If MaxLuminance = 0 Then Return 0

        ' For example, a maximum Lv of 200 and a minimum of 150 give 100 * 50 / 200 = 25 percent.
        Return 100.0 * (MaxLuminance - MinLuminance) / MaxLuminance
    End Function
End Class
