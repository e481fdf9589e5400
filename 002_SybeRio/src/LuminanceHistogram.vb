' Five histogram analysis types, one per quantity: luminance, tristimulus, CIE1931, CIE1976 and
' CCT. All of them are built on HistogramAnalysisBase. Each constructor passes its measurement,
' ROI rectangle, rectangle center, bin count and axis limits straight to the base constructor
' without checking or changing them. Any validation or bin arithmetic on those values therefore
' happens in the base. Analyze is the only member each class overrides.
Imports System.Math

Friend Class LuminanceHistogram : Inherits HistogramAnalysisBase

    ''' <summary>
    ''' Argument order matters: the limits go as Y maximum, then X maximum, then X minimum. A caller
    ''' passing an X pair in the usual min-then-max order would swap them. NbrBins is a Double and
    ''' reaches the base unrounded, so 12.5 stays 12.5.
    ''' </summary>
    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As System.Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
    End Sub

#Region "Overrides"

    Overrides Sub Analyze()
        
    End Sub

#End Region
End Class

''' <summary>
''' Its constructor has the same shape as the other four, so a call site can build any of them by
''' changing only the class name.
''' </summary>
Friend Class TristimulusHistogram : Inherits HistogramAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As System.Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
    End Sub

#Region "Overrides"

    Overrides Sub Analyze()
        
    End Sub

#End Region
End Class

Friend Class CIE1931Histogram : Inherits HistogramAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As System.Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
    End Sub

#Region "Overrides"

    Overrides Sub Analyze()
        
    End Sub

#End Region
End Class

Friend Class CIE1976Histogram : Inherits HistogramAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As System.Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
    End Sub

#Region "Overrides"

    Overrides Sub Analyze()
        
    End Sub

#End Region
End Class

Friend Class CCTHistogram : Inherits HistogramAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As System.Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
    End Sub

#Region "Overrides"

    Overrides Sub Analyze()
        
    End Sub

#End Region
End Class
