' Module of shared routines that work on frequency-domain measurement objects and 2-D Single image
' arrays, taking their settings from a MoireParameters instance. Public entry points take the
' parameters object together with a MeasurementComplexF, a MeasurementF or an image array. Private
' helpers take plain arrays with block sizes, thresholds or an axis selector. The routines that
' take a measurement ByRef can replace the caller's variable, not only change the object it refers
' to.
Imports System.Drawing

Public Module MoireFunctions

    ''' <summary>
    ''' Because mcf is passed ByRef, an assignment to it inside the function is visible to the
    ''' caller after the call.
    ''' </summary>
    Public Function GetMoireMaskFilter(MoireParameters As MoireParameters, ByRef mcf As MeasurementComplexF) As FrequencyFilter
        Return Nothing
    End Function

#Region "Simple Moire Filter (No Polynomial)"

    Private Function GetMoireMaskImgArr(MoireParameters As MoireParameters, ImgArr(,) As Single, RatioColtoRow As Single) As Single(,)
        Return Nothing
    End Function
#End Region

#Region "Quadrant Polynomial Fit"

    ''' <summary>
    ''' RatioColtoRow is passed alongside the image, which lets a helper scale non-square column and
    ''' row extents.
    ''' </summary>
    Public Function GetMoireMaskImgArrPolynomialFit(MoireParameters As MoireParameters, ImgArr(,) As Single, FitArr(,) As Single, [type] As MeasurementBase.TristimlusType, RatioColtoRow As Single) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' UseIpp defaults to True, so callers that omit the argument take that path.
    ''' </summary>
    Private Function MaskQuadrantPolynomialFit(ImgArr(,) As Single, FitArr(,) As Single, localContrastThreshold As Single, SmoothSize As Size, DilateSize As Size, Optional UseIpp As Boolean = True) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' The ByRef columnWidth and rowHeight arguments are outputs, written for the caller rather
    ''' than read.
    ''' </summary>
    Private Sub GetCroppedDimensions(region As Rectangle, imageSize As Size, ByRef columnWidth As Integer, ByRef rowHeight As Integer)
    End Sub

#End Region

#Region "Polynomial Fit"

    Public Function CreatePolynomialFit(ImgArr As Single(,), MoireParameters As MoireParameters, Optional UseIpp As Boolean = True) As Single(,)
        Return Nothing
    End Function

#End Region

#Region "Center Axis Processing"

    Private Function MaskCenterAxis(ImgArr(,) As Single, MaskImg(,) As Single, CenterOffset As Integer, AxisThresholdPct As Single, AxisType As CenterAxisType) As Single(,)
        Return Nothing
    End Function

    Private Function MaskCenterAxisPolynomial(ImgArr(,) As Single, MaskImg(,) As Single, MoireParameters As MoireParameters, AxisType As CenterAxisType) As Single(,)
        Return Nothing
    End Function

    ''' <summary>
    ''' The explicit values 0 and 1 keep the mapping to integers fixed if members are reordered or
    ''' stored as numbers.
    ''' </summary>
    Public Enum CenterAxisType
        LeftRight = 0
        TopBottom = 1
    End Enum

#End Region

    Private Function GetFilterMaskAverage(ImgArr(,) As Single, MinFrequencyPixels As Integer, CenterLineWidth As Integer, RatioColtoRow As Single) As Single
        Return 0
    End Function

    Private Function DilateFilterMask(ImgArr(,) As Single, BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    Private Function DilateFilterMaskIgnoreCenterAxes(ImgArr(,) As Single, BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    Private Function DilateImgArrPolynomial(ImgArr(,) As Single, BlockSize As Size) As Single(,)
        Return Nothing
    End Function

    Private Function DilateFilterMaskAxes(ImgArr(,) As Single, BlockSize As Size, AxisType As CenterAxisType) As Single(,)
        Return Nothing
    End Function

#Region "Replacing Zero Frequency Values"

    ''' <summary>
    ''' FilterSize, NumNonZeroPixels and MaxRadius match the arguments of ReplaceZeroFrequencies,
    ''' and the measurement is ByRef in both.
    ''' </summary>
    Public Sub ReplaceZeroFrequenciesComplex(ByRef mcf As MeasurementComplexF, FilterSize As Size, NumNonZeroPixels As Integer, MaxRadius As Integer)
    End Sub

    Public Sub ReplaceZeroFrequencies(ByRef m As MeasurementF, FilterSize As Size, NumNonZeroPixels As Integer, MaxRadius As Integer)
    End Sub

    Private Function GetGaussianKernel(Col As Integer, Row As Integer, ImgArr(,) As Single, NumNonZeroPixels As Integer, MaxRadius As Integer) As Single(,)
        Return Nothing
    End Function
#End Region

    Public Sub RepairFrequencyAxis(FilterMask As FrequencyFilter, ByRef mcf As MeasurementComplexF, trisType As MeasurementBase.TristimlusType)
    End Sub

    ''' <summary>
    ''' PhaseArr is ByRef, so a new array assigned here replaces the caller's array.
    ''' </summary>
    Private Sub InterpolatePhase(ByRef PhaseArr() As Single, PreviousZeroIndex As Integer, CurrentNonZeroIndex As Integer)
    End Sub

End Module
