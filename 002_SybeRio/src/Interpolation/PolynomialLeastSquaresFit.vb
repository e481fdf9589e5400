Option Strict On

Namespace Interpolation

    ''' <summary>
    ''' Computes the best fit polynomial of a set of XY points using 
    ''' the method of least squares.
    ''' </summary>
    ''' <remarks>The results of this calculation may be extrapolated to any
    ''' X value.</remarks>
    Public Class PolynomialLeastSquaresFit

#Region " --- Local "
#Region " Data Variables "

        Private mExtrapolate As Boolean
        Private mDegree As Integer
        ''' <summary>
        ''' Coefficients sit at indices 1 To Degree + 1 and index 0 stays 0, so a degree-2 fit gives
        ''' an array of length 4. The array is Nothing until ComputeLeastSquares runs.
        ''' </summary>
        Private mC() As Double

#End Region

#Region " Constructors / Destructors "

        ''' <summary>
        ''' This constructor leaves Degree at 0 and Extrapolate False, unlike the one taking a
        ''' degree.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Constructs a least squares fit object using the specified polynomial degree
        ''' </summary>
        Public Sub New(ByVal Degree As Integer)
            mExtrapolate = True
            Me.Degree = Degree
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns True if values can be extrapolated from the least squares fit.
        ''' </summary>
        ''' <remarks>Extrapolated values outside the original range may fall far 
        ''' from the original data set.</remarks>
        Public Property Extrapolate() As Boolean
            Get
                Return mExtrapolate
            End Get
            Set(ByVal value As Boolean)
                mExtrapolate = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the degree of the polynomial calculated by the least 
        ''' squares algorithm
        ''' </summary>
        Public Property Degree() As Integer
            Get
                Return mDegree
            End Get
            Set(ByVal value As Integer)
                mDegree = value
            End Set
        End Property
#End Region
#End Region

        ''' <summary>
        ''' Evaluates the polynomial over a range of points.
        ''' </summary>
        ''' <param name="Crv">The 2-dimensional array of XY points</param>
        ''' <param name="xBeg">The beginning X point</param>
        ''' <param name="xEnd">The ending X point</param>
        ''' <param name="xStep">The step between X points as the function 
        ''' evaluates</param>
        ''' <returns>An array of PointF structures that specify the 2-dimensional
        ''' points evaluated from the polynomial.</returns>
        Public Function EvaluatePolynomial(ByRef Crv() As Drawing.PointF, ByVal xBeg As Single, ByVal xEnd As Single, ByVal xStep As Single) As Drawing.PointF()
            ' Crv is only checked for Nothing or empty; the values come from the coefficients of
            ' the last ComputeLeastSquares call, not from refitting Crv.
            Return PolynomialLeastSquaresCurve(Crv, xBeg, xEnd, xStep)
        End Function

        ''' <summary>
        ''' Evaluates the polynomial at the specified X point.
        ''' </summary>
        ''' <param name="Crv">The 2-dimensional array of XY points.</param>
        ''' <param name="x">The X value used to evaluate the polynomial.</param>
        ''' <returns>Returns the Y value of the polynomial.</returns>
        Public Function EvaluatePolynomial(ByRef Crv() As Drawing.PointF, ByVal x As Single) As Single
            ' A negative step makes the curve routine evaluate the single point xBeg, so cpArr
            ' always has exactly one element.
            Dim cpArr() As Drawing.PointF = PolynomialLeastSquaresCurve(Crv, x, x, -1.0)
            Dim outPt As Drawing.PointF = cpArr(0)
            Return outPt.Y
        End Function

        ''' <summary>
        ''' Evaluates the polynomial over a range of points.
        ''' </summary>
        ''' <param name="Crv">The 2-dimensional array of polynomial XY points.</param>
        ''' <param name="xBeg">The beginning X point.</param>
        ''' <param name="xEnd">The ending X point.</param>
        ''' <param name="xStep">The step between X points as the function 
        ''' evaluates.</param>
        ''' <returns>An array of PointF structures that specify the 2-dimensional
        ''' points evaluated from the polynomial.</returns>
        Public Function EvaluatePolynomial(ByRef Crv() As Drawing.Point, ByVal xBeg As Single, ByVal xEnd As Single, ByVal xStep As Single) As Drawing.PointF()
            Dim Crv1() As Drawing.PointF = Array.ConvertAll(Crv, New Converter(Of Drawing.Point, Drawing.PointF)(AddressOf Converter.PointToPointF))
            Return EvaluatePolynomial(Crv1, xBeg, xEnd, xStep)
        End Function

        ''' <summary>
        ''' Computes the best least squares fit for the specified data.
        ''' </summary>
        ''' <param name="Crv">The 2-dimensional array of XY points</param>
        ''' <returns>A double array containing the polynomial coefficients of the 
        ''' least squares fit.</returns>
        ''' <remarks>The least squares fit is computed by solving the normal
        ''' equations.</remarks>
        Public Function ComputeLeastSquares(ByRef Crv() As Drawing.PointF) As Double()
            ' The returned array is the same instance as Coefficients and the one used by later
            ' evaluations, so changing its elements changes those results.
            mC = ComputeCoefficients(Crv, mDegree)
            Return mC
        End Function

        ''' <summary>
        ''' Gets least squares coefficients.
        ''' </summary>
        Public ReadOnly Property Coefficients() As Double()
            Get
                Return mC
            End Get
        End Property

        ''' <summary>
        ''' Computes the polynomial least squares curve, based on the degree in mDegree.
        ''' It then computes the value of the polynomial for all x values from
        ''' CrvBeg to CrvEnd, at an increment of crvStep.  
        ''' </summary>
        ''' <param name="Crv">The original curve containing the original points.</param>
        ''' <param name="xBeg">The beginning value for CurveArr in X units.</param>
        ''' <param name="xEnd">The final value for CurveArr in X units.</param>
        ''' <param name="xStep">The step value in X units.</param>
        Private Function PolynomialLeastSquaresCurve(ByRef Crv() As Drawing.PointF, ByVal xBeg As Double, ByVal xEnd As Double, ByVal xStep As Double) As Drawing.PointF()
            ' The order of the polynomial is laid out in mdegree, from which the length of mC is derived.
            ' mC is a one-dimensional array that holds the coefficients at indices 1 To mDegree + 1.
            If Crv Is Nothing OrElse Crv.Length = 0 Then Return Nothing
            Dim x As Double
            Dim y As Double
            Dim mPtArrLen As Integer

            ' The raised degree is stored in the field, so it persists for later calls.
            If Me.mDegree < 1 Then
                Me.mDegree = 1
            End If
            ' A zero step makes the count infinite or NaN, and CInt then throws an
            ' OverflowException.
            If xStep < 0 Then
                mPtArrLen = 1
            Else
                ' Example: xBeg 0, xEnd 10, xStep 2.5 gives 10 / 2.5 + 1 = 5 points at 0, 2.5, 5,
                ' 7.5 and 10.
                mPtArrLen = CInt(((xEnd - xBeg) / xStep) + 1.0!)
            End If
            Dim PtArr(0 To mPtArrLen - 1) As Drawing.PointF
            Dim Index As Integer
            If xStep < 0 Then
                ' Set Y = the polynomial evaluated for X and exit.
                y = EvaluatePolynomial(xBeg, Me.mC)
                PtArr(0).X = CSng(xBeg)
                PtArr(0).Y = CSng(y)
                Return PtArr
            End If
            For x = xBeg To xEnd Step xStep
                y = EvaluatePolynomial(x, Me.mC)
                PtArr(Index).X = CSng(x)
                PtArr(Index).Y = CSng(y)
                Index += 1
            Next
            If Index < PtArr.Length Then ReDim Preserve PtArr(0 To Index - 1)
            Return PtArr
        End Function

        ''' <summary>
        ''' Gets the polynomial values of Y for X.
        ''' </summary>
        ''' <param name="x">The X value for which Y will be calculated.</param>
        ''' <param name="C">The array containing the least squares coefficients.</param>
        Private Function EvaluatePolynomial(ByVal x As Double, ByRef C() As Double) As Double
            ' Using x and solving for y from the order of the coefficients in C.
            Dim y As Double
            Dim i As Integer
            Dim Term As Double
            ' C(1) is the constant term; C(0) is never read.
            y = C(1)
            For i = 1 To C.Length - 2
                ' Term is set equal to x ^ i
                Term = Math.Pow(x, i)
                y += C(i + 1) * Term
            Next
            Return y
        End Function

        ''' <summary>
        ''' Computes the least squares fit of the polynomial.
        ''' </summary>
        ''' <param name="Crv">The array containing the two-dimensional XY points</param>
        ''' <param name="Degree">The degree of the polynomial</param>
        ''' <returns>An array containing the coefficients of the least squares
        ''' fit</returns>
        ''' <remarks>This function solves the normal equations to determine the 
        ''' coefficients of the polynomial holding Y = C(1) +  C(2) * X + C(3) * X ^ 2 + ...
        ''' </remarks>
        Private Function ComputeCoefficients(ByRef Crv() As Drawing.PointF, ByVal Degree As Integer) As Double()

            Dim coeffCnt As Integer = Degree + 1
            Dim Term(,) As Double
            Dim A(,) As Double
            Dim B() As Double
            Dim Power As Integer
            Dim Cnt As Integer
            Dim i, j As Integer

            ' The normal equations need sums of x up to the power 2 * Degree, so a degree-2 fit
            ' stores powers 0 to 4 for every point.
            ReDim Term(2 * Degree, Crv.Length - 1)

            ' Term contains (x ^ Power) for 0 <= Power <= 2 * Degree

            For Cnt = 0 To Crv.Length - 1
                For Power = 0 To 2 * Degree
                    ' Build up these values iteratively:  x ^ Power = x ^ (Power - 1) * x
                    If Power = 0 Then
                        ' Power 0 is set to 1 even when x is 0, so the constant column is never
                        ' zero.
                        Term(Power, Cnt) = 1
                    Else
                        Term(Power, Cnt) = Term(Power - 1, Cnt) * Crv(Cnt).X
                    End If
                Next
            Next

            ' The number of coefficients to be determined = Degree + 1.
            ReDim A(coeffCnt - 1, coeffCnt - 1) ' A is symmetrical and contains the sums of x ^ (i + j).
            ReDim B(coeffCnt - 1)                ' B contains the sums of x ^ i times Y.

            For i = 0 To coeffCnt - 1
                For Cnt = 0 To Crv.Length - 1
                    For j = 0 To coeffCnt - 1
                        ' A(i, j) sums x ^ (i + j) and B(i) sums x ^ i * y. Example for degree 1
                        ' and points (0, 1), (1, 3), (2, 5): A = [[3, 3], [3, 5]], B = [9, 13],
                        ' giving Y = 1 + 2 * X.
                        A(i, j) = A(i, j) + Term(i + j, Cnt)
                    Next
                    B(i) = B(i) + Term(i, Cnt) * Crv(Cnt).Y
                Next
            Next

            Dim m As New RiMatrix(A)
            Dim Solution() As Double = m.Inverse.Evaluate(B)
            ' The coefficients are stored from index 1: Y = C(1) + C(2) * X + ...
            Dim C(coeffCnt) As Double
            ' Shifting by one puts the constant term at C(1), matching EvaluatePolynomial.
            Array.Copy(Solution, 0, C, 1, coeffCnt)
            Return C
        End Function

        ''' <summary>
        ''' Only blocks that fit fully inside the image are processed; rows or columns past the last
        ''' block start keep their values. ImgArr is changed in place and the same array is
        ''' returned.
        ''' </summary>
        Public Function BestFitImage(ByRef ImgArr(,) As Single, ByVal BlockSize As Drawing.Size, ByVal StepSize As Drawing.Size) As Single(,)

            Dim ColID As Integer
            Dim RowID As Integer
            Dim vc As Integer
            Dim hc As Integer
            Dim crv() As Drawing.PointF
            Dim PLSF As Interpolation.PolynomialLeastSquaresFit
            ' The crop buffer is reused across blocks; every cell is overwritten before each use.
            Dim ImgCrop(0 To BlockSize.Height - 1, 0 To BlockSize.Width - 1) As Single
            Dim Value As Single
            Dim x As Single
            Dim y As Single
            Dim ScaleX As Single
            Dim ScaleY As Single

            ' StepSize components must be positive: a zero Step in the loops below never advances.
            ScaleX = CSng(Math.Sqrt(2) / StepSize.Width)
            ScaleY = CSng(Math.Sqrt(2) / StepSize.Height)
            ' Example: 10 rows, block height 4 and step 3 give block starts 0, 3 and 6; with step
            ' 4 the starts are 0 and 4, so rows 8 and 9 stay untouched.
            For RowID = 0 To ImgArr.GetLength(0) - BlockSize.Height Step StepSize.Height
                For ColID = 0 To ImgArr.GetLength(1) - BlockSize.Width Step StepSize.Width

                    ' Get the current block
                    For vc = 0 To BlockSize.Height - 1
                        For hc = 0 To BlockSize.Width - 1
                            ImgCrop(vc, hc) = ImgArr(vc + RowID, hc + ColID)
                        Next
                    Next

                    ' Row fit
                    For vc = 0 To BlockSize.Height - 1
                        crv = GetRowCurve(ImgCrop, vc)
                        ' A fresh degree-1 fit is computed for each row of the block.
                        PLSF = New PolynomialLeastSquaresFit(1)
                        Dim Coeffs() As Double = PLSF.ComputeLeastSquares(crv)

                        For hc = 0 To BlockSize.Width - 1
                            ' Offsets are centred on the block: for a height of 8, vc - 4 runs
                            ' from -4 to 3, so the divided value runs from -0.5 to 0.375 before
                            ' scaling.
                            x = (ScaleX * (vc - CSng(BlockSize.Height / 2))) / BlockSize.Height
                            y = (ScaleY * (hc - CSng(BlockSize.Width / 2))) / BlockSize.Width
                            Value = ScaleChange(x, y, Coeffs) + ScaleChange(y, x, Coeffs)
                            ' Negative fitted values are clamped to zero.
                            Value = Math.Max(0.0!, Value)
                            ' Results go straight back into ImgArr, so when StepSize is smaller
                            ' than BlockSize a later overlapping block reads values already
                            ' replaced by an earlier one.
                            ImgArr(vc + RowID, hc + ColID) = Value
                        Next
                    Next

                Next
            Next

            Return ImgArr
        End Function

    End Class

End Namespace
