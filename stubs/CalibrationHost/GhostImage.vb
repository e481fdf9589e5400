' Stand-in for the host program's image window of the multi-area color calibration (the ghost
' image, its magnification, the measurements it shows and the list of calibration areas), written
' for this project: no image is shown, so points map one to one and there are no areas yet.

''' <summary>
''' The host's window that shows the measurement under the areas being drawn.
''' </summary>
Public NotInheritable Class FormGhostImage

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A screen point in the window's image (the same point: the stand-in has no window).
    ''' </summary>
    Public Shared Function PointToClientimage(ByVal X As Integer, ByVal Y As Integer) As Point
        Return New Point(X, Y)
    End Function

End Class

''' <summary>
''' The host's list of calibration areas.
''' </summary>
Public Class AreaList
    Public ReadOnly Property Items As New List(Of SybeRio.ListItem)
End Class

Public Module GhostImage

    ''' <summary>
    ''' How much the image window enlarges the image across and down.
    ''' </summary>
    Public Property HorizontalMagnification As Single = 1
    Public Property VerticalMagnification As Single = 1

    ''' <summary>
    ''' The measurement the image window shows (none).
    ''' </summary>
    Public Property HistoricMeasurements As SybeRio.Measurement

    ''' <summary>
    ''' The calibration areas drawn so far.
    ''' </summary>
    Public ReadOnly Property AreasListView As New AreaList

    ''' <summary>
    ''' The point with its X (PointB) or Y (PointC) divided by the window's magnification, i.e. in
    ''' image pixels.
    ''' </summary>
    Public Function PointB(ByVal Value As Point, ByVal Magnification As Single) As Point
        Return New Point(CInt(Value.X / Magnification), Value.Y)
    End Function

    Public Function PointC(ByVal Value As Point, ByVal Magnification As Single) As Point
        Return New Point(Value.X, CInt(Value.Y / Magnification))
    End Function

    ''' <summary>
    ''' The first (Index 0) or second measurement of a calibration area, as the area holds it.
    ''' </summary>
    Public Function LoadMeasurement(ByVal Area As SybeRio.ListItem, ByVal Index As Integer) As Object
        Return If(Index = 0, Area.Measurement1, Area.Measurement2)
    End Function

End Module
