' Fits a two-dimensional polynomial of total degree Degree to the pixel values of an image by
' least squares, then evaluates it to rebuild a smooth image at the original or a new size. Each
' constructor that takes an image precomputes centered power tables, accumulates the normal
' equations over the pixels and solves them through RiMatrix into mCoeff. The constructor that
' takes coefficients skips the fit and only rebuilds the tables. The term order, y power outer and
' x power inner, is shared by the fit and both Evaluate methods, and must stay identical there for
' the coefficients to line up.
Option Explicit On
Option Strict On

Imports System.Math

Public Class PolynomialSurfaceFit

#Region " --- Local "
	Private mDegree As Integer
	Private mCoeff() As Double
	Private xPowers(,) As Double
	Private yPowers(,) As Double
	Private mCenterRow As Double
	Private mCenterCol As Double
	Private mNbrCols As Integer
	Private mNbrRows As Integer
#End Region

	Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer)
		Me.New(ImgArr, Degree, False)
	End Sub

	Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer, ByVal NonZeroOnly As Boolean)
		' The center defaults to half the array size; a 10-row, 20-column image gives centerRow 5
		' and centerCol 10.
		mCenterRow = ImgArr.GetLength(0) / 2
		mCenterCol = ImgArr.GetLength(1) / 2
		mNbrCols = ImgArr.GetLength(1)
		mNbrRows = ImgArr.GetLength(0)

		If Degree < 0 Then Throw New ArgumentException("Degree Must be greater than or equal to zero")
		mDegree = Degree
		Call EvaluatePowers(mNbrCols, mNbrRows)
		Dim rowCnt, colCnt, i, j, n As Integer
		' Counts the terms x^i·y^j with i + j ≤ Degree. Degree 2 gives 3·4/2 = 6 terms, ordered 1,
		' x, x², y, xy, y².
		Dim nTerms As Integer = (mDegree + 1) * (mDegree + 2) \ 2
		Dim powerSum(,) As Double
		ReDim powerSum(nTerms - 1, nTerms - 1)
		Dim ImgTerm As Double
		Dim sumbf(nTerms - 1) As Double
		Dim xExp(nTerms - 1) As Integer
		Dim yExp(nTerms - 1) As Integer
		n = 0
		' Exponents of x and y for each term, in the order used by Evaluate
		For j = 0 To mDegree
			For i = 0 To mDegree - j
				xExp(n) = i
				yExp(n) = j
				n += 1
			Next
		Next
		' Accumulate the sums of the normal equations
		For rowCnt = 0 To mNbrRows - 1
			For colCnt = 0 To mNbrCols - 1
				ImgTerm = (ImgArr(rowCnt, colCnt))
				' With NonZeroOnly, pixels equal to zero add nothing to the sums, so they do not
				' pull the surface toward zero.
				If ImgTerm <> 0 OrElse Not NonZeroOnly Then
					For i = 0 To nTerms - 1
						' powerSum(i, j) sums the product of basis terms i and j over every used
						' pixel, and sumbf(i) sums basis term i times the pixel value. Together
						' they form the normal equations for the coefficients.
						Dim rowTerm As Double = xPowers(colCnt, xExp(i)) * yPowers(rowCnt, yExp(i))
						For j = 0 To nTerms - 1
							powerSum(i, j) += rowTerm * xPowers(colCnt, xExp(j)) * yPowers(rowCnt, yExp(j))
						Next
						sumbf(i) += rowTerm * ImgTerm
					Next
				End If
			Next
		Next

		' Solve the normal equations
		Dim Mtx As RiMatrix = New RiMatrix(powerSum)
		Dim mtxI As RiMatrix = Mtx.Inverse
		mCoeff = mtxI.Evaluate(sumbf)
	End Sub

	''' <summary>
	''' Performs the same fit as the previous constructor, but centers the power tables on the given
	''' column and row instead of the image midpoint.
	''' </summary>
	Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer, ByVal NonZeroOnly As Boolean, ByVal centerCol As Double, ByVal centerRow As Double)

		mCenterRow = centerRow
		mCenterCol = centerCol
		mNbrCols = ImgArr.GetLength(1)
		mNbrRows = ImgArr.GetLength(0)

		If Degree < 0 Then Throw New ArgumentException("Degree Must be greater than or equal to zero")
		mDegree = Degree
		Call EvaluatePowers(mNbrCols, mNbrRows)
		Dim rowCnt, colCnt, i, j, n As Integer
		Dim nTerms As Integer = (mDegree + 1) * (mDegree + 2) \ 2
		Dim powerSum(,) As Double
		ReDim powerSum(nTerms - 1, nTerms - 1)
		Dim ImgTerm As Double
		Dim sumbf(nTerms - 1) As Double
		Dim xExp(nTerms - 1) As Integer
		Dim yExp(nTerms - 1) As Integer
		n = 0
		' Exponents of x and y for each term, in the order used by Evaluate
		For j = 0 To mDegree
			For i = 0 To mDegree - j
				xExp(n) = i
				yExp(n) = j
				n += 1
			Next
		Next
		' Accumulate the sums of the normal equations
		For rowCnt = 0 To mNbrRows - 1
			For colCnt = 0 To mNbrCols - 1
				ImgTerm = (ImgArr(rowCnt, colCnt))
				If ImgTerm <> 0 OrElse Not NonZeroOnly Then
					For i = 0 To nTerms - 1
						Dim rowTerm As Double = xPowers(colCnt, xExp(i)) * yPowers(rowCnt, yExp(i))
						For j = 0 To nTerms - 1
							powerSum(i, j) += rowTerm * xPowers(colCnt, xExp(j)) * yPowers(rowCnt, yExp(j))
						Next
						sumbf(i) += rowTerm * ImgTerm
					Next
				End If
			Next
		Next

		' Solve the normal equations
		Dim Mtx As RiMatrix = New RiMatrix(powerSum)
		Dim mtxI As RiMatrix = Mtx.Inverse
		mCoeff = mtxI.Evaluate(sumbf)

	End Sub

	''' <summary>
	''' Rebuilds a fit from stored coefficients without image data. Coeff must follow the term order
	''' used by Evaluate and hold (degree + 1)(degree + 2)/2 values.
	''' </summary>
	Public Sub New(ByVal Coeff() As Double, ByVal degree As Integer, ByVal numCols As Integer, ByVal NumRows As Integer, ByVal centerCol As Double, ByVal centerRow As Double)
		mCoeff = Coeff
		mDegree = degree
		mCenterRow = centerRow
		mCenterCol = centerCol
		mNbrCols = numCols
		mNbrRows = NumRows
		Call EvaluatePowers(mNbrCols, mNbrRows)
	End Sub

	Public ReadOnly Property Coeff() As Double()
		Get
			Return mCoeff
		End Get
	End Property

	Public ReadOnly Property NbrCols() As Integer
		Get
			Return mNbrCols
		End Get
	End Property

	Public ReadOnly Property NbrRows() As Integer
		Get
			Return mNbrRows
		End Get
	End Property

	Public Property Degree() As Integer
		Get
			Return mDegree
		End Get
		Set(ByVal Value As Integer)
			mDegree = Value
		End Set
	End Property

	Public ReadOnly Property CenterCol() As Double
		Get
			Return mCenterCol
		End Get
	End Property

	Public ReadOnly Property CenterRow() As Double
		Get
			Return mCenterRow
		End Get
	End Property

	''' <summary>
	''' Power 0 returns 1 with no offset, while any positive power first subtracts mCenterCol.
	''' EvaluatePowers calls this for row indices as well, so both coordinates are measured from the
	''' column center.
	''' </summary>
	Private Function Pow(ByVal Value As Double, ByVal Power As Integer) As Double
		Dim val As Double = 1
		If Power > 0 Then
			Value -= mCenterCol
			Do While Power > 0
				val *= Value
				Power -= 1
			Loop
		End If
		Return val
	End Function

	Private Sub EvaluatePowers(ByVal NbrCols As Integer, ByVal NbrRows As Integer)
		' Builds tables of (index - center)^p for p = 0 to mDegree, so the fit and the integer
		' Evaluate only multiply looked-up values. The tables are sized from mDegree and the image
		' size at the time of this call.
		ReDim xPowers(NbrCols - 1, mDegree)
		ReDim yPowers(mNbrRows - 1, mDegree)
		For i As Integer = 0 To NbrCols - 1
			For j As Integer = 0 To mDegree
				xPowers(i, j) = Pow(i, j)
			Next
		Next
		For i As Integer = 0 To NbrRows - 1
			For j As Integer = 0 To mDegree
				yPowers(i, j) = Pow(i, j)
			Next
		Next
	End Sub

	Private Function Evaluate(ByVal x As Integer, ByVal y As Integer) As Single
		Dim sum As Double = 0
		Dim termNum As Integer = 0
		For j As Integer = 0 To mDegree
			For i As Integer = 0 To mDegree - j
				sum += mCoeff(termNum) * xPowers(x, i) * yPowers(y, j)
				termNum += 1
			Next
		Next
		' A sum below the most negative Single value is returned as 0 rather than converted.
		If sum < Single.MinValue Then Return 0
		Return CSng(sum)
	End Function

	''' <summary>
	''' Evaluates at any real coordinates by computing the powers directly instead of reading the
	''' tables, so points between or outside the pixels can be sampled.
	''' </summary>
	Public Function Evaluate(ByVal x As Double, ByVal y As Double) As Double
		Dim sum As Double = 0
		Dim termNum As Integer = 0
		For j As Integer = 0 To mDegree
			For i As Integer = 0 To mDegree - j
				sum += mCoeff(termNum) * Pow(x, i) * Pow(y, j)
				termNum += 1
			Next
		Next
		Return sum
	End Function

	Public Function FitImage() As Single(,)

		Dim ImgArr(0 To mNbrRows - 1, 0 To mNbrCols - 1) As Single
		For i As Integer = 0 To NbrRows - 1
			For j As Integer = 0 To NbrCols - 1
				ImgArr(i, j) = Evaluate(j, i)
			Next
		Next
		Return ImgArr
	End Function

	Public Function FitImage(ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer, Optional ByVal PositiveOnly As Boolean = False) As Single(,)
		Dim ImgArr(0 To NbrRowsNew - 1, 0 To NbrColsNew - 1) As Single

		' Maps new pixel indices onto the old grid so the first and last columns coincide. With
		' 100 old columns and 11 new ones, sx is 9.9, so new column 10 reads old column CInt(99) =
		' 99. Each value comes from the rounded original pixel, not from interpolation.
		Dim sx As Double = CDbl(mNbrCols - 1) / CDbl(NbrColsNew - 1)
		Dim sy As Double = CDbl(mNbrRows - 1) / CDbl(NbrRowsNew - 1)

		For rowNew As Integer = 0 To NbrRowsNew - 1
			Dim y As Integer = CInt(rowNew * sy)
			For colNew As Integer = 0 To NbrColsNew - 1
				Dim PixelValueNew As Single
				Dim x As Integer = CInt(colNew * sx)
				PixelValueNew = Evaluate(x, y)
				If PositiveOnly Then
					' PositiveOnly clamps negative fitted values to zero.
					PixelValueNew = Math.Max(0, PixelValueNew)
				End If

				ImgArr(rowNew, colNew) = PixelValueNew
			Next
		Next

		Return ImgArr

	End Function

End Class
