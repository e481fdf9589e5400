#Region "LU DECOMPOSITION"
Module LUDECOMP
    ' ***** USED IN INVERSE, DETERMINANT AND OTHER FUNCTIONS *****
    Sub Matlub(ByRef a(,) As Single, ByRef N As Int16, ByRef index() As Int16, ByRef B() As Double)
        Dim IndexA As Int16
        Dim iIndex As Int16
        Dim JJ As Int16
        Dim sum As Double
        JJ = 0
        For IndexA = 1 To N
            iIndex = index(IndexA)
            sum = B(iIndex)
            B(iIndex) = B(IndexA)
            If JJ <> 0 Then
                For iIndex = JJ To IndexA - 1
                    sum = sum - a(IndexA, iIndex) * B(iIndex)
                Next iIndex
            ElseIf sum <> 0.0# Then
                JJ = IndexA
            End If
            B(IndexA) = sum
        Next IndexA
        For IndexA = N To 1 Step -1
            sum = B(IndexA)
            If IndexA < N Then
                For iIndex = IndexA + 1 To N
                    sum = sum - a(IndexA, iIndex) * B(iIndex)
                Next iIndex
            End If
            B(IndexA) = sum / a(IndexA, IndexA)
        Next IndexA
    End Sub

    Sub MATLUD(ByRef a(,) As Single, ByRef N As Int16, ByRef index() As Int16, ByRef d As Double)
        Const TINY As Double = 1.0E-20
        Dim VV(N) As Double
        Dim AMAX As Double
        Dim SUM As Double
        Dim DUM As Double
        Dim IMAX As Int16
        Dim I As Int16
        Dim iIndex As Int16
        Dim k As Int16
        d = 1.0#
        For I = 1 To N
            AMAX = 0.0#
            For iIndex = 1 To N
                If Math.Abs(a(I, iIndex)) > AMAX Then AMAX = Math.Abs(a(I, iIndex))
            Next iIndex
            If AMAX = 0.0# Then MsgBox("Singular Matrix.") : Exit Sub
            VV(I) = 1.0# / AMAX
        Next I
        For iIndex = 1 To N
            If iIndex > 1 Then
                For k = 1 To iIndex - 1
                    SUM = a(k, iIndex)
                    If k > 1 Then
                        For I = 1 To k - 1
                            SUM = SUM - a(k, I) * a(I, iIndex)
                        Next I
                        a(k, iIndex) = SUM
                    End If
                Next k
            End If
            AMAX = 0.0#
            For k = iIndex To N
                SUM = a(k, iIndex)
                If iIndex > 1 Then
                    For I = 1 To iIndex - 1
                        SUM = SUM - a(k, I) * a(I, iIndex)
                    Next I
                    a(k, iIndex) = SUM
                End If
                DUM = VV(k) * Math.Abs(SUM)
                If DUM >= AMAX Then
                    IMAX = k
                    AMAX = DUM
                End If
            Next k
            If iIndex <> IMAX Then
                For I = 1 To N
                    DUM = a(IMAX, I)
                    a(IMAX, I) = a(iIndex, I)
                    a(iIndex, I) = CSng(DUM)
                Next I
                d = -d
                VV(IMAX) = VV(iIndex)
            End If
            index(iIndex) = IMAX
            If iIndex <> N Then
                If a(iIndex, iIndex) = 0.0# Then a(iIndex, iIndex) = TINY
                DUM = 1.0# / a(iIndex, iIndex)
                For k = iIndex + 1 To N
                    a(k, iIndex) = a(k, iIndex) * DUM
                Next k
            End If
        Next iIndex
        If a(N, N) = 0.0# Then a(N, N) = TINY
    End Sub

    Sub MatlubDbl(ByRef a(,) As Double, ByRef N As Int16, ByRef index() As Int16, ByRef B() As Double)
        Dim IndexA As Int16
        Dim iIndex As Int16
        Dim JJ As Int16
        Dim sum As Double
        JJ = 0
        For IndexA = 1 To N
            iIndex = index(IndexA)
            sum = B(iIndex)
            B(iIndex) = B(IndexA)
            If JJ <> 0 Then
                For iIndex = JJ To IndexA - 1
                    sum = sum - a(IndexA, iIndex) * B(iIndex)
                Next iIndex
            ElseIf sum <> 0.0# Then
                JJ = IndexA
            End If
            B(IndexA) = sum
        Next IndexA
        For IndexA = N To 1 Step -1
            sum = B(IndexA)
            If IndexA < N Then
                For iIndex = IndexA + 1 To N
                    sum = sum - a(IndexA, iIndex) * B(iIndex)
                Next iIndex
            End If
            B(IndexA) = sum / a(IndexA, IndexA)
        Next IndexA
    End Sub

    Sub MATLUDDbl(ByRef a(,) As Double, ByRef N As Int16, ByRef index() As Int16, ByRef d As Double)
        Const TINY As Double = 1.0E-20
        Dim VV(N) As Double
        Dim AMAX As Double
        Dim SUM As Double
        Dim DUM As Double
        Dim IMAX As Int16
        Dim I As Int16
        Dim iIndex As Int16
        Dim k As Int16
        d = 1.0#
        For I = 1 To N
            AMAX = 0.0#
            For iIndex = 1 To N
                If Math.Abs(a(I, iIndex)) > AMAX Then AMAX = Math.Abs(a(I, iIndex))
            Next iIndex
            If AMAX = 0.0# Then MsgBox("Singular Matrix.") : Exit Sub
            VV(I) = 1.0# / AMAX
        Next I
        For iIndex = 1 To N
            If iIndex > 1 Then
                For k = 1 To iIndex - 1
                    SUM = a(k, iIndex)
                    If k > 1 Then
                        For I = 1 To k - 1
                            SUM = SUM - a(k, I) * a(I, iIndex)
                        Next I
                        a(k, iIndex) = SUM
                    End If
                Next k
            End If
            AMAX = 0.0#
            For k = iIndex To N
                SUM = a(k, iIndex)
                If iIndex > 1 Then
                    For I = 1 To iIndex - 1
                        SUM = SUM - a(k, I) * a(I, iIndex)
                    Next I
                    a(k, iIndex) = SUM
                End If
                DUM = VV(k) * Math.Abs(SUM)
                If DUM >= AMAX Then
                    IMAX = k
                    AMAX = DUM
                End If
            Next k
            If iIndex <> IMAX Then
                For I = 1 To N
                    DUM = a(IMAX, I)
                    a(IMAX, I) = a(iIndex, I)
                    a(iIndex, I) = DUM
                Next I
                d = -d
                VV(IMAX) = VV(iIndex)
            End If
            index(iIndex) = IMAX
            If iIndex <> N Then
                If a(iIndex, iIndex) = 0.0# Then a(iIndex, iIndex) = TINY
                DUM = 1.0# / a(iIndex, iIndex)
                For k = iIndex + 1 To N
                    a(k, iIndex) = a(k, iIndex) * DUM
                Next k
            End If
        Next iIndex
        If a(N, N) = 0.0# Then a(N, N) = TINY
    End Sub

    Sub Matsol(ByRef a(,) As Single, ByRef B() As Double, ByRef N As Int16)
        Dim index(N) As Int16
        Dim d As Double
        MATLUD(a, N, index, d)
        Matlub(a, N, index, B)
    End Sub
End Module
#End Region
Public Class MATRIX
    Shared Function TransformColorSpace(ByVal GrayX As Single, ByVal GrayY As Single, ByVal GrayZ As Single, ByRef TransformMatrix(,) As Single, _
                                        ByRef Xbar As Single, ByRef Ybar As Single, ByRef Zbar As Single) As Int16
        Dim Vector(3, 1) As Single
        Dim ReplyVector(3, 1) As Single
        Vector(1, 1) = GrayX
        Vector(2, 1) = GrayY
        Vector(3, 1) = GrayZ
        Matprd(TransformMatrix, Vector, ReplyVector, 3, 3, 1)
        Xbar = ReplyVector(1, 1)
        Ybar = ReplyVector(2, 1)
        Zbar = ReplyVector(3, 1)
    End Function

    Shared Sub CMatAdd(ByRef a(,) As COMPLEX, ByRef B(,) As COMPLEX, ByRef ResultComplex(,) As COMPLEX, ByRef N As Int16, ByRef m As Int16)
        ' ***** COMPLEX ADDITION *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultComplex(iIndex, JJ).X = a(iIndex, JJ).X + B(iIndex, JJ).X
                ResultComplex(iIndex, JJ).Y = a(iIndex, JJ).Y + B(iIndex, JJ).Y
            Next JJ
        Next iIndex
    End Sub

    Shared Sub Cmatdcpy(ByRef a(,) As COMPLEX, ByRef ResultComplex() As COMPLEX, ByRef N As Int16)
        ' ***** COPIES THE MAIN DIAGONAL OF COMPLEX N*N MATRIX TO ROWN VECTOR *****
        Dim iIndex As Int16

        For iIndex = 1 To N
            ResultComplex(iIndex).X = a(iIndex, iIndex).X
            ResultComplex(iIndex).Y = a(iIndex, iIndex).Y
        Next iIndex
    End Sub

    Shared Sub CMatEleDiv(ByRef a(,) As COMPLEX, ByRef B(,) As COMPLEX, ByRef ResultComplex(,) As COMPLEX, ByRef N As Int16, ByRef m As Int16)
        ' ***** COMPLEX ELEMENT WISE DIVISION *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultComplex(iIndex, JJ).Y = B(iIndex, JJ).X * B(iIndex, JJ).X + B(iIndex, JJ).Y * B(iIndex, JJ).Y
                If ResultComplex(iIndex, JJ).Y = 0 Then
                    MsgBox("Division by zero")
                Else
                    ResultComplex(iIndex, JJ).X = (a(iIndex, JJ).X * B(iIndex, JJ).X + a(iIndex, JJ).Y * B(iIndex, JJ).Y) / ResultComplex(iIndex, JJ).Y
                    ResultComplex(iIndex, JJ).Y = (a(iIndex, JJ).Y * B(iIndex, JJ).X - a(iIndex, JJ).X * B(iIndex, JJ).Y) / ResultComplex(iIndex, JJ).Y
                End If
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatEquate(ByRef ResultMatrix(,) As Single, ByRef InputMatrix(,) As Single, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX EQUATE ROUTINE *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = InputMatrix(iIndex, JJ)
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatEquateDbl(ByRef ResultMatrix(,) As Double, ByRef B(,) As Double, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX EQUATE ROUTINE *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = B(iIndex, JJ)
            Next JJ
        Next iIndex
    End Sub

    Shared Sub CMatEquateReal(ByRef ResultComplex(,) As COMPLEX, ByRef B(,) As Object, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX EQUATE ROUTINE *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultComplex(iIndex, JJ).X = B(iIndex, JJ)
                ResultComplex(iIndex, JJ).Y = 0.0
            Next JJ
        Next iIndex
    End Sub

    Shared Sub Dotproduct(ByRef Y1() As Object, ByRef Y2() As Object, ByRef N As Int16, ByRef result As Double)
        ' ***** DOT PRODUCT OF TWO VECTORS *****
        Dim iIndex As Int16

        result = 0.0
        For iIndex = 1 To N
            result = CDbl(result + Y1(iIndex) * Y2(iIndex))
        Next iIndex
    End Sub

    Shared Sub Matadd(ByRef a(,) As Object, ByRef B(,) As Object, ByRef ResultMatrix(,) As Object, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX ADDITION *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = a(iIndex, JJ) + B(iIndex, JJ)
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatdCPY(ByRef a(,) As Object, ByRef ResultMatrix() As Object, ByRef N As Int16)
        ' ***** TRANSFERS THE MAIN DIAGONAL OF N*N MATRIX INTO A ROW VECTOR *****
        Dim iIndex As Int16

        For iIndex = 1 To N
            ResultMatrix(iIndex) = a(iIndex, iIndex)
        Next iIndex
    End Sub

    Shared Sub MatDet(ByRef a(,) As Single, ByRef N As Int16, ByRef Det As Double)
        ' ***** CALCULATES THE DETERMINANT OF SQUARE MATRIX SENT THROUGH a(,) *****
        Dim index() As Int16 '' Routine destroys the matrix A So give
        Dim JJ As Int16
        ReDim index(N)
        ' ***** FIRST DECOMPOSE MATRIX INTO L-U FORM AND UPDATE DET FOR SIGN *****
        LUDECOMP.MATLUD(a, N, index, Det)
        ' ***** NOW CALCULATE DETERMINANT USING THE U MATRIX OBTAINED IN L-U FORM *****
        For JJ = 1 To N
            Det = Det * a(JJ, JJ)
        Next JJ
    End Sub

    Shared Sub MatInv(ByRef a(,) As Single, ByRef ResultMatrix(,) As Single, ByRef N As Int16)
        Dim index(N) As Int16
        Dim iIndex As Int16
        Dim JJ As Int16
        Dim d As Double
        Dim Column() As Double

        ReDim Column(N)
        For iIndex = 1 To N
            For JJ = 1 To N
                ResultMatrix(iIndex, JJ) = 0.0!
            Next JJ
            ResultMatrix(iIndex, iIndex) = 1.0!
        Next iIndex
        MATLUD(a, N, index, d)
        For JJ = 1 To N
            For iIndex = 1 To N
                Column(iIndex) = ResultMatrix(iIndex, JJ)
            Next iIndex
            Matlub(a, N, index, Column)
            For iIndex = 1 To N
                ResultMatrix(iIndex, JJ) = Column(iIndex)
            Next iIndex
        Next JJ
    End Sub

    Shared Sub MatInvDbl(ByRef a(,) As Double, ByRef ResultMatrix(,) As Double, ByRef N As Int16)
        Dim index(N) As Int16
        Dim iIndex As Int16
        Dim JJ As Int16
        Dim d As Double
        Dim Column() As Double

        ReDim Column(N)
        For iIndex = 1 To N
            For JJ = 1 To N
                ResultMatrix(iIndex, JJ) = 0.0!
            Next JJ
            ResultMatrix(iIndex, iIndex) = 1.0!
        Next iIndex
        MATLUDDbl(a, N, index, d)
        For JJ = 1 To N
            For iIndex = 1 To N
                Column(iIndex) = ResultMatrix(iIndex, JJ)
            Next iIndex
            MatlubDbl(a, N, index, Column)
            For iIndex = 1 To N
                ResultMatrix(iIndex, JJ) = Column(iIndex)
            Next iIndex
        Next JJ
    End Sub

    Shared Sub Matprd(ByRef a(,) As Single, ByRef B(,) As Single, ByRef ResultMatrix(,) As Single, ByRef N As Int16, ByRef m As Int16, ByRef L As Int16)
        '  ***** MATRIX PRODUCT ROUTINE *****
        Dim iIndex As Int16
        Dim k As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To L
                ResultMatrix(iIndex, JJ) = 0.0!
                For k = 1 To m
                    ResultMatrix(iIndex, JJ) = ResultMatrix(iIndex, JJ) + a(iIndex, k) * B(k, JJ)
                Next k
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatPrdDbl(ByRef a(,) As Double, ByRef B(,) As Double, ByRef ResultMatrix(,) As Double, ByRef N As Int16, ByRef m As Int16, ByRef L As Int16)
        ' ***** MATRIX PRODUCT ROUTINE *****
        Dim iIndex As Int16
        Dim k As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To L
                ResultMatrix(iIndex, JJ) = 0.0R
                For k = 1 To m
                    ResultMatrix(iIndex, JJ) = ResultMatrix(iIndex, JJ) + a(iIndex, k) * B(k, JJ)
                Next k
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatRound(ByRef a(,) As Double, ByRef r As Int16, ByRef ResultMatrix(,) As Double, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX ROUND *****
        ' ***** ROUNDS ELEMENTS OF INPUT MATRIX  a(,) *****
        ' ***** UPTO r DECIMAL PLACES (BETWEEN -6 AND +6) *****
        ' ***** RESULT IS PLACED IN THE RESULT MATRIX ResultMatrix(,) *****
        Dim iIndex As Int16
        Dim JJ As Int16
        Dim Temp1 As Double

        For iIndex = 1 To N
            For JJ = 1 To m
                Temp1 = a(iIndex, JJ)
                ResultMatrix(iIndex, JJ) = RoundMe(Temp1, r)
            Next JJ
        Next iIndex
    End Sub

    Shared Sub Matsadd(ByRef a(,) As Object, ByRef B As Double, ByRef ResultMatrix(,) As Object, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX SCALAR ADDITION *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = a(iIndex, JJ) + B
            Next JJ
        Next iIndex
    End Sub

    Shared Sub Matsprd(ByRef a(,) As Single, ByRef B As Single, ByRef ResultMatrix(,) As Single, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX - SCALAR PRODUCT *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = a(iIndex, JJ) * B
            Next JJ
        Next iIndex
    End Sub

    Shared Sub MatSub(ByRef a(,) As Object, ByRef B(,) As Object, ByRef ResultMatrix(,) As Object, ByRef N As Int16, ByRef m As Int16)
        ' ***** MATRIX SUBTRACTION *****
        Dim iIndex As Int16
        Dim JJ As Int16

        For iIndex = 1 To N
            For JJ = 1 To m
                ResultMatrix(iIndex, JJ) = a(iIndex, JJ) - B(iIndex, JJ)
            Next JJ
        Next iIndex
    End Sub

    Shared Function RoundMe(ByRef Z As Double, ByRef N As Int16) As Double
        ' ***** ROUNDS THE INPUT VALUE Z TO N DECIMAL PLACES *****
        Dim X As Double
        Dim StrGG As String
        Dim p As Int16
        X = 0.5 * 10 ^ -N
        StrGG = Str(Z + X)
        p = InStr(Str(Z), ".")

        If p = 0 Then
            RoundMe = Z
        Else
            RoundMe = Val(Left(StrGG, N + p))
        End If

    End Function
End Class 'MATRIX 
