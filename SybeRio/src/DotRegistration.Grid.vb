Imports System.Drawing
Imports SybeRioCS

Partial Public Class DotRegistration

    ''' <summary>
    ''' Registers a detector to every dot of the grid chart. DotLocationData holds the expected
    ''' location of each dot, (column, row), physical: as calculated by
    ''' CalculateExpectedGridLocations or given absolutely by the user, or, with
    ''' User_Provided_Relative_Locations, relative to the first dot (found as FindFirstDotLocation
    ''' finds it). CentroidThreshold and DotFoundThreshold are percents of the image's mean, as in
    ''' FindFirstDotLocation. Around each expected location the detector's area is searched: the dot
    ''' is the group of at least MinDotSize neighbouring pixels above CentroidThreshold nearest the
    ''' expected location, found when its brightest pixel passes DotFoundThreshold; the centroid (or
    ''' geometric centre, per CentroidWeightingMethod) of its pixels becomes the dot's location.
    ''' Each entry of DotLocationData gets the
    ''' location, Found and the colour under the detector; a dot not found keeps its expected
    ''' location. NumberFoundDots and NumberMissingDots count them. The result, also kept in
    ''' ROIArray, holds the detectors of the dots drawn: every dot, or every n-th column and row so
    ''' that no more than MaximumCirclesToDraw are drawn.
    ''' </summary>
    Public Function RegisterGrid(ByVal GridMeasurement As Measurement, ByRef DotLocationData As DotLocationInfo(,),
                                 Optional ByVal ExpectedDotLocationMode As ExpectedDotLocationModes = ExpectedDotLocationModes.Automatic_Calculation) As RegionOfInterest()
        Dim M As Measurement = GridMeasurement.Clone
        Dim ImgArr As Single(,) = M.GetTristimulusArrayF(mTristimulusImage)
        If ImgArr Is Nothing Then ImgArr = M.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim Bounds As New Rectangle(0, 0, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1)

        Dim Offset As PointF = Nothing
        If ExpectedDotLocationMode = ExpectedDotLocationModes.User_Provided_Relative_Locations Then
            Offset = FindFirstDotLocation(M)
        End If
        If mDetector Is Nothing Then
            mDetector = New ROIRectangle(DistanceScaleType.Physical, mPitch.Width, mPitch.Height)
            mDetector.LocationDistanceScale = DistanceScaleType.Physical
            mDetector.LocationDistanceUnit = M.DistanceUnit
            mDetector.DistanceUnit = M.DistanceUnit
        End If

        Dim PixelCount As Integer = ImgArr.Length
        Dim Sum As Double = 0
        For Each v As Single In ImgArr
            Sum += v
        Next
        Dim DotFoundLevel As Single = CSng(mDotFoundThreshold / 100.0 * Sum / Math.Max(PixelCount, 1))
        Dim CentroidLevel As Single = CSng(mCentroidThreshold / 100.0 * Sum / Math.Max(PixelCount, 1))
        Dim DotPixels As Single(,) = CType(ImgArr.Clone(), Single(,))
        ImageProcessUnSafe.ThresholdImage(DotPixels, CentroidLevel, 0)

        Dim StepSize As Size = CalcROIStepSize()
        Dim ROIList As New List(Of RegionOfInterest)
        mNumberFoundDots = 0
        mNumberMissingDots = 0
        For Row As Integer = 0 To DotLocationData.GetUpperBound(1)
            For Col As Integer = 0 To DotLocationData.GetUpperBound(0)
                If DotLocationData(Col, Row) Is Nothing Then DotLocationData(Col, Row) = New DotLocationInfo
                Dim Dot As DotLocationInfo = DotLocationData(Col, Row)
                Dim Expected As New PointF(Dot.Location.X + Offset.X, Dot.Location.Y + Offset.Y)
                Dim Location As PointF = Expected

                mDetector.Center(M) = Expected
                Dim SearchArea As Rectangle = Rectangle.Intersect(mDetector(M), Bounds)
                Dim Found As Boolean = False
                Dim Box As Rectangle
                If SearchArea.Width > 0 AndAlso SearchArea.Height > 0 Then
                    Dim NbrGroups As Integer
                    Dim ExpectedPixel As PointF = M.PhysicalToPixelF(Expected)
                    Dim Nearest As Defect = ImageProcessUnSafe.GetDefectList(DotPixels, 1, Math.Max(1, mMinDotSize), TristimType.Y, NbrGroups, SearchArea).
                        OrderBy(Function(d) (d.Location.X - ExpectedPixel.X) ^ 2 + (d.Location.Y - ExpectedPixel.Y) ^ 2).FirstOrDefault()
                    Found = Nearest IsNot Nothing AndAlso Nearest.Value > DotFoundLevel
                    If Found Then Box = Nearest.BoundingBox
                End If
                If Found Then
                    Select Case mCentroidWeightingMethod
                        Case CentroidWeightingMethods.GeometricCenter
                            Location = M.PixelFToPhysical(UnSafe.FindGeometricCenter(ImgArr, CentroidLevel, Box))
                        Case Else
                            Location = M.PixelFToPhysical(UnSafe.FindCentroid(ImgArr, CentroidLevel, Box))
                    End Select
                    mNumberFoundDots += 1
                Else
                    mNumberMissingDots += 1
                End If

                mDetector.Center(M) = Location
                Dot.Location = Location
                Dot.Found = Found
                Dot.CIEColor = M.GetColor(mDetector)

                If Col Mod StepSize.Width = 0 AndAlso Row Mod StepSize.Height = 0 Then
                    Dim ROI As RegionOfInterest = mDetector.Clone(True)
                    ROI.DistanceScale = DistanceScaleType.Physical
                    ROI.LocationDistanceScale = DistanceScaleType.Physical
                    ROI.DistanceUnit = M.DistanceUnit
                    ROI.LocationDistanceUnit = M.DistanceUnit
                    ROI.Center(M) = Location
                    ROI.PenColor = New Pen(mCircleColor)
                    If mDrawLabels Then ROI.Label = New ROILabel(ROIList.Count.ToString, mCircleColor)
                    If TypeOf ROI Is ROICircle Then DirectCast(ROI, ROICircle).DrawCircleCrosshairs = mDrawCircleCrosshairs
                    ROIList.Add(ROI)
                End If
            Next
        Next
        mROIArray = ROIList.ToArray
        Return mROIArray
    End Function

End Class
