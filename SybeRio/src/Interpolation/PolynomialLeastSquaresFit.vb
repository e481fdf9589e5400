Imports System.Drawing

Namespace Interpolation

''' <summary>
''' Coefficient i multiplies x^i. The fit is cached in mC until the degree changes.
''' </summary>
Public Class PolynomialLeastSquaresFit
    'used to perform a least-squares polynomial fit to a single x vs y function
    'allows extrapolation or not, when x is outside of the fit range y will simply
    'be assigned the nearest value from the data

    Private mExtrapolate As Boolean 'Whether or not extrapolation is used for values below the range
    Private mDegree As Integer 'degree of the polynomial
    Private mC() As Double 'array of Coefficients

    'Constructors
    Public Sub New()
        mExtrapolate = True
        mDegree = 5
        mC = Nothing
    End Sub
    Public Sub New(ByVal Degree As Integer)
        ' Only this constructor clamps the degree; the Degree setter does not.
        If Degree < 0 Then Degree = 0
        mExtrapolate = True
        mDegree = Degree
        mC = Nothing
    End Sub
    'Properties
    Public Property Extrapolate() As Boolean
        Get
            Return mExtrapolate
        End Get
        Set(ByVal Value As Boolean)
            mExtrapolate = Value
        End Set
    End Property
    Public Property Degree() As Integer
        Get
            Return mDegree
        End Get
        Set(ByVal Value As Integer)
            mDegree = Value
            mC = Nothing 'destroy the current coefficients since the degree has now changed
        End Set
    End Property

    'Functions
    Public Overloads Function EvaluatePolynomial(ByRef Crv() As PointF, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        'This function returns a PointF array of the evaluated polynomial
        Return PolynomialLeastSquaresCurve(Crv, xbeg, xend, xstep)
    End Function
    ''' <summary>
    ''' Crv is used only when there is no usable fit cached. With a fit cached, a different curve is
    ''' evaluated against the old fit.
    ''' </summary>
    Public Overloads Function EvaluatePolynomial(ByRef Crv() As PointF, ByVal x As Single) As Single
        'determines the least squares curve for the passed data if necessary, then fits an interpolated value for x
        If mC Is Nothing Then
            mC = LeastSquares(Crv, mDegree)
        Else
            Dim Sum As Double = 0
            For i As Integer = 0 To mC.GetUpperBound(0)
                Sum += mC(i)
            Next
            ' All-zero coefficients are what a failed inverse returns, so they are treated as "no
            ' fit".
            If Sum = 0 Or mC.GetUpperBound(0) <> mDegree Then 'recalculate
                mC = LeastSquares(Crv, mDegree)
            End If
        End If
        Return CSng(EvaluatePolynomial(x, mC))
    End Function
    Public Overloads Function EvaluatePolynomial(ByRef Crv() As Point, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        'This function returns a PointF array of the evaluated polynomial
        Dim NewCrv() As PointF = CommonInterpolationFunctions.ConvertToFloat(Crv)
        Return EvaluatePolynomial(NewCrv, xbeg, xend, xstep)
    End Function
    ''' <summary>
    ''' Always refits, whatever is cached.
    ''' </summary>
    Public Function ComputeLeastSquares(ByRef Crv() As PointF) As Double()
        'returns the coefficients of the least squares for the degree set if no coefficients
        'have previously been calculated
        mC = LeastSquares(Crv, mDegree)
        Return mC
    End Function

    Public ReadOnly Property Coefficients() As Double()
        Get
            Return mC
        End Get
    End Property

    ''' <summary>
    ''' Smooth copy of an image (indexed column, row): a window of BlockSize moves over the image in
    ''' steps of StepSize, each row of the window and then each column of that result is replaced
    ''' by its least-squares polynomial of this fit's degree, and where windows overlap their values
    ''' are averaged. Pixels no window covers keep their value.
    ''' </summary>
    Public Function BestFitImage(ByRef ImgArr(,) As Single, ByVal BlockSize As Size, ByVal StepSize As Size) As Single(,)
        Dim Cols As Integer = ImgArr.GetLength(0)
        Dim Rows As Integer = ImgArr.GetLength(1)
        Dim bw As Integer = Math.Min(Math.Max(BlockSize.Width, mDegree + 1), Cols)
        Dim bh As Integer = Math.Min(Math.Max(BlockSize.Height, mDegree + 1), Rows)
        Dim sx As Integer = Math.Max(1, StepSize.Width)
        Dim sy As Integer = Math.Max(1, StepSize.Height)
        Dim Sum(Cols - 1, Rows - 1) As Double
        Dim Count(Cols - 1, Rows - 1) As Integer
        Dim Block(bw - 1, bh - 1) As Double
        Dim Fit As New PolynomialLeastSquaresFit(mDegree)
        For Row0 As Integer = 0 To Rows - bh Step sy
            For Col0 As Integer = 0 To Cols - bw Step sx
                For y As Integer = 0 To bh - 1
                    Dim Crv(bw - 1) As PointF
                    For x As Integer = 0 To bw - 1
                        Crv(x) = New PointF(x, ImgArr(Col0 + x, Row0 + y))
                    Next
                    Dim C() As Double = Fit.ComputeLeastSquares(Crv)
                    For x As Integer = 0 To bw - 1
                        Block(x, y) = EvaluatePolynomial(x, C)
                    Next
                Next
                For x As Integer = 0 To bw - 1
                    Dim Crv(bh - 1) As PointF
                    For y As Integer = 0 To bh - 1
                        Crv(y) = New PointF(y, CSng(Block(x, y)))
                    Next
                    Dim C() As Double = Fit.ComputeLeastSquares(Crv)
                    For y As Integer = 0 To bh - 1
                        Sum(Col0 + x, Row0 + y) += EvaluatePolynomial(y, C)
                        Count(Col0 + x, Row0 + y) += 1
                    Next
                Next
            Next
        Next
        Dim Result(Cols - 1, Rows - 1) As Single
        For x As Integer = 0 To Cols - 1
            For y As Integer = 0 To Rows - 1
                Result(x, y) = If(Count(x, y) > 0, CSng(Sum(x, y) / Count(x, y)), ImgArr(x, y))
            Next
        Next
        Return Result
    End Function

    'Private functions
    Private Function PolynomialLeastSquaresCurve(ByRef Crv() As PointF, ByVal xbeg As Double, ByVal xend As Double, ByVal xstep As Double) As PointF()
        'assigns a new Crv which is the result of a least squares curve fit of curve points
        'passed in CurvePts Array. Parsing will be from xbeg to xend with a xstep interval
        Dim CurvePts() As PointF
        Dim NumPts As Integer
        Dim x As Double
        Dim y As Double
        Dim Temp As Double
        Dim Tol As Double = 0.00001 * xstep

        NumPts = CType(Math.Floor((Math.Abs(xend - xbeg) + Tol) / xstep), Integer) + 1
        ReDim CurvePts(NumPts - 1)
        If xbeg > xend Then
            Temp = xbeg
            xbeg = xend
            xend = Temp
        End If

        ' Crv must be sorted by ascending X, since its first and last points bound the fitted
        ' range.
        Dim CrvLimit As Integer = Crv.GetUpperBound(0)

        'Get the coefficients of the least squares fit
        mC = LeastSquares(Crv, mDegree)

        For i As Integer = 0 To CurvePts.GetUpperBound(0)
            x = xbeg + i * xstep
            If x < Crv(0).X Then
                ' Without extrapolation, the end Y value is held flat past the data.
                If mExtrapolate Then y = EvaluatePolynomial(x, mC) Else y = Crv(0).Y
            ElseIf x > Crv(CrvLimit).X Then
                If mExtrapolate Then y = EvaluatePolynomial(x, mC) Else y = Crv(CrvLimit).Y
            Else
                y = EvaluatePolynomial(x, mC)
            End If
            CurvePts(i).X = CSng(x)
            CurvePts(i).Y = CSng(y)
        Next
        Return CurvePts

    End Function

    Private Overloads Function EvaluatePolynomial(ByVal x As Double, ByRef C() As Double) As Double
        'returns y=f(x) the polynomial evaluated at x
        Dim y As Double = 0
        For i As Integer = 0 To C.GetUpperBound(0)
            y += C(i) * x ^ i
        Next
        Return y
    End Function


    ''' <summary>
    ''' Sum(j) holds the sum of x^j for j from 0 to 2*Degree, and C(j,i) = Sum(i+j). For degree 1
    ''' with x = 1, 2, 3, Sum = 3, 6, 14 and the matrix is [[3,6],[6,14]].
    ''' </summary>
    Private Function LeastSquares(ByRef Crv() As PointF, ByVal Degree As Integer) As Double()
        'Least Squares Best fit for Polynomial of degree N
        'uses RiMatrix type to solve the Least Squares Fit
        'ie C'C * X = C'Y
        Dim LastIndex As Integer = Crv.GetUpperBound(0)
        Dim C(,) As Double
        ReDim C(Degree, Degree)
        Dim Sum(2 * Degree) As Double
        For i As Integer = 0 To LastIndex
            For j As Integer = 0 To 2 * Degree
                Sum(j) = Sum(j) + Crv(i).X ^ j
            Next
        Next
        For i As Integer = 0 To Degree
            For j As Integer = 0 To Degree
                C(j, i) = Sum(j + i)
            Next
        Next
        Dim Matrix As New RiMatrix(C)
        Dim Inverse As RiMatrix = Matrix.Inverse()
        ' When there is no inverse, the zero coefficients returned here make EvaluatePolynomial
        ' refit on its next call.
        If Inverse Is Nothing Then Return New Double(Degree) {}
        Dim XTY As New Vector(Degree + 1)
        For i As Integer = 0 To LastIndex
            For j As Integer = 0 To Degree
                ' XTY(j) is the sum of x^j*y.
                XTY.C(j) = XTY.C(j) + Crv(i).X ^ j * Crv(i).Y
            Next
        Next

        'Now solve for the Coefficients
        Dim Result As Vector = Inverse * XTY
        ' Sets the cached fit as well as returning it.
        mC = Result.C
        Return mC

    End Function


End Class


End Namespace
