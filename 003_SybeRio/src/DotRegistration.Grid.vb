Imports System.Drawing
Imports SybeRioCS

Partial Public Class DotRegistration

    ''' <summary>
    ''' Registers a detector to every dot of the grid chart. DotLocationData holds the expected
    ''' location of each dot, (column, row), physical: as calculated by
    ''' CalculateExpectedGridLocations or given absolutely by the user, or, with
    ''' User_Provided_Relative_Locations, relative to the first dot (found as FindFirstDotLocation
    ''' finds it). Around each expected location the detector's area is searched: a dot is found
    ''' when the brightest pixel there exceeds DotFoundThreshold percent of the image average; its
    ''' bounding box is found as SearchForBoundingBox finds it, and within the box the centroid (or
    ''' geometric centre, per CentroidWeightingMethod) of the pixels above CentroidThreshold percent
    ''' of the box maximum becomes the dot's location. Each entry of DotLocationData gets the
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
                Dim MinValue, MaxValue As Single
                Dim MinLoc, MaxLoc As Point
                Dim Found As Boolean = False
                If SearchArea.Width > 0 AndAlso SearchArea.Height > 0 Then
                    UnSafe.FindMinMaxInRegion(ImgArr, SearchArea, MinValue, MaxValue, MinLoc, MaxLoc)
                    Found = MaxValue > DotFoundLevel
                End If
                If Found Then
                    Dim Box As Rectangle = Rectangle.Intersect(SearchForBoundingBox(ImgArr, Col, Row, SearchArea, mBoundaryThreshold, DotFoundLevel, Nothing), Bounds)
                    If Box.Width <= 0 OrElse Box.Height <= 0 Then Box = SearchArea
                    UnSafe.FindMinMaxInRegion(ImgArr, Box, MinValue, MaxValue, MinLoc, MaxLoc)
                    Dim CentroidLevel As Single = CSng(mCentroidThreshold / 100.0 * MaxValue)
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
