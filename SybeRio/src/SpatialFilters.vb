''' <summary>
''' A convolution kernel indexed (x, y), where dimension 0 is the width and dimension 1 is the
''' height.
''' </summary>
Public Class SpatialFilter
  Protected _kernel As Single(,)

#Region "Constructors"

  ''' <summary>
  ''' Leaves the kernel unset, so Kernel must be assigned before Pixels, Normalize or the
  ''' measurement operators are used.
  ''' </summary>
  Public Sub New()

  End Sub

  Public Sub New(ByVal Kernel As Single(,))

    ' Stores the caller's array itself, not a copy, so later changes to that array or a call to
    ' Normalize affect both.
    _kernel = Kernel

  End Sub

#End Region

#Region "Properties"
  Public ReadOnly Property Pixels() As Size
    Get

      Dim ReturnSize As New System.Drawing.Size(_kernel.GetUpperBound(0) + 1, _kernel.GetUpperBound(1) + 1)

      Return ReturnSize

    End Get
  End Property
  Public Property Kernel() As Single(,)
    Get
      Return _kernel
    End Get
    Set(ByVal value As Single(,))
      _kernel = value
    End Set
  End Property
#End Region

#Region "Methods"

  Public Sub Normalize()

    ' Scales the kernel in place so its elements sum to 1; for example, a 3 x 3 of ones becomes
    ' nine values of 1/9. A kernel that sums to zero must not be normalized.
    Dim sum As Double

    sum = SybeRioCS.UnSafe.PixelSum(_kernel)
    SybeRioCS.UnSafe.ScaleArray(_kernel, 1.0# / sum)

  End Sub

#End Region

#Region "Operators"

    ''' <summary>
    ''' Convolves the given <see cref="MeasurementF"/> with this filter,
    ''' but only applies the filter to the X channel if a <see cref="MeasurementF"/> containing a <see cref="SybeRioCS.TristimType.TrisXYZ"/> is provided.
    ''' See the SMIA trimming of linearly-filtered defects in chapter 7 of CMIQ.
    ''' </summary>
    ''' <param name="Filter">A <see cref="SpatialFilter"/> that will be applied to the measurement.</param>
    ''' <param name="Measurement">A <see cref="MeasurementF"/> to be convolved with the filter.</param>
    ''' <returns>A filtered <see cref="MeasurementF"/>, or nothing in case of error.</returns>
  Public Shared Operator ^(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF

      ' we secretly pass an unhandled SybeRioCS.TristimType of value 3 to the function below,
      ' to indicate to it that we only want the X channel filtered, not X, Y, and Z
      ' this is part of the SMIA trimming of linearly-filtered defects in chapter 7 of CMIQ
      Return ImageProcess.ConvolutionSpecial(Measurement, CType(3, SybeRioCS.TristimType), Filter.Kernel)

    End Operator

    ''' <summary>
    ''' Convolves the given <see cref="MeasurementF"/> with this filter.
    ''' </summary>
    ''' <param name="Filter">A <see cref="SpatialFilter"/> that will be applied to the measurement.</param>
    ''' <param name="Measurement">A <see cref="MeasurementF"/> to be convolved with the filter.</param>
    ''' <returns>A filtered <see cref="MeasurementF"/>, or nothing in case of error.</returns>
  Public Shared Operator *(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF
    Dim ReturnMeasurement As MeasurementF
    Dim SpatialMeasurement As MeasurementF
    Dim ReturnRectangle As Rectangle
    Dim T1(,), T2(,), T3(,) As Single
    Dim KernelWidth As Integer
    Dim KernelHeight As Integer

    ' A Nothing filter returns the input instance itself, while an empty kernel returns a clone.
    If Filter Is Nothing Then Return Measurement
    If Filter.Pixels.Width = 0 Or Filter.Pixels.Height = 0 Then Return Measurement.Clone
    ReturnMeasurement = Measurement.Clone
    T1 = ReturnMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
    T2 = ReturnMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    T3 = ReturnMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
    KernelWidth = Filter.Kernel.GetUpperBound(0) + 1
    KernelHeight = Filter.Kernel.GetUpperBound(1) + 1

    ' 3 x 3 kernels take the one-pixel padding path. Other sizes pad size\2 before and the rest
    ' after; width 5 pads 2 left and 3 right, and width 4 pads 2 and 2.
    If KernelWidth = 3 And KernelHeight = 3 Then
      CommonFunctions.PadArrayAndCopy(T1)
      CommonFunctions.PadArrayAndCopy(T2)
      CommonFunctions.PadArrayAndCopy(T3)
      ReturnMeasurement.SetTristimulusArrays(T1, T2, T3)
      ' Shifting the centre by the leading pad keeps CenterCol and CenterRow on the same physical
      ' pixel in the padded arrays.
      ReturnMeasurement.CenterCol += 1
      ReturnMeasurement.CenterRow += 1
      ReturnRectangle = New Rectangle(1, 1, Measurement.NbrCols - 1, Measurement.NbrRows - 1)
    Else
      FriendFunctions.PadArray(T1, KernelWidth \ 2, KernelWidth - KernelWidth \ 2, KernelHeight \ 2, KernelHeight - KernelHeight \ 2)
      FriendFunctions.PadArray(T2, KernelWidth \ 2, KernelWidth - KernelWidth \ 2, KernelHeight \ 2, KernelHeight - KernelHeight \ 2)
      FriendFunctions.PadArray(T3, KernelWidth \ 2, KernelWidth - KernelWidth \ 2, KernelHeight \ 2, KernelHeight - KernelHeight \ 2)
      ReturnMeasurement.SetTristimulusArrays(T1, T2, T3)
      ReturnMeasurement.CenterCol += KernelWidth \ 2
      ReturnMeasurement.CenterRow += KernelHeight \ 2
      ReturnRectangle = New Rectangle(KernelWidth \ 2, KernelHeight \ 2, Measurement.NbrCols - 1, Measurement.NbrRows - 1)
    End If

    SpatialMeasurement = ImageProcess.Convolution(ReturnMeasurement, CType(3, SybeRioCS.TristimType), Filter.Kernel)

    ' Cropping removes the padded border from the convolved result.
    ReturnMeasurement = SpatialMeasurement.CropOut(ReturnRectangle)

    Return ReturnMeasurement

  End Operator

    Public Shared Operator &(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF
        Dim SpatialResult As MeasurementF

        ' Unlike the * operator, both early exits here return the input instance itself, not a
        ' clone.
        If Filter Is Nothing Then Return Measurement
        If Filter.Pixels.Width = 0 Or Filter.Pixels.Height = 0 Then Return Measurement

        SpatialResult = ImageProcess.ListConvolve(Filter.Kernel, Measurement)

        Return ImageProcess.AdjustMeasurement(Filter.Kernel, SpatialResult)

    End Operator

    ''' <summary>
    ''' ExtrapolationDegree defaults to 6 and is passed through unchanged.
    ''' </summary>
    Public Function Convolve(ByVal Measurement As MeasurementF, ByVal ConvolutionMethod As ImageProcess.ConvolutionTypeEnum, Optional ByVal ExtrapolationDegree As Integer = 6) As MeasurementF
        Return ImageProcess.Convolve(Measurement, Me.Kernel, ConvolutionMethod, ExtrapolationDegree)
    End Function

    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Filter As SpatialFilter) As MeasurementF
        Return Filter * Measurement
    End Operator

    Public Shared Operator &(ByVal Measurement As MeasurementF, ByVal Filter As SpatialFilter) As MeasurementF
        Return Filter & Measurement
    End Operator

    Public Shared Operator *(ByVal scalar As Single, ByVal Filter As SpatialFilter) As SpatialFilter

    ' Returns a new filter, and this filter's _kernel field is not reassigned.
    Return New SpatialFilter(FriendFunctions.ScaleArray(Filter.Kernel, scalar))

  End Operator

  Public Shared Operator *(ByVal Filter As SpatialFilter, ByVal scalar As Single) As SpatialFilter

    Return scalar * Filter

  End Operator

#End Region

End Class

''' <summary>
''' A Gaussian kernel built from a pixel size and a per-axis scale in pixels.
''' </summary>
Public Class GaussianFilter
  Inherits SpatialFilter
  Private _scale As SizeF

#Region "Constructors"

  Public Sub New(ByVal size As Size, ByVal scale As SizeF, ByVal normalize As Boolean)

    _scale = scale
    ' Without normalize, the peak weight is 1 and the weights sum to about scale.Width *
    ' scale.Height when the kernel is large enough to hold the tails, so filtered values are
    ' scaled by that factor.
    Me._kernel = BuildGaussianFilter(size, _scale)

    If normalize Then
      Me.Normalize()
    End If
  End Sub

#End Region

#Region "Properties"
  Public ReadOnly Property Scale() As SizeF
    Get
      Return _scale
    End Get
  End Property
#End Region

#Region "Methods"
  Private Shared Function BuildGaussianFilter(ByVal pixels As Size, ByVal scale As SizeF) As Single(,)
    Dim xmid As Integer, ymid As Integer
    Dim r2 As Double
    Dim xsq As Double
    Dim r2x As Double
    Dim ysq As Double
    Dim scaleSqr As Double
    Dim scaleYSqr As Double
    Dim denom As Double
    Dim denomY As Double
    Dim filter(pixels.Width - 1, pixels.Height - 1) As Single

    ' For even sizes the peak sits at index size\2, so there is one more sample before it than
    ' after; width 4 gives offsets -2, -1, 0, 1.
    xmid = pixels.Width \ 2
    ymid = pixels.Height \ 2

    ' Despite their names, these hold 1 / scale, so scale must be non-zero on both axes.
    scaleSqr = 1.0F / scale.Width
    scaleYSqr = 1.0F / scale.Height

    denom = scaleSqr * scaleSqr
    denomY = scaleYSqr * scaleYSqr

    For x As Integer = 0 To pixels.Width - 1
      xsq = x - xmid
      r2x = xsq * xsq * denom
      For y As Integer = 0 To pixels.Height - 1
        ysq = y - ymid
        r2 = r2x + ysq * ysq * denomY
        ' The weight is exp(-pi * (dx^2 / sw^2 + dy^2 / sh^2)): 1 at the centre and exp(-pi),
        ' about 0.043, one scale away along an axis. This matches a normal curve with sigma =
        ' scale / sqrt(2 pi), so scale 5 gives a sigma of about 2.0.
        filter(x, y) = CSng(Math.Exp(-CSng(Math.PI) * r2))
      Next 'y
    Next 'x

    Return filter
  End Function
#End Region

End Class
