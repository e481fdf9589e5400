' Stand-in for the Xceed Chart charting component (namespace Xceed.Chart.Standard), written for this
' project: chart labels and the control's background and watermark settings, kept for the plain
' renderer in ChartControl.vb. Only the members the project calls are here.
Option Strict On

Imports Xceed.Chart.GraphicsCore

Namespace Xceed.Chart.Standard

    Public Enum ChartHorizontalAlignment
        Near
        Center
        Far
    End Enum

    Public Enum ChartVerticalAlignment
        Top
        Center
        Bottom
    End Enum

    ''' <summary>
    ''' A text drawn over the chart. HorizontalMargin and VerticalMargin place it in percent of the
    ''' control's width and height, measured from the side the alignments name.
    ''' </summary>
    Public Class ChartLabel
        Public Property Text As String = ""
        Public ReadOnly Property TextProps As New TextProperties
        Public Property HorizontalMargin As Single
        Public Property VerticalMargin As Single
        Public Property HorizontalAlignment As ChartHorizontalAlignment = ChartHorizontalAlignment.Near
        Public Property VerticalAlignment As ChartVerticalAlignment = ChartVerticalAlignment.Top

        ''' <summary>The text colour (the colour of TextProps.FillEffect).</summary>
        Public Property Foreground As Color
            Get
                Return TextProps.FillEffect.Color
            End Get
            Set(ByVal value As Color)
                TextProps.FillEffect.SetSolidColor(value)
            End Set
        End Property

        ''' <summary>The text size in points (the size of TextProps.Font).</summary>
        Public Property FontSize As Single
            Get
                Return TextProps.Font.SizeInPoints
            End Get
            Set(ByVal value As Single)
                TextProps.Font = New Font(TextProps.Font.FontFamily, value, TextProps.Font.Style)
            End Set
        End Property
    End Class

    Public Class ChartLabelCollection
        Inherits System.Collections.ObjectModel.Collection(Of ChartLabel)
    End Class

    ''' <summary>The control's background; the renderer paints the control's BackColor.</summary>
    Public Class Background
    End Class

    Public Class WatermarkCollection
    End Class

End Namespace
