''' <summary>
''' Holds the tuning values for moiré removal as auto-properties, grouped by Category attributes
''' into "Settings", "Threshold" and "Poly Mask" for designer-style property grids. The
''' parameterless constructor sets every property to a default value. Each of the two overloads
''' first chains to that constructor and then overwrites only its own subset, so every property it
''' does not take keeps its default. One overload covers the filter-mask thresholds and dilation.
''' The other covers the polynomial-fit values, and both overloads share AxisThresholdPct and the
''' dilation sizes.
''' </summary>
Public Class MoireParameters

    ''' <summary>
    ''' Creates a parameters class with default values
    ''' </summary>
    Public Sub New()
        ' Percent-named values are stored in percent units, not fractions: LocalThresholdPct 2.0
        ' means two percent according to its description.
        Me.MinFrequencyPct = 1
        Me.CenterLineWidth = 3
        ' Per the description's formula, 0.4 percent of a 1024-wide frequency image is about 4.1
        ' pixels for the dilation block.
        Me.DilateBlockPctX = 0.4
        Me.DilateBlockPctY = 0.4
        Me.LocalThresholdPct = 2.0
        Me.AxisThresholdPct = 5.0
        Me.GlobalThresholdPct = 5.0
        Me.PolynomialDegree = 2
        Me.PolyFitLCThreshold = 0.050
        Me.SmoothSize = 15
        Me.NumSamples = 16
        ' ReplaceAxesOnly defaults to True, so non-axis frequency magnitudes are left at zero
        ' unless a caller clears it.
        Me.ReplaceAxesOnly = True
    End Sub

    ''' <summary>
    ''' Creates a parameters class with filter mask values
    ''' </summary>
    Public Sub New(MinFrequencyPctIn As Integer, CenterLineWidthIn As Integer, DilateBlockPctXIn As Single, DilateBlockPctYIn As Single, LocalThresholdPctIn As Single, AxisThresholdPctIn As Single, GlobalThresholdPctIn As Single)
        ' Chaining to New() first means PolynomialDegree (2), PolyFitLCThreshold (0.05),
        ' SmoothSize (15), NumSamples (16) and ReplaceAxesOnly (True) keep their defaults, because
        ' this overload never assigns them.
        Me.New()
        Me.MinFrequencyPct = MinFrequencyPctIn
        Me.CenterLineWidth = CenterLineWidthIn
        Me.DilateBlockPctX = DilateBlockPctXIn
        Me.DilateBlockPctY = DilateBlockPctYIn
        Me.LocalThresholdPct = LocalThresholdPctIn
        Me.AxisThresholdPct = AxisThresholdPctIn
        Me.GlobalThresholdPct = GlobalThresholdPctIn
    End Sub

    ''' <summary>
    ''' Creates a parameters class with polynomial fit values
    ''' </summary>
    Public Sub New(degree As Integer, smooth As Integer, dilate As Single, threshold As Single, samples As Integer, axisThreshold As Single)
        ' Chaining to New() leaves MinFrequencyPct (1), CenterLineWidth (3), LocalThresholdPct
        ' (2.0), GlobalThresholdPct (5.0) and ReplaceAxesOnly (True) at their defaults.
        Me.New()
        ' The single dilate argument goes to both X and Y, so this overload always gives the same
        ' percentage of width and height.
        Me.DilateBlockPctX = dilate
        Me.DilateBlockPctY = dilate
        Me.PolynomialDegree = degree
        Me.PolyFitLCThreshold = threshold
        Me.AxisThresholdPct = axisThreshold
        Me.SmoothSize = smooth
        Me.NumSamples = samples
    End Sub

    ''' <summary>
    ''' The Category and Description attributes only affect how a property grid groups and labels
    ''' the property; the values themselves carry no validation.
    ''' </summary>
    <System.ComponentModel.Category("Settings"),
     System.ComponentModel.Description("The radius (expressed as % image size) of a circle centered at the center of the frequency image. Only frequencies outside this radius are removed.")>
    Public Property MinFrequencyPct() As Integer
    <System.ComponentModel.Category("Settings"),
     System.ComponentModel.Description("The width in pixels of the horizontal and vertical lines through the origin of the frequency image.  A different moire removal algorithm is applied in this region.")>
    Public Property CenterLineWidth() As Integer
    <System.ComponentModel.Category("Settings"),
     System.ComponentModel.Description("The width (expressed as % image width) of a block size for dilating the filter mask image.  0.5% results in 5 pixels for a 1024x1024 frequency image.")>
    Public Property DilateBlockPctX() As Single
    <System.ComponentModel.Category("Settings"),
     System.ComponentModel.Description("The height (expressed as % image height) of a block size for dilating the filter mask image.  0.5% results in 5 pixels for a 1024x1024 frequency image.")>
    Public Property DilateBlockPctY() As Single
    <System.ComponentModel.Category("Threshold"),
     System.ComponentModel.Description("Local threshold applied to frequencies not along the axes, expressed as a percent of the local average at each point.  The frequency magnitude is compared to the average of its local neighborhood.  If it is greater than the local average by this percent, that frequency is removed.")>
    Public Property LocalThresholdPct() As Single
    ''' <summary>
    ''' AxisThresholdPct is assigned by both overloaded constructors, so it applies to both the
    ''' filter-mask and the polynomial-fit settings.
    ''' </summary>
    <System.ComponentModel.Category("Threshold"),
     System.ComponentModel.Description("Threshold applied to frequencies along the axes, expressed as a percent difference from an expected value.  The frequency magnitude is compared to a power law curve fit along the axis.  If it is greater than the curve fit by this percent, that frequency is removed.")>
    Public Property AxisThresholdPct() As Single
    <System.ComponentModel.Category("Threshold"),
     System.ComponentModel.Description("Global threshold applied to all frequencies not along the axes, epxressed as a percent of the global average.  If the frequency magnitude is greater than the global average by this percent, that frequency is removed.")>
    Public Property GlobalThresholdPct() As Single
    <System.ComponentModel.Category("Poly Mask"),
     System.ComponentModel.Description("The degree of the polynomial used to fit the frequency image.")>
    Public Property PolynomialDegree() As Integer
    ''' <summary>
    ''' Unlike the other percent-named thresholds, the default here is 0.050 rather than a
    ''' whole-number percent.
    ''' </summary>
    <System.ComponentModel.Category("Poly Mask"),
     System.ComponentModel.Description("The threshold for % local contrast which defines a moire frequency.")>
    Public Property PolyFitLCThreshold() As Single
    <System.ComponentModel.Category("Poly Mask"),
     System.ComponentModel.Description("The smoothing neighborhood size in pixels.")>
    Public Property SmoothSize() As Integer
    <System.ComponentModel.Category("Poly Mask"),
     System.ComponentModel.Description("The number of sample points when making the polynomial fit.")>
    Public Property NumSamples() As Integer
    <System.ComponentModel.Category("Poly Mask"),
     System.ComponentModel.Description("Whether or not to replace values only along the axes.  Set to True to leave non-axis frequency mag values as 0.")>
    Public Property ReplaceAxesOnly() As Boolean
End Class
