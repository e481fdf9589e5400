' Stores an image measurement as 16-bit arrays indexed (column, row), one per tristimulus channel,
' with one shared scale factor. It returns colours by multiplying raw values by that factor and by
' the photometric conversion factor from UOM. A measurement holds either all three channels
' (TriStimulus) or only the Y array (Monochromatic), and the readers check mContent before
' touching mTrisX or mTrisZ. Floating-point data is packed into shorts by the MeasurementF
' constructor, while raw arrays are installed through SetTristimulusArrays. The circle methods
' average the pixels in a region, using a row-by-row chord scan for regions up to 50 wide and the
' block helpers above that, and they scale only once at the end.
Imports SybeRioCS.UnSafe
Imports System.Runtime.InteropServices
Imports System.Drawing

Partial Public Class Measurement
	Inherits MeasurementBase

	''' <summary>
	''' Multiplier that turns a stored short back into a measured value. It is shared by all three
	''' channels, so their ratios survive packing.
	''' </summary>
	Private mTrisScaleFactor As Single
	''' <summary>
	''' Raw channel arrays indexed (column, row). mTrisX and mTrisZ are read only for TriStimulus
	''' content; mTrisY carries the single channel for Monochromatic content.
	''' </summary>
	Private mTrisX As Short(,)
	Private mTrisY As Short(,)
	Private mTrisZ As Short(,)

	Public Sub New()
		Initialize()
	End Sub

	' A copy of M, arrays included (see Clone).
	Public Sub New(ByVal M As Measurement)
		M.Clone(Me)
	End Sub

	''' <summary>
	''' Packs a floating-point measurement into shorts. NumSigmas above zero caps the range at mean
	''' plus that many standard deviations instead of the true maximum.
	''' </summary>
	Public Sub New(ByVal M As MeasurementF, Optional ByVal NumSigmas As Single = 0)

		Dim SigX As Single
		Dim SigY As Single
		Dim SigZ As Single
		Dim MaxSig As Single
		Dim Ave As Single
		Dim StdDev As Single
		Dim Dummy As Single


		CloneBaseMembers(Me, M)


		' Only Y is packed here. The scale factor is reset to 0 before being passed along with
		' NumSigmas, and mTrisX and mTrisZ stay unset.
		If mContent = MeasurementBase.MeasurementContentType.Monochromatic Then
			mTrisScaleFactor = 0
			mTrisY = SingleToShort(M.GetTristimulusArray(TristimlusType.TrisY), NumSigmas, mTrisScaleFactor)
		Else

			' Each channel gets its own ceiling, Ave + NumSigmas * StdDev, from the mean and
			' deviation CalcStdDev yields. For example, mean 100, deviation 20 and NumSigmas 3
			' give 160.
			If NumSigmas > 0 Then

				StdDev = CalcStdDev(M.GetTristimulusArray(TristimlusType.TrisX), Ave)
				SigX = Ave + (NumSigmas * StdDev)

				StdDev = CalcStdDev(M.GetTristimulusArray(TristimlusType.TrisY), Ave)
				SigY = Ave + (NumSigmas * StdDev)

				StdDev = CalcStdDev(M.GetTristimulusArray(TristimlusType.TrisZ), Ave)
				SigZ = Ave + (NumSigmas * StdDev)

				' The largest ceiling sets one factor for all three channels, so packed X, Y and Z
				' keep their proportions.
				MaxSig = Math.Max(Math.Max(SigX, SigY), SigZ)
			Else
				MaxSig = GetMaxValue(M.GetTristimulusArray(TristimlusType.TrisX), M.GetTristimulusArray(TristimlusType.TrisY), M.GetTristimulusArray(TristimlusType.TrisZ), Dummy)
			End If

			' Maps MaxSig onto Short.MaxValue. For example, MaxSig 6553.4 gives a factor of 0.2,
			' so 6553.4 is stored as 32767.
			mTrisScaleFactor = MaxSig / 32767


			' Zero sigmas are passed here because the range is already fixed by the shared factor
			' computed above.
			mTrisX = SingleToShort(M.GetTristimulusArray(TristimlusType.TrisX), 0, mTrisScaleFactor)
			mTrisY = SingleToShort(M.GetTristimulusArray(TristimlusType.TrisY), 0, mTrisScaleFactor)
			mTrisZ = SingleToShort(M.GetTristimulusArray(TristimlusType.TrisZ), 0, mTrisScaleFactor)

		End If

	End Sub

	Public Sub New(ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short, ByVal TrisScaleFactor As Single)
		CreateMeasurement(TrisX, TrisY, TrisZ, TrisScaleFactor)
	End Sub


	Public Sub CreateMeasurement(ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short, ByVal TrisScaleFactor As Single)
		Initialize()
		SetTristimulusArrays(TrisX, TrisY, TrisZ, TrisScaleFactor)
	End Sub

	''' <summary>
	''' Three non-null arrays make a TriStimulus measurement. Otherwise the first non-null array, in
	''' the order Y, X, Z, becomes the lone Y channel.
	''' </summary>
	Public Sub SetTristimulusArrays(ByVal TrisX(,) As Short, ByVal TrisY(,) As Short, ByVal TrisZ(,) As Short, ByVal TrisScaleFactor As Single)

		mTrisScaleFactor = TrisScaleFactor
		If ((TrisX IsNot Nothing) And (TrisY IsNot Nothing) And (TrisZ IsNot Nothing)) Then
			mContent = MeasurementContentType.TriStimulus

			' Array references are stored, not copied, so later writes to the caller's arrays
			' change this measurement.
			mTrisX = TrisX
			mTrisY = TrisY
			mTrisZ = TrisZ
		Else
			mContent = MeasurementContentType.Monochromatic
			mTrisX = Nothing
			mTrisY = Nothing
			mTrisZ = Nothing
			' If all three arguments are Nothing, mTrisY stays Nothing and the content is still
			' marked Monochromatic.
			If TrisY IsNot Nothing Then
				mTrisY = TrisY
			ElseIf TrisX IsNot Nothing Then
				mTrisY = TrisX
			ElseIf TrisZ IsNot Nothing Then
				mTrisY = TrisZ
			End If
		End If


	End Sub

	Public Function Clone() As Measurement
		Dim MyClone As New Measurement
		Clone(MyClone)
		Return MyClone
	End Function

	''' <summary>
	''' Deep copy into an existing instance: base members, the scale factor, the channel arrays and
	''' the image statistics.
	''' </summary>
	Public Sub Clone(ByRef MyClone As Measurement)
		Dim i As Int32
		CloneBaseMembers(MyClone, Me)
		MyClone.mTrisScaleFactor = mTrisScaleFactor
		If mTrisY IsNot Nothing Then
			' The target is redimensioned to the same bounds, so copying Length elements transfers
			' the whole rectangular array in storage order.
			ReDim MyClone.mTrisY(mTrisY.GetUpperBound(0), mTrisY.GetUpperBound(1))
			Array.Copy(mTrisY, MyClone.mTrisY, mTrisY.Length)
			' X and Z are copied only for TriStimulus content, because they are not maintained
			' otherwise.
			If mContent = MeasurementContentType.TriStimulus Then
				ReDim MyClone.mTrisX(mTrisX.GetUpperBound(0), mTrisX.GetUpperBound(1))
				ReDim MyClone.mTrisZ(mTrisZ.GetUpperBound(0), mTrisZ.GetUpperBound(1))
				Array.Copy(mTrisX, MyClone.mTrisX, mTrisX.Length)
				Array.Copy(mTrisZ, MyClone.mTrisZ, mTrisZ.Length)
			End If
		End If
		' Statistics slots 1 through 6 are cloned when present and cleared when the source slot is
		' empty.
		For i = 1 To 6
			MyClone.mImageStats(i) = Nothing
			If mImageStats(i) IsNot Nothing Then MyClone.mImageStats(i) = mImageStats(i).Clone
		Next
	End Sub

	''' <summary>
	''' Copies the base members and the scale factor but no pixel arrays, giving a shell ready for
	''' SetTristimulusArrays.
	''' </summary>
	Public Function CloneBase() As Measurement
		Dim M As New Measurement
		CloneBaseMembers(M, Me)
		M.mTrisScaleFactor = mTrisScaleFactor
		Return M
	End Function

	Public Overrides Function GetColor(ByVal Col As Int32, ByVal Row As Int32) As CIEColor

		Dim Conv As Single

		' An out-of-range pixel yields black rather than an index exception.
		If Col < 0 Or Col > NbrCols - 1 Then Return New CIEColor(0, 0, 0)
		If Row < 0 Or Row > NbrRows - 1 Then Return New CIEColor(0, 0, 0)
		Conv = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)


		If mContent = MeasurementContentType.TriStimulus Then
			' Each raw short is scaled by the stored factor and the photometric conversion. For
			' example, raw 1000 with factor 0.2 and Conv 1 gives 200.
			Return New CIEColor(mTrisX(Col, Row) * mTrisScaleFactor * Conv, mTrisY(Col, Row) * mTrisScaleFactor * Conv, mTrisZ(Col, Row) * mTrisScaleFactor * Conv)
		Else
			' A Monochromatic measurement reports only Y, with X and Z set to 0.
			Return New CIEColor(0, mTrisY(Col, Row) * mTrisScaleFactor * Conv, 0)
		End If

	End Function

	''' <summary>
	''' Fractional coordinates are interpolated from the raw arrays by
	''' CommonFunctions.InterpolateArray, and the result is scaled afterwards.
	''' </summary>
	Public Overrides Function GetColor(ByVal Col As Single, ByVal Row As Single) As CIEColor

		Dim Conv As Single


		Conv = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

		If mContent = MeasurementContentType.TriStimulus Then

			Dim X As Single = CommonFunctions.InterpolateArray(mTrisX, Col, Row)
			Dim Y As Single = CommonFunctions.InterpolateArray(mTrisY, Col, Row)
			Dim Z As Single = CommonFunctions.InterpolateArray(mTrisZ, Col, Row)
			Return New CIEColor(X * mTrisScaleFactor * Conv, Y * mTrisScaleFactor * Conv, Z * mTrisScaleFactor * Conv)
		Else
			Dim Y As Single = CommonFunctions.InterpolateArray(mTrisY, Col, Row)
			Return New CIEColor(0, Y * mTrisScaleFactor * Conv, 0)
		End If

	End Function

	''' <summary>
	''' Rebuilds a sum from the average. For example, an average Y of 10 over 25 pixels returns 250.
	''' </summary>
	Friend Overrides Function GetPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Int32) As CIEColor
		PixelCount = 0
		Dim C As CIEColor
		C = GetColorInCircle1(Region, PixelCount)
		Return C * CSng(PixelCount)
	End Function

	Friend Overrides Function GetABSPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Int32) As CIEColor
		PixelCount = 0
		Dim C As CIEColor
		C = GetABSColorInCircle1(Region, PixelCount)
		Return C * CSng(PixelCount)
	End Function

	''' <summary>
	''' Wraps GetColorInCircle1 for callers that do not need the pixel count.
	''' </summary>
	Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF) As CIEColor
		Dim PixelCount As Int32 = 0
		Return GetColorInCircle1(Region, PixelCount)
	End Function


	''' <summary>
	''' Return average CIEColor value within circular or elliptical region
	''' </summary>
	''' <param name="Region">Region.Left and Region.Right represent left and right side of Image array.  Region.Top and Region.Button represent top and bottom of Image array.</param>
	''' <param name="PixelCount">Variable to contain number of pixels used in average.</param>
	''' <returns>Average CIEColor value within region</returns>    
	''' <CreatedDate>02/16/2010</CreatedDate>
	Private Function GetColorInCircle1(ByVal Region As RectangleF, ByRef PixelCount As Int32) As CIEColor
		Dim AvgX As Single = 0
		Dim AvgY As Single = 0
		Dim AvgZ As Single = 0
		Dim mPixel As PointF = Nothing
		Dim Rad As Single
		Dim XWidth As Single
		Dim Conv As Single


		'If Region is outside the bounds of the images
		If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
		If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

		'If NbrCols = 1 and NbrRows = 1, the return just that one value
		If (NbrCols = 1) And (NbrRows = 1) Then	'Return a single value
			' A one-pixel image returns its only value whatever the region.
			AvgY = mTrisY(0, 0)
			If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
				AvgX += mTrisX(0, 0)
				AvgZ += mTrisZ(0, 0)
			End If
			PixelCount = 1
		Else
			' A region smaller than one pixel both ways is sampled by interpolation at its centre.
			' It returns at once because GetColor has already applied scale and Conv.
			If (Region.Width < 1) And (Region.Height < 1) Then
				mPixel.X = (Region.Left + Region.Right) / 2
				mPixel.Y = (Region.Top + Region.Bottom) / 2
				PixelCount = 1
				Return Me.GetColor(mPixel.X, mPixel.Y)
			End If

			'If Region is greater than a 50 unit square
			If Region.Width > 50 Then
				' Each GetBlockSumCircle call overwrites PixelCount, so every channel is divided
				' by its own count.
				AvgY = GetBlockSumCircle(mTrisY, Region, PixelCount)
				If PixelCount = 0 Then
					AvgY = 0
				Else
					AvgY = AvgY / PixelCount
				End If
				If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
					AvgX = GetBlockSumCircle(mTrisX, Region, PixelCount)
					If PixelCount = 0 Then
						AvgX = 0
					Else
						AvgX = AvgX / PixelCount
					End If

					AvgZ = GetBlockSumCircle(mTrisZ, Region, PixelCount)
					If PixelCount = 0 Then
						AvgZ = 0
					Else
						AvgZ = AvgZ / PixelCount
					End If
				End If
			Else
				PixelCount = 0
				' Double accumulators keep precision when many shorts are summed.
				Dim SumY As Double = 0
				Dim SumX As Double = 0
				Dim SumZ As Double = 0
				mPixel.X = (Region.Left + Region.Right) / 2
				mPixel.Y = (Region.Top + Region.Bottom) / 2
				' Only Width sets the radius, so this path always scans a circle, and Height is
				' not used.
				Rad = Region.Width / 2
				Dim RadSq As Double = Rad * Rad

				' Adding 0.49999 before CInt acts as a ceiling on the first row, and subtracting
				' it acts as a floor on the last. For example, centre 10 and radius 3.2 give rows
				' 7 to 13.
				Dim iy As Int32 = Math.Max(0, CInt((mPixel.Y - Rad) + 0.49999))
				iy = Math.Min(iy, mTrisY.GetUpperBound(1))
				Dim y As Int32
				Dim ey As Int32 = Math.Max(0, CInt((mPixel.Y + Rad) - 0.49999))
				ey = Math.Min(ey, mTrisY.GetUpperBound(1))
				For y = iy To ey
					' For a row farther from the centre than the radius, RadSq minus dy squared is
					' negative and Math.Sqrt returns NaN, which the next test handles.
					XWidth = Math.Sqrt(RadSq - CSng((y - mPixel.Y) ^ 2))
					Dim ix As Int32
					Dim ex As Int32
					' With a half-chord of 0.5 or less, only the column at the centre qualifies.
					' If the centre is fractional, ix exceeds ex and the row adds nothing.
					If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
						ix = Int(mPixel.X + 0.999999)
						ex = Int(mPixel.X)
					Else
						' Takes the ceiling of the left edge and the floor of the right edge, so
						' only columns whose centres lie on the chord count. For example, centre
						' 10 and half-width 3.2 give columns 7 to 13, which is 7 pixels.
						ix = Int(mPixel.X - XWidth + 0.999999)
						ex = Int(mPixel.X + XWidth)
					End If
					' Clamping keeps a partly off-image circle inside the arrays; out-of-image
					' parts simply contribute nothing.
					ix = Math.Max(0, ix)
					ix = Math.Min(mTrisY.GetUpperBound(0), ix)
					ex = Math.Max(0, ex)
					ex = Math.Min(mTrisY.GetUpperBound(0), ex)
					Dim x As Int32
					For x = ix To ex
						SumY += mTrisY(x, y)
						PixelCount += 1
						If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
							SumX += mTrisX(x, y)
							SumZ += mTrisZ(x, y)
						End If
					Next x
				Next y
				' With no pixels counted, the averages stay 0 and the result is black.
				If PixelCount <> 0 Then
					AvgX = SumX / PixelCount
					AvgY = SumY / PixelCount
					AvgZ = SumZ / PixelCount
				End If
			End If
		End If


		Conv = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
		' Averages are kept in raw units until here, so scaling happens once.
		Return New CIEColor(AvgX * mTrisScaleFactor * Conv, AvgY * mTrisScaleFactor * Conv, AvgZ * mTrisScaleFactor * Conv)
	End Function

	''' <summary>
	''' Calculate average of individual absolute value CIEColors that are within a specified circular region.
	''' </summary>
	''' <param name="PixelCount">Return number of pixels in circular region</param>
	''' <returns>Average of individual absolute value CIEColors that are within a specified circular region.</returns>
	Private Function GetABSColorInCircle1(ByVal Region As RectangleF, ByRef PixelCount As Int32) As CIEColor
		Dim AvgX As Single = 0
		Dim AvgY As Single = 0
		Dim AvgZ As Single = 0
		Dim mPixel As PointF = Nothing
		Dim Rad As Single
		Dim XWidth As Single
		Dim Conv As Single


		'If Region is outside the bounds of the images
		If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
		If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

		'If NbrCols = 1 and NbrRows = 1, the return just that one value
		If (NbrCols = 1) And (NbrRows = 1) Then	'Return a single value
			' Absolute values are taken before averaging, so opposite-signed pixels do not cancel.
			' For example, -5 and 5 average to 5, not 0.
			AvgY = Math.Abs(mTrisY(0, 0))
			If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
				AvgX += Math.Abs(mTrisX(0, 0))
				AvgZ += Math.Abs(mTrisZ(0, 0))
			End If
			PixelCount = 1
		Else
			If (Region.Width < 1) And (Region.Height < 1) Then
				mPixel.X = (Region.Left + Region.Right) / 2
				mPixel.Y = (Region.Top + Region.Bottom) / 2
				PixelCount = 1
				' Each component of the interpolated colour is made positive separately.
				Return New CIEColor(Math.Abs(Me.GetColor(mPixel.X, mPixel.Y).X), Math.Abs(Me.GetColor(mPixel.X, mPixel.Y).Y), Math.Abs(Me.GetColor(mPixel.X, mPixel.Y).Z))
			End If

			'If Region is greater than a 50 unit square
			If Region.Width > 50 Then
				' Uses the absolute-value block helper; the per-channel count handling matches
				' GetColorInCircle1.
				AvgY = GetABSBlockSumCircle(mTrisY, Region, PixelCount)
				If PixelCount = 0 Then
					AvgY = 0
				Else
					AvgY = AvgY / PixelCount
				End If
				If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
					AvgX = GetABSBlockSumCircle(mTrisX, Region, PixelCount)
					If PixelCount = 0 Then
						AvgX = 0
					Else
						AvgX = AvgX / PixelCount
					End If
					AvgZ = GetABSBlockSumCircle(mTrisZ, Region, PixelCount)
					If PixelCount = 0 Then
						AvgZ = 0
					Else
						AvgZ = AvgZ / PixelCount
					End If
				End If
			Else
				PixelCount = 0
				Dim SumY As Double = 0
				Dim SumX As Double = 0
				Dim SumZ As Double = 0
				mPixel.X = (Region.Left + Region.Right) / 2
				mPixel.Y = (Region.Top + Region.Bottom) / 2
				Rad = Region.Width / 2
				Dim RadSq As Double = Rad * Rad

				Dim iy As Int32 = Math.Max(0, CInt((mPixel.Y - Rad) + 0.49999))
				iy = Math.Min(iy, mTrisY.GetUpperBound(1))
				Dim y As Int32
				Dim ey As Int32 = Math.Max(0, CInt((mPixel.Y + Rad) - 0.49999))
				ey = Math.Min(ey, mTrisY.GetUpperBound(1))
				For y = iy To ey
					XWidth = Math.Sqrt(RadSq - CSng((y - mPixel.Y) ^ 2))
					Dim ix As Int32
					Dim ex As Int32
					If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
						ix = Int(mPixel.X + 0.999999)
						ex = Int(mPixel.X)
					Else
						ix = Int(mPixel.X - XWidth + 0.999999)
						ex = Int(mPixel.X + XWidth)
					End If
					ix = Math.Max(0, ix)
					ix = Math.Min(mTrisY.GetUpperBound(0), ix)
					ex = Math.Max(0, ex)
					ex = Math.Min(mTrisY.GetUpperBound(0), ex)
					Dim x As Int32
					For x = ix To ex
						SumY += Math.Abs(mTrisY(x, y))
						PixelCount += 1
						If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
							SumX += Math.Abs(mTrisX(x, y))
							SumZ += Math.Abs(mTrisZ(x, y))
						End If
					Next x
				Next y
				If PixelCount <> 0 Then
					AvgX = SumX / PixelCount
					AvgY = SumY / PixelCount
					AvgZ = SumZ / PixelCount
				End If
			End If
		End If


		Conv = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
		Return New CIEColor(AvgX * mTrisScaleFactor * Conv, AvgY * mTrisScaleFactor * Conv, AvgZ * mTrisScaleFactor * Conv)
	End Function

	''' <summary>
	''' Counts the pixels a circular region would cover without reading their values.
	''' </summary>
	Public Function GetPixelCountInCircle(ByVal Region As RectangleF) As Int32
		Dim AvgY As Single = 0
		Dim mPixel As PointF = Nothing

		' A region smaller than one pixel counts as a single sample, matching the interpolated
		' path of the averaging methods.
		If (Region.Width < 1) And (Region.Height < 1) Then Return 1

		Dim PixelCount As Int32
		If Region.Width > 50 Then
			' The block sum is discarded, and only the count it sets in PixelCount is kept.
			AvgY = GetBlockSumCircle(mTrisY, Region, PixelCount)
		Else
			PixelCount = 0
			mPixel.X = (Region.Left + Region.Right) / 2
			mPixel.Y = (Region.Top + Region.Bottom) / 2
			Dim Rad As Single = Region.Width / 2
			Dim RadSq As Double = Rad * Rad

			' Row limits here are rounded to the nearest integer rather than to the inward ceiling
			' and floor of GetColorInCircle1. The count can therefore include edge rows or columns
			' that the averaging methods leave out.
			Dim iy As Int32 = Math.Max(0, CInt(mPixel.Y - Rad))
			iy = Math.Min(iy, mTrisY.GetUpperBound(1))
			Dim y As Int32
			Dim ey As Int32 = Math.Max(0, CInt(mPixel.Y + Rad))
			ey = Math.Min(ey, mTrisY.GetUpperBound(1))
			For y = iy To ey

				Dim XWidth As Single = Math.Sqrt(RadSq - CSng((y - mPixel.Y) ^ 2))
				Dim ix As Int32
				Dim ex As Int32
				If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
					' Implicit Single-to-Int32 conversion rounds to the nearest integer, with
					' halves going to even.
					ix = mPixel.X
					ex = mPixel.X
				Else
					ix = mPixel.X - XWidth
					ex = mPixel.X + XWidth
				End If
				ix = Math.Max(0, ix)
				ix = Math.Min(mTrisY.GetUpperBound(0), ix)
				ex = Math.Max(0, ex)
				ex = Math.Min(mTrisY.GetUpperBound(0), ex)
				Dim x As Int32
				For x = ix To ex
					PixelCount += 1
				Next x
			Next y
		End If
		Return PixelCount
	End Function


	''' <summary>
	''' Averages the region after mapping each pixel through the transformation T. Each pixel
	''' position is sampled by its nearest neighbour, not interpolated.
	''' </summary>
	Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF, ByVal T As Transformation) As CIEColor


		Dim AvgX As Single = 0
		Dim AvgY As Single = 0
		Dim AvgZ As Single = 0

		' With no transformation, this falls back to the untransformed average.
		If T Is Nothing Then Return Me.GetColorInCircle(Region)

		Dim Col As Int32
		Dim Row As Int32
		Dim mPoint As New Vector(2)

		' Only an exactly zero-size region takes the single-point path. Any larger region, even
		' one under a pixel, is scanned.
		If ((Region.Width = 0) And (Region.Height = 0)) Then
			If ((Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0))) Then Return New CIEColor(0, 0, 0)
			If ((Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1))) Then Return New CIEColor(0, 0, 0)

			' The pixel is converted to scaled coordinates centred on (mCenterCol, mCenterRow),
			' with rows negated so that up is positive, as T expects.
			mPoint.C(0) = (Region.Left - mCenterCol) * mScaleFactorCol
			mPoint.C(1) = (mCenterRow - Region.Top) * mScaleFactorRow

			mPoint.Transform(T)
			' Inverts the conversion and rounds to the nearest pixel. For example, centre column
			' 100, scale 0.5 and C(0) = 5 map back to column 110.
			Col = Math.Round(mCenterCol + (mPoint.C(0) / mScaleFactorCol))
			Row = Math.Round(mCenterRow - (mPoint.C(1) / mScaleFactorRow))

			If ((Col >= 0) And (Col <= mTrisY.GetUpperBound(0)) And (Row >= 0) And (Row <= mTrisY.GetUpperBound(1))) Then
				AvgY = mTrisY(Col, Row)
				If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
					AvgX = mTrisX(Col, Row)
					AvgZ = mTrisZ(Col, Row)
				End If
			End If
		Else

			Dim PixelCount As Int32 = 0


			Dim mPixel As New Drawing.PointF

			Dim Rad As Single
			Dim EndX As Int32
			Dim XWidth As Single
			Dim StartY As Int32
			Dim EndY As Int32
			Dim SumY As Double = 0
			Dim SumX As Double = 0
			Dim SumZ As Double = 0
			Dim RowCoord As Single

			mPixel.X = (Region.Left + Region.Right) / 2
			mPixel.Y = (Region.Top + Region.Bottom) / 2
			Rad = Region.Width / 2
			Dim RadSq As Double = Rad * Rad

			' These row limits are not clamped to the image. Out-of-image rows are filtered after
			' transformation instead, since T can bring them inside.
			StartY = (mPixel.Y - Rad) + 0.49999
			EndY = (mPixel.Y + Rad) - 0.49999

			Dim LoopRow As Int32
			For LoopRow = StartY To EndY
				XWidth = Math.Sqrt(RadSq - CSng((LoopRow - mPixel.Y) ^ 2))
				Dim StartingX As Int32
				If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
					StartingX = Int(mPixel.X + 0.999999)
					EndX = Int(mPixel.X)
				Else
					StartingX = Int(mPixel.X - XWidth + 0.999999)
					EndX = Int(mPixel.X + XWidth)
				End If
				' The row coordinate is the same for the whole scan line, so it is computed once
				' per row.
				RowCoord = (mCenterRow - LoopRow) * mScaleFactorRow

				Dim LoopCol As Int32
				For LoopCol = StartingX To EndX

					mPoint.C(0) = (LoopCol - mCenterCol) * mScaleFactorCol
					mPoint.C(1) = RowCoord

					mPoint.Transform(T)
					Col = Math.Round(mCenterCol + (mPoint.C(0) / mScaleFactorCol))
					Row = Math.Round(mCenterRow - (mPoint.C(1) / mScaleFactorRow))

					' Mapped pixels that land outside the array are skipped and not counted, so
					' the average uses only samples that exist.
					If ((Col >= 0) And (Col <= mTrisY.GetUpperBound(0)) And (Row >= 0) And (Row <= mTrisY.GetUpperBound(1))) Then

						SumY += mTrisY(Col, Row)
						PixelCount += 1
						If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
							SumX += mTrisX(Col, Row)
							SumZ += mTrisZ(Col, Row)
						End If
					End If
				Next LoopCol
			Next LoopRow
			If PixelCount <> 0 Then
				AvgX = SumX / PixelCount
				AvgY = SumY / PixelCount
				AvgZ = SumZ / PixelCount
			End If

		End If

		Dim Conv As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)


		Return New CIEColor(AvgX * mTrisScaleFactor * Conv, AvgY * mTrisScaleFactor * Conv, AvgZ * mTrisScaleFactor * Conv)


	End Function

	''' <summary>
	''' Return average CIEColor value within circular or elliptical region that is above specified threshold
	''' </summary>
	''' <param name="Region">Region.Left and Region.Right represent left and right side of Image array.  Region.Top and Region.Button represent top and bottom of Image array.</param>
	''' <param name="Threshold">If Absolute = False then Threshold represents a percentage of the maximum value within the circular region.  Otherwise Threshold represents an absolute Luminance value.</param>
	''' <returns>Average Color value of pixels that meet threshold conditions</returns>    
	''' <CreatedDate>02/16/2010</CreatedDate>
	Friend Overrides Function GetThresholdedColorInCircle(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

		' Raw-unit threshold and running maximum; both are Short, so threshold values are rounded
		' when converted to raw units.
		Dim AvgX As Single = 0
		Dim AvgY As Single = 0
		Dim AvgZ As Single = 0
		Dim mScaleY As Short = 0
		Dim mThreshY As Short = 0
		Dim PixelCount As Int32 = 0

		Dim mPixel As New Drawing.PointF

		' Conv is needed before the scan because an absolute threshold is converted into raw units
		' with it.
		Dim Conv As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

		'If Region is outside the bounds of the Tristimulus array
		If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
		If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)


		If (Region.Width < 1) And (Region.Height < 1) Then
			mPixel.X = (Region.Left + Region.Right) / 2
			mPixel.Y = (Region.Top + Region.Bottom) / 2
			Dim Temp As CIEColor = Me.GetColor(mPixel.X, mPixel.Y)
			If Absolute Then
				' Absolute mode compares the interpolated colour's Lv against Threshold.
				If Temp.Lv < Threshold Then Return New CIEColor(0, 0, 0) Else Return Temp
			Else
				' A single sample is its own maximum, so it passes any relative threshold of 1 or
				' less.
				If Threshold <= 1 Then Return Temp Else Return New CIEColor(0, 0, 0)
			End If
		End If

		'If Region is greater than a 50 unit square
		If Region.Width > 50 Then
			If Absolute Then
				' Converts the threshold to raw units. For example, Threshold 50 with factor 0.01
				' and Conv 1 gives 5000.
				mThreshY = Threshold / (mTrisScaleFactor * Conv)
			Else
				' Relative mode treats Threshold as a fraction of the largest raw Y in the circle.
				' For example, a maximum of 20000 and Threshold 0.5 give 10000.
				mScaleY = GetMaxValueInCircle(mTrisY, Region, Nothing)
				mThreshY = mScaleY * Threshold
			End If
			If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
				' Pixel selection is handed to GetBlockAvgCircle. AvgX and AvgZ are passed along
				' with the three arrays.
				AvgY = GetBlockAvgCircle(mTrisX, mTrisY, mTrisZ, Region, mThreshY, PixelCount, AvgX, AvgZ)
			Else
				AvgY = GetBlockAvgCircle(mTrisY, Region, mThreshY, PixelCount)
			End If
		Else
			Dim mPixelCount As Int32 = 0
			Dim SumY As Double = 0
			Dim SumX As Double = 0
			Dim SumZ As Double = 0
			mPixel.X = (Region.Left + Region.Right) / 2
			mPixel.Y = (Region.Top + Region.Bottom) / 2
			Dim XWidth As Single
			Dim Rad As Single = Region.Width / 2
			Dim RadSq As Double = Rad * Rad


			' Math.Max resolves to the Single overload here, and assigning the result to Int32
			' rounds to the nearest integer.
			Dim iy As Int32 = Math.Max(0, mPixel.Y - Rad)
			iy = Math.Min(iy, mTrisY.GetUpperBound(1))
			Dim y As Int32
			Dim ey As Int32 = Math.Max(0, mPixel.Y + Rad)
			ey = Math.Min(ey, mTrisY.GetUpperBound(1))

			If Absolute Then
				mThreshY = Threshold / (mTrisScaleFactor * Conv)
			Else
				' First pass, relative mode only: finds the largest raw Y on the same chords as
				' the summing pass.
				For y = iy To ey
					XWidth = Math.Sqrt(RadSq - CSng((y - mPixel.Y) ^ 2))
					Dim ix As Int32
					Dim ex As Int32
					If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
						ix = mPixel.X
						ex = mPixel.X
					Else
						ix = mPixel.X - XWidth
						ex = mPixel.X + XWidth
					End If
					ix = Math.Max(0, ix)
					ix = Math.Min(mTrisY.GetUpperBound(0), ix)
					ex = Math.Max(0, ex)
					ex = Math.Min(mTrisY.GetUpperBound(0), ex)
					Dim x As Int32
					For x = ix To ex
						' The maximum starts at 0, so an all-negative region ends with a threshold
						' of 0 and no pixel passes.
						If mTrisY(x, y) > mScaleY Then mScaleY = mTrisY(x, y)
					Next x
				Next y
				mThreshY = mScaleY * Threshold
			End If

			For y = iy To ey
				XWidth = Math.Sqrt(RadSq - CSng((y - mPixel.Y) ^ 2))
				Dim ix As Int32
				Dim ex As Int32
				If XWidth <= 0.5 Or Double.IsNaN(XWidth) Then
					ix = mPixel.X
					ex = mPixel.X
				Else
					ix = mPixel.X - XWidth
					ex = mPixel.X + XWidth
				End If
				ix = Math.Max(0, ix)
				ix = Math.Min(mTrisY.GetUpperBound(0), ix)
				ex = Math.Max(0, ex)
				ex = Math.Min(mTrisY.GetUpperBound(0), ex)
				Dim x As Int32
				For x = ix To ex
					' Selection is decided by Y alone; X and Z are summed for whichever pixels
					' pass on Y.
					If mTrisY(x, y) >= mThreshY Then
						SumY += mTrisY(x, y)
						mPixelCount += 1
						If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
							SumX += mTrisX(x, y)
							SumZ += mTrisZ(x, y)
						End If

					End If
				Next x
			Next y
			If mPixelCount <> 0 Then
				AvgX = SumX / mPixelCount
				AvgY = SumY / mPixelCount
				AvgZ = SumZ / mPixelCount
			End If
		End If


		' No passing pixels leaves the averages at 0, giving black.
		Return New CIEColor(AvgX * mTrisScaleFactor * Conv, AvgY * mTrisScaleFactor * Conv, AvgZ * mTrisScaleFactor * Conv)

	End Function


End Class
