Imports System.Threading.Tasks
Imports System.Drawing

''' <summary>
''' Image arrays are indexed (column, row) throughout.
''' </summary>
Public Class PolynomialSurfaceFit

    Private mDegree As Integer
    ''' <summary>
    ''' Index = xDegree*(Degree+1)+yDegree, giving (Degree+1)^2 terms. For degree 2 that is 9 terms,
    ''' and index 5 is x^1*y^2.
    ''' </summary>
    Private mCoeff() As Double          'Coefficients ordered by (ColDegree,RowDegree)
    Private xPowers(,) As Double        'powers of X for speed in evaluating the polynomial
    Private yPowers(,) As Double
    Private mCenterRow As Double        'Center of least square fit
    Private mCenterCol As Double        '
    Private mNbrCols As Integer
    Private mNbrRows As Integer

    Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer)
        mDegree = Degree
        mCoeff = SybeRioCS.SVD.SVD.CalcCoefficients(ImgArr, mDegree, mCenterCol, mCenterRow, False, True)
        mNbrCols = ImgArr.GetUpperBound(0) + 1
        mNbrRows = ImgArr.GetUpperBound(1) + 1
        ' This must run after the degree and centre are set, because the tables bake both in.
        EvaluatePowers(mNbrCols, mNbrRows)
    End Sub
    Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer, ByVal NonZeroOnly As Boolean)
        mDegree = Degree
        mCoeff = SybeRioCS.SVD.SVD.CalcCoefficients(ImgArr, mDegree, mCenterCol, mCenterRow, NonZeroOnly, True)
        mNbrCols = ImgArr.GetUpperBound(0) + 1
        mNbrRows = ImgArr.GetUpperBound(1) + 1
        EvaluatePowers(mNbrCols, mNbrRows)
    End Sub
    Public Sub New(ByVal ImgArr(,) As Single, ByVal Degree As Integer, ByVal NonZeroOnly As Boolean, ByVal centerCol As Double, ByVal centerRow As Double)
        mDegree = Degree
        mCenterCol = centerCol
        mCenterRow = centerRow
        mCoeff = SybeRioCS.SVD.SVD.CalcCoefficients(ImgArr, mDegree, mCenterCol, mCenterRow, NonZeroOnly, True)
        mNbrCols = ImgArr.GetUpperBound(0) + 1
        mNbrRows = ImgArr.GetUpperBound(1) + 1
        EvaluatePowers(mNbrCols, mNbrRows)
    End Sub

    ''' <summary>
    ''' Coeff must hold (degree+1)^2 terms in the layout above. The array is kept, not copied.
    ''' </summary>
    Public Sub New(ByVal Coeff() As Double, ByVal degree As Integer, ByVal numCols As Integer, ByVal NumRows As Integer, ByVal centerCol As Double, ByVal centerRow As Double)
        mDegree = degree
        mCoeff = Coeff
        mNbrCols = numCols
        mNbrRows = NumRows
        mCenterCol = centerCol
        mCenterRow = centerRow
        EvaluatePowers(mNbrCols, mNbrRows)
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

    ''' <summary>
    ''' Changing this leaves the coefficients and power tables sized for the old degree.
    ''' </summary>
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
    ''' Multiplies Power-1 times, so Power 3 gives Value*Value*Value.
    ''' </summary>
    Private Function Pow(ByVal Value As Double, ByVal Power As Integer) As Double
        If Power = 0 Then Return 1
        If Power = 1 Then Return Value
        Dim Prod As Double = Value
        For i As Integer = 1 To Power - 1
            Prod *= Value
        Next
        Return Prod
    End Function

    Private Sub EvaluatePowers(ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        'creates and stores powers of X and Y to speed up evaluation
        Dim x As Integer
        Dim y As Integer

        ' One row per pixel index, one column per power from 0 to mDegree.
        ReDim xPowers(NbrCols - 1, mDegree)
        ReDim yPowers(NbrRows - 1, mDegree)

        For x = 0 To NbrCols - 1
            For y = 0 To Degree
                ' Powers are taken of the offset from the centre, which keeps the terms small.
                ' With centre 50, column 53 and power 2, the value is 9.
                xPowers(x, y) = Pow(x - mCenterCol, y)
            Next
        Next

        ' x is reused here as the row index.
        For x = 0 To NbrRows - 1
            For y = 0 To Degree
                yPowers(x, y) = Pow(x - mCenterRow, y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' x and y must be inside the column and row counts, because the tables stop there.
    ''' </summary>
    Private Overloads Function Evaluate(ByVal x As Integer, ByVal y As Integer) As Single
        'evaluates a specific row and column pixel in the Image, specific for image processing
        Dim i As Integer
        Dim Sum As Double = 0
        Dim xPow As Double
        Dim yPow As Double
        i = 0
        For xDegree As Integer = 0 To mDegree
            xPow = xPowers(x, xDegree)
            For yDegree As Integer = 0 To mDegree
                yPow = yPowers(y, yDegree)
                Sum += mCoeff(i) * xPow * yPow
                i += 1
            Next
        Next
        Return CSng(Sum)
    End Function

    ''' <summary>
    ''' Unlike the pixel overload, x and y are used as given and not offset by the centre. Callers
    ''' pass coordinates relative to CenterCol and CenterRow.
    ''' </summary>
    Public Overloads Function Evaluate(ByVal x As Double, ByVal y As Double) As Double
        'evaluates a specific point in the 2D Polynomial
        Dim i As Integer
        Dim Sum As Double = 0
        Dim xPow As Double
        Dim yPow As Double
        i = 0
        For xDegree As Integer = 0 To mDegree
            xPow = Pow(x, xDegree)
            For yDegree As Integer = 0 To mDegree
                yPow = Pow(y, yDegree)
                Sum += mCoeff(i) * xPow * yPow
                i += 1
            Next
        Next
        Return Sum
    End Function
    Public Function FitImage() As Single(,)
        'evaluates this fit over an Image with NbrRows and NbrCols
        'Evaluate by Row and replace bad pixels to speed up evaluation
        Dim NewImage(mNbrCols - 1, mNbrRows - 1) As Single
        ' Each row task writes only its own cells and reads tables that do not change, so no
        ' locking is needed.
        Parallel.For(0, mNbrRows, Sub(Row As Integer)
                                      For Col As Integer = 0 To mNbrCols - 1
                                          ' Integer indices select the table-based overload.
                                          NewImage(Col, Row) = Evaluate(Col, Row)
                                      Next
                                  End Sub)
        Return NewImage
    End Function
    ''' <summary>
    ''' Evaluates this fit resampled onto NbrColsNew by NbrRowsNew pixels, (Col, Row) as FitImage():
    ''' each new pixel takes the value at the nearest pixel of the fitted grid, the corners mapping
    ''' onto the corners. Example: 100 columns resampled to 50 map new column 49 to column 99. Both
    ''' new sizes must be at least 2. PositiveOnly clips negative values to 0.
    ''' </summary>
    Public Function FitImage(ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer, Optional ByVal PositiveOnly As Boolean = False) As Single(,)
        Dim NewImage(NbrColsNew - 1, NbrRowsNew - 1) As Single
        Dim sx As Double = CDbl(mNbrCols - 1) / CDbl(NbrColsNew - 1)
        Dim sy As Double = CDbl(mNbrRows - 1) / CDbl(NbrRowsNew - 1)
        Parallel.For(0, NbrRowsNew, Sub(RowNew As Integer)
                                        Dim y As Integer = CInt(RowNew * sy)
                                        For ColNew As Integer = 0 To NbrColsNew - 1
                                            Dim Value As Single = CSng(Evaluate(CInt(ColNew * sx), y))
                                            If PositiveOnly Then Value = Math.Max(0.0F, Value)
                                            NewImage(ColNew, RowNew) = Value
                                        Next
                                    End Sub)
        Return NewImage
    End Function
End Class
