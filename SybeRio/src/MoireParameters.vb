' Holds the tuning values for a moire removal filter on a frequency image, each with a default set
' by its property initializer. The Category and Description attributes group the properties as
' Settings, Threshold and Poly Mask and describe them for designer tools such as a property grid.
' Each constructor overwrites only its own subset of properties, and every property it skips keeps
' its default.
Imports System.ComponentModel

Public Class MoireParameters

    <CategoryAttribute("Settings"), Description("The radius (expressed as % image size) of a circle centered at the center of the frequency image. " & _
    "Only frequencies outside this radius are removed.")> _
    Public Property MinFrequencyPct As Integer = 3

    <CategoryAttribute("Settings"), Description("The width in pixels of the horizontal and vertical lines through the origin of the frequency image.  " & _
    "A different moire removal algorithm is applied in this region.")> _
    Public Property CenterLineWidth As Integer = 1

    ''' <summary>
    ''' With the default of 1.0%, a 1024-pixel-wide frequency image gives a dilation block about 10
    ''' pixels wide (1024 × 0.01 = 10.24).
    ''' </summary>
    <CategoryAttribute("Settings"), Description("The width (expressed as % image width) of a block size for dilating the filter mask image.  0.5% results in 5 pixels for a 1024x1024 frequency image.")> _
    Public Property DilateBlockPctX As Single = 1.0!

    <CategoryAttribute("Settings"), Description("The height (expressed as % image height) of a block size for dilating the filter mask image.  0.5% results in 5 pixels for a 1024x1024 frequency image.")> _
    Public Property DilateBlockPctY As Single = 1.0!

    ''' <summary>
    ''' As described, a percent above the average means a ratio: the default 75 removes a frequency
    ''' whose magnitude is more than 1.75 times its local average.
    ''' </summary>
    <CategoryAttribute("Threshold"), Description("Local threshold applied to frequencies not along the axes, expressed as a percent of the local average at each point.  " & _
    "The frequency magnitude is compared to the average of its local neighborhood.  If it is greater than the local average by this percent, " & _
    "that frequency is removed.")> _
    Public Property LocalThresholdPct As Single = 75.0!

    <CategoryAttribute("Threshold"), Description("Threshold applied to frequencies along the axes, expressed as a percent difference from an expected value.  " & _
    "The frequency magnitude is compared to a power law curve fit along the axis.  If it is greater than the curve fit by this percent, that frequency is removed.")> _
    Public Property AxisThresholdPct As Single = 75.0!

    ''' <summary>
    ''' The default 1500 removes only magnitudes above 16 times the global average (1 + 1500/100),
    ''' far stricter than the local and axis defaults of 75.
    ''' </summary>
    <CategoryAttribute("Threshold"), Description("Global threshold applied to all frequencies not along the axes, epxressed as a percent of " & _
    "the global average.  If the frequency magnitude is greater than the global average by this percent, that frequency is removed.")> _
    Public Property GlobalThresholdPct As Single = 1500.0!

    <CategoryAttribute("Poly Mask"), Description("The degree of the polynomial used to fit the frequency image.")> _
    Public Property PolynomialDegree As Integer = 4

    <CategoryAttribute("Poly Mask"), Description("The threshold for % local contrast which defines a moire frequency.")> _
    Public Property PolyFitLCThreshold As Single = 5.0!

    <CategoryAttribute("Poly Mask"), Description("The smoothing neighborhood size in pixels.")> _
    Public Property SmoothSize As Integer = 6

    <CategoryAttribute("Poly Mask"), Description("The number of sample points when making the polynomial fit.")> _
    Public Property NumSamples As Integer = 20

    <CategoryAttribute("Poly Mask"), Description("Whether or not to replace values only along the axes.  Set to True to leave non-axis frequency mag values as 0.")> _
    Public Property ReplaceAxesOnly As Boolean = False

    ''' <summary>
    ''' Leaves every property at its initializer default, such as a polynomial degree of 4 and 20
    ''' samples.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MoireParameters" /> class.
    ''' </summary>
    Public Sub New(ByVal MinFrequencyPctIn As Integer, ByVal CenterLineWidthIn As Integer, ByVal DilateBlockPctXIn As Single, ByVal DilateBlockPctYIn As Single, ByVal LocalThresholdPctIn As Single, ByVal AxisThresholdPctIn As Single, ByVal GlobalThresholdPctIn As Single)
        ' Sets the Settings and Threshold groups; the Poly Mask properties (degree, smoothing,
        ' samples, contrast threshold, ReplaceAxesOnly) keep their defaults.
        Me.MinFrequencyPct = MinFrequencyPctIn
        Me.CenterLineWidth = CenterLineWidthIn
        Me.DilateBlockPctX = DilateBlockPctXIn
        Me.DilateBlockPctY = DilateBlockPctYIn
        Me.LocalThresholdPct = LocalThresholdPctIn
        Me.AxisThresholdPct = AxisThresholdPctIn
        Me.GlobalThresholdPct = GlobalThresholdPctIn
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MoireParameters" /> class.
    ''' </summary>
    Public Sub New(ByVal degree As Integer, ByVal smooth As Integer, ByVal dilate As Single, ByVal threshold As Single, ByVal samples As Integer, ByVal axisThreshold As Single)
        ' Fills the Poly Mask group plus the axis threshold; MinFrequencyPct, CenterLineWidth,
        ' LocalThresholdPct, GlobalThresholdPct and ReplaceAxesOnly keep their defaults.
        Me.PolynomialDegree = degree
        Me.SmoothSize = smooth
        ' One dilate value sets both axes, so the block is equal in percent but not always in
        ' pixels: 1% of a 1024x512 image gives about 10 by 5 pixels.
        Me.DilateBlockPctX = dilate
        Me.DilateBlockPctY = dilate
        Me.PolyFitLCThreshold = threshold
        Me.NumSamples = samples
        Me.AxisThresholdPct = axisThreshold
    End Sub

End Class
