Namespace Global.SybeRioCS.Fourier

    ''' <summary>
    ''' How an image is brought to the transform size. The padding itself is done by the caller
    ''' (SybeRio.FourierTransform); None, NoPadding, NoPad and ZeroPadding all name the plain case in
    ''' which the image is filled with zeros up to the transform size.
    ''' </summary>
    Public Enum PaddingMethod
        None = 0
        NoPadding = None
        NoPad = None
        ZeroPadding = None
        LinearInterpolation = 1
        CubicSpline = 2
        Zoom = 3
        Replication = 4
        Mirror = 5
        EndAndMirror = 6
    End Enum

    ''' <summary>
    ''' Which real view of complex data is shown. Modulus is 0 and so is the default.
    ''' </summary>
    Public Enum ComplexPart
        Modulus = 0
        Argument = 1
        Re = 2
        Im = 3
        RealandImaginary = 4
    End Enum

    ''' <summary>
    ''' A single precision complex number. Re and Im are fields, so they can be set on array
    ''' elements in place.
    ''' </summary>
    Public Structure ComplexF
        Public Re As Single
        Public Im As Single

        Public Sub New(ByVal Re As Single, ByVal Im As Single)
            Me.Re = Re
            Me.Im = Im
        End Sub

        ''' <summary>|z| = sqrt(Re² + Im²).</summary>
        Public Function GetModulus() As Single
            Return CSng(Math.Sqrt(CDbl(Re) * Re + CDbl(Im) * Im))
        End Function

        ''' <summary>The phase angle in radians, in (-π, π].</summary>
        Public Function GetArgument() As Single
            Return CSng(Math.Atan2(Im, Re))
        End Function

        Public Shared Operator +(ByVal a As ComplexF, ByVal b As ComplexF) As ComplexF
            Return New ComplexF(a.Re + b.Re, a.Im + b.Im)
        End Operator

        Public Shared Operator -(ByVal a As ComplexF, ByVal b As ComplexF) As ComplexF
            Return New ComplexF(a.Re - b.Re, a.Im - b.Im)
        End Operator

        Public Shared Operator *(ByVal a As ComplexF, ByVal b As ComplexF) As ComplexF
            Return New ComplexF(a.Re * b.Re - a.Im * b.Im, a.Re * b.Im + a.Im * b.Re)
        End Operator

        Public Shared Operator /(ByVal a As ComplexF, ByVal b As Single) As ComplexF
            Return New ComplexF(a.Re / b, a.Im / b)
        End Operator

        Public Shared Operator =(ByVal a As ComplexF, ByVal b As ComplexF) As Boolean
            Return a.Re = b.Re AndAlso a.Im = b.Im
        End Operator

        Public Shared Operator <>(ByVal a As ComplexF, ByVal b As ComplexF) As Boolean
            Return Not (a = b)
        End Operator

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is ComplexF AndAlso Me = DirectCast(obj, ComplexF)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Re.GetHashCode() Xor (Im.GetHashCode() << 1)
        End Function
    End Structure

    ''' <summary>
    ''' Two dimensional discrete Fourier transforms of images. Spectra are flat arrays in row order
    ''' (element (Col, Row) at Row * NbrCols + Col) with the zero frequency moved to the centre,
    ''' at (NbrCols \ 2, NbrRows \ 2). Both directions scale by 1 / sqrt(NbrCols * NbrRows), so a
    ''' forward and a backward transform give back the original image. Power-of-two lengths use a
    ''' radix-2 FFT; other lengths use the direct sum.
    ''' </summary>
    Public Module FFT

        ''' <summary>
        ''' Transforms an image indexed (Col, Row) of NbrCols x NbrRows into its centred spectrum.
        ''' </summary>
        Public Function ForwardFFT(ByVal ImgArr As Single(,), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As ComplexF()
            Dim re(NbrCols * NbrRows - 1) As Double
            Dim im(NbrCols * NbrRows - 1) As Double
            For row As Integer = 0 To NbrRows - 1
                For col As Integer = 0 To NbrCols - 1
                    re(row * NbrCols + col) = ImgArr(col, row)
                Next
            Next
            Transform2D(re, im, NbrCols, NbrRows, False)
            Dim Result(NbrCols * NbrRows - 1) As ComplexF
            Dim HalfCols As Integer = NbrCols \ 2
            Dim HalfRows As Integer = NbrRows \ 2
            For row As Integer = 0 To NbrRows - 1
                Dim r2 As Integer = (row + HalfRows) Mod NbrRows
                For col As Integer = 0 To NbrCols - 1
                    Dim c2 As Integer = (col + HalfCols) Mod NbrCols
                    Result(r2 * NbrCols + c2) = New ComplexF(CSng(re(row * NbrCols + col)), CSng(im(row * NbrCols + col)))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Transforms a centred spectrum back. The result is in row order like the input; its real
        ''' parts are the image.
        ''' </summary>
        Public Function BackwardFFT(ByVal Data As ComplexF(), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As ComplexF()
            Dim re(NbrCols * NbrRows - 1) As Double
            Dim im(NbrCols * NbrRows - 1) As Double
            Dim HalfCols As Integer = NbrCols \ 2
            Dim HalfRows As Integer = NbrRows \ 2
            For row As Integer = 0 To NbrRows - 1
                Dim r2 As Integer = (row + HalfRows) Mod NbrRows
                For col As Integer = 0 To NbrCols - 1
                    Dim c2 As Integer = (col + HalfCols) Mod NbrCols
                    re(row * NbrCols + col) = Data(r2 * NbrCols + c2).Re
                    im(row * NbrCols + col) = Data(r2 * NbrCols + c2).Im
                Next
            Next
            Transform2D(re, im, NbrCols, NbrRows, True)
            Dim Result(NbrCols * NbrRows - 1) As ComplexF
            For i As Integer = 0 To Result.Length - 1
                Result(i) = New ComplexF(CSng(re(i)), CSng(im(i)))
            Next
            Return Result
        End Function

        Private Sub Transform2D(ByVal re As Double(), ByVal im As Double(), ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Inverse As Boolean)
            Dim lineRe(NbrCols - 1) As Double
            Dim lineIm(NbrCols - 1) As Double
            For row As Integer = 0 To NbrRows - 1
                Array.Copy(re, row * NbrCols, lineRe, 0, NbrCols)
                Array.Copy(im, row * NbrCols, lineIm, 0, NbrCols)
                Transform1D(lineRe, lineIm, Inverse)
                Array.Copy(lineRe, 0, re, row * NbrCols, NbrCols)
                Array.Copy(lineIm, 0, im, row * NbrCols, NbrCols)
            Next
            Dim colRe(NbrRows - 1) As Double
            Dim colIm(NbrRows - 1) As Double
            For col As Integer = 0 To NbrCols - 1
                For row As Integer = 0 To NbrRows - 1
                    colRe(row) = re(row * NbrCols + col)
                    colIm(row) = im(row * NbrCols + col)
                Next
                Transform1D(colRe, colIm, Inverse)
                For row As Integer = 0 To NbrRows - 1
                    re(row * NbrCols + col) = colRe(row)
                    im(row * NbrCols + col) = colIm(row)
                Next
            Next
            Dim Norm As Double = 1.0 / Math.Sqrt(CDbl(NbrCols) * NbrRows)
            For i As Integer = 0 To re.Length - 1
                re(i) *= Norm
                im(i) *= Norm
            Next
        End Sub

        ''' <summary>
        ''' Unscaled transform of one line in place: the forward kernel is exp(-2πi·k·n/N), the
        ''' inverse exp(+2πi·k·n/N).
        ''' </summary>
        Private Sub Transform1D(ByVal re As Double(), ByVal im As Double(), ByVal Inverse As Boolean)
            Dim n As Integer = re.Length
            If n <= 1 Then Return
            Dim sign As Double = If(Inverse, 1.0, -1.0)
            If (n And (n - 1)) = 0 Then
                ' Bit-reversal permutation, then butterflies of growing length.
                Dim j As Integer = 0
                For i As Integer = 1 To n - 1
                    Dim bit As Integer = n >> 1
                    While (j And bit) <> 0
                        j = j Xor bit
                        bit >>= 1
                    End While
                    j = j Or bit
                    If i < j Then
                        Dim t As Double = re(i) : re(i) = re(j) : re(j) = t
                        t = im(i) : im(i) = im(j) : im(j) = t
                    End If
                Next
                Dim len As Integer = 2
                While len <= n
                    Dim ang As Double = sign * 2 * Math.PI / len
                    Dim wRe As Double = Math.Cos(ang)
                    Dim wIm As Double = Math.Sin(ang)
                    For start As Integer = 0 To n - 1 Step len
                        Dim cRe As Double = 1.0
                        Dim cIm As Double = 0.0
                        For k As Integer = 0 To len \ 2 - 1
                            Dim a As Integer = start + k
                            Dim b As Integer = a + len \ 2
                            Dim tRe As Double = re(b) * cRe - im(b) * cIm
                            Dim tIm As Double = re(b) * cIm + im(b) * cRe
                            re(b) = re(a) - tRe
                            im(b) = im(a) - tIm
                            re(a) += tRe
                            im(a) += tIm
                            Dim nRe As Double = cRe * wRe - cIm * wIm
                            cIm = cRe * wIm + cIm * wRe
                            cRe = nRe
                        Next
                    Next
                    len <<= 1
                End While
            Else
                Dim outRe(n - 1) As Double
                Dim outIm(n - 1) As Double
                For k As Integer = 0 To n - 1
                    Dim sRe As Double = 0
                    Dim sIm As Double = 0
                    For x As Integer = 0 To n - 1
                        Dim ang As Double = sign * 2 * Math.PI * ((CLng(k) * x) Mod n) / n
                        Dim c As Double = Math.Cos(ang)
                        Dim s As Double = Math.Sin(ang)
                        sRe += re(x) * c - im(x) * s
                        sIm += re(x) * s + im(x) * c
                    Next
                    outRe(k) = sRe
                    outIm(k) = sIm
                Next
                Array.Copy(outRe, re, n)
                Array.Copy(outIm, im, n)
            End If
        End Sub

    End Module

    ''' <summary>
    ''' Filters that act on centred spectra (see FFT). A filter is a Single array indexed (Col, Row)
    ''' of the spectrum size; frequencies are distances in spectrum samples from the centre
    ''' (NbrCols \ 2, NbrRows \ 2).
    ''' </summary>
    Public Class FrequencyFilters

        Public Enum ButterworthFilters
            LowPass = 0
            HighPass = 1
        End Enum

        ''' <summary>
        ''' Applies filter H to spectrum F: each element is multiplied by the filter value at the
        ''' same place, which is a convolution of the image. F must hold H's width x height elements.
        ''' </summary>
        Public Shared Function Convolve(ByVal H As Single(,), ByVal F As ComplexF()) As ComplexF()
            If F Is Nothing Then Return Nothing
            Dim NbrCols As Integer = H.GetUpperBound(0) + 1
            Dim NbrRows As Integer = H.GetUpperBound(1) + 1
            Dim G(F.Length - 1) As ComplexF
            For row As Integer = 0 To NbrRows - 1
                For col As Integer = 0 To NbrCols - 1
                    Dim i As Integer = row * NbrCols + col
                    G(i) = New ComplexF(F(i).Re * H(col, row), F(i).Im * H(col, row))
                Next
            Next
            Return G
        End Function

        ''' <summary>Ideal low pass: 1 within f0 of the centre, 0 beyond.</summary>
        Public Shared Function BuildILPF(ByVal f0 As Single, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single(,)
            Dim H(NbrCols - 1, NbrRows - 1) As Single
            For row As Integer = 0 To NbrRows - 1
                For col As Integer = 0 To NbrCols - 1
                    H(col, row) = If(Distance(col, row, NbrCols, NbrRows) <= f0, 1.0F, 0.0F)
                Next
            Next
            Return H
        End Function

        ''' <summary>Ideal high pass: 0 within f0 of the centre, 1 beyond.</summary>
        Public Shared Function BuildIHPF(ByVal f0 As Single, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single(,)
            Dim H(NbrCols - 1, NbrRows - 1) As Single
            For row As Integer = 0 To NbrRows - 1
                For col As Integer = 0 To NbrCols - 1
                    H(col, row) = If(Distance(col, row, NbrCols, NbrRows) <= f0, 0.0F, 1.0F)
                Next
            Next
            Return H
        End Function

        ''' <summary>
        ''' Butterworth filter of the given order: low pass 1 / (1 + (D/f0)^(2·Order)), high pass
        ''' 1 / (1 + (f0/D)^(2·Order)). Both are 0.5 at D = f0.
        ''' </summary>
        Public Shared Function BuildButterworthFilter(ByVal Order As Integer, ByVal FilterType As ButterworthFilters, ByVal f0 As Single, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single(,)
            Dim H(NbrCols - 1, NbrRows - 1) As Single
            For row As Integer = 0 To NbrRows - 1
                For col As Integer = 0 To NbrCols - 1
                    Dim D As Double = Distance(col, row, NbrCols, NbrRows)
                    If FilterType = ButterworthFilters.HighPass Then
                        H(col, row) = If(D = 0, 0.0F, CSng(1.0 / (1.0 + Math.Pow(f0 / D, 2 * Order))))
                    Else
                        H(col, row) = CSng(1.0 / (1.0 + Math.Pow(D / f0, 2 * Order)))
                    End If
                Next
            Next
            Return H
        End Function

        Private Shared Function Distance(ByVal Col As Integer, ByVal Row As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Double
            Dim du As Double = Col - NbrCols \ 2
            Dim dv As Double = Row - NbrRows \ 2
            Return Math.Sqrt(du * du + dv * dv)
        End Function

    End Class

End Namespace
