Imports AI_Core
Imports SybeRioCS

''' <summary>
''' This class examines a target (we always assume it is an image of some kind of dot grid usually question measure or pattern) and produces a set of Region Of Interest objects (rectangles) that are centered on where the dots SHOULD have been.
''' </summary>
Public Class DotRegistration
	Inherits Object


	''' <summary>
	''' The start corners run clockwise from UpperLeft and keep their integer values (UpperLeft = 0
	''' through LowerLeft = 3). Reordering them changes the meaning of any stored setting.
	''' </summary>
	Public Enum RegistrationStartCornerEnum As Integer
		UpperLeft
		UpperRight
		LowerRight
		LowerLeft
	End Enum

	''' <summary>
	''' Original has the value zero, so a new DotRegistration uses it until FindCornerMethod is set.
	''' </summary>
	Public Enum FindCornerMethodEnum As Integer

		'Specifies we should use the method that looks at adjacent rows or columns for lighter pixels than the first pixel until there are only darker pixels (The orignial Method)
		Original

		'Looks at all of the light pixels and finds the one that is furthest from the edge.  This is necessary if the first pixel is so dark that the "Original" method fails.
		FurthestPoint
	End Enum


	''' <summary>
	''' Uniform has the value zero and is the geometry a new object starts with.
	''' </summary>
	Public Enum GeometryTypeEnum As Integer

		' A simple grid, where the column and rows are layed out in an evenly space fasion.
		Uniform

		' This is a grid where the horizontal distance is greater between some columns than others.
		'All of the dots in column 0 are close to the dots in column 1. The dots in column 1 are further apart from the dots in column 2.
		AlternateColumns

		' This is a grid where the vertical distance is greater between some rows than others.  This is the typical layout of a QA4Q plate
		'All of the dots in row 0 are close to the dots in row 1. The dots in row 1 are further apart from the dots in row 2.
		AlternateRows

		'This is a grid where the dot locations in one row are NOT related to the dot locations in the adjacent rows.  This can be thought of as a table where each entry is the exact location of the dot.
		'Since these "Rows" are NOT even related, they cannot be independently scaled.  The rows can be thought of as a stack of paper behind a screen, the window has no correlation with the image visible through it.
		TableBased

	End Enum

	''' <summary>
	''' Automatic_Calculation has the value zero, which also makes it the default of RegisterGrid's
	''' ExpectedDotLocationMode argument.
	''' </summary>
	Public Enum ExpectedDotLocationModes
		'Created by the ExpectedDotLocation function
		Automatic_Calculation

		'User defined via the Offsets property (but the exact locations will be automatically be calculated)
		User_Provided_Relative_Locations

		'Created by this object. And is where the user exactly tells us where each dot should be.
		User_Provided_Absolute_Locations
	End Enum


	Private mFirstDotOffset As PointF

	Private mFirstDotLocation As PointF


	''' <summary>
	''' Index 0 holds the even entry and index 1 the odd entry. OffsetEven and OffsetOdd index this
	''' array directly, so it must hold at least two elements before either property is read or
	''' written.
	''' </summary>
	Private mOffsets As PointF()
	Private mDetector As RegionOfInterest
	Private mCropRegion As Rectangle
	Private mPitch As SizeF
	Private mDotSize As SizeF
	Private mRegisterBottomUp As Boolean
	Private mROIArray As RegionOfInterest()
	Private mMinDotSize As Integer
	Private mNumberFoundDots As Integer
	Private mNumberMissingDots As Integer
	Private mDotFoundThreshold As Single

	Private mMaximumCirclesToDraw As Size
	Private mCircleColor As Color
	Private mDrawLabels As Boolean
	Private mDrawCircleCrosshairs As Boolean
	Private mTristimulusImage As MeasurementBase.TristimlusType

	Private mCropThreshold As Single
	Private mCentroidThreshold As Single
	Private mInitialDetectorShift As Single
	Private mBoundaryThreshold As PointF
	Private _GeometryType As GeometryTypeEnum
	Private mCentroidWeightingMethod As CentroidWeightingMethods
	Private mFindCornerMethod As FindCornerMethodEnum
	Private mRegistrationStartCorner As RegistrationStartCornerEnum
	''' <summary>
	''' Unlike Pitch and DotSize, these are Size values and hold whole numbers only.
	''' </summary>
	Private mGridSize, mPixelSpacing As Size

	'The Relative X,Y position of the first dot center in mm
	Public Property FirstDotOffset As PointF
		Get
			Return mFirstDotOffset
		End Get

		Set(value As PointF)
			mFirstDotOffset = value
		End Set
	End Property

	'The Relative X,Y position of the first dot center in mm
	Public Property FirstDotLocation As PointF
		Get
			Return mFirstDotLocation
		End Get

		Set(value As PointF)
			mFirstDotLocation = value
		End Set
	End Property

	Public Property InitialDetectorShift As Single
		Get
			Return mInitialDetectorShift
		End Get

		Set(value As Single)
			mInitialDetectorShift = value
		End Set
	End Property

	Public Property GeometryType As GeometryTypeEnum
		Get
			Return _GeometryType
		End Get

		Set(value As GeometryTypeEnum)
			_GeometryType = value
		End Set
	End Property

	''' <summary>
	''' The Relative X position of the odd columns (-0.5 in the above example)(mm)
	''' </summary>
	Public Property OffsetEven As PointF
		Get
			' PointF is a structure, so the caller gets a copy. Changing its X or Y does not
			' change the stored offset; assign the property again instead.
			Return mOffsets(0)
		End Get

		Set(value As PointF)
			mOffsets(0) = value
		End Set
	End Property

	''' <summary>
	''' The Relative X position of the even columns (0 in the above example)
	''' </summary>
	''' <remarks>This unit depends on the type of grid being used</remarks>
	Public Property OffsetOdd As PointF
		Get
			Return mOffsets(1)
		End Get

		Set(value As PointF)
			mOffsets(1) = value
		End Set
	End Property


	Public Property FindCornerMethod As FindCornerMethodEnum
		Get
			Return mFindCornerMethod
		End Get

		Set(value As FindCornerMethodEnum)
			mFindCornerMethod = value
		End Set
	End Property

	Public Property RegistrationStartCorner As RegistrationStartCornerEnum
		Get
			Return mRegistrationStartCorner
		End Get

		Set(value As RegistrationStartCornerEnum)
			mRegistrationStartCorner = value
		End Set
	End Property

	Public Property TristimulusImage As MeasurementBase.TristimlusType
		Get
			Return mTristimulusImage
		End Get

		Set(value As MeasurementBase.TristimlusType)
			' An unchanged value returns early, so the detector's setting is not written again.
			If mTristimulusImage = value Then Exit Property
			mTristimulusImage = value
			' The value reaches the detector only if one is assigned now. The Detector setter does
			' not copy this value across, so a detector assigned later keeps its own
			' TristimulusImage.
			If mDetector IsNot Nothing Then mDetector.TristimulusImage = value
		End Set
	End Property

	Public Property GridSize As Size
		Get
			Return mGridSize
		End Get
		Set(ByVal Size As Size)
			mGridSize = Size
		End Set
	End Property

	Public Property PixelSpacing As Size
		Get
			Return mPixelSpacing
		End Get

		Set(value As Size)
			mPixelSpacing = value
		End Set
	End Property

	''' <summary>
	''' The distance between the Center of Dot(Column, Row) to Center of the Dot(Column + 1, Row)
	''' </summary>
	Public Property Pitch As SizeF
		Get
			Return mPitch
		End Get

		Set(value As SizeF)
			mPitch = value
		End Set
	End Property

	''' <summary>
	''' Replacing the detector also replaces DotFoundThreshold, because that value is stored on the
	''' detector and not on this object.
	''' </summary>
	Public Property Detector As RegionOfInterest
		Get
			Return mDetector
		End Get

		Set(value As RegionOfInterest)
			mDetector = value
		End Set
	End Property

	''' <summary>
	''' Specifies that we should register the last row of dots first and work our way up the column to register the rest of the columns (Typical CRTv3 plates).
	''' </summary>
	Public Property RegisterBottomUp As Boolean
		Get
			Return mRegisterBottomUp
		End Get

		Set(value As Boolean)
			mRegisterBottomUp = value
		End Set
	End Property

	Public Property DotSize As SizeF
		Get
			Return mDotSize
		End Get

		Set(value As SizeF)
			mDotSize = value
		End Set
	End Property

	''' <summary>
	''' Nothing is kept here. Both get and set go straight to mDetector, so Detector must be
	''' assigned first or this property throws.
	''' </summary>
	Public Property DotFoundThreshold As Single
		Get
			Return mDetector.DotFoundThreshold

		End Get
		Set(ByVal NewThreshold As Single)
			mDetector.DotFoundThreshold = NewThreshold
		End Set
	End Property

	''' <summary>
	''' The WhitePoint of the Cropped image is assumed to be Maximum value * the CropThreshold.
	''' </summary>
	''' <remarks> The Lower this value is the fewer overall dots that are found.</remarks>
	Public Property CropThreshold As Single
		Get
			Return mCropThreshold
		End Get

		Set(value As Single)
			mCropThreshold = value
		End Set
	End Property

	''' <summary>
	''' This defines the region of the image where we looked for the grid.
	''' </summary>
	Public ReadOnly Property CropRegion As Rectangle
		Get
			' Callers can only read this. Only this class can assign mCropRegion.
			Return mCropRegion
		End Get
	End Property

	''' <summary>
	''' This is the threshold that is used to determine which pixels are part of each individual dot.  Pixels that are greater than the CentroidThreshold * Max Pixel Value in that dot.
	''' </summary>
	''' <remarks>Lowering this value will result in more pixels being considered part of dots.</remarks>
	Public Property CentroidThreshold As Single
		Get
			Return mCentroidThreshold
		End Get

		Set(value As Single)
			mCentroidThreshold = value
		End Set
	End Property

	Public Property BoundaryThreshold As PointF
		Get
			Return mBoundaryThreshold
		End Get

		Set(value As PointF)
			mBoundaryThreshold = value
		End Set
	End Property

	Public Property CentroidWeightingMethod As CentroidWeightingMethods
		Get
			Return mCentroidWeightingMethod
		End Get

		Set(value As CentroidWeightingMethods)
			mCentroidWeightingMethod = value
		End Set
	End Property

	Public Property MaximumCirclesToDraw As Size
		Get
			Return mMaximumCirclesToDraw
		End Get

		Set(value As Size)
			mMaximumCirclesToDraw = value
		End Set
	End Property

	Public Property CircleColor As Color
		Get
			Return mCircleColor
		End Get

		Set(value As Color)
			mCircleColor = value
		End Set
	End Property

	Public Property DrawLabels As Boolean
		Get
			Return mDrawLabels
		End Get

		Set(value As Boolean)
			mDrawLabels = value
		End Set
	End Property

	Public Property DrawCircleCrosshairs As Boolean
		Get
			Return mDrawCircleCrosshairs
		End Get

		Set(value As Boolean)
			mDrawCircleCrosshairs = value
		End Set
	End Property

	Public Property NumberFoundDots As Integer
		Get
			Return mNumberFoundDots
		End Get

		Set(value As Integer)
			mNumberFoundDots = value
		End Set
	End Property

	Public Property MinDotSize As Integer
		Get
			Return mMinDotSize
		End Get

		Set(value As Integer)
			mMinDotSize = value
		End Set
	End Property

	Public Property NumberMissingDots As Integer
		Get
			Return mNumberMissingDots
		End Get

		Set(value As Integer)
			mNumberMissingDots = value
		End Set
	End Property

	''' <summary>
	''' The array reference itself is returned, not a copy, so changes to its elements are seen by
	''' this object.
	''' </summary>
	Public Property ROIArray As RegionOfInterest()
		Get
			Return mROIArray
		End Get

		Set(value As RegionOfInterest())
			mROIArray = value
		End Set
	End Property

	''' <summary>
	''' The step is exactly one detector size; for example, a 20 x 12 detector gives a step of 20 x
	''' 12. Detector must be assigned before this is called.
	''' </summary>
	Private Function CalcROIStepSize() As Size
		Dim ROISize = mDetector.Size

		'No Calculation needed, just return the ROI Size
		Return ROISize
	End Function
	''' <summary>
	''' Attempts to locate and register the Regions of Interest to the dots on the grid chart.
	''' </summary>
	''' <param name="GridMeasurement">The input image to be analyzed.</param>
	''' <param name="DotLocationData">This instance variable holds the location information for every dot</param>
	''' <returns>An ROI Object for every dot on the image.</returns>
	''' <remarks>
	''' There is a various collection of properties that can be set on this object to control how it functions.  It is important that you check that they have been defined correctly.
	'''  This routine uses the DotPattern routine to find the approximate locations for the dots on the chart.
	''' It then adjust this rectangle so that it better acct
	''' </remarks>
	Public Function RegisterGrid(ByVal GridMeasurement As Measurement, ByRef DotLocationData As DotLocationInfo(,), _
							 Optional ByVal ExpectedDotLocationMode As ExpectedDotLocationModes = ExpectedDotLocationModes.Automatic_Calculation) As RegionOfInterest()

		Return Nothing
	End Function


	''' <summary>
	''' Every argument except Col, Row and CentroidFloor is passed ByRef. The method can therefore
	''' replace the caller's measurement, grid entry, detector, image array and size, not only
	''' change their contents.
	''' </summary>
	Private Sub AdjustActualDotLocation(ByRef MeasurementLocal As Measurement, _
										ByRef ActualGrid As DotLocationInfo, _
										ByRef Detector As RegionOfInterest, _
										ByRef ImgArr As Single(,), _
										ByRef DetectorSize As Size, _
										ByVal Col As Integer, _
										ByVal Row As Integer, _
										ByVal CentroidFloor As Single)


	End Sub


	''' <summary>
	''' Attempts to locate and register the Regions of Interest to the dots on the grid chart.
	''' </summary>
	''' <param name="Measurement">The measurement object to be analyzed.</param>
	''' <returns>An ROI Object for every dot on the image.</returns>
	''' <remarks>
	''' 0-(2D) Image or CIE Image
	''' 1-(1D) Linear Image
	''' There is a various collection of properties that can be set on this object to control how it functions.  It is important that you check that they have been defined correctly.
	'''  This routine uses the DotPattern routine to find the approximate locations for the dots on the chart.
	''' It then adjust this rectangle so that it better acct
	''' This routine is obsolete. Use RegisterGrid(Measurement GridMeasurement, ByRef DotLocationData As DotLocationInfo()() , Optional ByVal ExpectedDotLocationMode As ExpectedDotLocationModes= ExpectedDotLocationModes.Automatic_Calculation) As RegionOfInterest() instead!!!
	''' </remarks>
	Public Function RegisterGrid(ByVal Measurement As Measurement) As RegionOfInterest()

		Return Nothing
	End Function

	Public Function CalculateExpectedGridLocations() As DotLocationInfo(,)

		Return Nothing
	End Function

	Public Function CalculateExpectedGridLocations(ByVal FirstDotLocation As PointF) As DotLocationInfo(,)

		Return Nothing
	End Function

	Public Function CalculateExpectedGridLocations(ByVal Measurement As Measurement) As DotLocationInfo(,)

		Return Nothing
	End Function

	Public Function FindFirstDotLocation(ByVal Measurement As Measurement) As PointF

		Return Nothing
	End Function

	''' <summary>
	''' Finds the corners of the provided measurement.
	''' </summary>
	''' <param name="m">The measurement for which you wish to find the corners</param>
	''' <param name="cropRect">A rectangle defining the size of the checkered portion of the target</param>
	''' <returns>A list of points - these points represent the corners that were found in white balance color space</returns>
	''' <remarks>The CropRegion Property on the DotRegistration Object is set to the provided cropRect</remarks>
	Private Function FindCornersFromBinaryImage(m As Measurement, ByVal cropRect As Rectangle) As List(Of Point)

		Return Nothing
	End Function

	''' <summary>
	''' Determines two things: is the provided pixel isolated, and is the pixel (col, row) part of a fully connected square.
	''' </summary>
	''' <returns>True for isolated pixel (SHOULD NOT BE CHECKED), False for pixel part of fully connected square</returns>
	Private Function IsIsolatedPixel(ByVal ImgArr As Short(,), ByVal col As Integer, ByVal row As Integer) As Boolean

		Return Nothing
	End Function

	''' <summary>
	''' Attempts to locate and register the Regions of Interest to the dots on the grid chart.
	''' </summary>
	''' <returns>An ROI Object for every dot on the image.</returns>
	''' <remarks>
	''' This is similar to the registerGrid function except it looks for dots that are scattered around the image.
	''' MedianSize is important.  It specifies the approximate size (in pixels) of the dots on the plate.
	'''** In normalization it is used to throw out small artificats in the background that ar not part of the plate.
	''' There is a various collection of properties that can be set on this object to control how it functions.  It is important that you check that they have been defined correctly.
	''' </remarks>
	Public Function RegisterRandom(ByVal Measurement As Measurement, ByRef DotLocationData As List(Of DotLocationInfo)) As RegionOfInterest()

		Return Nothing
	End Function

	Private Function SearchForBoundingBox(ByVal ImgArr As Single(,), ByVal Col As Integer, ByVal Row As Integer, ByVal SearchArea As Rectangle, ByVal BoundaryThreshold As PointF, _
	ByVal DotFoundThreshold As Single, ByVal Size As Size) As Rectangle

		Return Nothing
	End Function


	''' <summary>
	''' Used to chop out the ROI pixels that contain mostly ROI pixels .
	''' </summary>
	Private Function FixBoundingBoxSize(ByVal BoundingBox As Rectangle, ByVal NewSize As Size) As Rectangle

		Return Nothing
	End Function

	''' <summary>
	''' Returns the Pitch? in Mechanical Units.
	''' </summary>
	''' <param name="p1">This is the column/row position that you want to get the offset for.</param>
	Private Function mOffset(ByVal p1 As Integer) As PointF

		Return Nothing
	End Function

End Class

''' <summary>
''' One entry per dot: its location, whether it was found, and its colour.
''' </summary>
Public Class DotLocationInfo

	Private mLocation As PointF
	Private mFound As Boolean
	Private mCIEColor As CIEColor

	''' <summary>
	''' Leaves Location at (0, 0), Found False and CIEColor Nothing. An entry built this way reads
	''' as a dot that was not found, at the origin.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ByVal Location As PointF, ByVal Found As Boolean, ByVal CIEColor As CIEColor)
		mLocation = Location
		mFound = Found
		mCIEColor = CIEColor
	End Sub

	Public Property Location As PointF
		Get
			Return mLocation
		End Get

		Set(value As PointF)
			mLocation = value
		End Set
	End Property

	Public Property Found As Boolean
		Get
			Return mFound
		End Get

		Set(value As Boolean)
			mFound = value
		End Set
	End Property

	Public Property CIEColor As CIEColor
		Get
			Return mCIEColor
		End Get

		Set(value As CIEColor)
			mCIEColor = value
		End Set
	End Property

End Class
