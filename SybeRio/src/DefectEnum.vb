' Names the defect categories in DefectEnum and supplies one classifier class per dot, spot, block
' and line category that decides whether a measured defect fits that category. Each classifier
' keeps tunable thresholds as properties and overrides Test to run its checks in order, returning
' False at the first that fails and True only when all pass. The sign of LocalContrast separates
' the dark and bright variants: dark classes reject positive contrast and bright classes reject
' negative contrast, so a contrast of exactly zero passes that check for both. The base Test
' overloads return False, so a classifier accepts only the defect shapes it overrides.
Option Strict On
Option Explicit On 

Public MustInherit Class DefectEnumBase

    ''' <summary>
    ''' Undefined is the first member, so an unset DefectEnum field reads as Undefined.
    ''' </summary>
    Public Enum DefectEnum
        Undefined
        DarkDot
        BrightDot
        DarkSpot
        BrightSpot
        DarkScratch
        BrightScratch
        DarkVertBlock
        BrightVertBlock
        DarkHorizBlock
        BrightHorizBlock
        DarkVertLine
        BrightVertLine
        DarkHorizLine
        BrightHorizLine
        DarkMura
        BrightMura
    End Enum

    ''' <summary>
    ''' One overload per ROI defect shape, chosen from the argument's type. Returning False means a
    ''' classifier rejects every shape it does not override.
    ''' </summary>
    Public Overridable Function Test(Defect As ROIDefect, m As MeasurementBase) As Boolean
        Return False
    End Function

    Public Overridable Function Test(Defect As ROILineDefect, m As MeasurementBase) As Boolean
        Return False
    End Function

    Public Overridable Function Test(Defect As ROIDotDefect, m As MeasurementBase) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Accepts small, roughly round bright defects. Each of its three limits is switched off by setting
''' it to 0 or below.
''' </summary>
Public Class BrightDot
    Inherits DefectEnumBase

    Private mMaxArea As Single = 0
    Public Property MaxArea() As Single
        Get
            Return mMaxArea
        End Get
        Set(ByVal Value As Single)
            mMaxArea = Value
        End Set
    End Property

    Private mMaxEccentricity As Single = 0.9
    Public Property MaxEccentricity() As Single
        Get
            Return mMaxEccentricity
        End Get
        Set(ByVal Value As Single)
            mMaxEccentricity = Value
        End Set
    End Property

    ''' <summary>
    ''' The limit is compared against Defect.PixelList.Count. The default 25 means a 30-pixel defect
    ''' is rejected.
    ''' </summary>
    Private mMaxPixelCount As Integer = 25
    Public Property MaxPixelCount() As Integer
        Get
            Return mMaxPixelCount
        End Get
        Set(ByVal Value As Integer)
            mMaxPixelCount = Value
        End Set
    End Property

    ''' <summary>
    ''' The checks run in this order. Because AndAlso short-circuits, Defect.Area(m) is evaluated
    ''' only when MaxArea is positive, and MaxArea defaults to 0, which means no area limit.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If mMaxEccentricity > 0 AndAlso Defect.Eccentricity > mMaxEccentricity Then
            Return (False)
        End If

        If (mMaxPixelCount > 0) AndAlso (Defect.PixelList.Count > mMaxPixelCount) Then
            Return (False)
        End If

        If (mMaxArea > 0) AndAlso (Defect.Area(m) > mMaxArea) Then
            Return (False)
        End If

        Return (True)

    End Function

End Class

''' <summary>
''' Same rules as BrightDot except that positive contrast, not negative, rejects the defect.
''' </summary>
Public Class DarkDot
    Inherits DefectEnumBase

    Private mMaxArea As Single = 0
    Public Property MaxArea() As Single
        Get
            Return mMaxArea
        End Get
        Set(ByVal Value As Single)
            mMaxArea = Value
        End Set
    End Property

    Private mMaxEccentricity As Single = 0.9
    Public Property MaxEccentricity() As Single
        Get
            Return mMaxEccentricity
        End Get
        Set(ByVal Value As Single)
            mMaxEccentricity = Value
        End Set
    End Property

    Private mMaxPixelCount As Integer = 25
    Public Property MaxPixelCount() As Integer
        Get
            Return mMaxPixelCount
        End Get
        Set(ByVal Value As Integer)
            mMaxPixelCount = Value
        End Set
    End Property

    ''' <summary>
    ''' With the defaults (eccentricity 0.9, 25 pixels, no area limit), a defect with contrast -3,
    ''' eccentricity 0.5 and 20 pixels passes.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean


        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If mMaxEccentricity > 0 AndAlso Defect.Eccentricity > mMaxEccentricity Then
            Return (False)
        End If

        If (mMaxPixelCount > 0) AndAlso (Defect.PixelList.Count > mMaxPixelCount) Then
            Return (False)
        End If

        If (mMaxArea > 0) AndAlso (Defect.Area(m) > mMaxArea) Then
            Return (False)
        End If

        Return (True)

    End Function
End Class

''' <summary>
''' Accepts bright, fairly round defects within an area band. Unlike the dots, none of these limits
''' can be switched off with 0, and the eccentricity default of 0.7 is tighter than the dots' 0.9.
''' </summary>
Public Class BrightSpot
    Inherits DefectEnumBase

    Private mMaxEccentricity As Single = 0.7
    Public Property MaxEccentricity() As Single
        Get
            Return mMaxEccentricity
        End Get
        Set(ByVal Value As Single)
            mMaxEccentricity = Value
        End Set
    End Property
    Private mMinArea As Single = 0.1
    Public Property MinArea() As Single
        Get
            Return mMinArea
        End Get
        Set(ByVal Value As Single)
            mMinArea = Value
        End Set
    End Property
    Private mMaxArea As Single = 2
    Public Property MaxArea() As Single
        Get
            Return mMaxArea
        End Get
        Set(ByVal Value As Single)
            mMaxArea = Value
        End Set
    End Property
    ''' <summary>
    ''' Both area bounds are inclusive, because only values strictly below MinArea or above MaxArea
    ''' fail. Example: area 1.5, eccentricity 0.5 and contrast 3 pass; area 2.5 fails at the MaxArea
    ''' check.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If Defect.Area(m) < mMinArea Then
            Return (False)
        End If

        If Defect.Area(m) > mMaxArea Then
            Return (False)
        End If

        If Defect.Eccentricity > mMaxEccentricity Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Mirror of BrightSpot for defects with zero or negative contrast.
''' </summary>
Public Class DarkSpot
    Inherits DefectEnumBase

    Private mMaxEccentricity As Single = 0.7
    Public Property MaxEccentricity() As Single
        Get
            Return mMaxEccentricity
        End Get
        Set(ByVal Value As Single)
            mMaxEccentricity = Value
        End Set
    End Property
    Private mMinArea As Single = 0.1
    Public Property MinArea() As Single
        Get
            Return mMinArea
        End Get
        Set(ByVal Value As Single)
            mMinArea = Value
        End Set
    End Property
    Private mMaxArea As Single = 2
    Public Property MaxArea() As Single
        Get
            Return mMaxArea
        End Get
        Set(ByVal Value As Single)
            mMaxArea = Value
        End Set
    End Property
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If Defect.Area(m) < mMinArea Then
            Return (False)
        End If

        If Defect.Area(m) > mMaxArea Then
            Return (False)
        End If

        If Defect.Eccentricity > mMaxEccentricity Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Classifies by contrast sign and Extent alone. The default MinExtent of 0.8 rejects only extents
''' below 0.8, so an extent of exactly 0.8 passes.
''' </summary>
Public Class DarkVertBlock
    Inherits DefectEnumBase

    Private mMinExtent As Single = 0.8
    Public Property MinExtent() As Single
        Get
            Return mMinExtent
        End Get
        Set(ByVal Value As Single)
            mMinExtent = Value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing measurement rejects the defect even though no later check reads m.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If Defect.Extent < mMinExtent Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Same as DarkVertBlock with the contrast sign reversed.
''' </summary>
Public Class BrightVertBlock
    Inherits DefectEnumBase

    Private mMinExtent As Single = 0.8
    Public Property MinExtent() As Single
        Get
            Return mMinExtent
        End Get
        Set(ByVal Value As Single)
            mMinExtent = Value
        End Set
    End Property

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If Defect.Extent < mMinExtent Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Uses the same check as the vertical block classes, so contrast sign and Extent cannot tell a
''' vertical block from a horizontal one.
''' </summary>
Public Class DarkHorizBlock
    Inherits DefectEnumBase

    Private mMinExtent As Single = 0.8
    Public Property MinExtent() As Single
        Get
            Return mMinExtent
        End Get
        Set(ByVal Value As Single)
            mMinExtent = Value
        End Set
    End Property

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If Defect.Extent < mMinExtent Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Bright counterpart of DarkHorizBlock.
''' </summary>
Public Class BrightHorizBlock
    Inherits DefectEnumBase

    Private mMinExtent As Single = 0.8
    Public Property MinExtent() As Single
        Get
            Return mMinExtent
        End Get
        Set(ByVal Value As Single)
            mMinExtent = Value
        End Set
    End Property


    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If Defect.Extent < mMinExtent Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Accepts long, thin, near-vertical dark defects that span at least MinPercentHeight percent of
''' the measurement's physical height.
''' </summary>
Public Class DarkVertLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single = 0.98
    Public Property MinEccentricity() As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal Value As Single)
            mMinEccentricity = Value
        End Set
    End Property

    Private mMinOrientation As Single = 88
    Public Property MinOrientation() As Single
        Get
            Return mMinOrientation
        End Get
        Set(ByVal Value As Single)
            mMinOrientation = Value
        End Set
    End Property

    Private mMaxOrientation As Single = 92
    Public Property MaxOrientation() As Single
        Get
            Return mMaxOrientation
        End Get
        Set(ByVal Value As Single)
            mMaxOrientation = Value
        End Set
    End Property


    Private mMinPercentHeight As Single = 50
    Public Property MinPercentHeight() As Single
        Get
            Return mMinPercentHeight
        End Get
        Set(ByVal value As Single)
            mMinPercentHeight = value
        End Set
    End Property


    ''' <summary>
    ''' The m check must come first because the length test divides by m.PhysicalHeight.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If Defect.Eccentricity < mMinEccentricity Then
            Return (False)
        End If

        ' Math.Abs is applied to Orientation, so both 90 and -90 fall inside the default 88 to 92
        ' band.
        If Math.Abs(Defect.Orientation) < mMinOrientation Then
            Return (False)
        End If

        If Math.Abs(Defect.Orientation) > mMaxOrientation Then
            Return (False)
        End If


        ' Length is twice the semi-major axis. Example: SemiMajorAxis 0.03 and PhysicalHeight 0.1
        ' give 100 * 0.06 / 0.1 = 60, which passes the default 50. This needs both values in the
        ' same distance unit.
        Dim lineHeightMeters As Single = 2 * Defect.SemiMajorAxis
        Dim lineHeightPercent As Single = 100 * lineHeightMeters / m.PhysicalHeight
        If lineHeightPercent < mMinPercentHeight Then
            Return (False)
        End If

        Return (True)
    End Function

End Class

''' <summary>
''' Bright counterpart of DarkVertLine. It is also the only classifier here that accepts an
''' ROILineDefect.
''' </summary>
Public Class BrightVertLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single = 0.98
    Public Property MinEccentricity() As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal Value As Single)
            mMinEccentricity = Value
        End Set
    End Property

    Private mMinOrientation As Single = 88
    Public Property MinOrientation() As Single
        Get
            Return mMinOrientation
        End Get
        Set(ByVal Value As Single)
            mMinOrientation = Value
        End Set
    End Property

    Private mMaxOrientation As Single = 92
    Public Property MaxOrientation() As Single
        Get
            Return mMaxOrientation
        End Get
        Set(ByVal Value As Single)
            mMaxOrientation = Value
        End Set
    End Property

    Private mMinPercentHeight As Single = 50
    Public Property MinPercentHeight() As Single
        Get
            Return mMinPercentHeight
        End Get
        Set(ByVal value As Single)
            mMinPercentHeight = value
        End Set
    End Property

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If Defect.Eccentricity < mMinEccentricity Then
            Return (False)
        End If

        If Math.Abs(Defect.Orientation) < mMinOrientation Then
            Return (False)
        End If

        If Math.Abs(Defect.Orientation) > mMaxOrientation Then
            Return (False)
        End If

        Dim lineHeightMeters As Single = 2 * Defect.SemiMajorAxis
        Dim lineHeightPercent As Single = 100 * lineHeightMeters / m.PhysicalHeight
        If lineHeightPercent < mMinPercentHeight Then
            Return (False)
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Accepts any line-shaped defect whenever a measurement is supplied, with no contrast or
    ''' geometry checks.
    ''' </summary>
    Public Overrides Function Test(Defect As ROILineDefect, m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return False
        End If
        Return True ' can always render this defect
    End Function
End Class


''' <summary>
''' Accepts long, thin, near-horizontal dark defects whose length is at least MinPercentWidth
''' percent of the physical width.
''' </summary>
Public Class DarkHorizLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single = 0.98
    Public Property MinEccentricity() As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal Value As Single)
            mMinEccentricity = Value
        End Set
    End Property

    Private mMinOrientation As Single = -2
    Public Property MinOrientation() As Single
        Get
            Return mMinOrientation
        End Get
        Set(ByVal Value As Single)
            mMinOrientation = Value
        End Set
    End Property

    Private mMaxOrientation As Single = 2
    Public Property MaxOrientation() As Single
        Get
            Return mMaxOrientation
        End Get
        Set(ByVal Value As Single)
            mMaxOrientation = Value
        End Set
    End Property

    Private mMinPercentWidth As Single = 50
    Public Property MinPercentWidth() As Single
        Get
            Return mMinPercentWidth
        End Get
        Set(ByVal value As Single)
            mMinPercentWidth = value
        End Set
    End Property


    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast > 0 Then
            Return (False)
        End If

        If Defect.Eccentricity < mMinEccentricity Then
            Return (False)
        End If

        ' Orientation is used signed, with no Math.Abs, so only values from -2 to 2 with the
        ' defaults pass.
        If Defect.Orientation < mMinOrientation Then
            Return (False)
        End If

        If Defect.Orientation > mMaxOrientation Then
            Return (False)
        End If

        ' Example: SemiMajorAxis 0.02 and PhysicalWidth 0.1 give 100 * 0.04 / 0.1 = 40, which is
        ' below the default 50 and is rejected.
        Dim lineWidthMeters As Single = 2 * Defect.SemiMajorAxis
        Dim lineWidthPercent As Single = 100 * lineWidthMeters / m.PhysicalWidth
        If lineWidthPercent < mMinPercentWidth Then
            Return (False)
        End If
        Return (True)
    End Function
End Class

''' <summary>
''' Bright counterpart of DarkHorizLine, with the same signed orientation band and width-percentage
''' test.
''' </summary>
Public Class BrightHorizLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single = 0.98
    Public Property MinEccentricity() As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal Value As Single)
            mMinEccentricity = Value
        End Set
    End Property

    Private mMinOrientation As Single = -2
    Public Property MinOrientation() As Single
        Get
            Return mMinOrientation
        End Get
        Set(ByVal Value As Single)
            mMinOrientation = Value
        End Set
    End Property

    Private mMaxOrientation As Single = 2
    Public Property MaxOrientation() As Single
        Get
            Return mMaxOrientation
        End Get
        Set(ByVal Value As Single)
            mMaxOrientation = Value
        End Set
    End Property

    Private mMinPercentWidth As Single = 50
    Public Property MinPercentWidth() As Single
        Get
            Return mMinPercentWidth
        End Get
        Set(ByVal value As Single)
            mMinPercentWidth = value
        End Set
    End Property


    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If m Is Nothing Then
            Return (False)
        End If

        If Defect.LocalContrast < 0 Then
            Return (False)
        End If

        If Defect.Eccentricity < mMinEccentricity Then
            Return (False)
        End If

        If Defect.Orientation < mMinOrientation Then
            Return (False)
        End If

        If Defect.Orientation > mMaxOrientation Then
            Return (False)
        End If

        Dim lineWidthMeters As Single = 2 * Defect.SemiMajorAxis
        Dim lineWidthPercent As Single = 100 * lineWidthMeters / m.PhysicalWidth
        If lineWidthPercent < mMinPercentWidth Then
            Return (False)
        End If

        Return (True)
    End Function
End Class
