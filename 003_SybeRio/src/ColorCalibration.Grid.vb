Option Strict On
Option Explicit On

''' <summary>
''' The reference colors of a multi-color calibration, by the number of their primary in the
''' calibration grid.
''' </summary>
Partial Public Class ColorCalibration

    Private ReadOnly mGridRef As New Dictionary(Of Integer, ColorXYY)

    ''' <summary>
    ''' The reference color of the primary numbered Index (x, y and luminance), or zeros when it has
    ''' none yet.
    ''' </summary>
    Public Property GridRef(ByVal Index As Integer) As ColorXYY
        Get
            Dim color As ColorXYY = Nothing
            If mGridRef.TryGetValue(Index, color) Then Return color
            Return New ColorXYY
        End Get
        Set(ByVal value As ColorXYY)
            mGridRef(Index) = value
        End Set
    End Property

End Class

''' <summary>
''' A color given as chromaticity x (XBar), y (YBar) and luminance Y (ZBar).
''' </summary>
Public Class ColorXYY
    Public Property XBar As Single
    Public Property YBar As Single
    Public Property ZBar As Single
End Class
