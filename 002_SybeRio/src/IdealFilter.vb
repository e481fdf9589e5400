''' <summary>
''' Ideal low-pass mask in unshifted FFT layout: 1 within distance f0 of the zero frequency, 0
''' beyond it.
''' </summary>
Public Class IdealLowPassFilter
    Inherits FrequencyFilter

    Private _f0 As Single
    Public ReadOnly Property f0() As Single
        Get
            Return _f0
        End Get
    End Property

    Public Sub New(ByVal size As System.Drawing.Size, ByVal f0 As Single)
        MyBase.New()

        Dim thisF0 As Single = f0
        _f0 = f0
        Dim height As Integer = size.Height
        Dim width As Integer = size.Width
        Data = New Single(height - 1, width - 1) {}

        Dim p As Integer = 0
        Dim q As Integer = 0

        For i As Integer = 0 To height - 1
            For j As Integer = 0 To width - 1
                ' Indices past half the size wrap to negative frequencies, so zero frequency sits
                ' at (0,0) and the corners. E.g. height 8: i=5 gives p=-3, and i=4 stays 4 because
                ' 4 > 4 is false.
                p = IIf(i > height / 2, i - height, i) 'horiz. freq axis
                q = IIf(j > width / 2, j - width, j) 'vert. freq. axis
                ' A point at exactly distance f0 is passed (<=).
                If System.Math.Sqrt(p ^ 2 + q ^ 2) <= thisF0 Then
                    Data(i, j) = 1
                Else
                    Data(i, j) = 0
                End If
            Next j
        Next i

    End Sub
End Class

Public Class IdealHighPassFilter
    Inherits FrequencyFilter

    Private _f0 As Single
    Public ReadOnly Property f0() As Single
        Get
            Return _f0
        End Get
    End Property

    Public Sub New(ByVal size As System.Drawing.Size, ByVal f0 As Single)
        MyBase.New()

        Dim thisF0 As Single = f0
        _f0 = f0
        Dim height As Integer = size.Height
        Dim width As Integer = size.Width
        Data = New Single(height - 1, width - 1) {}

        Dim p As Integer = 0
        Dim q As Integer = 0

        For i As Integer = 0 To height - 1
            For j As Integer = 0 To width - 1
                p = IIf(i > height / 2, i - height, i) 'horiz. freq axis
                q = IIf(j > width / 2, j - width, j) 'vert. freq. axis
                ' The strict < gives 1 to a point at exactly f0, so on that ring this mask is not
                ' 1 minus the low-pass mask.
                If System.Math.Sqrt(p ^ 2 + q ^ 2) < thisF0 Then
                    Data(i, j) = 0
                Else
                    Data(i, j) = 1
                End If
            Next j
        Next i
    End Sub
End Class
