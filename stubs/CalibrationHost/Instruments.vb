' Stand-in for the host program's instruments (the positioner axes the camera moves on), written
' for this project: the stand-in has no positioner, so the camera axis stays at the origin.

''' <summary>
''' The host's instruments, as the multi-area color calibration reads them.
''' </summary>
Public Module Instruments

    ''' <summary>
    ''' The positioner axes that move the camera across and up and down (0: none).
    ''' </summary>
    Public ReadOnly Property MoveAxisHorizontal As Integer
    Public ReadOnly Property MoveAxisVertical As Integer

    ''' <summary>
    ''' The camera axis position, in positioner units, when the positioner is at its origin.
    ''' </summary>
    Public ReadOnly Property CurrentCameraAxisAtOrigin As New Point(0, 0)

    ''' <summary>
    ''' The positioner's calibration (none).
    ''' </summary>
    Public ReadOnly Property Calibrations As Object

End Module

''' <summary>
''' Turns the location of a point of interest into image pixels for the positioner's current
''' position.
''' </summary>
Public Class InstrumentCoordinates

    ''' <summary>
    ''' The image pixel a location refers to: the measurement's centre, moved by the camera's
    ''' offset from the positioner's origin (none without a positioner).
    ''' </summary>
    Public Function LocationPointType(ByVal LocationType As Integer, ByVal m As SybeRio.MeasurementBase, ByVal HorizontalAxis As Integer, ByVal VerticalAxis As Integer,
                                      ByVal AxisAtOrigin As Point, ByVal Calibrations As Object) As Point
        If m Is Nothing Then Return AxisAtOrigin
        Return New Point(m.CenterCol + AxisAtOrigin.X, m.CenterRow + AxisAtOrigin.Y)
    End Function

End Class
