' Builds a Butterworth frequency-domain gain mask, either lowpass or highpass, of the given pixel
' size and stores it in the inherited Data array. The base class operators then apply it to
' measurements. The constructor fills every cell once, and the three properties only return the
' constructor arguments.
Imports SybeRioCS.Fourier
Imports SybeRioCS.Fourier.FrequencyFilters
Public Class ButterworthFilter
    Inherits FrequencyFilter

    Private _order As Integer
    Public ReadOnly Property Order() As Integer
        Get
            Return _order
        End Get
    End Property

    Private _filtertype As SybeRioCS.Fourier.FrequencyFilters.ButterworthFilters
    Public ReadOnly Property FilterType() As SybeRioCS.Fourier.FrequencyFilters.ButterworthFilters
        Get
            Return _filtertype
        End Get
    End Property

    Private _f0 As Single 'cutoff frequency
    Public ReadOnly Property CutoffFrequency() As Single
        Get
            Return _f0
        End Get
    End Property

    Public Sub New(ByVal size As System.Drawing.Size, _
                   ByVal FilterType As ButterworthFilters, _
                   ByVal Order As Integer, _
                   ByVal f0 As Single)

        Dim thisF0 As Single = f0
        Dim thisorder As Integer = Order
        _f0 = f0
        _order = Order
        _filtertype = FilterType
        Dim height As Integer = size.Height
        Dim width As Integer = size.Width
        Data = New Single(height - 1, width - 1) {}

        Dim p As Integer = 0
        Dim q As Integer = 0

        For i As Integer = 0 To height - 1
            For j As Integer = 0 To width - 1
                ' Indices above half the size wrap to negative frequencies, so zero frequency sits
                ' at (0,0). For example, with height 8, i=5 gives p=-3, while i=4 stays 4 because
                ' 4 > 4 is false.
                p = IIf(i > height / 2, i - height, i) 'horiz. freq axis
                q = IIf(j > width / 2, j - width, j) 'vert. freq. axis
                Select Case FilterType
                    Case ButterworthFilters.Lowpass
                        ' The gain is 1/(1+(r/f0)^(2n)), which is 0.5 at r = f0. For example, with
                        ' f0=10, order 2 and r=20: (20/10)^4 = 16, so the gain is 1/17, about
                        ' 0.059.
                        Data(i, j) = (1 / (1 + (System.Math.Sqrt(p ^ 2 + q ^ 2) / thisF0) ^ (2 * thisorder)))
                    Case ButterworthFilters.Highpass
                        Dim x As Double = System.Math.Sqrt(p ^ 2 + q ^ 2)
                        ' The zero-frequency cell is set to 0 directly, because f0/r would divide
                        ' by zero there.
                        If x = 0 Then
                            Data(i, j) = 0
                        Else
                            Data(i, j) = (1 / (1 + (thisF0 / System.Math.Sqrt(p ^ 2 + q ^ 2)) ^ (2 * thisorder)))
                        End If
                    Case Else
                        ' Any value other than the two ButterworthFilters members is rejected.
                        Throw New ArgumentOutOfRangeException("FilterType")
                End Select
            Next j
        Next i
    End Sub
End Class
