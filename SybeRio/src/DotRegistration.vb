' Finds bright dots in a luminance measurement and builds one region of interest per dot, either
' for a regular grid or for dots scattered anywhere. For a grid, FindFirstDotLocation fixes the
' dot at the chosen start corner, and CalculateExpectedGridLocations then walks the grid from that
' corner, adding the pitch and any alternating offsets to predict every other dot. RegisterRandom
' segments a thresholded copy of the image, refines each segment by centroid, and stores the
' resulting detector clones in mROIArray. All paths share the settings fields, such as pitch, dot
' size, thresholds and start corner, and the shared Detector, which is created on first use when
' none was assigned and then reused. SearchForBoundingBox and FixBoundingBoxSize size a pixel box
' around a single dot from its row and column profiles.
Imports System.Drawing
Imports SybeRioCS

Partial Public Class DotRegistration
    ''' <summary>
    ''' Picks the branch taken in FindFirstDotLocation. Original crops a corner window of the image;
    ''' FurthestPoint binarises the image and takes the non-isolated lit pixel farthest from the
    ''' crop centre.
    ''' </summary>
    Public Enum FindCornerMethodEnum
        Original = 0
        FurthestPoint = 1
    End Enum
    ''' <summary>
    ''' RegisterGrid with one argument passes Automatic_Calculation together with locations
    ''' predicted from the detected first dot.
    ''' </summary>
    Public Enum ExpectedDotLocationModes
        Automatic_Calculation
        User_Provided_Relative_Locations
        User_Provided_Absolute_Locations
    End Enum
    ''' <summary>
    ''' In CalculateExpectedGridLocations only AlternateRows and AlternateColumns change the result;
    ''' Uniform and TableBased both place dots at plain pitch steps.
    ''' </summary>
    Public Enum GeometryTypeEnum
        Uniform
        AlternateColumns
        AlternateRows
        TableBased
    End Enum
    ''' <summary>
    ''' The declared order UpperLeft, UpperRight, LowerRight, LowerLeft (values 0 to 3) matches the
    ''' order of the list built by FindCornersFromBinaryImage, which is indexed with this enum's
    ''' value, so the two orders must stay in step.
    ''' </summary>
    Public Enum RegistrationStartCornerEnum
        UpperLeft
        UpperRight
        LowerRight
        LowerLeft
    End Enum

    ''' <summary>
    ''' Width is the number of dot columns and Height the number of dot rows; the expected-location
    ''' array is indexed (column, row) with these bounds.
    ''' </summary>
    Private mGridSize As Size
    Private mDotSize As SizeF
    ''' <summary>
    ''' Physical spacing between neighbouring dots. It is also the size of the default detector
    ''' built in FindFirstDotLocation.
    ''' </summary>
    Private mPitch As SizeF
    Private mRegisterBottomUp As Boolean
    Private mDetector As RegionOfInterest
    ''' <summary>
    ''' Percent-of-maximum threshold used by CalcClipRange to find the lit area, and by the binary
    ''' threshold in the FurthestPoint path.
    ''' </summary>
    Private mCropThreshold As Single
    Private mCropRegion As Rectangle
    ''' <summary>
    ''' Percent value: FindFirstDotLocation scales it by the average Lv of the image, and
    ''' RegisterRandom scales it by a maximum value from FindMinMaxInRegion.
    ''' </summary>
    Private mCentroidThreshold As Single
    Private mBoundaryThreshold As PointF
    Private mCentroidWeightingMethod As CentroidWeightingMethods
    ''' <summary>
    ''' In FindFirstDotLocation this is a percent of the average Lv that the detector must reach for
    ''' the first dot to count as found.
    ''' </summary>
    Private mDotFoundThreshold As Single
    ''' <summary>
    ''' A value of Nothing, meaning a 0 by 0 Size, makes CalcROIStepSize draw every dot.
    ''' </summary>
    Private mMaximumCirclesToDraw As Size
    Private mCircleColor As Color
    Private mDrawLabels As Boolean
    Private mNumberMissingDots As Integer
    Private mNumberFoundDots As Integer
    Private mMinDotSize As Integer
    Private mDrawCircleCrosshairs As Boolean
    Private mTristimulusImage As MeasurementBase.TristimlusType
    Private mROIArray As RegionOfInterest()
    ''' <summary>
    ''' Entry 0 is the even offset and entry 1 the odd offset. CalculateExpectedGridLocations reads
    ''' both entries for the alternating geometries, so the array needs at least two entries before
    ''' those modes are used.
    ''' </summary>
    Private mOffsets() As PointF
    Private mInitialDetectorShift As Single
    Private mFindCornerMethod As FindCornerMethodEnum
    Private mRegistrationStartCorner As RegistrationStartCornerEnum
    ''' <summary>
    ''' Physical distance from the detected lit-area corner to the first dot's edge. The corner
    ''' cases mirror its signs.
    ''' </summary>
    Private mFirstDotOffset As PointF
    ''' <summary>
    ''' Any value other than (0,0) skips detection in FindFirstDotLocation, so a real first dot at
    ''' exactly (0,0) cannot be supplied this way.
    ''' </summary>
    Private mFirstDotLocation As PointF

    Public Property InitialDetectorShift() As Single
        Get
            Return mInitialDetectorShift
        End Get
        Set(ByVal Value As Single)
            mInitialDetectorShift = Value
        End Set
    End Property
    Public Property GeometryType As GeometryTypeEnum
    ''' <summary>
    ''' Returns a new PointF built from mOffsets(0); OffsetOdd does the same with mOffsets(1).
    ''' </summary>
    Public ReadOnly Property OffsetEven As PointF
        Get
            Dim P1 As New PointF(mOffsets(0).X, mOffsets(0).Y)
            Return P1
        End Get
    End Property
    Public ReadOnly Property OffsetOdd As PointF
        Get
            Dim P1 As New PointF(mOffsets(1).X, mOffsets(1).Y)
            Return P1
        End Get
    End Property
    Public Property FindCornerMethod As FindCornerMethodEnum
        Get
            Return mFindCornerMethod
        End Get
        Set(ByVal Value As FindCornerMethodEnum)
            mFindCornerMethod = Value
        End Set
    End Property
    Public Property RegistrationStartCorner As RegistrationStartCornerEnum
        Get
            Return mRegistrationStartCorner
        End Get
        Set(ByVal Value As RegistrationStartCornerEnum)
            mRegistrationStartCorner = Value
        End Set
    End Property

    Public Property TristimulusImage() As MeasurementBase.TristimlusType
        Get
            Return mTristimulusImage
        End Get
        Set(ByVal Value As MeasurementBase.TristimlusType)
            mTristimulusImage = Value
        End Set
    End Property
    Public Property GridSize() As Size
        Get
            Return mGridSize
        End Get
        Set(ByVal Value As Size)
            mGridSize = Value
        End Set
    End Property
    Public Property Pitch() As SizeF
        Get
            Return mPitch
        End Get
        Set(ByVal Value As SizeF)
            mPitch = Value
        End Set
    End Property
    ''' <summary>
    ''' When this is Nothing, FindFirstDotLocation creates a default rectangle sized by pitch and
    ''' RegisterRandom creates one of twice the dot size. The created detector stays assigned for
    ''' later calls.
    ''' </summary>
    Public Property Detector() As RegionOfInterest
        Get
            Return mDetector
        End Get
        Set(ByVal Value As RegionOfInterest)
            mDetector = Value
        End Set
    End Property
    Public Property RegisterBottomUp() As Boolean
        Get
            Return mRegisterBottomUp
        End Get
        Set(ByVal Value As Boolean)
            mRegisterBottomUp = Value
        End Set
    End Property
    Public Property DotSize() As SizeF
        Get
            Return mDotSize
        End Get
        Set(ByVal Value As SizeF)
            mDotSize = Value
        End Set
    End Property
    Public Property DotFoundThreshold() As Single
        Get
            Return mDotFoundThreshold
        End Get
        Set(ByVal Value As Single)
            mDotFoundThreshold = Value
        End Set
    End Property
    Public Property CropThreshold() As Single
        Get
            Return mCropThreshold
        End Get
        Set(ByVal Value As Single)
            mCropThreshold = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only; FindFirstDotLocation sets it as a side effect when it detects the first dot, and
    ''' the FurthestPoint path uses it as the area for the corner search.
    ''' </summary>
    Public ReadOnly Property CropRegion() As Rectangle
        Get
            Return mCropRegion
        End Get
    End Property
    Public Property CentroidThreshold() As Single
        Get
            Return mCentroidThreshold
        End Get
        Set(ByVal Value As Single)
            mCentroidThreshold = Value
        End Set
    End Property
    Public Property BoundaryThreshold() As PointF
        Get
            Return mBoundaryThreshold
        End Get
        Set(ByVal Value As PointF)
            mBoundaryThreshold = Value
        End Set
    End Property
    Public Property CentroidWeightingMethod() As CentroidWeightingMethods
        Get
            Return mCentroidWeightingMethod
        End Get
        Set(ByVal value As CentroidWeightingMethods)
            mCentroidWeightingMethod = value
        End Set
    End Property
    Public Property MaximumCirclesToDraw() As Size
        Get
            Return mMaximumCirclesToDraw
        End Get
        Set(ByVal Value As Size)
            mMaximumCirclesToDraw = Value
        End Set
    End Property
    Public Property CircleColor() As Color
        Get
            Return mCircleColor
        End Get
        Set(ByVal Value As Color)
            mCircleColor = Value
        End Set
    End Property
    Public Property DrawLabels() As Boolean
        Get
            Return mDrawLabels
        End Get
        Set(ByVal Value As Boolean)
            mDrawLabels = Value
        End Set
    End Property
    Public Property DrawCircleCrosshairs() As Boolean
        Get
            Return mDrawCircleCrosshairs
        End Get
        Set(ByVal Value As Boolean)
            mDrawCircleCrosshairs = Value
        End Set
    End Property
    ''' <summary>
    ''' RegisterRandom resets it to 0 before it passes the field to SegmentImage.
    ''' </summary>
    Public Property NumberFoundDots() As Integer
        Get
            Return mNumberFoundDots
        End Get
        Set(ByVal Value As Integer)
            mNumberFoundDots = Value
        End Set
    End Property
    Public Property MinDotSize() As Integer
        Get
            Return mMinDotSize
        End Get
        Set(ByVal Value As Integer)
            mMinDotSize = Value
        End Set
    End Property
    Public Property FirstDotOffset() As PointF
        Get
            Return mFirstDotOffset
        End Get
        Set(ByVal Value As PointF)
            mFirstDotOffset = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaving this at (0,0) lets FindFirstDotLocation detect the first dot; any other value is
    ''' returned unchanged.
    ''' </summary>
    Public Property FirstDotLocation() As PointF
        Get
            Return mFirstDotLocation
        End Get
        Set(ByVal Value As PointF)
            mFirstDotLocation = Value
        End Set
    End Property

    Public Property NumberMissingDots() As Integer
        Get
            Return mNumberMissingDots
        End Get
        Set(ByVal Value As Integer)
            mNumberMissingDots = Value
        End Set
    End Property
    ''' <summary>
    ''' RegisterRandom replaces this array with its newly built array of detector clones.
    ''' </summary>
    Public Property ROIArray() As RegionOfInterest()
        Get
            Return mROIArray
        End Get
        Set(ByVal Value As RegionOfInterest())
            mROIArray = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns how many columns and rows to skip between drawn circles, so that the drawn count per
    ''' axis fits within MaximumCirclesToDraw.
    ''' </summary>
    Private Function CalcROIStepSize() As Size
        Dim stepRow, stepCol As Integer

        ' Calculate the Step size to get the number of circles less than the maximum.  These loops will get the 
        ' ROIStep (step) size necessary to draw fewer than the max allowable circles.
        If mMaximumCirclesToDraw = Nothing Then ' If a maximum # of circles to draw is not specified, draw circles around every dot
            Return New Size(1, 1)
        End If
        ' The column step
        stepCol = 1
        ' Uses floating division. For example, with 50 columns and a maximum of 20, step 2 gives
        ' 25, which is too many, and step 3 gives 16.67, so the column step is 3.
        If mMaximumCirclesToDraw.Width < mGridSize.Width Then
            Do
                stepCol = stepCol + 1
            Loop Until (mGridSize.Width / stepCol) <= mMaximumCirclesToDraw.Width
        End If
        ' The row step
        stepRow = 1
        If mMaximumCirclesToDraw.Height < mGridSize.Height Then
            Do
                stepRow = stepRow + 1
            Loop Until (mGridSize.Height / stepRow) <= mMaximumCirclesToDraw.Height
        End If

        Return New Size(stepCol, stepRow)
    End Function
    ''' <summary>
    ''' The first dot is detected, the expected grid is derived from it, and both are handed to the
    ''' three-argument overload in automatic mode.
    ''' </summary>
    Public Function RegisterGrid(ByVal Measurement As Measurement) As RegionOfInterest()
        Return RegisterGrid(Measurement, CalculateExpectedGridLocations(Measurement), ExpectedDotLocationModes.Automatic_Calculation)
    End Function
    ''' <summary>
    ''' Predicts the grid with the first dot placed at the origin, so the result holds only the
    ''' relative positions.
    ''' </summary>
    Public Function CalculateExpectedGridLocations() As DotLocationInfo(,)
        Return CalculateExpectedGridLocations(New PointF(0, 0))
    End Function
    ''' <summary>
    ''' Fills every grid cell from a neighbour that is already placed. The start-corner cell takes
    ''' FirstDotLocation, each other cell of the first column is one pitch row away from the cell
    ''' before it, and each remaining cell is one pitch column away from its left or right neighbour
    ''' in the same row.
    ''' </summary>
    Public Function CalculateExpectedGridLocations(FirstDotLocation As PointF) As DotLocationInfo(,)
        ' VB upper bounds are inclusive, so this holds exactly GridSize.Width by GridSize.Height
        ' cells.
        Dim DotLocationArray(mGridSize.Width - 1, mGridSize.Height - 1) As DotLocationInfo
        Dim GeometrySwapTerm As Integer = 0

        Dim CurrentRow As Integer
        Dim CurrentColumn As Integer
        Dim CornerStartCol As Integer
        Dim CornerStopCol As Integer
        Dim ColStep As Integer
        Dim CornerStartRow As Integer
        Dim CornerStopRow As Integer
        Dim RowStep As Integer

        ' The loop directions are chosen so that the start corner is visited first and every
        ' neighbour a cell reads from has already been filled.
        Select Case mRegistrationStartCorner
            Case RegistrationStartCornerEnum.UpperLeft : CornerStartCol = 0 : CornerStopCol = mGridSize.Width - 1 : ColStep = 1 : CornerStartRow = 0 : CornerStopRow = mGridSize.Height - 1 : RowStep = 1
            Case RegistrationStartCornerEnum.UpperRight : CornerStartCol = mGridSize.Width - 1 : CornerStopCol = 0 : ColStep = -1 : CornerStartRow = 0 : CornerStopRow = mGridSize.Height - 1 : RowStep = 1
            Case RegistrationStartCornerEnum.LowerRight : CornerStartCol = mGridSize.Width - 1 : CornerStopCol = 0 : ColStep = -1 : CornerStartRow = mGridSize.Height - 1 : CornerStopRow = 0 : RowStep = -1
            Case RegistrationStartCornerEnum.LowerLeft : CornerStartCol = 0 : CornerStopCol = mGridSize.Width - 1 : ColStep = 1 : CornerStartRow = mGridSize.Height - 1 : CornerStopRow = 0 : RowStep = -1
        End Select

        Dim Xoffset As Single
        Dim Yoffset As Single

        Dim CurrentRowStep As Single
        Dim CurrentColStep As Single

        ' Rows are the outer loop, so the first-column cell of the previous row always exists
        ' before a new row starts.
        For CurrentRow = CornerStartRow To CornerStopRow Step RowStep
            ' Row parity drives the swap term. Because every later cell in the row copies its Y
            ' from the first cell, the offset applied there shifts the whole row.
            If GeometryType = GeometryTypeEnum.AlternateRows Then
                GeometrySwapTerm = CurrentRow Mod 2
            End If
            For CurrentColumn = CornerStartCol To CornerStopCol Step ColStep
                If GeometryType = GeometryTypeEnum.AlternateColumns Then
                    GeometrySwapTerm = CurrentColumn Mod 2
                End If
                DotLocationArray(CurrentColumn, CurrentRow) = New DotLocationInfo
                ' Uses And, not AndAlso, so both sides are evaluated; the result is the same here.
                If (CurrentColumn = CornerStartCol) And (CurrentRow = CornerStartRow) Then
                    DotLocationArray(CurrentColumn, CurrentRow).Location = FirstDotLocation   '  If this is the starting position, set the location to the first dot location
                ElseIf (CurrentColumn = CornerStartCol) Then
                    If GeometryType = GeometryTypeEnum.AlternateRows Then
                        If GeometrySwapTerm = 1 Then
                            Xoffset = mOffsets(1).X - mOffsets(0).X
                            Yoffset = mOffsets(1).Y - mOffsets(0).Y
                        Else
                            Xoffset = mOffsets(0).X - mOffsets(1).X
                            Yoffset = mOffsets(0).Y - mOffsets(1).Y
                        End If
                        ' Entering an odd row adds the odd-minus-even offset, and entering an even
                        ' row removes it again, so rows alternate between the two offsets and do
                        ' not drift.
                        DotLocationArray(CurrentColumn, CurrentRow).Location = New PointF(DotLocationArray(CurrentColumn, CurrentRow - RowStep).Location.X + Xoffset, DotLocationArray(CurrentColumn, CurrentRow - RowStep).Location.Y - mPitch.Height * RowStep + Yoffset)
                    Else
                        DotLocationArray(CurrentColumn, CurrentRow).Location = New PointF(DotLocationArray(CurrentColumn, CurrentRow - RowStep).Location.X, DotLocationArray(CurrentColumn, CurrentRow - RowStep).Location.Y - mPitch.Height * RowStep)
                    End If
                Else
                    ' Example with offsets (0,0) and (0.5,0.2), pitch width 2 and an UpperLeft
                    ' start: column 0 is at x 0, column 1 at 2+0.5 = 2.5 with y 0.2, and column 2
                    ' at 2.5+2-0.5 = 4 with y back to 0.
                    If GeometryType = GeometryTypeEnum.AlternateColumns Then
                        If GeometrySwapTerm = 1 Then
                            CurrentColStep = mOffsets(1).X - mOffsets(0).X
                            CurrentRowStep = mOffsets(1).Y - mOffsets(0).Y
                        Else
                            CurrentColStep = mOffsets(0).X - mOffsets(1).X
                            CurrentRowStep = mOffsets(0).Y - mOffsets(1).Y
                        End If
                        DotLocationArray(CurrentColumn, CurrentRow).Location = New PointF(DotLocationArray(CurrentColumn - ColStep, CurrentRow).Location.X + mPitch.Width * ColStep + CurrentColStep, DotLocationArray(CurrentColumn - ColStep, CurrentRow).Location.Y + CurrentRowStep)
                    Else
                        ' In Uniform and the other geometries, X moves by Pitch.Width in the
                        ' walking direction and Y is copied from the neighbour.
                        DotLocationArray(CurrentColumn, CurrentRow).Location = New PointF(DotLocationArray(CurrentColumn - ColStep, CurrentRow).Location.X + mPitch.Width * ColStep, DotLocationArray(CurrentColumn - ColStep, CurrentRow).Location.Y)
                    End If
                End If
            Next CurrentColumn
        Next CurrentRow
        Return DotLocationArray
    End Function
    ''' <summary>
    ''' Detects, or takes the preset, first dot in the measurement and predicts the full grid from
    ''' it.
    ''' </summary>
    Public Function CalculateExpectedGridLocations(Measurement As Measurement) As DotLocationInfo(,)
        Return CalculateExpectedGridLocations(FindFirstDotLocation(Measurement))
    End Function
    ''' <summary>
    ''' Returns the physical centre of the dot at the start corner. As a side effect it sets
    ''' mCropRegion and may create mDetector, and the result is not stored back into
    ''' mFirstDotLocation.
    ''' </summary>
    Public Function FindFirstDotLocation(Measurement As Measurement) As PointF
        Dim FirstDotLocation As PointF
        If mFirstDotLocation <> Nothing Then
            FirstDotLocation = mFirstDotLocation ' If the user provided the location, just set it to "FirstDotLocation" so it can be used later.
        Else
            ' Works on a copy that carries only the Y tristimulus data, so the crops and
            ' thresholds below do not touch the caller's measurement.
            Dim M As Measurement = Measurement.CloneBase
            M.SetTristimulusArrays(Nothing, Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Nothing, Measurement.TrisScaleFactor)

            ' The lit area of the whole image is stored in mCropRegion. FurthestPoint searches its
            ' corners, and the CropRegion property exposes it.
            mCropRegion = ImageProcess.CalcClipRange(M, MeasurementBase.TristimlusType.TrisY, ImageProcess.ThresholdMethod.PercentOfMax, mCropThreshold)
            Dim MeasurementAverageColor As CIEColor = M.GetAverageColor
            ' The threshold is taken from the average Lv before any cropping. For example, 50
            ' percent of an average Lv of 200 gives 100.
            Dim UsedCentroidThreshold As Single = CSng(mCentroidThreshold / 100 * MeasurementAverageColor.Lv)
            Select Case mFindCornerMethod
                Case FindCornerMethodEnum.Original
                    ' After this crop, the corner windows below are 20 percent of the cropped
                    ' image, not of the full image.
                    M.Crop(mCropRegion)
                    ' Also based on the uncropped average, so the found/not-found decision follows
                    ' the overall image brightness.
                    Dim DotFoundLum As Single = CSng(mDotFoundThreshold / 100 * MeasurementAverageColor.Lv)
                    ' The default detector covers one pitch cell, so a centroid taken inside it
                    ' sees a single dot.
                    If mDetector Is Nothing Then
                        mDetector = New ROIRectangle(DistanceScaleType.Physical, mPitch.Width, mPitch.Height)
                        mDetector.LocationDistanceScale = DistanceScaleType.Physical
                        mDetector.LocationDistanceUnit = Measurement.DistanceUnit
                        mDetector.DistanceUnit = Measurement.DistanceUnit
                    End If

                    Dim FirstDotPos As PointF
                    Dim FirstDotColor As CIEColor
                    Dim IsDotFound As Boolean

                    ' Locate the starting corner range.
                    ' Set the rectangle that defines the area encompased by the starting corner.
                    ' Calculate the percent offset defined by the area covered in the starting corner.  
                    ' The offset calculated here assume the center of the first dot is located
                    ' in the center of this range
                    Dim CornerSearchRegion As Rectangle
                    Dim CornerTopLeft As Point
                    Dim CornerTopLeftRF As PointF

                    Dim CornerTopRight As Point
                    Dim CornerTopRightRF As PointF

                    Dim CornerBottomRight As Point
                    Dim CornerBottomRightRF As PointF

                    Dim CornerBottomLeft As Point
                    Dim CornerBottomLeftRF As PointF
                    Select Case mRegistrationStartCorner
                        Case RegistrationStartCornerEnum.UpperLeft
                            ' Crops again to the corner window and recomputes the lit area inside
                            ' it. The clip rectangle's corner is taken as the outer corner of the
                            ' first dot.
                            CornerSearchRegion = New Rectangle(0, 0, CInt(0.2 * M.NbrCols), CInt(0.2 * M.NbrRows))
                            M.Crop(CornerSearchRegion)
                            Dim NewclipRange As Rectangle = ImageProcess.CalcClipRange(M, MeasurementBase.TristimlusType.TrisY, ImageProcess.ThresholdMethod.PercentOfMax, mCropThreshold)
                            CornerTopLeft = New Point(NewclipRange.Left, NewclipRange.Top)
                            CornerTopLeftRF = M.PixelToPhysical(CornerTopLeft)
                            ' Moves from the outer corner by FirstDotOffset plus half a dot,
                            ' toward the inside of the grid. Y subtracts for the upper corners and
                            ' adds for the lower ones, matching a physical Y that grows upward.
                            FirstDotPos = New PointF(CornerTopLeftRF.X + FirstDotOffset.X + DotSize.Width / 2, CornerTopLeftRF.Y + FirstDotOffset.Y - DotSize.Height / 2)
                        Case RegistrationStartCornerEnum.UpperRight
                            CornerSearchRegion = New Rectangle(0.8 * M.NbrCols, 0, 0.2 * M.NbrCols, 0.2 * M.NbrRows)
                            M.Crop(CornerSearchRegion)
                            Dim NewclipRange As Rectangle = ImageProcess.CalcClipRange(M, MeasurementBase.TristimlusType.TrisY, ImageProcess.ThresholdMethod.PercentOfMax, mCropThreshold)
                            CornerTopRight = New Point(NewclipRange.Right, NewclipRange.Top)
                            CornerTopRightRF = M.PixelToPhysical(CornerTopRight)
                            FirstDotPos = New PointF(CornerTopRightRF.X + FirstDotOffset.X - DotSize.Width / 2, CornerTopRightRF.Y + FirstDotOffset.Y - DotSize.Height / 2)
                        Case RegistrationStartCornerEnum.LowerRight
                            CornerSearchRegion = New Rectangle(0.8 * M.NbrCols, 0.8 * M.NbrRows, 0.2 * M.NbrCols, 0.2 * M.NbrRows)
                            M.Crop(CornerSearchRegion)
                            Dim NewclipRange As Rectangle = ImageProcess.CalcClipRange(M, MeasurementBase.TristimlusType.TrisY, ImageProcess.ThresholdMethod.PercentOfMax, mCropThreshold)
                            CornerBottomRight = New Point(NewclipRange.Right, NewclipRange.Bottom)
                            CornerBottomRightRF = M.PixelToPhysical(CornerBottomRight)
                            FirstDotPos = New PointF(CornerBottomRightRF.X + FirstDotOffset.X - DotSize.Width / 2, CornerBottomRightRF.Y + FirstDotOffset.Y + DotSize.Height / 2)
                        Case RegistrationStartCornerEnum.LowerLeft
                            CornerSearchRegion = New Rectangle(0, 0.8 * M.NbrRows, 0.2 * M.NbrCols, 0.2 * M.NbrRows)
                            M.Crop(CornerSearchRegion)
                            Dim NewclipRange As Rectangle = ImageProcess.CalcClipRange(M, MeasurementBase.TristimlusType.TrisY, ImageProcess.ThresholdMethod.PercentOfMax, mCropThreshold)
                            CornerBottomLeft = New Point(NewclipRange.Left, NewclipRange.Bottom)
                            CornerBottomLeftRF = M.PixelToPhysical(CornerBottomLeft)
                            FirstDotPos = New PointF(CornerBottomLeftRF.X + FirstDotOffset.X + DotSize.Width / 2, CornerBottomLeftRF.Y + FirstDotOffset.Y + DotSize.Height / 2)
                    End Select
                    ' Centres the detector on the estimate, then reads the average color under it
                    ' for the found test.
                    mDetector.Center(M) = FirstDotPos
                    FirstDotColor = M.GetColor(mDetector)
                    ' Example: DotFoundThreshold 30 and average Lv 200 give 60, so a detector
                    ' reading of Lv 55 counts as not found.
                    IsDotFound = (FirstDotColor.Lv >= DotFoundLum)
                    If IsDotFound Then  ' If the first dot is found, calculate the exact location
                        Dim TristimulusArrayF = M.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY) ' Start with a clone of the color data so we don't alter the original data
                        Select Case mCentroidWeightingMethod
                            Case CentroidWeightingMethods.Centroid
                                ' The centre is refined inside the detector's pixel area, using
                                ' pixels above UsedCentroidThreshold, and converted back to
                                ' physical units.
                                FirstDotPos = M.PixelFToPhysical(SybeRioCS.UnSafe.FindCentroid(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                            Case CentroidWeightingMethods.GeometricCenter
                                FirstDotPos = M.PixelFToPhysical(SybeRioCS.UnSafe.FindGeometricCenter(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                        End Select
                        FirstDotLocation = FirstDotPos
                    Else
                        ' When the dot is not bright enough, the unrefined geometric estimate is
                        ' returned, so the caller cannot tell this case from a refined one.
                        FirstDotLocation = FirstDotPos
                    End If
                ' In this branch the result always comes from FindCentroid, whatever
                ' CentroidWeightingMethod is set to.
                Case FindCornerMethodEnum.FurthestPoint
                    If mDetector Is Nothing Then
                        mDetector = New ROIRectangle(DistanceScaleType.Physical, mPitch.Width, mPitch.Height)
                        mDetector.LocationDistanceScale = DistanceScaleType.Physical
                        mDetector.LocationDistanceUnit = Measurement.DistanceUnit
                        mDetector.DistanceUnit = Measurement.DistanceUnit
                    End If
                    ' Binarises at mCropThreshold percent of the maximum, so
                    ' FindCornersFromBinaryImage can treat any nonzero pixel as lit.
                    Dim BinaryThreshold As New Threshold(CSng(mCropThreshold), ImageProcess.ThresholdMethod.PercentOfMax, ImageProcess.ThresholdType.Floor, 0, False)
                    Dim NewclipRange As Rectangle
                    M = BinaryThreshold.Threshold(M, TristimType.Y, NewclipRange, ImageProcess.ThresholdRegion.Inside_Rect)
                    ' Returns four pixel corners in start-corner enum order; the selected one is
                    ' picked by casting the enum to an index.
                    Dim CornerCoordinates = FindCornersFromBinaryImage(M, mCropRegion)
                    Dim TristimulusArrayF = M.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY) ' Start with a clone of the color data so we don't alter the original data

                    Dim CornerOffset As PointF
                    Dim CornerPos As PointF
                    Select Case mRegistrationStartCorner
                        Case RegistrationStartCornerEnum.UpperLeft
                            CornerOffset = New PointF(mFirstDotOffset.X + DotSize.Width / 2, mFirstDotOffset.Y - DotSize.Height / 2)
                            ' The offset is pushed inward from the corner pixel: plus X on the
                            ' left corners and minus on the right, minus half a dot in Y at the
                            ' top and the mirror at the bottom.
                            CornerPos = M.PixelToPhysical(CornerCoordinates(mRegistrationStartCorner))
                            mDetector.Center(M) = New PointF(CornerPos.X + CornerOffset.X, CornerPos.Y + CornerOffset.Y)
                            FirstDotLocation = M.PixelFToPhysical(UnSafe.FindCentroid(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                        Case RegistrationStartCornerEnum.UpperRight
                            CornerOffset = New PointF(-(mFirstDotOffset.X + DotSize.Width / 2), mFirstDotOffset.Y - DotSize.Height / 2)
                            CornerPos = M.PixelToPhysical(CornerCoordinates(mRegistrationStartCorner))
                            mDetector.Center(M) = New PointF(CornerPos.X + CornerOffset.X, CornerPos.Y + CornerOffset.Y)
                            FirstDotLocation = M.PixelFToPhysical(UnSafe.FindCentroid(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                        Case RegistrationStartCornerEnum.LowerRight
                            CornerOffset = New PointF(-(mFirstDotOffset.X + DotSize.Width / 2), -(mFirstDotOffset.Y - DotSize.Height / 2))
                            CornerPos = M.PixelToPhysical(CornerCoordinates(mRegistrationStartCorner))
                            mDetector.Center(M) = New PointF(CornerPos.X + CornerOffset.X, CornerPos.Y + CornerOffset.Y)
                            FirstDotLocation = M.PixelFToPhysical(UnSafe.FindCentroid(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                        Case RegistrationStartCornerEnum.LowerLeft
                            CornerOffset = New PointF(mFirstDotOffset.X + DotSize.Width / 2, -(mFirstDotOffset.Y - DotSize.Height / 2))
                            CornerPos = M.PixelToPhysical(CornerCoordinates(mRegistrationStartCorner))
                            mDetector.Center(M) = New PointF(CornerPos.X + CornerOffset.X, CornerPos.Y + CornerOffset.Y)
                            FirstDotLocation = M.PixelFToPhysical(UnSafe.FindCentroid(TristimulusArrayF, UsedCentroidThreshold, mDetector(M)))
                    End Select
            End Select
        End If
        Return FirstDotLocation
    End Function

    ''' <summary>
    ''' For each quadrant of cropRect, finds the lit pixel farthest from the crop centre that has at
    ''' least one lit neighbour. The four results come back as upper left, upper right, lower right,
    ''' lower left.
    ''' </summary>
    Private Function FindCornersFromBinaryImage(ByVal m As Measurement, ByVal cropRect As Rectangle) As List(Of Point)
        Dim ImgArr = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim Return_list As New List(Of Point)
        ' Distances are measured from this centre, so the winning pixel in each quadrant is the
        ' outermost point of the lit grid.
        Dim CenterPoint = New PointF((cropRect.Left + cropRect.Right) / 2.0, (cropRect.Top + cropRect.Bottom) / 2.0)
        'Start at the corners and search the quadrants of the image for pixels of interest.
        Dim half_width = CInt((cropRect.Width - 1) / 2)
        ' Example: cropRect (0,0,100,60) gives half_width CInt(49.5) = 50 and half_height
        ' CInt(29.5) = 30 (banker's rounding to even), with centre (50,30). The right quadrants
        ' start at column 50.
        Dim half_height = CInt((cropRect.Height - 1) / 2)
        ' Iterations 1 to 4 add points in an order that must match RegistrationStartCornerEnum.
        For i = 1 To 4
            Dim SearchArea As Rectangle
            Select Case i
                Case 1 'upper left
                    SearchArea = New Rectangle(cropRect.Left, cropRect.Top, half_width, half_height)
                Case 2 'upper right
                    SearchArea = New Rectangle(CInt(cropRect.Left + cropRect.Width / 2), cropRect.Top, half_width, half_height)
                Case 3 'lower right
                    SearchArea = New Rectangle(CInt(cropRect.Left + cropRect.Width / 2), CInt(cropRect.Top + cropRect.Height / 2), half_width, half_height)
                Case 4 'lower left
                    SearchArea = New Rectangle(cropRect.Left, CInt(cropRect.Top + cropRect.Height / 2), half_width, half_height)
            End Select
            Dim CurrentCornerPt = New Point()
            Dim CurrentMaxDist As Double = -1
            Dim dist As Double
            ' Rectangle.Bottom and Right equal Top+Height and Left+Width, and the loops include
            ' them, so each quadrant scan covers Height+1 rows and Width+1 columns.
            For row As Integer = SearchArea.Top To SearchArea.Bottom
                For col As Integer = SearchArea.Left To SearchArea.Right
                    If ImgArr(col, row) > 0 Then
                        dist = Math.Sqrt(Math.Pow(col - CenterPoint.X, 2.0) + Math.Pow(row - CenterPoint.Y, 2.0))
                        ' The comparison is strict, so on equal distance the first pixel scanned
                        ' (upper row, then left column) is kept. The isolation test runs only for
                        ' candidates that would win.
                        If dist > CurrentMaxDist Then
                            ' A single lit pixel with no lit neighbours is treated as noise, so
                            ' stray hot pixels cannot become the corner.
                            If Not IsIsolatedPixel(ImgArr, col, row) Then
                                CurrentMaxDist = dist
                                CurrentCornerPt = New Point(col, row)
                            End If
                        End If
                    End If
                Next
            Next
            ' If a quadrant has no qualifying pixel, Point(0,0) is added, because CurrentCornerPt
            ' keeps its default.
            Return_list.Add(CurrentCornerPt)
        Next
        Return Return_list
    End Function
    ''' <summary>
    ''' Returns True when every one of the up to eight neighbours is zero. Neighbours outside the
    ''' array are skipped, so a pixel in a 1 by 1 image counts as isolated.
    ''' </summary>
    Private Function IsIsolatedPixel(ImgArr As Int16(,), col As Integer, row As Integer) As Boolean

        Dim startCol = Math.Max(col - 1, 0)
        Dim stopCol = Math.Min(col + 1, ImgArr.GetUpperBound(0))
        Dim startRow = Math.Max(row - 1, 0)
        Dim stopRow = Math.Min(row + 1, ImgArr.GetUpperBound(1))

        For cY As Integer = startRow To stopRow
            For cX As Integer = startCol To stopCol
                If Not (cX = col And cY = row) Then
                    ' Returns as soon as one lit neighbour is found; the centre pixel itself is
                    ' excluded from the test.
                    If ImgArr(cX, cY) <> 0 Then Return False
                End If
            Next
        Next

        Return True

    End Function
    ''' <summary>
    ''' Finds dots without any grid layout. It segments a thresholded copy of the Y data, refines
    ''' each segment's centre with a threshold taken from its local maximum, and returns one styled
    ''' detector clone per dot. The ByRef list is replaced with a new list of found dots in the same
    ''' order as the returned array.
    ''' </summary>
    Public Function RegisterRandom(Measurement As Measurement, ByRef DotLocationData As List(Of DotLocationInfo)) As RegionOfInterest()
        ' Uses a full clone, so thresholding the float array does not touch the caller's
        ' measurement.
        Dim M As Measurement = Measurement.Clone
        Dim TristimulusArrayF = M.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim MaxInTotalImage As Single
        Dim CorrectedCentroidThreshold As Single
        Dim LocalMaxInSearchArea As Single
        Dim SearchImageRect As New Rectangle
        Dim SearchArea As New Size(3, 3)
        Dim LocalMaxInSearchAreaPoint As Point
        Dim MaxInTotalImagePoint As Point
        ' The empty SearchImageRect is passed here. MaxInTotalImage is the value used below as the
        ' base for the global centroid threshold.
        UnSafe.FindMinMaxInRegion(TristimulusArrayF, SearchArea, SearchImageRect, LocalMaxInSearchArea, MaxInTotalImage, LocalMaxInSearchAreaPoint, MaxInTotalImagePoint)
        ' Example: CentroidThreshold 20 with a maximum of 4000 gives 800, which is passed to
        ' ThresholdImage before segmentation.
        CorrectedCentroidThreshold = CSng(mCentroidThreshold / 100.0 * MaxInTotalImage)
        SybeRioCS.ImageProcessUnSafe.ThresholdImage(TristimulusArrayF, CorrectedCentroidThreshold, 0)
        ' The default detector is twice the dot size, leaving margin around each dot for the
        ' centroid search.
        If mDetector Is Nothing Then
            mDetector = New ROIRectangle(DistanceScaleType.Physical, 2 * mDotSize.Width, 2 * mDotSize.Height)
            mDetector.LocationDistanceScale = DistanceScaleType.Physical
            mDetector.LocationDistanceUnit = M.DistanceUnit
            mDetector.DistanceUnit = M.DistanceUnit
        End If
        mNumberFoundDots = 0
        Dim NewDotSize As Size = M.PhysicalToPixel(mDotSize)
        ' The segment size passed is twice the dot width, converted to pixels.
        Dim IArr = SybeRioCS.ImageProcessUnSafe.SegmentImage(TristimulusArrayF, 2 * NewDotSize.Width, mNumberFoundDots, SearchImageRect)
        Dim r = SybeRioCS.ImageProcessUnSafe.GetDefectList(IArr, mMinDotSize, SybeRioCS.TristimType.Y)
        DotLocationData = New List(Of DotLocationInfo)
        Dim FoundDot As New DotLocationInfo
        ' With no defects, r.Count - 1 is -1, which declares an empty array, so the loop is
        ' skipped and an empty ROI array is returned and stored.
        Dim ReturnROIArray(r.Count - 1) As RegionOfInterest
        Dim CurrentROI As Integer = 0
        Dim CorrectedDotSize As Single = CSng(Math.Sqrt(mDotSize.Height * mDotSize.Width + mDotSize.Height * mDotSize.Width))
        Dim MaxInSearchAreaLocation As PointF
        ' For each segment: centre the detector on it, set a local threshold, refine the centre,
        ' then measure color at the refined position.
        For Each DotLoc As SybeRioCS.Defect In r
            mDetector.Center(M) = M.PixelFToPhysical(DotLoc.Location)
            'Threshold the cropped image using CorrectedThreshold to eliminate dots that do not meet the criterion of DotFindThreshold
            'Calculate the maximum value within the range to be cropped
            UnSafe.FindMinMaxInRegion(TristimulusArrayF, New Size(3, 3), mDetector(M), LocalMaxInSearchArea, MaxInTotalImage, LocalMaxInSearchAreaPoint, MaxInTotalImagePoint)
            CorrectedCentroidThreshold = CSng(mCentroidThreshold / 100.0 * MaxInTotalImage)
            Select Case mCentroidWeightingMethod
                Case CentroidWeightingMethods.Centroid
                    MaxInSearchAreaLocation = M.PixelFToPhysical(UnSafe.FindCentroid(TristimulusArrayF, CorrectedCentroidThreshold, mDetector(M)))
                Case CentroidWeightingMethods.GeometricCenter
                    MaxInSearchAreaLocation = M.PixelFToPhysical(UnSafe.FindGeometricCenter(TristimulusArrayF, CorrectedCentroidThreshold, mDetector(M)))
            End Select
            ' The detector is recentred on the refined point before the color is read, so the
            ' color belongs to the final position.
            mDetector.Center(M) = MaxInSearchAreaLocation
            FoundDot.Location = MaxInSearchAreaLocation
            FoundDot.CIEColor = M.GetColor(mDetector)
            FoundDot.Found = True
            DotLocationData.Add(FoundDot)
            ' Detector is the same object as mDetector. Each clone is set to physical scale and
            ' units and centred on its dot, so it stays fixed when the shared detector moves on.
            ReturnROIArray(CurrentROI) = Detector.Clone(True)
            ReturnROIArray(CurrentROI).DistanceScale = DistanceScaleType.Physical
            ReturnROIArray(CurrentROI).LocationDistanceScale = DistanceScaleType.Physical
            ReturnROIArray(CurrentROI).DistanceUnit = M.DistanceUnit
            ReturnROIArray(CurrentROI).LocationDistanceUnit = M.DistanceUnit
            ReturnROIArray(CurrentROI).Center(M) = MaxInSearchAreaLocation
            ReturnROIArray(CurrentROI).PenColor = New Pen(mCircleColor)
            If mDrawLabels Then
                ' Labels are the zero-based index in the returned array, which is also the order
                ' of DotLocationData.
                ReturnROIArray(CurrentROI).Label = New ROILabel(CurrentROI.ToString, mCircleColor)
            End If
            If TypeOf Detector Is ROICircle Then
                DirectCast(ReturnROIArray(CurrentROI), ROICircle).DrawCircleCrosshairs = mDrawCircleCrosshairs
            End If
            CurrentROI += 1
        Next
        ' Assign the Detector Array property to the newly generated detector array
        mROIArray = ReturnROIArray
        ' The same array is returned and kept in mROIArray, so changes through either reference
        ' are visible in both.
        Return ReturnROIArray
    End Function
    ''' <summary>
    ''' Builds a pixel bounding box around the brightest point in SearchArea by scanning its row and
    ''' column outward. Col and Row say whether a grid neighbour exists on each side; when that
    ''' neighbour region averages above DotFoundThreshold, the edge is placed at the darkest pixel
    ''' between the dots, otherwise where the profile first drops below BoundaryThreshold percent of
    ''' the peak.
    ''' </summary>
    Private Function SearchForBoundingBox(ByVal ImgArr(,) As Single, ByVal Col As Integer, ByVal Row As Integer, ByVal SearchArea As Rectangle, ByVal BoundaryThreshold As PointF, ByVal DotFoundThreshold As Single, ByVal Size As Size) As Rectangle
        ' Locates the dot closest to the center of the SearchArea and returns a Rectangle that contains the dot
        Dim NewBB As Rectangle
        Dim UpperEdge, LowerEdge, LeftEdge, RightEdge As Integer
        Dim CenterPt As Point
        Dim EdgeVal As Single = 0
        Dim SearchValue As Single
        Dim SearchPt As Point
        Dim MaxValue As Single
        Dim BoundaryThresholdValue As Single
        Dim xi, yi As Integer
        Dim TempLeftEdge, TempRightEdge, TempTopEdge, TempBottomEdge As Integer
        Dim SearchAreaAverage As Single
        Dim SearchAreaBoundinBox As Rectangle
        Dim NewSearchRegion As Boolean

        ' Find Left Edge of Bounding Box
        UnSafe.FindMinMaxInRegion(ImgArr, SearchArea, SearchValue, MaxValue, SearchPt, CenterPt)
        ' X of BoundaryThreshold is a percent of the peak and applies to left and right edges; Y
        ' is reset below for top and bottom.
        BoundaryThresholdValue = CSng(BoundaryThreshold.X / 100 * MaxValue)
        NewSearchRegion = True
        ' Only dots past the first column have a left neighbour; its block is the search area
        ' shifted one width left, clamped at 0.
        If Col > 0 Then
            SearchAreaBoundinBox = New Rectangle(Math.Max(SearchArea.X - SearchArea.Width, 0), SearchArea.Y, SearchArea.Width, SearchArea.Height)
            SearchAreaAverage = UnSafe.GetBlockAvg(ImgArr, SearchAreaBoundinBox)
            NewSearchRegion = (SearchAreaAverage > DotFoundThreshold)
        End If
        ' The scan goes back at most one search-area width from the peak.
        TempLeftEdge = Math.Max(CenterPt.X - SearchArea.Width, 0)
        ' Uses Or, not OrElse; both sides are evaluated and the result is the same.
        If ((Col = 0) Or (Not NewSearchRegion)) Then
            For xi = CenterPt.X To TempLeftEdge Step -1
                If ImgArr(xi, CenterPt.Y) < BoundaryThresholdValue Then Exit For
            Next
            ' After Exit For, xi is the first pixel below the threshold. If the loop runs out, xi
            ' ends one step past TempLeftEdge, which the clamp below corrects.
            LeftEdge = xi
        Else
            ' With a bright neighbour, the valley minimum separates the two dots better than a
            ' fixed threshold would.
            EdgeVal = Single.MaxValue
            For xi = CenterPt.X To TempLeftEdge Step -1
                If ImgArr(xi, CenterPt.Y) < EdgeVal Then
                    EdgeVal = ImgArr(xi, CenterPt.Y)
                    LeftEdge = xi
                End If
            Next
        End If
        LeftEdge = Math.Max(LeftEdge, TempLeftEdge)

        ' Find Right Edge of bounding box
        NewSearchRegion = True
        ' The right neighbour block is shifted one width right but clamped so that it ends inside
        ' the array.
        If Col < mGridSize.Width - 1 Then
            SearchAreaBoundinBox = New Rectangle(Math.Min(SearchArea.X + SearchArea.Width, ImgArr.GetUpperBound(0) - SearchArea.Width), SearchArea.Y, SearchArea.Width, SearchArea.Height)
            SearchAreaAverage = UnSafe.GetBlockAvg(ImgArr, SearchAreaBoundinBox)
            NewSearchRegion = (SearchAreaAverage > DotFoundThreshold)
        End If
        TempRightEdge = Math.Min(CenterPt.X + SearchArea.Width, ImgArr.GetUpperBound(0))
        If ((Col = mGridSize.Width - 1) Or (Not NewSearchRegion)) Then
            For xi = CenterPt.X To TempRightEdge
                If ImgArr(xi, CenterPt.Y) < BoundaryThresholdValue Then Exit For
            Next
            RightEdge = xi
        Else
            EdgeVal = Single.MaxValue
            For xi = CenterPt.X To TempRightEdge
                If ImgArr(xi, CenterPt.Y) < EdgeVal Then
                    EdgeVal = ImgArr(xi, CenterPt.Y)
                    RightEdge = xi
                End If
            Next
        End If
        ' Clamps the one-past-the-end value left when the forward loop finishes without Exit For.
        RightEdge = Math.Min(RightEdge, TempRightEdge)
        Dim NewSearchBoxWidth As Integer = RightEdge - LeftEdge 'If there is substantial bleed through from the sides of the image, correct for it
        ' Example: search width 20, computed width 30 and peak X 100 give LeftEdge 100 - 15 = 85
        ' and RightEdge 85 + 20 = 105.
        If NewSearchBoxWidth > SearchArea.Width + 5 Then
            LeftEdge = CenterPt.X - NewSearchBoxWidth \ 2
            RightEdge = LeftEdge + SearchArea.Width
        End If

        ' Find Top of bounding box
        BoundaryThresholdValue = CSng(BoundaryThreshold.Y / 100 * MaxValue)
        ' The top and bottom edges repeat the left and right logic along the peak's column, using
        ' the Y threshold and the grid row index.
        NewSearchRegion = True
        If Row > 0 Then
            SearchAreaBoundinBox = New Rectangle(SearchArea.X, Math.Max(SearchArea.Y - SearchArea.Height, 0), SearchArea.Width, SearchArea.Height)
            SearchAreaAverage = UnSafe.GetBlockAvg(ImgArr, SearchAreaBoundinBox)
            NewSearchRegion = (SearchAreaAverage > DotFoundThreshold)
        End If
        ' The upward scan is limited to one search-area height above the peak and to row 0.
        TempTopEdge = Math.Max(CenterPt.Y - SearchArea.Height, 0)
        If ((Row = 0) Or (Not NewSearchRegion)) Then
            For yi = CenterPt.Y To TempTopEdge Step -1
                If ImgArr(CenterPt.X, yi) < BoundaryThresholdValue Then Exit For
            Next
            UpperEdge = yi
        Else
            EdgeVal = Single.MaxValue
            For yi = CenterPt.Y To TempTopEdge Step -1
                If ImgArr(CenterPt.X, yi) < EdgeVal Then
                    EdgeVal = ImgArr(CenterPt.X, yi)
                    UpperEdge = yi
                End If
            Next
        End If
        ' Corrects yi when the upward loop ends one step past TempTopEdge.
        UpperEdge = Math.Max(UpperEdge, TempTopEdge)

        ' Find Bottom of bounding box
        NewSearchRegion = True
        ' Only rows before the last one have a lower neighbour to test.
        If Row < mGridSize.Height - 1 Then
            SearchAreaBoundinBox = New Rectangle(SearchArea.X, Math.Min(SearchArea.Y + SearchArea.Height, ImgArr.GetUpperBound(1) - SearchArea.Height), SearchArea.Width, SearchArea.Height)
            SearchAreaAverage = UnSafe.GetBlockAvg(ImgArr, SearchAreaBoundinBox)
            NewSearchRegion = (SearchAreaAverage > DotFoundThreshold)
        End If
        TempBottomEdge = Math.Min(CenterPt.Y + SearchArea.Height, ImgArr.GetUpperBound(1))
        If ((Row = mGridSize.Height - 1) Or (Not NewSearchRegion)) Then
            For yi = CenterPt.Y To TempBottomEdge
                If ImgArr(CenterPt.X, yi) < BoundaryThresholdValue Then Exit For
            Next
            LowerEdge = yi
        Else
            EdgeVal = Single.MaxValue
            For yi = CenterPt.Y To TempBottomEdge
                If ImgArr(CenterPt.X, yi) < EdgeVal Then
                    EdgeVal = ImgArr(CenterPt.X, yi)
                    LowerEdge = yi
                End If
            Next
        End If
        LowerEdge = Math.Min(LowerEdge, TempBottomEdge)
        Dim NewSearchBoxHeight As Integer = LowerEdge - UpperEdge
        ' The same correction as for the width: a box more than 5 pixels taller than the search
        ' area is replaced by one search-area height starting half the measured height above the
        ' peak.
        If NewSearchBoxHeight > SearchArea.Height + 5 Then
            UpperEdge = CenterPt.Y - NewSearchBoxHeight \ 2
            LowerEdge = UpperEdge + SearchArea.Height
        End If

        ' The edges are inclusive pixel indices, but the width and height are plain differences.
        NewBB = New Rectangle(LeftEdge, UpperEdge, RightEdge - LeftEdge, LowerEdge - UpperEdge)

        ' If the user provides a box size, the calculated bounding box must be forced to that size.
        If Not (Size = Nothing) Then NewBB = FixBoundingBoxSize(NewBB, Size)
        ' Any Size other than 0 by 0 resizes the box around its centre through FixBoundingBoxSize
        ' before it is returned.
        Return NewBB
    End Function
    ''' <summary>
    ''' Keeps the box's integer centre and applies NewSize. Example: box (10,10,21,15) has centre
    ''' (20,17), and size 10 by 8 gives (15,13,10,8).
    ''' </summary>
    Private Function FixBoundingBoxSize(ByVal BoundingBox As Rectangle, ByVal NewSize As Size) As Rectangle
        ' Integer division rounds down, so odd sizes put the extra pixel on the right or bottom.
        Dim BoxCenter As New Point(BoundingBox.Left + BoundingBox.Width \ 2, BoundingBox.Top + BoundingBox.Height \ 2)
        Dim FixedBBLeft As Integer = BoxCenter.X - NewSize.Width \ 2
        Dim FixedBBTop As Integer = BoxCenter.Y - NewSize.Height \ 2

        Dim NewLoc As New Point(FixedBBLeft, FixedBBTop)
        Return New Rectangle(NewLoc, NewSize)
    End Function
End Class
