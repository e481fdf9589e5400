''' <summary>
''' Event data that turns a list of CIEColor values into a polygon by adding one point built from
''' each color's Cx and Cy, in input order; an empty colors list gives an empty polygon.
''' </summary>
Public Class PolygonDrawnEventArgs
    Inherits System.EventArgs

    Private mPolygon As List(Of Drawing.PointF)

    Public Property Polygon() As List(Of Drawing.PointF)
        Get
            Return Me.mPolygon
        End Get
        Set(ByVal Value As List(Of Drawing.PointF))
            Me.mPolygon = Value
        End Set
    End Property

    Public Sub New(ByVal colors As List(Of CIEColor))
        Me.mPolygon = New List(Of Drawing.PointF)
        For Each color As SybeRio.CIEColor In colors
            Me.mPolygon.Add(New Drawing.PointF(color.Cx, color.Cy))
        Next color
    End Sub
End Class
