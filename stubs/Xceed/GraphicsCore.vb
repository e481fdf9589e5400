' Stand-in for the Xceed Chart charting component (namespace Xceed.Chart.GraphicsCore), written for
' this project: the line, fill and text settings the project gives its charts, kept for the plain
' renderer in ChartControl.vb. Only the members the project calls are here.
Option Strict On

Namespace Xceed.Chart.GraphicsCore

    Public Enum LinePattern
        Solid
        Dot
        WidePunctuated
    End Enum

    Public Enum HorzAlign
        Left
        Center
        Right
    End Enum

    Public Enum VertAlign
        Top
        Center
        Bottom
    End Enum

    ''' <summary>A line: width in pixels, colour and pattern.</summary>
    Public Class LineProperties
        Public Property Width As Integer = 1
        Public Property Color As Color = Color.Gray
        Public Property Pattern As LinePattern = LinePattern.Solid

        Public Sub New()
        End Sub

        Public Sub New(ByVal width As Integer, ByVal color As Color)
            Me.Width = width
            Me.Color = color
        End Sub

        Friend Function CreatePen() As Pen
            Dim p As New Pen(Color, Math.Max(1, Width))
            Select Case Pattern
                Case LinePattern.Dot
                    p.DashStyle = Drawing2D.DashStyle.Dot
                Case LinePattern.WidePunctuated
                    p.DashStyle = Drawing2D.DashStyle.Dash
            End Select
            Return p
        End Function
    End Class

    ''' <summary>A solid fill colour with a transparency from 0 (opaque) to 100 (invisible).</summary>
    Public Class FillEffect
        Private mTransparencyPercent As Single

        Public Property Color As Color

        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Sub SetSolidColor(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Sub SetTransparencyPercent(ByVal percent As Single)
            mTransparencyPercent = Math.Max(0, Math.Min(100, percent))
        End Sub

        ''' <summary>The colour to draw with, alpha lowered by the transparency; Nothing for an empty colour.</summary>
        Friend Function CreateBrush() As Brush
            If Color.IsEmpty Then Return Nothing
            Dim alpha As Integer = CInt(Color.A * (100 - mTransparencyPercent) / 100)
            Return New SolidBrush(Color.FromArgb(alpha, Color))
        End Function
    End Class

    Public Class Backplane
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>How a label's text is drawn.</summary>
    Public Class TextProperties
        Public Property Border As LineProperties = New LineProperties(0, Color.Transparent)
        Public ReadOnly Property Backplane As New Backplane
        Public Property HorzAlign As HorzAlign = HorzAlign.Center
        Public Property VertAlign As VertAlign = VertAlign.Center
        Public Property Font As Font = New Font("Arial", 10)
        Public ReadOnly Property FillEffect As New FillEffect(Color.Black)
    End Class

End Namespace
