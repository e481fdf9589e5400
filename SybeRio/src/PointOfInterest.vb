''' <summary>
''' A point of interest of a multi-area color calibration: an area of the measurement, given by its
''' location type, geometry and two geometry arguments (width and height of a rectangle), and the index of the color calibration that applies there.
''' </summary>
Public Class PointOfInterest
    Public Property ColorCalIndex As Integer
    Public Property LocationType As Integer
    Public Property GeometryType As GeometryTypeConstants
    Public Property GeometryArgument1 As Single
    Public Property GeometryArgument2 As Single
End Class

''' <summary>
''' The shapes of a point of interest.
''' </summary>
Public Enum GeometryTypeConstants
    RectGeometry
End Enum

''' <summary>
''' A measurement that can let go of its image data once it is no longer needed.
''' </summary>
Public Interface IMeasurement
    Sub Release()
End Interface

Partial Public Class Measurement
    Implements IMeasurement

    ''' <summary>
    ''' The points of interest of the measurement's multi-area color calibration.
    ''' </summary>
    Public Property POIs As New List(Of PointOfInterest)

    ''' <summary>
    ''' Lets go of the tristimulus data; the measurement holds no image afterwards.
    ''' </summary>
    Public Sub Release() Implements IMeasurement.Release
        mTrisX = Nothing
        mTrisY = Nothing
        mTrisZ = Nothing
    End Sub

End Class

Partial Public Class ListItem

    ''' <summary>
    ''' The two measurements of a color calibration area (multi-area color calibration).
    ''' </summary>
    Public Property Measurement1 As Object
    Public Property Measurement2 As Object

End Class
