Option Strict On
Option Explicit On

''' <summary>
''' The calibration as TelriLor's color matrix viewer shows it: its channels (one for each filter
''' the calibration uses), the channels of its four inputs and its coefficients.
''' </summary>
Partial Public Class ColorCalibration

    ''' <summary>
    ''' One channel for each filter position the calibration uses, named after the position.
    ''' </summary>
    Public ReadOnly Property Channels As PMUtilsChannels
        Get
            Dim result As New PMUtilsChannels
            For Each position As Integer In UsedPositions()
                result.Collection.Add(New PMUtilsChannel With {.name = "Filter " & CStr(position)})
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The channel of the first to fourth input: the first to fourth filter used, or "" when the
    ''' calibration uses fewer filters.
    ''' </summary>
    Public ReadOnly Property Cal1ChId As String
        Get
            Return ChannelName(0)
        End Get
    End Property

    Public ReadOnly Property Cal2ChId As String
        Get
            Return ChannelName(1)
        End Get
    End Property

    Public ReadOnly Property Cal3ChId As String
        Get
            Return ChannelName(2)
        End Get
    End Property

    Public ReadOnly Property Cal4ChId As String
        Get
            Return ChannelName(3)
        End Get
    End Property

    ''' <summary>
    ''' The coefficients of the first matrix of the calibration: rows X, Y, Z, and one column for
    ''' each of the four inputs (zero where there is no input).
    ''' </summary>
    Public ReadOnly Property Coeffs As Single(,)
        Get
            Dim result(2, 3) As Single
            If mMatrices.Count = 0 Then Return result
            Dim values(,) As Single = mMatrices.Values.First.Matrix
            Dim positions As List(Of Integer) = UsedPositions()
            For input As Integer = 0 To Math.Min(3, positions.Count - 1)
                If positions(input) > values.GetUpperBound(1) Then Continue For
                For row As Integer = 0 To 2
                    result(row, input) = values(row + 1, positions(input))
                Next
            Next
            Return result
        End Get
    End Property

    Private Function UsedPositions() As List(Of Integer)
        Dim positions As New List(Of Integer)
        For position As Integer = 1 To ColorFilters.GetUpperBound(0)
            If ColorFilters(position) Then positions.Add(position)
        Next
        Return positions
    End Function

    Private Function ChannelName(ByVal Input As Integer) As String
        Dim positions As List(Of Integer) = UsedPositions()
        If Input >= positions.Count Then Return ""
        Return "Filter " & CStr(positions(Input))
    End Function

End Class

''' <summary>
''' A channel of a color calibration: a filter the camera reads through.
''' </summary>
Public Class PMUtilsChannel
    Public Property name As String
End Class

''' <summary>
''' The channels of a color calibration.
''' </summary>
Public Class PMUtilsChannels
    Public ReadOnly Property Collection As New List(Of PMUtilsChannel)
End Class
