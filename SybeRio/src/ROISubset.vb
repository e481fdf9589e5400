' ROISubset treats a list of child regions as one region: each override walks ROIList in order,
' forwards the call to every member and merges the answers. Centers are averaged, sizes and pixel
' sums are added, pixel lists are joined, rectangles are joined into one bounding box, and colors
' are averaged with each member weighted by its pixel count. In Percent threshold mode the
' statistics first find one maximum across all members, then rerun each member with an Absolute
' threshold taken from it, so every member is cut at the same level. ROIList is the only state the
' subset keeps.
Imports System.Drawing
Imports System.ComponentModel
Imports SybeRioCS

Public Class ROISubset
    Inherits RegionOfInterest

    ''' <summary>
    ''' The list constructor stores the caller's list object itself, so later changes to that list
    ''' are seen by the subset.
    ''' </summary>
    Public Property ROIList() As New List(Of RegionOfInterest)

    Public Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub

    Public Sub New(rois As List(Of RegionOfInterest))
        MyBase.New(DistanceScaleType.Pixels)
        ROIList = rois
    End Sub
    ''' <summary>
    ''' The getter keeps a running mean, so after k members sum is the plain average of the first k
    ''' centers, with each member counted equally whatever its size. For example, centers (0,0) and
    ''' (4,2) give (0,0) and then ((4+0)/2, (2+0)/2) = (2,1). An empty list returns (0,0).
    ''' </summary>
    Default Public Overrides Property Center(m As MeasurementBase) As PointF
        Get
            Dim sum As New PointF
            Dim i As Integer = 0
            For Each f As RegionOfInterest In ROIList
                Dim cntr As PointF = f.Center(m)
                sum.X = (cntr.X + i * sum.X) / (i + 1)
                sum.Y = (cntr.Y + i * sum.Y) / (i + 1)
                i += 1
            Next

            Return sum

        End Get
        Set(value As PointF)
            ' Every member gets the same center, so the members are stacked on one point rather
            ' than shifted by a shared offset.
            For Each f As RegionOfInterest In ROIList
                f.Center(m) = value
            Next
        End Set
    End Property

    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        Dim tols As New ROISubset
        If includeLabels Then
            CloneBaseMembers(tols, Me)
        Else
            CloneBaseMembersWithoutLables(tols, Me)
        End If
        ' f.Clone uses its default argument, so members are cloned with labels whatever
        ' includeLabels is.
        For Each f As RegionOfInterest In ROIList
            tols.ROIList.Add(f.Clone)
        Next

        Return tols
    End Function

    Public Overrides Sub Draw(g As Graphics, Pen As Pen, ViewRect As Rectangle, Scale As PointF, m As MeasurementBase)
        For Each f As RegionOfInterest In ROIList
            f.Draw(g, Pen, ViewRect, Scale, m)
        Next
    End Sub

    ''' <summary>
    ''' The result is a pixel-weighted mean of the member colors, with weights from PixelList at
    ''' threshold 0. For example, X=10 over 3 pixels and X=20 over 1 pixel give (30+20)/4 = 12.5. If
    ''' no member has pixels, the default CIEColor is returned.
    ''' </summary>
    Public Overrides Function GetColor(m As MeasurementBase) As CIEColor
        Dim ColorList As New List(Of CIEColor)
        For Each tol As RegionOfInterest In ROIList
            ColorList.Add(tol.GetColor(m))
        Next
        Dim totColor As New CIEColor
        Dim colorSum As Double() = New Double(2) {}
        Dim sumPixelCount As Integer = 0
        Dim numRegionsWithPixels As Integer = 0
        For i As Integer = 0 To (ROIList.Count - 1)
            Dim result As Integer = ROIList(i).PixelList(m, 0).Count
            sumPixelCount += result
            colorSum(0) += CDbl(ColorList(i).X) * result
            colorSum(1) += CDbl(ColorList(i).Y) * result
            colorSum(2) += CDbl(ColorList(i).Z) * result
            If result > 0 Then
                numRegionsWithPixels += 1
            End If
        Next
        If sumPixelCount > 0 Then
            totColor.X = colorSum(0) / sumPixelCount
            totColor.Y = colorSum(1) / sumPixelCount
            totColor.Z = colorSum(2) / sumPixelCount
        End If

        Return totColor
    End Function
    ''' <summary>
    ''' The first member writes PixelCount directly, so any value the caller passes in is
    ''' overwritten. Later members add their counts and colors through the CIEColor + operator.
    ''' </summary>
    Public Overrides Function GetPixelSum(m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        If ROIList.Count = 0 Then
            PixelCount = 0
            Return New CIEColor(0, 0, 0)
        End If
        Dim totColor As CIEColor = ROIList(0).GetPixelSum(m, PixelCount)
        For i As Integer = 1 To (ROIList.Count - 1)
            ' A fresh counter for each member keeps one member's count from carrying into the
            ' next.
            Dim tmpPixCount As Integer = 0
            Dim tmpColor As CIEColor = ROIList(i).GetPixelSum(m, tmpPixCount)
            PixelCount += tmpPixCount
            totColor += tmpColor
        Next

        Return totColor
    End Function

    ''' <summary>
    ''' Works like GetPixelSum, but uses the members' GetABSPixelSum.
    ''' </summary>
    Public Overrides Function GetABSPixelSum(m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        If ROIList.Count = 0 Then
            PixelCount = 0
            Return New CIEColor(0, 0, 0)
        End If
        Dim totColor As CIEColor = ROIList(0).GetABSPixelSum(m, PixelCount)
        For i As Integer = 1 To (ROIList.Count - 1)
            Dim tmpPixCount As Integer = 0
            Dim tmpColor As CIEColor = ROIList(i).GetABSPixelSum(m, tmpPixCount)
            PixelCount += tmpPixCount
            totColor += tmpColor
        Next

        Return totColor
    End Function

    ''' <summary>
    ''' An empty list returns with MaxValue and MinValue unchanged. The MaxValue passed in also
    ''' takes part in the Math.Max calls below; MinValue is the smallest member minimum.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRegion(m As MeasurementBase, VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        If ROIList.Count = 0 Then
            Return
        ElseIf ROIList.Count = 1 Then
            ' With a single member all work is delegated to it, Percent mode included, so the
            ' member handles its own percentage.
            ROIList(0).GetMaxMinInRegion(m, VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue)
            Return
        End If
        Select Case ThresholdType
            ' These modes pass the threshold to each member unchanged and keep the widest range.
            Case ROIThresholdTypeEnum.None, ROIThresholdTypeEnum.Plus_Minus
                Dim tmpMaxValue As Single
                Dim tmpMinValue As Single
                MinValue = Single.MaxValue
                For i As Integer = 0 To (ROIList.Count - 1)
                    ROIList(i).GetMaxMinInRegion(m, VDSize, tmpMaxValue, tmpMinValue, ThresholdType, ThresholdValue)
                    MaxValue = Math.Max(MaxValue, tmpMaxValue)
                    MinValue = Math.Min(MinValue, tmpMinValue)
                Next
            ' Percent mode runs in two passes. The first pass reads each member without a
            ' threshold to find the overall maximum. Then ThresholdLine = MaxValue *
            ' ThresholdValue, so a maximum of 200 and 0.5 give 100, and each member is read again
            ' with Absolute 100. When ThresholdValue is 0 the first pass is skipped and the line
            ' is 0 * MaxValue.
            Case ROIThresholdTypeEnum.Percent
                If ThresholdValue <> 0 Then
                    Dim tmpMaxValue As Single
                    Dim tmpMinValue As Single
                    For i As Integer = 0 To (ROIList.Count - 1)
                        ROIList(i).GetMaxMinInRegion(m, VDSize, tmpMaxValue, tmpMinValue)
                        MaxValue = Math.Max(MaxValue, tmpMaxValue)
                        MinValue = Math.Min(MinValue, tmpMinValue)
                    Next
                End If
                Dim ThresholdLine As Single = MaxValue * ThresholdValue
                Dim tmpMaxValue2 As Single
                Dim tmpMinValue2 As Single
                ' Only MinValue is reset before the second pass, so MaxValue still holds the
                ' first-pass maximum.
                MinValue = Single.MaxValue
                For i As Integer = 0 To (ROIList.Count - 1)

                    ROIList(i).GetMaxMinInRegion(m, VDSize, tmpMaxValue2, tmpMinValue2, ROIThresholdTypeEnum.Absolute, ThresholdLine)

                    MaxValue = Math.Max(MaxValue, tmpMaxValue2)
                    MinValue = Math.Min(MinValue, tmpMinValue2)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The caller's StdDevVDList is appended to and never cleared. The members' own standard
    ''' deviations in TmpStdDev are discarded, and one value is computed over the combined list.
    ''' </summary>
    Friend Overrides Sub GetStdDevInRegion(m As MeasurementBase, VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        If ROIList.Count = 0 Then
            Return
        ElseIf ROIList.Count = 1 Then
            ROIList(0).GetStdDevInRegion(m, VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue)
            Return
        End If
        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None, ROIThresholdTypeEnum.Plus_Minus
                Dim TmpList As List(Of Single)
                Dim TmpStdDev As Single
                For i As Integer = 0 To (ROIList.Count - 1)
                    ' A new list for each member makes sure that only that member's values are
                    ' added to StdDevVDList.
                    TmpList = New List(Of Single)
                    ROIList(i).GetStdDevInRegion(m, VDSize, TmpStdDev, TmpList, ThresholdType, ThresholdValue)
                    StdDevVDList.AddRange(TmpList)
                Next
            Case ROIThresholdTypeEnum.Percent

                ' Starting at Single.MinValue lets the first member's maximum win. If
                ' ThresholdValue is 0 the loop is skipped and ThresholdLine comes out as 0.
                Dim MaxValue As Single = Single.MinValue
                If ThresholdValue <> 0 Then
                    Dim currMaxValue As Single
                    Dim currMinValue As Single
                    For i As Integer = 0 To (ROIList.Count - 1)

                        ROIList(i).GetMaxMinInRegion(m, VDSize, currMaxValue, currMinValue)

                        MaxValue = Math.Max(MaxValue, currMaxValue)
                    Next
                End If
                Dim ThresholdLine As Single = MaxValue * ThresholdValue
                Dim TmpList As List(Of Single)
                Dim TmpStdDev As Single
                For i As Integer = 0 To (ROIList.Count - 1)
                    TmpList = New List(Of Single)
                    ' Every member is cut at the same absolute line from the shared maximum,
                    ' rather than at its own percentage.
                    ROIList(i).GetStdDevInRegion(m, VDSize, TmpStdDev, TmpList, ROIThresholdTypeEnum.Absolute, ThresholdLine)
                    StdDevVDList.AddRange(TmpList)
                Next
        End Select
        Dim sum As Single
        ' The combined list from all members goes to UnSafe.CalcStdDev, and its return value
        ' becomes StdDevValue.
        StdDevValue = UnSafe.CalcStdDev(StdDevVDList, sum)
    End Sub

    ''' <summary>
    ''' This matches GetColor, except that each member's thresholded color is weighted by
    ''' PixelList(m, Threshold). That call always uses the default Floor type, whatever Absolute is.
    ''' </summary>
    Public Overrides Function GetThresholdedColor(m As MeasurementBase, Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        Dim ColorList As New List(Of CIEColor)
        For Each tol As RegionOfInterest In ROIList
            ColorList.Add(tol.GetThresholdedColor(m, Threshold, Absolute))
        Next
        Dim totColor As New CIEColor
        Dim colorSum As Double() = New Double(2) {}
        Dim sumPixelCount As Integer = 0
        Dim numRegionsWithPixels As Integer = 0
        For i As Integer = 0 To (ROIList.Count - 1)
            Dim result As Integer = ROIList(i).PixelList(m, Threshold).Count
            sumPixelCount += result
            colorSum(0) += CDbl(ColorList(i).X) * result
            colorSum(1) += CDbl(ColorList(i).Y) * result
            colorSum(2) += CDbl(ColorList(i).Z) * result
            If result > 0 Then
                numRegionsWithPixels += 1
            End If
        Next
        If sumPixelCount > 0 Then
            totColor.X = colorSum(0) / sumPixelCount
            totColor.Y = colorSum(1) / sumPixelCount
            totColor.Z = colorSum(2) / sumPixelCount
        End If

        Return totColor
    End Function

    Public Overrides Function IsPointInside(Point As Point, m As MeasurementBase) As Boolean
        ' The point counts as inside when any member contains it, and an empty subset contains
        ' nothing.
        For Each f As RegionOfInterest In ROIList
            If f.IsPointInside(Point, m) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The result is the bounding box of all member rectangles. For example, (0,0,10,10) and
    ''' (5,20,10,5) give p1 (0,0) and p2 (15,25), so a box 15 by 25.
    ''' </summary>
    Public Overrides ReadOnly Property Rectangle(m As MeasurementBase) As Rectangle
        Get
            If ROIList.Count = 0 Then Return New Rectangle(0, 0, 0, 0)
            Dim OrigUnit As DistanceScaleType = ROIList(0).DistanceScale
            Dim OrigUnitType As DistanceUnitType = ROIList(0).DistanceUnit
            ' Each member is switched to the subset's distance scale and unit for its Rectangle
            ' call, then restored, so all the boxes are measured in the same units.
            ROIList(0).DistanceScale = MyBase.DistanceScale
            ROIList(0).DistanceUnit = MyBase.DistanceUnit
            Dim tmpRect As Rectangle = ROIList(0).Rectangle(m)
            Dim p1 As New Point(tmpRect.Left, tmpRect.Top)
            Dim p2 As New Point(tmpRect.Right, tmpRect.Bottom)
            ROIList(0).DistanceScale = OrigUnit
            ROIList(0).DistanceUnit = OrigUnitType
            For i As Integer = 1 To (ROIList.Count - 1)
                OrigUnit = ROIList(i).DistanceScale
                OrigUnitType = ROIList(i).DistanceUnit
                ROIList(i).DistanceScale = MyBase.DistanceScale
                ROIList(i).DistanceUnit = MyBase.DistanceUnit
                tmpRect = ROIList(i).Rectangle(m)
                p1.X = Math.Min(p1.X, tmpRect.Left)
                p1.Y = Math.Min(p1.Y, tmpRect.Top)
                p2.X = Math.Max(p2.X, tmpRect.Right)
                p2.Y = Math.Max(p2.Y, tmpRect.Bottom)
                ROIList(i).DistanceScale = OrigUnit
                ROIList(i).DistanceUnit = OrigUnitType
            Next
            Return New Rectangle(p1, New Size(p2.X - p1.X, p2.Y - p1.Y))
        End Get
    End Property

    ''' <summary>
    ''' The members' sizes are simply added, so any area shared by two members is counted twice.
    ''' </summary>
    Public Overrides ReadOnly Property Sizemm(m As MeasurementBase) As Single
        Get
            Dim Size As Single = 0
            For Each f As RegionOfInterest In ROIList
                Size += f.Sizemm(m)
            Next
            Return Size
        End Get
    End Property

    ''' <summary>
    ''' The members' lists are joined without removing duplicates, so a pixel in overlapping members
    ''' appears once per member. Later lists are appended to the list returned by the first member.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(m As Measurement, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            If (ROIList.Count = 0) Then Return New List(Of Point)
            Dim tmpList As List(Of Point) = ROIList(0).PixelList(m, Threshold, ThresholdType)
            For i As Integer = 1 To (ROIList.Count - 1)
                Dim ROIPixelList As List(Of Point) = ROIList(i).PixelList(m, Threshold, ThresholdType)
                tmpList.AddRange(ROIPixelList)
            Next

            Return tmpList
        End Get
    End Property
    ''' <summary>
    ''' This works like PixelList but skips points already gathered. Contains is a linear search, so
    ''' the cost grows with the square of the pixel count. Duplicates inside the first member's own
    ''' list are not checked.
    ''' </summary>
    Public ReadOnly Property PixelListUnion(m As Measurement, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            If (ROIList.Count = 0) Then Return New List(Of Point)
            Dim tmpList As List(Of Point) = ROIList(0).PixelList(m, Threshold, ThresholdType)
            For i As Integer = 1 To (ROIList.Count - 1)
                Dim ROIPixelList As List(Of Point) = ROIList(i).PixelList(m, Threshold, ThresholdType)
                For Each point As Point In ROIPixelList
                    If Not tmpList.Contains(point) Then
                        tmpList.Add(point)
                    End If
                Next
            Next

            Return tmpList
        End Get
    End Property

    Public Overrides ReadOnly Property SizePixels(m As MeasurementBase) As Integer
        Get
            ' The count comes from the joined list at threshold 0 with Floor, so overlapping
            ' pixels are counted once per member.
            Return PixelList(m, 0, ImageProcess.ThresholdType.Floor).Count
        End Get
    End Property
End Class
