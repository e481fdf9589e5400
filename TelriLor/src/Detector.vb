Imports SybeRio

''' <summary>
''' The area of the image a calibration measures its reference on: a rectangle or a circle (whose
''' diameter is the width) around a centre, in image pixels, with the color space its color is
''' given in.
''' </summary>
Public Class Detector

    Public Property Location As New DetectorLocation
    Public Property UseCircle As Boolean
    Public Property Mask As New DetectorMask
    Public Property ColorSpace As ColorSpace = ColorSpace.CIE1931xy

    ''' <summary>
    ''' The diameter of a circular detector, and the width and height of a rectangular one.
    ''' </summary>
    Public Property Size As Single
        Get
            Return Location.Width
        End Get
        Set(ByVal value As Single)
            Location.Width = value
        End Set
    End Property

    Public Property Width As Single
        Get
            Return Location.Width
        End Get
        Set(ByVal value As Single)
            Location.Width = value
        End Set
    End Property

    Public Property Height As Single
        Get
            Return Location.Height
        End Get
        Set(ByVal value As Single)
            Location.Height = value
        End Set
    End Property

    ''' <summary>
    ''' True for a circular detector (UseCircle).
    ''' </summary>
    Public Property RectangleCircle As Boolean
        Get
            Return UseCircle
        End Get
        Set(ByVal value As Boolean)
            UseCircle = value
        End Set
    End Property

    Public Function Clone() As Detector
        Dim copy As Detector = DirectCast(MemberwiseClone(), Detector)
        copy.Location = DirectCast(Location.Clone, DetectorLocation)
        copy.Mask = New DetectorMask With {.Enabled = Mask.Enabled}
        Return copy
    End Function

    ''' <summary>
    ''' The detector as a region of interest in pixels.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal Value As Detector) As RegionOfInterest
        With Value.Location
            If Value.UseCircle Then
                Dim circle As New ROICircle(DistanceScaleType.Pixels, .Width)
                circle.Location = New PointF(.XCenter - .Width / 2, .YCenter - .Width / 2)
                Return circle
            End If
            Return New ROIRectangle(Rectangle.Round(New RectangleF(.XCenter - .Width / 2, .YCenter - .Height / 2, .Width, .Height)))
        End With
    End Operator

End Class

''' <summary>
''' The centre and size of a detector.
''' </summary>
Public Class DetectorLocation
    Implements ICloneable

    Public Property XCenter As Single
    Public Property YCenter As Single
    Public Property Width As Single = 10
    Public Property Height As Single = 10

    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class

''' <summary>
''' The mask of a detector: when enabled, only the detector's area of the image is measured.
''' </summary>
Public Class DetectorMask
    Public Property Enabled As Boolean
End Class
