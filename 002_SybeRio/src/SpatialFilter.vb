' Wraps a two-dimensional Single kernel and applies it to a MeasurementF by convolution, either
' through Convolve or through the * operators that take a MeasurementF, which always use
' reflection at the borders. Derived filters such as GaussianFilter write the protected kernel
' directly and may call Normalize afterwards. Multiplying by a Single yields a new plain
' SpatialFilter holding a scaled copy of the kernel.
Imports System.Drawing

Public Class SpatialFilter
    ''' <summary>
    ''' Dimension 0 is the width and dimension 1 the height, as Pixels reports them.
    ''' </summary>
    Protected _kernel(,) As Single

    Public Sub New()
    End Sub
    Public Sub New(ByVal Kernel(,) As Single)
        Me.Kernel = Kernel
    End Sub

    Public ReadOnly Property Pixels As Size
        Get
            Return If(_kernel Is Nothing, Nothing, New Size(_kernel.GetLength(0), _kernel.GetLength(1)))
        End Get
    End Property


    ''' <summary>
    ''' The setter stores the array reference, so the caller and the filter share the same elements,
    ''' and Normalize changes the caller's array too.
    ''' </summary>
    Public Property Kernel As Single(,)
        Get
            Return _kernel
        End Get
        Set(value As Single(,))
            _kernel = value
        End Set
    End Property

    ''' <summary>
    ''' Divides every element by the kernel sum so the weights add to one and a flat image keeps its
    ''' level: 1, 2, 1 sums to 4 and becomes 0.25, 0.5, 0.25. A kernel summing to zero yields
    ''' infinities or NaN.
    ''' </summary>
    Public Sub Normalize()
        Dim DCResponse As Single = 0
        Dim nr As Integer = _kernel.GetLength(0)
        Dim nc As Integer = _kernel.GetLength(1)
        For ir As Integer = 0 To nr - 1
            For ic As Integer = 0 To nc - 1
                DCResponse += _kernel(ir, ic)
            Next
        Next

        For ir As Integer = 0 To nr - 1
            For ic As Integer = 0 To nc - 1
                _kernel(ir, ic) /= DCResponse
            Next
        Next
    End Sub
    Public Shared Operator ^(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Operator
    Public Shared Operator *(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF
        Return Filter.Convolve(Measurement, ImageProcess.ConvolutionTypeEnum.Reflection)
    End Operator
    Public Shared Operator &(ByVal Filter As SpatialFilter, ByVal Measurement As MeasurementF) As MeasurementF
        Return Nothing
    End Operator
    ''' <summary>
    ''' A single-pixel measurement keeps its z unchanged. Kernels of more than nine elements, larger
    ''' than 3 by 3, pass ExtrapolationDegree to Filter: a 5 by 5 kernel has 25 elements and so uses
    ''' degree 6 by default. A kernel of 3 by 3 or smaller calls Filter without it.
    ''' </summary>
    Public Function Convolve(ByVal Measurement As MeasurementF, ByVal ConvolutionMethod As ImageProcess.ConvolutionTypeEnum, Optional ByVal ExtrapolationDegree As Integer = 6) As MeasurementF
        Dim r As MeasurementF

        r = CType(Measurement.ReturnMeasurement, MeasurementF)
        r.Label = "SF_" & Measurement.Label

        If (Measurement.NumPixels = 1) Then
            r.z = Measurement.z
        ElseIf _kernel.LongLength > 9 Then
            r.z = Measurement.Filter(_kernel, ConvolutionMethod, ExtrapolationDegree)
        Else
            r.z = Measurement.Filter(_kernel, ConvolutionMethod)
        End If

        Return r

    End Function
    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Filter As SpatialFilter) As MeasurementF
        Return Filter.Convolve(Measurement, ImageProcess.ConvolutionTypeEnum.Reflection)
    End Operator
    Public Shared Operator &(ByVal Measurement As MeasurementF, ByVal Filter As SpatialFilter) As MeasurementF
        Return Nothing
    End Operator

    ''' <summary>
    ''' Builds a new kernel with the same bounds and leaves the input filter untouched. The result
    ''' is a plain SpatialFilter, so a GaussianFilter's Scale is not carried over.
    ''' </summary>
    Public Shared Operator *(ByVal scalar As Single, ByVal Filter As SpatialFilter) As SpatialFilter
        Dim r As SpatialFilter = New SpatialFilter()

        Dim x = Filter.Kernel

        ReDim r._kernel(x.GetUpperBound(0), x.GetUpperBound(1))
        For i = 0 To UBound(x, 1)
            For j = 0 To UBound(x, 2)
                r._kernel(i, j) = scalar * Filter._kernel(i, j)
            Next
        Next

        Return r
    End Operator
    Public Shared Operator *(ByVal Filter As SpatialFilter, ByVal scalar As Single) As SpatialFilter
        Dim r As SpatialFilter = New SpatialFilter()

        Dim x = Filter.Kernel

        ReDim r._kernel(x.GetUpperBound(0), x.GetUpperBound(1))
        For i = 0 To UBound(x, 1)
            For j = 0 To UBound(x, 2)
                r._kernel(i, j) = scalar * Filter._kernel(i, j)
            Next
        Next

        Return r
    End Operator
End Class
