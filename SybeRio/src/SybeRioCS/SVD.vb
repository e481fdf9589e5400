Namespace Global.SybeRioCS.SVD

    ''' <summary>
    ''' Least squares fits solved through the singular value decomposition, which stays stable when
    ''' the fit is nearly degenerate.
    ''' </summary>
    Public Class SVD

        ''' <summary>
        ''' Fits z = Σ c(i,j) · (x - CenterCol)^i · (y - CenterRow)^j, i and j from 0 to Degree, to the
        ''' image ImgArr indexed (x, y). The result holds (Degree + 1)² coefficients, c(i,j) at index
        ''' i * (Degree + 1) + j. With NonZeroOnly, pixels that are 0 are left out of the fit. With
        ''' AutoCenter and a centre of (0, 0), the centre is first set to the middle of the array,
        ''' ((NbrCols - 1) / 2, (NbrRows - 1) / 2), and handed back.
        ''' </summary>
        Public Shared Function CalcCoefficients(ByVal ImgArr As Single(,), ByVal Degree As Integer, ByRef CenterCol As Double, ByRef CenterRow As Double, ByVal NonZeroOnly As Boolean, ByVal AutoCenter As Boolean) As Double()
            Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
            Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
            If AutoCenter AndAlso CenterCol = 0 AndAlso CenterRow = 0 Then
                CenterCol = (NbrCols - 1) / 2.0
                CenterRow = (NbrRows - 1) / 2.0
            End If
            Dim n As Integer = Degree + 1
            ' Coordinates are scaled to about -1..1 so the powers stay well conditioned; the
            ' coefficients are scaled back at the end.
            Dim sx As Double = Math.Max(1.0, Math.Max(CenterCol, NbrCols - 1 - CenterCol))
            Dim sy As Double = Math.Max(1.0, Math.Max(CenterRow, NbrRows - 1 - CenterRow))

            ' The normal matrix of the tensor basis only needs the moments Σ u^p v^q, p, q <= 2·Degree.
            Dim m As Integer = 2 * Degree + 1
            Dim Moments(m - 1, m - 1) As Double
            Dim Rhs(n - 1, n - 1) As Double
            Dim up(m - 1) As Double
            Dim vp(m - 1) As Double
            For y As Integer = 0 To NbrRows - 1
                Dim v As Double = (y - CenterRow) / sy
                vp(0) = 1
                For q As Integer = 1 To m - 1
                    vp(q) = vp(q - 1) * v
                Next
                For x As Integer = 0 To NbrCols - 1
                    Dim z As Double = ImgArr(x, y)
                    If NonZeroOnly AndAlso z = 0 Then Continue For
                    Dim u As Double = (x - CenterCol) / sx
                    up(0) = 1
                    For p As Integer = 1 To m - 1
                        up(p) = up(p - 1) * u
                    Next
                    For p As Integer = 0 To m - 1
                        For q As Integer = 0 To m - 1
                            Moments(p, q) += up(p) * vp(q)
                        Next
                    Next
                    For i As Integer = 0 To n - 1
                        For j As Integer = 0 To n - 1
                            Rhs(i, j) += up(i) * vp(j) * z
                        Next
                    Next
                Next
            Next

            Dim Terms As Integer = n * n
            Dim A(Terms - 1, Terms - 1) As Double
            Dim b(Terms - 1) As Double
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To n - 1
                    Dim r As Integer = i * n + j
                    b(r) = Rhs(i, j)
                    For k As Integer = 0 To n - 1
                        For l As Integer = 0 To n - 1
                            A(r, k * n + l) = Moments(i + k, j + l)
                        Next
                    Next
                Next
            Next

            Dim c As Double() = SolveSymmetric(A, b)
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To n - 1
                    c(i * n + j) /= Math.Pow(sx, i) * Math.Pow(sy, j)
                Next
            Next
            Return c
        End Function

        ''' <summary>
        ''' Solves A·x = b for a symmetric positive semi-definite A. For such a matrix the singular
        ''' value decomposition is its eigen decomposition A = V·S·Vᵀ, found here by Jacobi rotations;
        ''' singular values below 1e-12 of the largest are dropped (pseudo-inverse).
        ''' </summary>
        Private Shared Function SolveSymmetric(ByVal A As Double(,), ByVal b As Double()) As Double()
            Dim n As Integer = b.Length
            Dim S(n - 1, n - 1) As Double
            Array.Copy(A, S, A.Length)
            Dim V(n - 1, n - 1) As Double
            For i As Integer = 0 To n - 1
                V(i, i) = 1
            Next
            For sweep As Integer = 1 To 100
                Dim off As Double = 0
                For p As Integer = 0 To n - 2
                    For q As Integer = p + 1 To n - 1
                        off += S(p, q) * S(p, q)
                    Next
                Next
                If off < 1.0E-30 Then Exit For
                For p As Integer = 0 To n - 2
                    For q As Integer = p + 1 To n - 1
                        If Math.Abs(S(p, q)) < 1.0E-300 Then Continue For
                        Dim theta As Double = (S(q, q) - S(p, p)) / (2 * S(p, q))
                        Dim t As Double = Math.Sign(theta) / (Math.Abs(theta) + Math.Sqrt(theta * theta + 1))
                        If theta = 0 Then t = 1
                        Dim cs As Double = 1 / Math.Sqrt(t * t + 1)
                        Dim sn As Double = t * cs
                        For k As Integer = 0 To n - 1
                            Dim skp As Double = S(k, p)
                            Dim skq As Double = S(k, q)
                            S(k, p) = cs * skp - sn * skq
                            S(k, q) = sn * skp + cs * skq
                        Next
                        For k As Integer = 0 To n - 1
                            Dim spk As Double = S(p, k)
                            Dim sqk As Double = S(q, k)
                            S(p, k) = cs * spk - sn * sqk
                            S(q, k) = sn * spk + cs * sqk
                        Next
                        For k As Integer = 0 To n - 1
                            Dim vkp As Double = V(k, p)
                            Dim vkq As Double = V(k, q)
                            V(k, p) = cs * vkp - sn * vkq
                            V(k, q) = sn * vkp + cs * vkq
                        Next
                    Next
                Next
            Next
            Dim MaxS As Double = 0
            For i As Integer = 0 To n - 1
                MaxS = Math.Max(MaxS, Math.Abs(S(i, i)))
            Next
            Dim x(n - 1) As Double
            For i As Integer = 0 To n - 1
                If Math.Abs(S(i, i)) <= MaxS * 1.0E-12 Then Continue For
                Dim proj As Double = 0
                For k As Integer = 0 To n - 1
                    proj += V(k, i) * b(k)
                Next
                proj /= S(i, i)
                For k As Integer = 0 To n - 1
                    x(k) += V(k, i) * proj
                Next
            Next
            Return x
        End Function

    End Class

End Namespace
