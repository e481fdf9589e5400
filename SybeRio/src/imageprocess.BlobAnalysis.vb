Imports SybeRio.ImageProcess
Imports SybeRio.SybeRioCS.imagehelper

Partial Public Class ImageProcess


    ''' <summary>
    ''' Blob coloring types for visual analysis
    ''' </summary>
    Public Enum BlobColorEnum
        ''' <summary>
        ''' Values are implicit, running 0 to 7 in this order, so inserting a member shifts every
        ''' later value. None is 0 and is also the default.
        ''' </summary>
        None
        Red
        Green
        Blue
        Cyan
        Magenta
        Yellow
        White
    End Enum

    ''' <summary>
    ''' Types representing blobs of particular signs/polarities
    ''' </summary>
    Public Enum BlobType
        Dark = 0
        Bright = 1
        Both = 2
    End Enum

    ''' <summary>
    ''' Types of units on a blob image
    ''' </summary>
    Public Enum BlobUnitEnum
        ''' <summary>
        ''' None is -1, so an uninitialised field of this type reads as BlobNumber (0), not None.
        ''' </summary>
        None = -1
        BlobNumber = 0
        Value = 1
        Contrast = 2
        LocalContrast = 3
        Semu = 4
        ' The blob value in just noticeable differences, as the mura measurements give it.
        JND = Value
    End Enum

    Public Enum BlockDefectType
        Horizontal = 0
        Vertical = 1
        Both = 2
    End Enum

    Public Enum BrightnessScales
        Zero_To_Max = 0
        Min_To_Max = 1
        Two_Std_Devs = 2
        Custom = 3
        AvgBased = Zero_To_Max
        StdBased = Min_To_Max
        StdAroundMidPoint = Two_Std_Devs
        UserDefined = Custom
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the default value 0 is not a member.
    ''' </summary>
    Public Enum CIEColorSpace
        CIE1931xy = 1
        CIE1976uv = 2
        CIE31xy = CIE1931xy
        CIE76uv = CIE1976uv
    End Enum

    ''' <summary>
    ''' The values 1 and 2 match CIEColorSpace, while 3 and 4 are not members here.
    ''' </summary>
    Public Enum ColorMuraSpace
        CIE1931xy = 1
        CIE1976uv = 2
        CIE1976Lab = 5
        ' The points are taken in a reference colour space the caller chooses.
        User = 6
        CIE31xy = CIE1931xy
        CIE76uv = CIE1976uv
    End Enum

    Public Enum ConvolutionTypeEnum
        PadWithZeros = 0
        Extend = 1
        Extrapolate = 2
        Normal = PadWithZeros
        ExtendEdges = Extend
    End Enum

    Public Enum DirectionType
        Horizontal = 0
        Vertical = 1
        Magnitude = 2
        Sum = 3
        Average = 4
    End Enum

    Public Enum InterpolationMethod
        Linear = 0
        CubicSpline = 1
        Bezier = 2
    End Enum

    Public Enum LineDefectMode
        Dark = 0
        Bright = 1
        Both = 2
        Gradient = 3
        Difference = 4
    End Enum

    Public Enum LineDefectType
        Row = 0
        Column = 1
        Both = 2
    End Enum

    Public Enum RectangularMaskEnum
        InsideRectangle = 0
        OutsideRectangle = 1
    End Enum

    Public Enum ReferenceEnum
        Center = 0
        Average = 1
        UserDefined = 2
        DeviceCenter = Center
    End Enum

    Public Enum RoadIlluminationType
        ''' <summary>
        ''' All values are negative, so the default value 0 is not a member of this type.
        ''' </summary>
        Object_Illumination = -999
        Vertical_Targets = -998
        Road_Illumination = -997
        ' Luminance of the road seen from above (direction 0, 0, -1).
        Luminance = -996
    End Enum

    Public Enum ThresholdMethod
        AbsoluteValue = 0
        PercentOfCenter = 1
        PercentOfMax = 2
        PercentOfAverage = 3
        ' Level found from the median of the image, refined until it settles.
        MedianIterativeThreshold = 4
        ' Names the threshold code uses for the same four methods.
        Absolute = AbsoluteValue
        Constant = AbsoluteValue
        eConstant = AbsoluteValue
        FixedThreshold = AbsoluteValue
        PercentOfMeanNearCenter = PercentOfCenter
        ePercent = PercentOfCenter
        AvgPercent = PercentOfCenter
        PercentOfMaximum = PercentOfMax
        PercentMax = PercentOfMax
        eMax = PercentOfMax
        PercentOfMean = PercentOfAverage
        PercentOfROI = PercentOfAverage
        eAvg = PercentOfAverage
        StdDevFromAvg = PercentOfAverage
    End Enum

    Public Enum ThresholdRegion
        Inside_Rect = 0
        Outside_Rect = 1
    End Enum

    Public Enum ThresholdType
        Floor = 0
        Ceiling = 1
    End Enum

    Public Enum TransformationOperations
        Mirror = 0
        Flip_Vertical = 1
        Transpose = 2
        Rotate_Clockwise_90 = 3
        Rotate_CounterClockwise_90 = 4
        Rotate_180 = 5
    End Enum

    Public Enum VariationType
        StdDev = 0
        Range = 1
        Modulation = 2
    End Enum


End Class
