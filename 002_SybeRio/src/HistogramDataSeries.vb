''' <summary>
''' Plain chart data holders: one series pairs Y values with X positions, a colour and an optional
''' label, and HistogramLabel pairs legend text with a colour.
''' </summary>
Friend Class HistogramDataSeries
    ''' <summary>
    ''' Values and ValuesX are separate lists; nothing here makes their lengths match.
    ''' </summary>
    Public Values As List(Of Single)
    Public ValuesX As List(Of Single)
    Public Color As Color
    Public Label As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the caller's list references, so later edits to those lists show up in the series.
    ''' </summary>
    Public Sub New(ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color)
        Me.Values = values
        Me.ValuesX = valuesx
        Me.Color = color
    End Sub

    Public Sub New(ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color, ByVal label As String)
        Me.Values = values
        Me.ValuesX = valuesx
        Me.Color = color
        Me.Label = label
    End Sub
End Class

Friend Class HistogramLabel
    Public Text As String
    Public Color As Color

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String, ByVal color As Color)
        Me.Text = text
        Me.Color = color
    End Sub
End Class
