' Stand-in for the RiMath library (namespace RiMath), written for this project: a working
' replacement of the array helper the multi-point calibration uses.

Namespace RiMath

    Public NotInheritable Class RiMath

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The rising values with repeats moved apart: a value equal to (or below) the one before
        ''' it becomes that value plus a millionth of the whole range (or of 1 when all are equal),
        ''' so the values rise strictly and can serve as interpolation points.
        ''' </summary>
        Public Shared Function FixArrayDuplicates(ByVal Values() As Double) As Double()
            Dim result() As Double = CType(Values.Clone, Double())
            If result.Length = 0 Then Return result
            Dim range As Double = result(result.Length - 1) - result(0)
            Dim nudge As Double = If(range > 0, range, 1.0) * 0.000001
            For i As Integer = 1 To result.Length - 1
                If result(i) <= result(i - 1) Then result(i) = result(i - 1) + nudge
            Next
            Return result
        End Function

    End Class

End Namespace
