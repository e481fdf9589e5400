''' <summary>
''' Resamples a curve given at integer x positions into one y value for every integer x, joining
''' each neighbouring pair of points with a cubic Bezier segment. InterpolateBezInteger derives the
''' two control handles of each segment from the surrounding points and then, for each integer x in
''' the segment, calls BezInt. BezInt searches the segment's parameter for that x and returns the
''' matching y. Input points are read from index 1 to NbrPoints.
''' </summary>
Module CurveFitNew

    Public Sub InterpolateBezInteger(ByRef xa() As Integer, ByRef ya() As Single, ByRef yaInt() As Single, ByVal SmoothFactor As Single, ByVal NbrPoints As Short)
        'This function interpolates a cubic bezier curve between each input point
        Dim DistStart As Single
        Dim DistEnd As Single
        Dim Start As Integer
        Dim CtrlStart As PointF
        Dim path1 As PointF
        Dim CtrlEnd As PointF
        Dim path2 As PointF
        Dim YY As Single
        ' The output is indexed directly by x, up to the last x, so xa must be ascending and
        ' non-negative; slots below xa(1) stay zero.
        ReDim yaInt(CInt(xa(NbrPoints)))
        For n1 As Integer = 1 To NbrPoints - 1
            path1.X = xa(n1)
            path1.Y = ya(n1)
            path2.X = xa(n1 + 1)
            path2.Y = ya(n1 + 1)
            If n1 = 1 Then
                'first point = one handle only
                CtrlStart.X = xa(n1 + 1) - xa(n1)
                CtrlStart.Y = ya(n1 + 1) - ya(n1)
                CtrlEnd.X = xa(n1 + 2) - xa(n1)
                CtrlEnd.Y = ya(n1 + 2) - ya(n1)
            ElseIf n1 = NbrPoints - 1 Then
                CtrlStart.X = xa(n1 + 1) - xa(n1 - 1)
                CtrlStart.Y = ya(n1 + 1) - ya(n1 - 1)
                CtrlEnd.X = xa(n1 + 1) - xa(n1)
                CtrlEnd.Y = ya(n1 + 1) - ya(n1)
            Else
                ' Interior handles follow the chord from the previous to the next point, so the
                ' two segments meeting at a point share a tangent direction.
                CtrlStart.X = xa(n1 + 1) - xa(n1 - 1)
                CtrlStart.Y = ya(n1 + 1) - ya(n1 - 1)
                CtrlEnd.X = xa(n1 + 2) - xa(n1)
                CtrlEnd.Y = ya(n1 + 2) - ya(n1)
            End If
            ' Each handle is rescaled to chord length times SmoothFactor; for example, a chord of
            ' 10 with SmoothFactor 0.3 gives handles of length 3.
            DistStart = Math.Sqrt(Math.Pow(path2.X - path1.X, 2) + Math.Pow(path2.Y - path1.Y, 2)) 'get distance between starting and end points
            DistEnd = Math.Sqrt(Math.Pow(CtrlStart.X, 2) + Math.Pow(CtrlStart.Y, 2))
            If DistEnd <> 0 Then
                CtrlStart.X = CtrlStart.X * DistStart * SmoothFactor / DistEnd
                CtrlStart.Y = CtrlStart.Y * DistStart * SmoothFactor / DistEnd
            End If
            DistEnd = Math.Sqrt(Math.Pow(CtrlEnd.X, 2) + Math.Pow(CtrlEnd.Y, 2))
            If DistEnd <> 0 Then
                ' The end handle is negated because it is added to path2 and must point back
                ' toward path1.
                CtrlEnd.X = -CtrlEnd.X * DistStart * SmoothFactor / DistEnd
                CtrlEnd.Y = -CtrlEnd.Y * DistStart * SmoothFactor / DistEnd
            Else
                CtrlEnd.X = -CtrlEnd.X
                CtrlEnd.Y = -CtrlEnd.Y
            End If
            Start = CInt(path1.X)
            ' Each shared endpoint is written twice, and the later segment's value stays.
            For x As Integer = Start To CInt(path2.X)
                BezInt(path1, CtrlStart, CtrlEnd, path2, 0.01, CSng(x), YY)
                yaInt(x) = YY
            Next x
        Next n1
    End Sub

    Private Sub BezInt(ByRef a As PointF, ByRef v1 As PointF, ByRef v2 As PointF, ByRef d As PointF, ByVal Accuracy As Single, ByVal X As Single, ByRef Y As Single)
        'this function returns y for a given X on a single cubic bezier curve
        Dim T2 As Double
        Dim T1 As Double = 0
        Dim T3 As Double = 1
        Dim b As PointF
        Dim c As PointF
        Dim t3T2 As Double
        Dim buf As Double
        ' The handles are turned into absolute control points b and c.
        b.X = a.X + v1.X
        b.Y = a.Y + v1.Y
        c.X = d.X + v2.X
        c.Y = d.Y + v2.Y
        ' Bisection of t assumes x rises with t along the segment; the first pass tries t = 0.5.
        Do
            T2 = T1 + 1 / 2 * (T3 - T1)
            t3T2 = 1 - T2
            buf = a.X * Math.Pow(t3T2, 3) + 3 * b.X * Math.Pow(t3T2, 2) * T2 + 3 * c.X * t3T2 * Math.Pow(T2, 2) + d.X * Math.Pow(T2, 3)
            If buf > X Then
                T3 = T2
            Else
                T1 = T2
            End If
        Loop While Not (Math.Abs(X - buf) < Accuracy)
        ' y is the Bezier evaluated at the last t tried, using the same weights as for x.
        Y = CSng(a.Y * Math.Pow(t3T2, 3) + 3 * b.Y * Math.Pow(t3T2, 2) * T2 + 3 * c.Y * t3T2 * Math.Pow(T2, 2) + d.Y * Math.Pow(T2, 3))
    End Sub

End Module
