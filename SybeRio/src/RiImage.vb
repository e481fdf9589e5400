' Holds a two-dimensional Short pixel image, indexed (column, row), together with a luminance
' scale factor and the metadata inherited from RiImageBase: centre, offset, binning, exposure,
' filter and pixel scale. Images come from the constructors (size, compressed bytes, a float
' image, a raw array or a native image handle) or from CreateFromCameraImage. Processing methods
' then replace or edit mImageArray and keep the centre, offset and scale factors in step with it.
' Data leaves as native handles through SetImageInfo, as compressed bytes, or as a 24-bit bitmap.
' Statistics sit in mImageStats, which MaxValue and PixelSum build when none exists and
' ComputeImageStatistics rebuilds from the current pixels.
Option Strict On

Imports SybeRioCS
Imports SybeRioCS.UnSafe
Imports Microsoft.VisualBasic

Imports MelroLia
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Class RiImage
	Inherits RiImageBase
	''' <summary>
	''' Pixel storage, first dimension columns and second rows. NbrCols, NbrRows and every loop take
	''' their extents from its upper bounds.
	''' </summary>
	Private mImageArray(,) As Short

	''' <summary>
	''' Copies metadata, statistics and pixels from a camera capture. A Nothing capture yields
	''' Nothing. The placeholder 1x1 image is built before that check and is dropped in that case.
	''' </summary>
	Public Shared Function CreateFromCameraImage(ByVal cameraImage As CameraImage) As RiImage
		Dim image As New RiImage(1, 1)

		If cameraImage Is Nothing Then Return Nothing

		image.BinLevelCol = cameraImage.BinLevelCol
		image.BinLevelRow = cameraImage.BinLevelRow
		image.CenterCol = cameraImage.CenterCol
		image.CenterRow = cameraImage.CenterRow
		image.Exposure = cameraImage.Exposure
		image.FilterPosition = cameraImage.FilterPosition
		image.FilterPositionDescr = cameraImage.FilterPositionDescr
		image.FilterPositionND = cameraImage.FilterPositionND
		image.FilterPositionNDDescr = cameraImage.FilterPositionNDDescr
		' The setter stores whatever array the getter returns, without copying it. UImageArray
		' below is copied instead.
		image.ImageArray = cameraImage.ImageArray

		'CreateImageStatsFromCameraImageStats
		image.CreateImageStatsFromCameraImageStats(cameraImage.ImageStatistics)

		'Actual Image Stats
		image.ImageStatistics.IsErrorImage = cameraImage.IsErrorImage

		image.ImageStatistics.ExposureMS = cameraImage.ImageStatistics.ExposureMS
		image.ImageStatistics.FilterPosition = cameraImage.ImageStatistics.FilterPosition
		image.ImageStatistics.FilterPositionDescr = cameraImage.ImageStatistics.FilterPositionDescr
		image.ImageStatistics.FilterPositionND = cameraImage.ImageStatistics.FilterPositionND
		image.ImageStatistics.FilterPositionNDDescr = cameraImage.ImageStatistics.FilterPositionNDDescr
		image.ImageStatistics.SetHistogram(cameraImage.ImageStatistics.Histogram)
		image.ImageStatistics.OverExposed = cameraImage.ImageStatistics.OverExposed
		image.LuminanceScaleFactor = cameraImage.LuminanceScaleFactor
		image.NbrAveraged = cameraImage.NbrAveraged
		image.Offset = cameraImage.Offset
		image.OverExposed = cameraImage.OverExposed
		image.IsErrorImage = cameraImage.IsErrorImage
		image.ScaleFactorCol = cameraImage.ScaleFactorCol
		image.ScaleFactorRow = cameraImage.ScaleFactorRow

		If cameraImage.UImageArray IsNot Nothing Then
			' Array.Copy walks a two-dimensional array in row-major order, so copying the full
			' element count into a same-shaped array duplicates it exactly. For example, 4x3
			' bounds give 12 elements.
			Dim nbrPts As Integer = (cameraImage.UImageArray.GetUpperBound(0) + 1) * (cameraImage.UImageArray.GetUpperBound(1) + 1)
			Dim ushortImage(cameraImage.UImageArray.GetUpperBound(0), cameraImage.UImageArray.GetUpperBound(1)) As UShort
			image.UImageArray = ushortImage
			Array.Copy(cameraImage.UImageArray, image.UImageArray, nbrPts)
		Else
			image.UImageArray = cameraImage.UImageArray
		End If
		Return image
	End Function

	''' <summary>
	''' Builds a fresh mImageStats from the camera statistics. If they are Nothing, the existing
	''' mImageStats is left as it was.
	''' </summary>
	Friend Sub CreateImageStatsFromCameraImageStats(ByVal CameraImageStatsObj As CameraImageStats)
		If CameraImageStatsObj IsNot Nothing Then
			mImageStats = New RiImageStats()
			mImageStats.SetHistogram(CameraImageStatsObj.Histogram)
			mImageStats.HistogramRaw = CameraImageStatsObj.HistogramRaw

			mImageStats.ExposureMS = CameraImageStatsObj.ExposureMS
			mImageStats.FilterPosition = CameraImageStatsObj.FilterPosition
			mImageStats.FilterPositionDescr = CameraImageStatsObj.FilterPositionDescr
			mImageStats.FilterPositionND = CameraImageStatsObj.FilterPositionND
			mImageStats.FilterPositionNDDescr = CameraImageStatsObj.FilterPositionNDDescr
		End If
	End Sub

	''' <summary>
	''' Multiplier between stored gray values and luminance. It is 1 by default in most constructors
	''' and passed to NormalizeArray and the array arithmetic helpers.
	''' </summary>
	Private mLuminanceScaleFactor As Single

#Region "Public Constructors"

	Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer)
		mLuminanceScaleFactor = 1
		ReDim mImageArray(NbrCols - 1, NbrRows - 1)
		' The centre is half the upper bound, rounded by CInt to even on .5. 640 columns give
		' bound 639, 319.5 and centre 320; 641 columns give 320; 4 columns give 1.5 and centre 2.
		mCenterCol = CInt(mImageArray.GetUpperBound(0) / 2)
		mCenterRow = CInt(mImageArray.GetUpperBound(1) / 2)
	End Sub

	Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal initValue As Short)
		mLuminanceScaleFactor = 1
		ReDim mImageArray(NbrCols - 1, NbrRows - 1)
		UnSafe.InitializeImage(mImageArray, initValue)
		mCenterCol = CInt(mImageArray.GetUpperBound(0) / 2)
		mCenterRow = CInt(mImageArray.GetUpperBound(1) / 2)
	End Sub

	Public Sub New(ByVal ByteArray() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
		mLuminanceScaleFactor = 1
		' Decompresses the ICSharpShort byte stream into mImageArray. The lines after it read the
		' array's bounds, so the stream must yield an array.
		DecompressShortArray(ByteArray, mImageArray, NbrCols, NbrRows)
		mCenterCol = CInt(mImageArray.GetUpperBound(0) / 2)
		mCenterRow = CInt(mImageArray.GetUpperBound(1) / 2)
	End Sub

	Public Sub New(ByVal Image As RiImageF)
		' Copies base metadata first. The pixels are then converted from Single, and SingleToShort
		' reports the scale it applied.
		CloneBaseMembers(Me, Image)
		Dim LumScaleFactor As Single
		mImageArray = UnSafe.SingleToShort(Image.GetImageArray(), LumScaleFactor)
		' The luminance factor is the inverse of the conversion scale, so a scale of 4 gives 0.25.
		' A scale of 0 leaves the field at its Single default of 0.
		If LumScaleFactor <> 0 Then
			mLuminanceScaleFactor = 1 / LumScaleFactor
		End If
	End Sub

	''' <summary>
	''' Keeps a reference to the caller's array. The centre is not computed here and keeps whatever
	''' the base holds.
	''' </summary>
	Public Sub New(ByVal ImageArray(,) As Short)
		mLuminanceScaleFactor = 1
		mImageArray = ImageArray
	End Sub

	Public Sub New(ByVal ImageArray(,) As Short, ByVal ScaleFactor As Single)
		mLuminanceScaleFactor = ScaleFactor
		mImageArray = ImageArray
	End Sub

	''' <summary>
	''' Reads pixels and metadata from a native image handle. A handle of zero or less, a nonzero
	''' riGetImageInfo return, or any exception leaves the image with whatever had been set,
	''' possibly no array at all.
	''' </summary>
	Public Sub New(ByVal hImage As Integer)
		Dim iminfo As New RiImage20NoLead.ImageType
		Dim UshortImageArray(,) As UInt16
		If hImage > 0 Then
			Try
				Dim rtnval As Integer = RiImage20NoLead.riGetImageInfo(iminfo, hImage)
				If rtnval = 0 Then
					ReDim UshortImageArray(iminfo.PelCols - 1, iminfo.PelRows - 1)
					' The first element is passed by reference so the native call receives the
					' start of the array's storage. The array must be sized from PelCols and
					' PelRows beforehand.
					rtnval = RiImage20NoLead.riHandleToShortSafeArray(hImage, UshortImageArray(0, 0))
					mImageArray = UnSafe.UShortToShort(UshortImageArray)
					GetImageInfo(iminfo)
					mImageStats = New RiImageStats
					' The histogram is taken from the unsigned data before conversion. The
					' exposure and filter fields copied below come from GetImageInfo, so that call
					' must come first.
					mImageStats.CreateHistogramUShort(UshortImageArray)
					mImageStats.ExposureMS = mExposure
					mImageStats.FilterPosition = mFilterPosition
					mImageStats.FilterPositionDescr = mFilterPositionDescr
					mImageStats.FilterPositionND = mFilterPositionND
					mImageStats.FilterPositionNDDescr = mFilterPositionNDDescr
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' Deep copy. The constructor's array is one smaller in each dimension and is immediately
	''' replaced by a full-size ReDim. A 640x480 image copies 307200 pixels.
	''' </summary>
	Public Function Clone() As RiImage
		Dim nbrPts As Integer

		Dim imageClone As New RiImage(mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1))

		CloneBaseMembers(CType(imageClone, RiImageBase), Me)
		imageClone.mLuminanceScaleFactor = Me.mLuminanceScaleFactor

		nbrPts = (mImageArray.GetUpperBound(0) + 1) * (mImageArray.GetUpperBound(1) + 1)
		ReDim imageClone.mImageArray(mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1))

		Array.Copy(mImageArray, imageClone.mImageArray, nbrPts)

		Return imageClone
	End Function


#End Region

#Region "Interleaved Functions"

	''' <summary>
	''' Reorients the pixels, then mirrors the centre across the new bounds. With bound 639, centre
	''' 320 becomes 319. A transpose swaps the column and row centres and the column and row scale
	''' factors.
	''' </summary>
	Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
		mImageArray = ModifyArrayOrientation(mImageArray, Mirror, Flip, Transpose)
		If Mirror Then
			mCenterCol = mImageArray.GetUpperBound(0) - mCenterCol
		End If
		If Flip Then
			mCenterRow = mImageArray.GetUpperBound(1) - mCenterRow
		End If
		If Transpose Then
			Dim scaleFactor As Single = mScaleFactorCol
			mScaleFactorCol = mScaleFactorRow
			mScaleFactorRow = scaleFactor
			Dim center As Integer = mCenterCol
			mCenterCol = mCenterRow
			mCenterRow = center
		End If
	End Sub

	''' <summary>
	''' Rebuilds statistics from the current pixels and stamps them with this image's exposure and
	''' filter metadata.
	''' </summary>
	Public Overrides Sub ComputeImageStatistics()
		mImageStats = New RiImageStats(mImageArray)
		mImageStats.ExposureMS = mExposure
		mImageStats.FilterPosition = mFilterPosition
		mImageStats.FilterPositionDescr = mFilterPositionDescr
		mImageStats.FilterPositionND = mFilterPositionND
		mImageStats.FilterPositionNDDescr = mFilterPositionNDDescr
	End Sub

	''' <summary>
	''' A Nothing or empty list leaves the image unchanged. The rectangle passes Offset as the
	''' image's position and the upper bounds as its size, together with the bin levels.
	''' </summary>
	Public Sub RemoveBadPixels(ByVal badPixels As List(Of BadPixelInfo))
		If badPixels Is Nothing OrElse badPixels.Count <= 0 Then
			Return
		End If

		BadPixelRemoval.RemoveBadPixel(mImageArray, badPixels, New Rectangle(mOffset.X, mOffset.Y, mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1)), New Point(mBinLevelCol, mBinLevelRow))
	End Sub

	Public Sub NormalizeImageData()
		NormalizeArray(mImageArray, mLuminanceScaleFactor)
	End Sub

	''' <summary>
	''' A Nothing table leaves the image unchanged. Otherwise each pixel is mapped through LUT in
	''' place.
	''' </summary>
	Public Sub ApplyLUT(ByRef LUT() As Short)
		If LUT Is Nothing Then
			Return
		End If
		ImageProcessUnSafe.ApplyLUT(mImageArray, LUT)
	End Sub

	Public Sub CorrectLensDistortion(ByVal distortionArray As System.Drawing.PointF(,))
		mImageArray = ImageProcessUnSafe.CorrectDistortion(mImageArray, distortionArray, True)
	End Sub

	''' <summary>
	''' Frees any handle the caller passes in, then writes a new handle back through hImage. The
	''' pixels are converted to UShort and TotalPelValue is recomputed from them, overriding the
	''' mPixelSum that SetImageInfo stored.
	''' </summary>
	Public Sub GetUShortImageHandle(ByRef hImage As Integer)
		Dim iminfo As New RiImage20NoLead.ImageType
		Dim rtnval As Integer
		If hImage <> 0 Then
			rtnval = RiImage20NoLead.riImageFree(hImage)
		End If
		SetImageInfo(iminfo)
		Dim ushortImageArray(,) As UInt16 = ShortToUShort(mImageArray)
		iminfo.TotalPelValue = GetPixelSum(ushortImageArray, 0, rtnval)
		rtnval = RiImage20NoLead.riShortSafeArrayToHandle2(hImage, iminfo, ushortImageArray(0, 0))
	End Sub

	''' <summary>
	''' Same as GetUShortImageHandle but hands the Short array over directly. TotalPelValue keeps
	''' mPixelSum from SetImageInfo.
	''' </summary>
	Public Sub GetShortImageHandle(ByRef hImage As Integer)
		Dim iminfo As New RiImage20NoLead.ImageType
		Dim rtnval As Integer
		If hImage <> 0 Then
			rtnval = RiImage20NoLead.riImageFree(hImage)
		End If
		SetImageInfo(iminfo)
		rtnval = RiImage20NoLead.riShortSafeArrayToHandleNew(hImage, iminfo, mImageArray(0, 0))
	End Sub

	''' <summary>
	''' Sets Format so the caller can hand it back to SetImage, which decodes ICSharpShort with
	''' DecompressShortArray.
	''' </summary>
	Public Overrides Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()
		Format = CompressedFormat.ICSharpShort
		Return CompressBytes(ShortToByte(mImageArray))
	End Function

	''' <summary>
	''' NbrCols and NbrRows give the shape of the decoded array for every format.
	''' </summary>
	Public Overrides Sub SetImage(ByVal CompressedBytes() As Byte, ByVal Format As CompressedFormat, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
		Select Case Format
			Case CompressedFormat.ICSharpShort
				DecompressShortArray(CompressedBytes, mImageArray, NbrCols, NbrRows)
			Case CompressedFormat.Legacy
				mImageArray = ByteToShort(DecompressBytes(CompressedBytes), NbrCols, NbrRows)
			Case CompressedFormat.ICSharpUShort
				Dim ushortImage(,) As UInt16 = ByteToUShort(DecompressBytes(CompressedBytes), NbrCols, NbrRows)
				ReDim mImageArray(ushortImage.GetUpperBound(0), ushortImage.GetUpperBound(1))
				Dim i, j As Integer
				For i = 0 To ushortImage.GetUpperBound(0)
					For j = 0 To ushortImage.GetUpperBound(1)
						' Unsigned values are halved to fit Short: 65535 becomes 32767 and 3
						' becomes 1.
						mImageArray(i, j) = CShort(ushortImage(i, j) >> 1)
					Next
				Next
			Case Else
				' Unknown formats show a message and leave mImageArray as it was.
				MsgBox("This decompress method is not Implemented yet")
		End Select
	End Sub

#End Region

#Region "Public Properties"

	Public Overrides ReadOnly Property NbrCols() As Integer
		Get
			Return mImageArray.GetUpperBound(0) + 1
		End Get
	End Property

	Public Overrides ReadOnly Property NbrRows() As Integer
		Get
			Return mImageArray.GetUpperBound(1) + 1
		End Get
	End Property

	Public Overrides ReadOnly Property Resolution() As Size
		Get
			Return New System.Drawing.Size(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)
		End Get
	End Property

	Public Property LuminanceScaleFactor() As Single
		Get
			Return mLuminanceScaleFactor
		End Get
		Set(ByVal value As Single)
			mLuminanceScaleFactor = value
		End Set
	End Property

	''' <summary>
	''' Averages the 2x2 block whose rectangle starts one pixel up and left of the centre. Centre
	''' (320,240) gives a rectangle at (319,239) of size 2.
	''' </summary>
	Public Overrides ReadOnly Property CenterValue() As Single
		Get
			Return GetBlockAvg(mImageArray, New Rectangle(mCenterCol - 1, mCenterRow - 1, 2, 2))
		End Get
	End Property

	''' <summary>
	''' Builds statistics from the current pixels only when none exist; ComputeImageStatistics is
	''' the method that rebuilds them.
	''' </summary>
	Public Overrides ReadOnly Property MaxValue() As Single
		Get
			If mImageStats Is Nothing Then
				mImageStats = New RiImageStats(mImageArray)
			End If
			Return mImageStats.MaxGray
		End Get
	End Property

	Public Overrides ReadOnly Property PixelSum() As Double
		Get
			If mImageStats Is Nothing Then
				mImageStats = New RiImageStats(mImageArray)
			End If
			Return mImageStats.TotalGray
		End Get
	End Property

#End Region

	''' <summary>
	''' Returns the live array, so edits by the caller change this image.
	''' </summary>
	Public Function GetImageArray() As Short(,)
		Return mImageArray
	End Function

	Public Property ImageArray() As Short(,)
		Get
			Return mImageArray
		End Get
		Set(ByVal Value(,) As Short)
			mImageArray = Value
		End Set
	End Property

	''' <summary>
	''' An out-of-range coordinate is ignored silently because the exception is caught.
	''' </summary>
	Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal PixelValue As Short)
		Try
			mImageArray(Col, Row) = PixelValue
		Catch
		End Try
	End Sub

	''' <summary>
	''' An out-of-range coordinate returns 0, the Short default, because the exception is caught and
	''' the function falls through.
	''' </summary>
	Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer) As Short
		Try
			Return mImageArray(Col, Row)
		Catch
		End Try
	End Function

	''' <summary>
	''' Multiplies pixel by pixel with another image aligned on their centres and replaces this
	''' image's pixels with the normalized product. It returns -1, leaving the pixels unchanged,
	''' when the other centre is more than one pixel left of or above this one; otherwise it falls
	''' through and yields 0.
	''' </summary>
	Public Function MultiplyByImage(ByRef Image As RiImage) As Integer
		Dim Col, Row, OtherCol, OtherRow As Integer
		' Shift from this image into the other. Other centre 322 and this centre 320 give 2, so
		' column 0 pairs with the other's column 2.
		Dim NewCenterCol As Integer = Image.CenterCol - mCenterCol
		Dim NewCenterRow As Integer = Image.CenterRow - mCenterRow
		Dim otherImage(,) As Short = Image.GetImageArray()
		Dim otherGrayToLux As Single
		Dim newImage(mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1)) As Single
		If NewCenterCol < 0 Then
			' A shift of -1 is treated as no shift.
			If NewCenterCol = -1 Then
				NewCenterCol = 0
			Else
				Return -1
			End If
		End If
		If NewCenterRow < 0 Then
			If NewCenterRow = -1 Then
				NewCenterRow = 0
			Else
				Return -1
			End If
		End If

		' Each product multiplies this pixel by its scale factor and the other pixel by the
		' inverse of the other's factor.
		otherGrayToLux = CSng(1 / Image.LuminanceScaleFactor)

		For Col = 0 To mImageArray.GetUpperBound(0)
			For Row = 0 To mImageArray.GetUpperBound(1)
				OtherCol = Col + NewCenterCol
				OtherRow = Row + NewCenterRow
				' Pixels whose partner lies past the other image's bounds stay 0 in newImage.
				If (OtherCol <= otherImage.GetUpperBound(0)) And (OtherRow <= otherImage.GetUpperBound(1)) Then
					newImage(Col, Row) = CSng((mImageArray(Col, Row) * mLuminanceScaleFactor) * (otherImage(OtherCol, OtherRow) * otherGrayToLux))
				End If
			Next
		Next
		mImageArray = NormalizeArray(newImage, mLuminanceScaleFactor)
		mMaxValue = 0
		mPixelSum = 0
	End Function

	''' <summary>
	''' The amount is clamped to the Short range first. Results are clamped to the Short
	''' range and CShort rounds halves to even, e.g. 100 - 0.5 gives 99.5, stored as
	''' 100.
	''' </summary>
	Public Overrides Sub SubtractValue(ByVal ValueToSubtract As Single)
		Dim Col, Row As Integer
		Dim NewValue As Single
		' Values are clamped into the Short range before the loop and again per pixel.
		ValueToSubtract = Math.Max(Short.MinValue, ValueToSubtract)
		ValueToSubtract = Math.Min(Short.MaxValue, ValueToSubtract)
		For Col = 0 To mImageArray.GetUpperBound(0)
			For Row = 0 To mImageArray.GetUpperBound(1)
				NewValue = mImageArray(Col, Row) - ValueToSubtract
				mImageArray(Col, Row) = CShort(Math.Min(Short.MaxValue, Math.Max(Short.MinValue, NewValue)))
			Next
		Next
		' The stored maximum and pixel sum are zeroed after the pixels change. mImageStats is left
		' as it is.
		mMaxValue = 0
		mPixelSum = 0
	End Sub

	''' <summary>
	''' Pixels strictly below the threshold become 0 and equal ones are kept: with 100, pixel 99
	''' becomes 0 and pixel 100 stays. CShort rounds to even, so 10.5 becomes 10, and a level
	''' outside the Short range throws OverflowException.
	''' </summary>
	Public Overrides Sub Threshhold(ByVal GrayLevel As Single)
		Dim Col, Row As Integer
		Dim ThresholdValue As Short = CShort(GrayLevel)
		For Col = 0 To mImageArray.GetUpperBound(0)
			For Row = 0 To mImageArray.GetUpperBound(1)
				If mImageArray(Col, Row) < ThresholdValue Then
					mImageArray(Col, Row) = 0
				End If
			Next
		Next
		mMaxValue = 0
		mPixelSum = 0
	End Sub

	Public Overrides Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
		RemoveHoles(mImageArray, Area, RemovalMethod)
	End Sub

	''' <summary>
	''' Fills the native header from this image. Exposure is stored negative and times 1000, so 0.25
	''' becomes -250, which GetImageInfo reverses.
	''' </summary>
	Private Sub SetImageInfo(ByRef ImageInfo As RiImage20NoLead.ImageType)
		ImageInfo.BinHoriz = mBinLevelCol
		ImageInfo.BinVert = mBinLevelRow
		ImageInfo.CenterCol = mCenterCol
		ImageInfo.CenterRow = mCenterRow
		ImageInfo.Exposure = CInt(-1 * mExposure * 1000)
		' LuxPerGray is half the factor. GetImageInfo doubles it back when MaxPelValue exceeds
		' 32000.
		ImageInfo.LuxPerGray = mLuminanceScaleFactor / 2
		ImageInfo.PelsPerMeterX = 1 / mScaleFactorCol
		ImageInfo.PelsPerMeterY = 1 / mScaleFactorRow
		ImageInfo.SourceDistance = mDUTDistance
		' Reading MaxValue can build mImageStats as a side effect.
		ImageInfo.MaxPelValue = MaxValue
		ImageInfo.CenterPelValue = GetBlockAvg(mImageArray, New Rectangle(mCenterCol - 1, mCenterRow - 1, 2, 2))
		ImageInfo.PelCols = mImageArray.GetUpperBound(0) + 1
		ImageInfo.PelRows = mImageArray.GetUpperBound(1) + 1
		ImageInfo.SourceDistance = mDUTDistance
		ImageInfo.TotalPelValue = mPixelSum
	End Sub

	''' <summary>
	''' Inverse of SetImageInfo. A negative Exposure is negated and divided by 1000, so -250 becomes
	''' 0.25; a non-negative one is taken as is.
	''' </summary>
	Private Sub GetImageInfo(ByRef ImageInfo As RiImage20NoLead.ImageType)
		mBinLevelCol = ImageInfo.BinHoriz
		mBinLevelRow = ImageInfo.BinVert
		mCenterCol = CInt(ImageInfo.CenterCol)
		mCenterRow = CInt(ImageInfo.CenterRow)
		If ImageInfo.Exposure < 0 Then
			mExposure = (0 - ImageInfo.Exposure) / 1000
		Else
			mExposure = ImageInfo.Exposure
		End If
		mLuminanceScaleFactor = ImageInfo.LuxPerGray
		mScaleFactorCol = 1 / ImageInfo.PelsPerMeterX
		mScaleFactorRow = 1 / ImageInfo.PelsPerMeterY
		mDUTDistance = ImageInfo.SourceDistance
		If ImageInfo.MaxPelValue > 32000 Then
			mLuminanceScaleFactor = 2 * mLuminanceScaleFactor
		End If
		' The maximum is halved to Short scale: 65534 becomes 32767.
		mMaxValue = CShort(ImageInfo.MaxPelValue / 2)
		mDUTDistance = ImageInfo.SourceDistance
		mPixelSum = ImageInfo.TotalPelValue
	End Sub

	''' <summary>
	''' Sizes below 1 become 1. The corner is centre - size \ 2, half the size truncated:
	''' centre 10 with 5 columns gives columns 8 to 12; with 4 columns, 8 to 11; centre 11 with
	''' 5 columns, 9 to 13.
	''' </summary>
	Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
		NbrCols = Math.Max(1, NbrCols)
		NbrRows = Math.Max(1, NbrRows)
		' The corner is the centre minus half the size; see the summary above for worked cases.
		Return GetBlockAvg(mImageArray, New Rectangle(CenterCol - (NbrCols \ 2), CenterRow - (NbrRows \ 2), NbrCols, NbrRows))
	End Function

	Public Overrides Function GetBlockAverage(ByVal Area As Rectangle) As Single
		Return GetBlockAvg(mImageArray, Area)
	End Function

	''' <summary>
	''' Circle inscribed in a square of side 2 x Radius whose corner is the centre minus Radius.
	''' Centre 100 with radius 5 gives corner 95 and side 10. Short.MinValue as the threshold lets
	''' every pixel count.
	''' </summary>
	Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
		Dim nbrPixels As Integer
		Return GetBlockAvgCircle(mImageArray, New Rectangle(CInt(CenterCol - Radius), CInt(CenterRow - Radius), Radius * 2, Radius * 2), Short.MinValue, nbrPixels)
	End Function

	Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
		Return GetBlockAvgCircle(mImageArray, New Rectangle(CInt(CenterCol - Radius), CInt(CenterRow - Radius), Radius * 2, Radius * 2), CShort(Threshhold), NbrPixelsAboveThreshhold)
	End Function

	Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
		NbrCols = Math.Max(1, NbrCols)
		NbrRows = Math.Max(1, NbrRows)
		Return UnSafe.GetBlockSum(mImageArray, New Rectangle(CenterCol - (NbrCols \ 2), CenterRow - (NbrRows \ 2), NbrCols, NbrRows), True)
	End Function

	Public Overrides Function GetBlockSum(ByVal Area As Rectangle) As Single
		Return UnSafe.GetBlockSum(mImageArray, Area, True)
	End Function

	''' <summary>
	''' Circle sum is the circle average times the number of pixels it covered.
	''' </summary>
	Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
		Dim nbrPixels As Integer
		Dim avg As Single = GetBlockAvgCircle(mImageArray, New Rectangle(CInt(CenterCol - Radius), CInt(CenterRow - Radius), Radius * 2, Radius * 2), Short.MinValue, nbrPixels)
		Return avg * nbrPixels
	End Function

	Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
		Dim avg As Single = GetBlockAvgCircle(mImageArray, New Rectangle(CInt(CenterCol - Radius), CInt(CenterRow - Radius), Radius * 2, Radius * 2), CShort(Threshhold), NbrPixelsAboveThreshhold)
		' The sum covers only the pixels above the threshold: their average times their count.
		Return avg * NbrPixelsAboveThreshhold
	End Function

	Public Overrides Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF
		Return UnSafe.FindCentroid(mImageArray, CShort(Floor), Region)
	End Function

	''' <summary>
	''' The centre is read from centerPoint after the call and rounded by CInt. With the point
	''' unchanged, rotating about (100,80) moves the centre to (100,80).
	''' </summary>
	Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
		Dim centerPoint As New PointF(CenterOfRotation.X, CenterOfRotation.Y)
		mImageArray = ImageProcessUnSafe.RotateImage(mImageArray, RotationAngleDeg, centerPoint)
		mCenterCol = CInt(centerPoint.X)
		mCenterRow = CInt(centerPoint.Y)
	End Sub

	''' <summary>
	''' ColEnd 110 and ColBeg 10 give width 100. A width or height under 1 returns without changing
	''' anything.
	''' </summary>
	Public Overrides Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)
		Dim rect As New Rectangle(ColBeg, RowBeg, ColEnd - ColBeg, RowEnd - RowBeg)
		If rect.Width < 1 Or rect.Height < 1 Then
			Return
		End If

		' Offset accumulates each crop's corner, so it tracks the position in the uncropped frame.
		' The operators and RemoveBadPixels use it to align images; the centre shifts back by the
		' same amount.
		mOffset.X += rect.X
		mOffset.Y += rect.Y
		mCenterCol -= rect.X
		mCenterRow -= rect.Y
		CropArrayShort(mImageArray, rect)
	End Sub

	''' <summary>
	''' Unlike the corner overload, this one does no size check.
	''' </summary>
	Public Overrides Sub Crop(ByVal Rect As Rectangle)
		mOffset.X += Rect.X
		mOffset.Y += Rect.Y
		mCenterCol -= Rect.X
		mCenterRow -= Rect.Y
		CropArrayShort(mImageArray, Rect)
	End Sub

	Public Overrides Sub Crop(ByVal Floor As Single)
		' The crop rectangle is derived from the pixels and Floor by CalculateCropRect, then
		' applied with the same offset and centre bookkeeping.
		Dim rect As Rectangle = CalculateCropRect(mImageArray, Floor)
		mOffset.X += rect.X
		mOffset.Y += rect.Y
		mCenterCol -= rect.X
		mCenterRow -= rect.Y
		CropArrayShort(mImageArray, rect)
	End Sub

	''' <summary>
	''' Builds a 24-bit bitmap into a managed buffer, then copies it into the locked bits in one
	''' Marshal.Copy.
	''' </summary>
	Public Overrides Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As Bitmap
		Dim dstBitmap As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
		Dim dstBmData As BitmapData = dstBitmap.LockBits(New Rectangle(0, 0, dstBitmap.Width, dstBitmap.Height), Imaging.ImageLockMode.ReadWrite, dstBitmap.PixelFormat)
		Dim dstScan0 As IntPtr = dstBmData.Scan0
		Dim dataSize As Integer = dstBmData.Stride * dstBitmap.Height
		Dim dstDataArray As Byte() = New Byte(dataSize - 1) {}
		' GDI+ rows are padded to a multiple of four bytes. A 5-pixel row holds 15 bytes in a
		' 16-byte stride, giving padding 1.
		Dim padding As Integer = dstBmData.Stride - (dstBitmap.Width * 3)

		' Rows run in parallel; each writes only its own stride-sized slice of dstDataArray.
		Parallel.For(0, mImageArray.GetUpperBound(1) + 1,
					 Sub(iy As Integer)
						 Dim value As Byte
						 Dim rowIndex As Integer
						 Dim gray(1) As Byte
						 Dim tempVal As Integer

						 rowIndex = iy * ((mImageArray.GetUpperBound(0) + 1) * 3 + padding)
						 For ix As Integer = 0 To mImageArray.GetUpperBound(0)
							 gray = BitConverter.GetBytes(mImageArray(ix, iy))
							 ' Division by 256 maps the Short range to 0 through 128 after
							 ' clamping. Pixel 1000 gives 3.906, rounded to 4; negatives become 0.
							 tempVal = CInt(mImageArray(ix, iy) / 256)
							 If tempVal > 255 Then
								 value = 255
							 ElseIf tempVal < 0 Then
								 value = 0
							 Else
								 value = CByte(tempVal)
							 End If

							 If FalseColor = False Then
								 ' 24bpp pixels are stored blue, green, red, so gray repeats the
								 ' value three times and false colour writes B, G, R from the
								 ' table.
								 dstDataArray(rowIndex) = value
								 rowIndex += 1
								 dstDataArray(rowIndex) = value
								 rowIndex += 1
								 dstDataArray(rowIndex) = value
								 rowIndex += 1

							 Else
								 dstDataArray(rowIndex) = FalseColorMap.FalseColorTable(value).B
								 rowIndex += 1
								 dstDataArray(rowIndex) = FalseColorMap.FalseColorTable(value).G
								 rowIndex += 1
								 dstDataArray(rowIndex) = FalseColorMap.FalseColorTable(value).R
								 rowIndex += 1

							 End If
						 Next

					 End Sub)

		Marshal.Copy(dstDataArray, 0, dstScan0, dataSize)
		dstBitmap.UnlockBits(dstBmData)
		Return dstBitmap
	End Function


#Region "Overloaded Operators"

	''' <summary>
	''' The result keeps Image1's metadata and scale source; neither operand is changed.
	''' </summary>
	Public Shared Operator +(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
		Dim resultImage As RiImage = Image1.Clone()
		' Offset differences align the arrays in the common frame: offsets 10 and 4 give 6.
		Dim offsetX As Integer = Image1.Offset.X - Image2.Offset.X
		Dim offsetY As Integer = Image1.Offset.Y - Image2.Offset.Y
		Dim resultArray(,) As Single = ArrayAddShort(Image1.mImageArray, Image1.mLuminanceScaleFactor, Image2.mImageArray, Image2.mLuminanceScaleFactor, offsetX, offsetY)
		resultImage.mImageArray = NormalizeArray(resultArray, resultImage.mLuminanceScaleFactor)
		Return resultImage
	End Operator

	Public Shared Operator -(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
		Dim resultImage As RiImage = Image1.Clone()
		' A zero scale on Image2 selects plain raw subtraction. Otherwise Image2 is added with its
		' scale negated, giving Image1 times its scale minus Image2 times its scale.
		If Image2.mLuminanceScaleFactor = 0 Then
			resultImage.mImageArray = ArraySubtractShort(Image1.mImageArray, Image2.mImageArray, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
		Else
			Dim resultArray(,) As Single = ArrayAddShort(Image1.mImageArray, Image1.mLuminanceScaleFactor, Image2.mImageArray, -Image2.mLuminanceScaleFactor, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
			resultImage.mImageArray = NormalizeArray(resultArray, resultImage.mLuminanceScaleFactor)
		End If
		Return resultImage
	End Operator

	Public Shared Operator /(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
		Dim resultImage As RiImage = Image1.Clone()
		Dim resultArray(,) As Single = ArrayDivideShort(Image1.mImageArray, Image1.mLuminanceScaleFactor, Image2.mImageArray, Image2.mLuminanceScaleFactor, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
		resultImage.mImageArray = NormalizeArray(resultArray, resultImage.mLuminanceScaleFactor)
		Return resultImage
	End Operator

	''' <summary>
	''' The result is a float image carrying Image1's base metadata and the product of Image1's
	''' scaled pixels with Image2's array, aligned by the offset difference.
	''' </summary>
	Public Shared Operator *(ByVal Image1 As RiImage, ByVal Image2 As RiImageF) As RiImageF
		Dim resultImage As New RiImageF(1, 1)

		Image1.CloneBaseMembers(CType(resultImage, RiImageBase), Image1)
		resultImage.ImageArray = MultiplyImages(Image1.mImageArray, Image1.mLuminanceScaleFactor, Image2.ImageArray, New Point(Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y))

		Return resultImage
	End Operator

#End Region

End Class
