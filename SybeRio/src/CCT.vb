Imports System.Windows.Forms

''' <summary>
''' Every member is Shared, so all callers work on the same two tables. CCTArray is the coarse table
''' and is filled by the shared constructor. CCTArrayNew is the fine table and is filled when
''' ComputeCCTHighAccuracy first needs it. ComputeCCT and ComputeDeltaUVfromCCT read only the coarse
''' table. ComputeCCTHighAccuracy calls findNearestTemp, which calls findNearestIndex for a starting
''' index into the fine table and then refines it. Faults in the fine path are reported through
''' MessageBox.Show, which is the reason System.Windows.Forms is imported.
''' </summary>
Friend Class CCT
    ''' <summary>
    ''' A single point of the fine table: a temperature in kelvin and its u, v coordinates.
    ''' </summary>
    Friend Class CCTPoint
        ''' <summary>
        ''' The entry's temperature in kelvin. The fill multiplies by 1.0025 from one entry to the
        ''' next, so TempK rises with the index. ComputeCCTHighAccuracy reads three consecutive
        ''' values for its fit and the two end values as clamps. findNearestIndex uses entry 0's
        ''' value as the base of its logarithm, so these values and the index arithmetic there must
        ''' stay consistent.
        ''' </summary>
        Friend TempK As Single
        ''' <summary>
        ''' These are the coordinates that findNearestTemp and ComputeCCTHighAccuracy compare with
        ''' the input point by squared Euclidean distance. Across the fine table u falls from
        ''' 0.44859 at entry 0 to 0.18370 at entry 1216. v rises to a peak of 0.3605333 at entry 196
        ''' and falls after it, so the points trace a curve rather than a straight line.
        ''' </summary>
        Friend u, v As Single
        ''' <summary>
        ''' The constructor stores the three values as given and checks none of them.
        ''' InitializeTempArrayNew is the only code in this class that creates CCTPoint instances,
        ''' one per index of CCTArrayNew.
        ''' </summary>
        Sub New(ByVal Temp As Single, ByVal uNew As Single, ByVal vNew As Single)
            TempK = Temp
            u = uNew
            v = vNew
        End Sub
    End Class
    ''' <summary>
    ''' A single coarse line: its Urd value, the locus point it passes through, and its slope in the
    ''' u, v plane.
    ''' </summary>
    Friend Structure IsoTempArrayType
        Dim Urd As Single
        ''' <summary>
        ''' Together with v, this is the point each line passes through. The signed distance is
        ''' measured from the line through this point. ComputeDeltaUVfromCCT also interpolates
        ''' between two consecutive points to place its locus point.
        ''' </summary>
        Dim u As Single
        Dim v As Single
        ''' <summary>
        ''' Each m is the slope dv/du of its line. All 33 stored slopes are negative, and their size
        ''' grows with the index, from −0.2434 to −200. The distance formula divides by sqrt(1 +
        ''' m²), so a steep line such as m = −113.8 at index 30 has its raw offset scaled by about
        ''' 1/113.8.
        ''' </summary>
        Dim m As Single
    End Structure
    ''' <summary>
    ''' Holds 33 coarse isotemperature lines, indices 0 to 32. Each entry gives a locus point (u,
    ''' v), the slope m of the line through it, and Urd, where 1,000,000 / Urd is that line's
    ''' temperature in kelvin. Urd grows with the index, so temperature falls as the index rises.
    ''' </summary>
    Friend Shared CCTArray(32) As IsoTempArrayType
    ''' <summary>
    ''' Holds 1217 fine points, indices 0 to 1216, filled by InitializeTempArrayNew on first use.
    ''' Entry 0 and entry 1216 supply the low and high clamps in ComputeCCTHighAccuracy.
    ''' </summary>
    Friend Shared CCTArrayNew(1216) As CCTPoint
    ''' <summary>
    ''' A shared constructor runs once before the first access to any shared member, so CCTArray is
    ''' filled before any method reads it.
    ''' </summary>
    Shared Sub New()
        ' Filling the table here gives findNearestIndex a ready table, since it has no fill check
        ' of its own. InitializeTempArray writes fixed values, so calling it again from ComputeCCT
        ' or ComputeDeltaUVfromCCT leaves the contents as they were.
        InitializeTempArray()
    End Sub
    Friend Shared Function ComputeCCT(ByVal u As Single, ByVal v As Single) As Single
        ' dd and c carry the signed distances of two neighbouring lines through the loop. CctValue
        ' is Double so the interpolation runs in full precision before the CSng at the return.
        Dim dd, c, CctValue As Double
        Dim x, x1, y1 As Single
        ' After the loop, i is the first line whose distance is zero or has the opposite sign from
        ' the line before it. If no line qualifies, i is 31, because a Visual Basic For counter
        ' ends one past its upper limit. The checks below rely on that value.
        Dim i As Short
        If CCTArray(i).Urd = 0 Then InitializeTempArray()
        ' A coordinate of exactly zero returns 0 before any table lookup. 0 is the only failure
        ' value this function returns.
        If u = 0 Or v = 0 Then
            Return (0)
        End If
        ' This is the signed perpendicular distance from (u, v) to the line through the table
        ' point with slope m: (v − v0 − m(u − u0)) / sqrt(1 + m²). Its sign tells which side of
        ' that line the point lies on, and only the sign change between neighbouring lines is
        ' used.
        dd = (v - CCTArray(0).v - CCTArray(0).m * (u - CCTArray(0).u)) / Math.Sqrt(1 + CCTArray(0).m * CCTArray(0).m)
        c = dd
        For i = 1 To 30
            c = (v - CCTArray(i).v - CCTArray(i).m * (u - CCTArray(i).u)) / Math.Sqrt(1 + CCTArray(i).m * CCTArray(i).m)
            ' A negative ratio means the point lies between line i − 1 and line i. c = 0 means it
            ' lies exactly on line i. If dd is zero, this Double division gives Infinity or NaN
            ' instead of throwing.
            If c / dd < 0 Or c = 0 Then
                Exit For
            Else : dd = c
            End If
        Next i
        If i = 31 Or i = 1 Then
            Return (0)
        End If
        ' An exact hit needs no interpolation, so the line's own temperature is returned. For
        ' example, c = 0 at i = 20 gives 1,000,000 / 350 ≈ 2857.1 K.
        If c = 0 Then
            ' The point lies exactly on line i. Since i is at least 2 here, Urd is nonzero.
            Return (1000000.0! / CCTArray(i).Urd)
        Else
            ' urd1 and urd2 hold temperatures in kelvin, not Urd values. For i = 12 they are 1e6 /
            ' 125 = 8000 K and 1e6 / 150 ≈ 6666.7 K.
            Dim urd1 = 1000000.0! / CCTArray(i - 1).Urd
            ' Because urd1 = 1e6 / Urd(i − 1) and urd2 = 1e6 / Urd(i), the next formula reduces to
            ' 1e6 / (Urd(i − 1) + f × (Urd(i) − Urd(i − 1))), with f = dd / (dd − c). That is
            ' linear interpolation in Urd followed by one division. findNearestIndex interpolates
            ' Urd the same way, so both methods place a given point at the same temperature. f
            ' lies strictly between 0 and 1 here, because dd and c have opposite signs.
            Dim urd2 = 1000000.0! / CCTArray(i).Urd
            ' dd / (dd − c) is the fraction of the way from line i − 1 to line i at which the
            ' signed distance crosses zero. The reciprocal temperatures are interpolated with this
            ' fraction and the result is inverted. Example: urd1 = 8000, urd2 = 6666.7, dd =
            ' 0.002, c = −0.002 gives a fraction of 0.5, so 1/T = (1.25e-4 + 1.5e-4) / 2 =
            ' 1.375e-4 and T ≈ 7273 K.
            CctValue = (1 / urd1 + dd / (dd - c) * (1 / urd2 - 1 / urd1)) ^ -1
            x = (CctValue - urd1) / (urd2 - urd1)
            x1 = CCTArray(i - 1).u + x * (CCTArray(i).u - CCTArray(i - 1).u)
            y1 = CCTArray(i - 1).v + x * (CCTArray(i).v - CCTArray(i - 1).v)
            ' Narrowing to Single keeps about seven significant digits, which is enough for kelvin
            ' values up to the 100,000 K ceiling of this method. In the 7273 K example the result
            ' is about 7272.73.
            Return (CSng(CctValue))
        End If
    End Function
    ''' <summary>
    ''' Finds the nearest entry of the fine table and fits a parabola through the distances from
    ''' that entry and its two neighbours. Returns a chord-based blend when the point lies within
    ''' 0.001 of the chord between the neighbours, or the temperature at the parabola's minimum.
    ''' Returns 0 for a zero coordinate, and the table's end temperatures when the nearest entry is
    ''' first or last.
    ''' </summary>
    Friend Shared Function ComputeCCTHighAccuracy(ByVal u As Single, ByVal v As Single) As Single
        ' CctValue starts at 0 and is assigned only near the end of the Try block. If any step in
        ' the block throws, the message box appears and the function returns 0, the same value
        ' used for a zero coordinate.
        Dim CctValue As Double
        Dim LastD, lastDist As Double
        Dim TempLow As Single
        Dim TempHi As Single
        If u = 0 Or v = 0 Then
            Return (0)
        End If
        ' The fine table is filled on first use rather than in the shared constructor. Entry 0
        ' being Nothing is the only sign that it has not been filled yet.
        If CCTArrayNew(0) Is Nothing Then InitializeTempArrayNew()
        ' This is read after the fill check so that entry 0 exists. With the table as filled,
        ' TempLow is 997.5062 K and TempHi is 20774.15 K, the values returned when findNearestTemp
        ' lands on either end.
        TempLow = CCTArrayNew(0).TempK
        ' GetUpperBound(0) is 1216, the last valid index.
        TempHi = CCTArrayNew(CCTArrayNew.GetUpperBound(0)).TempK
        ' LastD comes back as the squared distance from (u, v) to entry Index.
        Dim Index As Integer = findNearestTemp(u, v, LastD)
        ' An end entry has no neighbour on one side for the three-point fit, so the end
        ' temperature is returned instead. These two checks also keep Index − 1 and Index + 1
        ' inside the array below.
        If Index = 0 Then Return (TempLow)
        If Index = CCTArrayNew.GetUpperBound(0) Then Return (TempHi)
        Try
            ' This is the squared distance to the next, hotter entry. Example with Index 646:
            ' entry 647 is at (0.21124157, 0.32293573). A point sitting on entry 646 gives du =
            ' 0.00012786 and dv = 0.000126, so Dist3 ≈ 3.22e-8.
            Dim Dist3 As Double = (v - CCTArrayNew(Index + 1).v) ^ 2 + (u - CCTArrayNew(Index + 1).u) ^ 2
            ' This is the squared distance to the cooler neighbour, entry Index − 1. The end
            ' checks above ensure both neighbours exist, so neither subscript on these two lines
            ' can fall outside 0 to 1216.
            Dim Dist1 As Double = (v - CCTArrayNew(Index - 1).v) ^ 2 + (u - CCTArrayNew(Index - 1).u) ^ 2
            ' LastD is already squared, so only its root is taken here. Dist1 and Dist3 stay
            ' squared for the law-of-cosines step and are rooted separately just below.
            Dim Dist2 As Double = Math.Sqrt(LastD)
            Dim Dist1a As Double = Math.Sqrt(Dist1)
            Dim Dist3a As Double = Math.Sqrt(Dist3)

            ' T1, T2 and T3 must all differ from one another. Equal temperatures would make the
            ' Lagrange denominators zero, giving Infinity or NaN, not an exception.
            Dim T1 As Double = CCTArrayNew(Index - 1).TempK
            ' With Index 646 the three temperatures are 4992.77, 5005.252 and 5017.765 K. The gaps
            ' are about 12.5 K each, because every step multiplies by 1.0025. The Lagrange
            ' denominators below are products of these gaps: about 312 K² for A and c1, and about
            ' −156 K² for B.
            Dim T2 As Double = CCTArrayNew(Index).TempK
            Dim T3 As Double = CCTArrayNew(Index + 1).TempK

            ' A, B and c1 are the Lagrange weights of a parabola through the three (temperature,
            ' distance) pairs. Each one is that point's distance divided by the product of its
            ' temperature gaps to the other two points. Grouping them by powers of T, as the next
            ' three lines do, gives the parabola's coefficients.
            Dim A As Double = (Dist1a / (T1 - T2)) / (T1 - T3)
            ' B is negative whenever T2 lies strictly between T1 and T3. In that case T2 − T1 > 0
            ' and T2 − T3 < 0, while Dist2 is not negative. A and c1 are then not negative, since
            ' both of their temperature gaps have the same sign.
            Dim B As Double = (Dist2 / (T2 - T1)) / (T2 - T3)
            Dim c1 As Double = (Dist3a / (T3 - T1)) / (T3 - T2)

            ' Sum is the T² coefficient of the parabola, WgtAvg is the T coefficient, and a2 is
            ' the constant term. When temperatures ascend from T1 to T3 and the middle point is
            ' the nearest of the three, Sum is at least zero, so the vertex below is a minimum. If
            ' Sum is zero, the vertex division gives Infinity or NaN and does not throw.
            Dim Sum As Double = A + B + c1
            Dim WgtAvg As Double = -(A * (T3 + T2) + B * (T1 + T3) + c1 * (T2 + T1))
            Dim a2 As Double = A * T2 * T3 + B * T1 * T3 + c1 * T1 * T2
            ' This is the vertex of the parabola, T = −b / (2a), the temperature at which the
            ' interpolated distance is smallest. Despite its name, lastDist holds a temperature in
            ' kelvin from here on. Worked example: T1 = 4000, T2 = 4010, T3 = 4020 with distances
            ' 0.003, 0.001, 0.003 give A = 1.5e-5, B = −1e-5, c1 = 1.5e-5, Sum = 2e-5, WgtAvg =
            ' −0.1604, and the vertex is 0.1604 / 4e-5 = 4010 K.
            lastDist = -WgtAvg / (2 * Sum)
            Dim CctGuess As Double = lastDist
            ' dv is the parabola evaluated at its vertex, which is the interpolated smallest
            ' distance. In the example above, Sum × 4010² + WgtAvg × 4010 + a2 = 321.602 − 643.204
            ' + 321.603 = 0.001, which matches the middle distance as expected for symmetric
            ' inputs.
            Dim dv As Double = Sum * lastDist ^ 2 + WgtAvg * lastDist + a2
            Dim LocusSide As Double
            ' LocusSide is +1 when the point's v is above the nearest table point's v, and −1 otherwise;
            ' equal counts as below. It gives the side of the locus for the signed results.
            If v > CCTArrayNew(Index).v Then
                LocusSide = 1
            Else : LocusSide = -1
            End If
            Dim dv2 As Double = dv * LocusSide
            ' This is the temperature span of the chord. For Index 646 it is 5017.765 − 4992.77 ≈
            ' 24.995 K. The chord from entry 645 to entry 647 is about sqrt(0.00025621² +
            ' 0.00025204²) ≈ 0.000359 long, so one unit of chord length stands for roughly 69,500
            ' K at this part of the table.
            Dim betaa As Double = T3 - T1
            ' (x1, y1) is the hotter neighbour, entry Index + 1, and (xc, yc) is the cooler one,
            ' entry Index − 1. dx below is measured from the cooler end, which is why the linear
            ' estimate u0 starts from T1 rather than T3.
            Dim x1 As Double = CCTArrayNew(Index + 1).u
            Dim y1 As Double = CCTArrayNew(Index + 1).v
            Dim xc As Double = CCTArrayNew(Index - 1).u
            Dim yc As Double = CCTArrayNew(Index - 1).v
            ' dbeta is the straight-line length of the chord from entry Index − 1 to entry Index +
            ' 1, and betaa is the temperature span across the same chord.
            Dim dbeta As Double = Math.Sqrt((x1 - xc) ^ 2 + (y1 - yc) ^ 2)
            ' This is the law of cosines. The triangle has sides sqrt(Dist1), sqrt(Dist3) and the
            ' chord dbeta, and dx is the length of the point's projection onto the chord, measured
            ' from entry Index − 1. Dist1 and Dist3 are used squared here, which is why their
            ' squared forms were kept. Example: with a chord of length 1 and Dist1 = Dist3, dx =
            ' 0.5.
            Dim dx As Double = (Dist1 + dbeta ^ 2 - Dist3) / (2 * dbeta)

            ' dx / dbeta is the fraction of the way along the chord from entry Index − 1 to entry
            ' Index + 1. Applying it to the temperature span gives a linear temperature estimate.
            ' For a fraction of 0.5 with T1 = 4000 and T3 = 4020, u0 = 4010 K.
            Dim u0 As Double = T1 + dx * betaa / dbeta
            ' v0 is the perpendicular distance from the point to the chord, found by Pythagoras
            ' with Dist1 as the squared hypotenuse. If rounding makes Dist1 − dx² slightly
            ' negative, Math.Sqrt returns NaN rather than throwing. NaN < 0.001 is false, so the
            ' parabola vertex is returned.
            Dim v0 As Double = Math.Sqrt(Dist1 - dx ^ 2)
            ' actual starts from the chord estimate u0 and moves toward the parabola vertex by v0
            ' × 1000 of the gap between them. At v0 = 0.001 the factor is exactly 1 and actual
            ' equals lastDist, so the threshold on the next line switches branches without a jump
            ' in the result.
            Dim actual As Double = u0 + (lastDist - u0) * v0 * 1000
            ' Within 0.001 of the chord the blend is returned; farther out, the parabola vertex.
            If v0 < 0.001 Then
                CctValue = actual
            Else : CctValue = lastDist
            End If
            Dim SignedDist As Double = v0 * LocusSide
        Catch Ex As Exception
            ' The message names this function and adds the exception text. MessageBox.Show is
            ' modal, so the calling thread waits until the box is dismissed before CctValue is
            ' returned.
            MessageBox.Show("ComputeCCTHighAccuracy" & vbCrLf & Ex.Message)
        End Try

        ' When the blend branch ran, the result lies between the chord estimate u0 and the vertex
        ' lastDist, because the blend factor v0 × 1000 is below 1 there. Otherwise the result is
        ' the vertex. Either way it is narrowed to Single like the other results of this class.
        Return (CSng(CctValue))
    End Function
    ''' <summary>
    ''' Refines the coarse index from findNearestIndex by walking the fine table over a window of up
    ''' to 38 entries on each side. Returns the index at which the squared distance to (u, v) stops
    ''' falling, and passes that squared distance back in LastD.
    ''' </summary>
    Private Shared Function findNearestTemp(ByVal u As Single, ByVal v As Single, ByRef LastD As Double) As Integer
        ' lastDist is the squared distance to entry j on the current pass. LastD, the ByRef
        ' argument, holds the best distance so far and is also the value handed back to the
        ' caller.
        Dim lastDist As Double
        Dim index As Integer
        Dim j, High, low As Integer
        Try
            ' The coarse index is only a starting estimate, and the walk below can move the result
            ' anywhere inside the window. At the fine table's ratio of 1.0025 per entry, 38
            ' entries span a factor of 1.0025^38 ≈ 1.0995, about 10 % in temperature on each side
            ' of the estimate.
            index = findNearestIndex(u, v)
            ' At either end of the table the window lies on the only side that exists: entries 0
            ' to 38, or 1178 to 1216.
            If index = 0 Then
                low = 0
                High = 38
            ElseIf index = CCTArrayNew.GetUpperBound(0) Then
                low = CCTArrayNew.GetUpperBound(0) - 38
                High = CCTArrayNew.GetUpperBound(0)
            Else
                ' For a middle index the second test sets both bounds again, so it decides the
                ' final window. low becomes index − 38, and High becomes the smaller of index + 38
                ' and 1216. Index 646 gives low 608 and High 684, a window of 77 entries.
                If index - 38 < 0 Then
                    low = 0
                    High = index + 38
                Else
                    low = index - 38
                    High = index + 38
                End If
                If index + 38 > CCTArrayNew.GetUpperBound(0) Then
                    ' When index + 38 would pass the end, High stops at 1216 and the window is
                    ' shorter on the hot side. Index 1200 gives low 1162 and High 1216, 55
                    ' entries.
                    low = index - 38
                    High = CCTArrayNew.GetUpperBound(0)
                Else
                    low = index - 38
                    High = index + 38
                End If
            End If
            ' Squared distances are compared without square roots, which keeps the same ordering.
            ' The caller takes the root of LastD.
            LastD = (v - CCTArrayNew(0).v) ^ 2 + (u - CCTArrayNew(0).u) ^ 2
            lastDist = LastD
            ' The walk starts at the cool end of the window, not at the coarse index, and moves
            ' toward higher temperatures. Example: for a point closest to entry 650 with a coarse
            ' index of 646, the distances fall from entry 608 through 650 and rise at 651. The
            ' loop then exits with index 650, and LastD holds the distance to 650.
            For j = low To High
                lastDist = (v - CCTArrayNew(j).v) ^ 2 + (u - CCTArrayNew(j).u) ^ 2
                ' The first rise means the previous entry, j − 1, was the closest one passed. The
                ' walk assumes the distance falls and then rises along the table. If it never
                ' rises inside the window, index keeps the coarse value and LastD holds the
                ' distance to entry High.
                If lastDist > LastD Then
                    index = j - 1
                    Exit For
                Else : LastD = lastDist
                End If
            Next j
        Catch ex As Exception
            ' An error here, such as an index outside the array, is shown in a message box, and
            ' the index found so far is returned.
            MessageBox.Show(ex.Message)
        End Try
        ' The coarse value from findNearestIndex comes back unchanged when the walk finds no rise.
        ' The caller treats it like any other nearest index, including the end checks against 0
        ' and 1216.
        Return index
    End Function
    ''' <summary>
    ''' Maps (u, v) to a starting index in the fine table. It repeats the coarse sign search of
    ''' ComputeCCT and interpolates Urd between the bracketing lines. It then inverts the fine
    ''' table's constant ratio between neighbours with a logarithm instead of searching the table.
    ''' The coarse table is already filled by the shared constructor. The fine table must be filled
    ''' by the caller, because entry 0's temperature is read here.
    ''' </summary>
    Private Shared Function findNearestIndex(ByVal u As Single, ByVal v As Single) As Integer
        Dim j As Integer
        Dim dd, c As Double
        ' A zero coordinate sets j to 0, which the If below turns into index 1216, the top end.
        ' ComputeCCTHighAccuracy returns 0 for such input before it gets this far.
        If u = 0 Or v = 0 Then
            j = 0
        Else
            dd = (v - CCTArray(0).v - CCTArray(0).m * (u - CCTArray(0).u)) / Math.Sqrt(1 + CCTArray(0).m * CCTArray(0).m)
            c = dd
            For j = 1 To 30
                c = (v - CCTArray(j).v - CCTArray(j).m * (u - CCTArray(j).u)) / Math.Sqrt(1 + CCTArray(j).m * CCTArray(j).m)
                If c / dd < 0 Or c = 0 Then
                    Exit For
                Else : dd = c
                End If
            Next j
        End If
        ' The point lies between coarse lines j − 1 and j (past line 30 when no sign changed, j = 31).
        ' Interpolating in mireds by its distances to the two lines, as ComputeCCT does, gives its
        ' temperature, and the fine table rises from entry 0 by a factor of 1.0025 an entry. Above
        ' the table's top temperature, and for a zero coordinate (j = 0), the index is 1216.
        If j > 0 Then
            Dim Mired As Double = CCTArray(Math.Min(j, 30)).Urd
            ' Example: j = 12 with dd = 0.002 and c = −0.002 gives a fraction of 0.5, so Mired =
            ' 125 + 0.5 × 25 = 137.5. For j = 31 this line is skipped, and Mired stays at
            ' CCTArray(30).Urd = 600 without interpolation.
            If j <= 30 Then Mired = CCTArray(j - 1).Urd + dd / (dd - c) * (Mired - CCTArray(j - 1).Urd)
            ' 1,000,000 / Mired is the temperature. Dividing by entry 0's 997.5062 K gives the
            ' factor above the bottom of the table, and a logarithm in base 1.0025 counts the
            ' steps. Example: Mired 137.5 gives 7272.73 K, a factor of 7.2909, and 1.98662 /
            ' 0.0024969 ≈ 795.6. CInt rounds this to 796, whose entry is 7279.19 K. A Mired of 600
            ' gives 206. A Mired of 0 gives Infinity, which Math.Min clamps to 1216.
            j = CInt(Math.Min(CCTArrayNew.GetUpperBound(0), Math.Log(1000000.0 / Mired / CCTArrayNew(0).TempK) / Math.Log(1.0025)))
        Else
            j = CCTArrayNew.GetUpperBound(0)
        End If
        ' Since the interpolated Mired lies between 0 and 600, the index returned lies between 206
        ' and 1216.
        Return j
    End Function
    ' No matter what, I would recommend doing these in CIE 1960 UCS. You will then have the value of U,V in the appropriate space for your reading equal to (U1-U,V1-V)=(DU,DV) which of course is the difference between your measured U,V and the point on the Plank loci(U1,V1). The signed distance can than be calculated from sign(DV)sqrt(dU^2+dV^2)
    Friend Shared Function ComputeDeltaUVfromCCT(ByVal u As Single, ByVal v As Single, ByRef CCTColor As CIEColor) As Single
        Dim i As Short
        Dim CctValue, Dist As Double
        ' Unlike the matching variables in ComputeCCT, these are Double. The locus point and the
        ' distance are therefore computed in full Double precision before the final CSng.
        Dim x, y, x1, y1, dd, c As Double
        If CCTArray(i).Urd = 0 Then InitializeTempArray()
        ' A return of 0 for a zero coordinate cannot be told apart from a point lying exactly on
        ' the locus.
        If u = 0 Or v = 0 Then
            Return (0)
        End If
        dd = (v - CCTArray(0).v - CCTArray(0).m * (u - CCTArray(0).u)) / Math.Sqrt(1 + CCTArray(0).m * CCTArray(0).m)
        c = dd
        ' This is the same search as in ComputeCCT. Afterwards, lines i − 1 and i bracket the
        ' point, and these two table entries supply both the temperature interpolation and the
        ' segment ends used below.
        For i = 1 To 30
            c = (v - CCTArray(i).v - CCTArray(i).m * (u - CCTArray(i).u)) / Math.Sqrt(1 + CCTArray(i).m * CCTArray(i).m)
            If c / dd < 0 Or c = 0 Then
                Exit For
            Else : dd = c
            End If
        Next i
        ' An out-of-range point returns 0 before CCTColor is assigned. This is the same 0 that a
        ' point lying exactly on the locus would produce.
        If i = 31 Or i = 1 Then
            Return (0)
        End If
        If c = 0 Then
            CctValue = (1000000.0! / CCTArray(i).Urd)
        Else
            ' These are kelvin values, as in ComputeCCT. urd2 − urd1 is negative because line i is
            ' cooler than line i − 1. x and y below divide by this difference, so their signs
            ' follow from it.
            Dim urd1 = 1000000.0! / CCTArray(i - 1).Urd
            Dim urd2 = 1000000.0! / CCTArray(i).Urd
            ' This is the same temperature ComputeCCT returns for this point. Here it is used only
            ' to place the locus point, and it is not returned.
            CctValue = (1 / urd1 + dd / (dd - c) * (1 / urd2 - 1 / urd1)) ^ -1
            ' x and y are the change in u and v per kelvin along the segment from line i − 1's
            ' table point to line i's. As in ComputeCCT, urd1 and urd2 are in kelvin.
            x = (CCTArray(i).u - CCTArray(i - 1).u) / (urd2 - urd1)
            y = (CCTArray(i).v - CCTArray(i - 1).v) / (urd2 - urd1)
            ' CctValue came from interpolation in reciprocal kelvin, but the locus point is placed
            ' linearly in kelvin. (x1, y1) therefore always lies on the straight segment between
            ' the two table points.
            x1 = x * (CctValue - urd1) + CCTArray(i - 1).u
            y1 = y * (CctValue - urd1) + CCTArray(i - 1).v
            Dist = Math.Sqrt((u - x1) ^ 2 + (v - y1) ^ 2)
            ' The sign follows v alone: a point below the interpolated locus point gets a negative
            ' distance, even if it is also offset in u.
            If v < y1 Then Dist = -Dist
            ' CCTColor is built from the table point of line i, not from the interpolated (x1,
            ' y1).
            CCTColor = New CIEColor(100, CCTArray(i).u, CCTArray(i).v, ColorSpace.CIE1960uv)
            ' The distance is narrowed to Single, which keeps values on the order of 0.001 to
            ' about seven significant digits.
            Return (CSng(Dist))
        End If
    End Function
    ''' <summary>
    ''' The temperatures run from 997.5062 K at entry 0 to 20774.15 K at entry 1216, stepping up by
    ''' a factor of about 1.0025 between neighbours. For example, 1000 × 1.0025 = 1002.5 and 1002.5
    ''' × 1.0025 ≈ 1005.0062. Entry 0 must be assigned, because its Nothing test is what triggers
    ''' this fill.
    ''' </summary>
    Private Shared Sub InitializeTempArrayNew()
        ' Entry 0 sits one step below 1000 K: 1000 / 1.0025 ≈ 997.5062. findNearestIndex divides
        ' by this value before taking its logarithm. Neighbours at this end are about 0.00059
        ' apart (entries 0 and 1: du ≈ 0.000585, dv ≈ 0.000051). The 0.001 chord threshold in
        ' ComputeCCTHighAccuracy therefore covers fewer than two steps here.
        CCTArrayNew(0) = New CCTPoint(997.5062!, 0.44859067!, 0.35457468!)
        ' Entry 1 is exactly 1000 K, and each later entry multiplies by 1.0025. findNearestIndex
        ' relies on this fixed ratio when it turns a temperature into an index. Inserting,
        ' removing or respacing entries would shift the indices it computes away from the entries
        ' they should name.
        CCTArrayNew(1) = New CCTPoint(1000!, 0.44800586!, 0.3546254!)
        CCTArrayNew(2) = New CCTPoint(1002.5!, 0.44742113!, 0.35467607!)
        CCTArrayNew(3) = New CCTPoint(1005.0062!, 0.4468365!, 0.3547266!)
        CCTArrayNew(4) = New CCTPoint(1007.51874!, 0.44625196!, 0.35477704!)
        CCTArrayNew(5) = New CCTPoint(1010.03754!, 0.44566754!, 0.35482734!)
        CCTArrayNew(6) = New CCTPoint(1012.5627!, 0.44508323!, 0.35487756!)
        CCTArrayNew(7) = New CCTPoint(1015.09406!, 0.44449905!, 0.3549277!)
        CCTArrayNew(8) = New CCTPoint(1017.6318!, 0.44391498!, 0.35497767!)
        CCTArrayNew(9) = New CCTPoint(1020.1759!, 0.44333103!, 0.35502753!)
        CCTArrayNew(10) = New CCTPoint(1022.7263!, 0.44274724!, 0.3550773!)
        CCTArrayNew(11) = New CCTPoint(1025.2831!, 0.4421636!, 0.35512695!)
        CCTArrayNew(12) = New CCTPoint(1027.8463!, 0.4415801!, 0.35517645!)
        CCTArrayNew(13) = New CCTPoint(1030.416!, 0.44099674!, 0.35522586!)
        CCTArrayNew(14) = New CCTPoint(1032.992!, 0.44041353!, 0.35527515!)
        CCTArrayNew(15) = New CCTPoint(1035.5745!, 0.4398305!, 0.3553243!)
        CCTArrayNew(16) = New CCTPoint(1038.1635!, 0.43924767!, 0.35537332!)
        CCTArrayNew(17) = New CCTPoint(1040.7588!, 0.438665!, 0.35542223!)
        CCTArrayNew(18) = New CCTPoint(1043.3607!, 0.43808252!, 0.35547101!)
        CCTArrayNew(19) = New CCTPoint(1045.9691!, 0.4375002!, 0.35551965!)
        CCTArrayNew(20) = New CCTPoint(1048.584!, 0.4369181!, 0.35556814!)
        CCTArrayNew(21) = New CCTPoint(1051.2054!, 0.43633622!, 0.35561654!)
        CCTArrayNew(22) = New CCTPoint(1053.8335!, 0.4357545!, 0.35566476!)
        CCTArrayNew(23) = New CCTPoint(1056.4681!, 0.43517303!, 0.3557129!)
        CCTArrayNew(24) = New CCTPoint(1059.1093!, 0.43459177!, 0.35576084!)
        CCTArrayNew(25) = New CCTPoint(1061.7571!, 0.43401074!, 0.35580868!)
        CCTArrayNew(26) = New CCTPoint(1064.4114!, 0.43342993!, 0.35585636!)
        CCTArrayNew(27) = New CCTPoint(1067.0725!, 0.43284935!, 0.3559039!)
        CCTArrayNew(28) = New CCTPoint(1069.7401!, 0.432269!, 0.3559513!)
        CCTArrayNew(29) = New CCTPoint(1072.4146!, 0.43168893!, 0.35599855!)
        CCTArrayNew(30) = New CCTPoint(1075.0956!, 0.4311091!, 0.35604563!)
        CCTArrayNew(31) = New CCTPoint(1077.7833!, 0.43052953!, 0.3560926!)
        CCTArrayNew(32) = New CCTPoint(1080.4778!, 0.4299502!, 0.3561394!)
        CCTArrayNew(33) = New CCTPoint(1083.179!, 0.42937118!, 0.35618603!)
        CCTArrayNew(34) = New CCTPoint(1085.8868!, 0.4287924!, 0.35623255!)
        CCTArrayNew(35) = New CCTPoint(1088.6016!, 0.4282139!, 0.35627887!)
        CCTArrayNew(36) = New CCTPoint(1091.3231!, 0.4276357!, 0.35632506!)
        CCTArrayNew(37) = New CCTPoint(1094.0514!, 0.42705777!, 0.35637107!)
        CCTArrayNew(38) = New CCTPoint(1096.7865!, 0.42648017!, 0.35641694!)
        CCTArrayNew(39) = New CCTPoint(1099.5284!, 0.42590284!, 0.35646263!)
        CCTArrayNew(40) = New CCTPoint(1102.2773!, 0.42532584!, 0.35650817!)
        CCTArrayNew(41) = New CCTPoint(1105.033!, 0.42474914!, 0.35655352!)
        CCTArrayNew(42) = New CCTPoint(1107.7955!, 0.42417273!, 0.3565987!)
        CCTArrayNew(43) = New CCTPoint(1110.5651!, 0.42359668!, 0.35664374!)
        CCTArrayNew(44) = New CCTPoint(1113.3416!, 0.42302093!, 0.3566886!)
        CCTArrayNew(45) = New CCTPoint(1116.1249!, 0.42244554!, 0.3567333!)
        CCTArrayNew(46) = New CCTPoint(1118.9152!, 0.42187047!, 0.3567778!)
        CCTArrayNew(47) = New CCTPoint(1121.7124!, 0.42129573!, 0.35682213!)
        CCTArrayNew(48) = New CCTPoint(1124.5167!, 0.42072135!, 0.35686627!)
        CCTArrayNew(49) = New CCTPoint(1127.328!, 0.42014733!, 0.35691026!)
        CCTArrayNew(50) = New CCTPoint(1130.1464!, 0.41957366!, 0.35695404!)
        CCTArrayNew(51) = New CCTPoint(1132.9717!, 0.41900036!, 0.35699764!)
        CCTArrayNew(52) = New CCTPoint(1135.8041!, 0.4184274!, 0.3570411!)
        CCTArrayNew(53) = New CCTPoint(1138.6437!, 0.41785485!, 0.3570843!)
        CCTArrayNew(54) = New CCTPoint(1141.4902!, 0.41728264!, 0.35712737!)
        CCTArrayNew(55) = New CCTPoint(1144.344!, 0.41671082!, 0.35717022!)
        CCTArrayNew(56) = New CCTPoint(1147.2048!, 0.4161394!, 0.3572129!)
        CCTArrayNew(57) = New CCTPoint(1150.0729!, 0.41556838!, 0.35725537!)
        CCTArrayNew(58) = New CCTPoint(1152.948!, 0.41499773!, 0.35729766!)
        CCTArrayNew(59) = New CCTPoint(1155.8304!, 0.41442752!, 0.35733974!)
        CCTArrayNew(60) = New CCTPoint(1158.72!, 0.41385767!, 0.35738164!)
        CCTArrayNew(61) = New CCTPoint(1161.6168!, 0.41328827!, 0.35742334!)
        CCTArrayNew(62) = New CCTPoint(1164.5209!, 0.41271925!, 0.35746482!)
        CCTArrayNew(63) = New CCTPoint(1167.4321!, 0.41215068!, 0.3575061!)
        CCTArrayNew(64) = New CCTPoint(1170.3507!, 0.41158253!, 0.3575472!)
        CCTArrayNew(65) = New CCTPoint(1173.2766!, 0.4110148!, 0.35758808!)
        CCTArrayNew(66) = New CCTPoint(1176.2097!, 0.4104475!, 0.35762873!)
        CCTArrayNew(67) = New CCTPoint(1179.1503!, 0.40988064!, 0.3576692!)
        CCTArrayNew(68) = New CCTPoint(1182.0981!, 0.40931422!, 0.35770944!)
        CCTArrayNew(69) = New CCTPoint(1185.0535!, 0.40874827!, 0.35774946!)
        CCTArrayNew(70) = New CCTPoint(1188.0161!, 0.40818274!, 0.3577893!)
        CCTArrayNew(71) = New CCTPoint(1190.9861!, 0.4076177!, 0.3578289!)
        CCTArrayNew(72) = New CCTPoint(1193.9635!, 0.40705308!, 0.35786828!)
        CCTArrayNew(73) = New CCTPoint(1196.9485!, 0.40648896!, 0.35790744!)
        CCTArrayNew(74) = New CCTPoint(1199.9408!, 0.4059253!, 0.3579464!)
        CCTArrayNew(75) = New CCTPoint(1202.9407!, 0.40536213!, 0.3579851!)
        CCTArrayNew(76) = New CCTPoint(1205.948!, 0.4047994!, 0.3580236!)
        CCTArrayNew(77) = New CCTPoint(1208.9629!, 0.40423718!, 0.35806188!)
        CCTArrayNew(78) = New CCTPoint(1211.9854!, 0.40367544!, 0.3580999!)
        CCTArrayNew(79) = New CCTPoint(1215.0153!, 0.4031142!, 0.35813773!)
        CCTArrayNew(80) = New CCTPoint(1218.0529!, 0.40255344!, 0.3581753!)
        CCTArrayNew(81) = New CCTPoint(1221.0979!, 0.4019932!, 0.35821265!)
        CCTArrayNew(82) = New CCTPoint(1224.1508!, 0.40143344!, 0.35824975!)
        CCTArrayNew(83) = New CCTPoint(1227.211!, 0.4008742!, 0.35828665!)
        CCTArrayNew(84) = New CCTPoint(1230.279!, 0.4003155!, 0.35832328!)
        CCTArrayNew(85) = New CCTPoint(1233.3549!, 0.39975727!, 0.35835966!)
        CCTArrayNew(86) = New CCTPoint(1236.4382!, 0.39919958!, 0.35839584!)
        CCTArrayNew(87) = New CCTPoint(1239.5293!, 0.39864242!, 0.35843176!)
        CCTArrayNew(88) = New CCTPoint(1242.628!, 0.39808577!, 0.35846743!)
        CCTArrayNew(89) = New CCTPoint(1245.7346!, 0.39752966!, 0.35850284!)
        CCTArrayNew(90) = New CCTPoint(1248.849!, 0.39697412!, 0.358538!)
        CCTArrayNew(91) = New CCTPoint(1251.9712!, 0.39641908!, 0.35857293!)
        CCTArrayNew(92) = New CCTPoint(1255.1011!, 0.3958646!, 0.35860762!)
        CCTArrayNew(93) = New CCTPoint(1258.2388!, 0.39531067!, 0.358642!)
        CCTArrayNew(94) = New CCTPoint(1261.3844!, 0.39475727!, 0.3586762!)
        CCTArrayNew(95) = New CCTPoint(1264.5378!, 0.39420444!, 0.35871008!)
        CCTArrayNew(96) = New CCTPoint(1267.6992!, 0.39365217!, 0.35874376!)
        CCTArrayNew(97) = New CCTPoint(1270.8684!, 0.39310047!, 0.35877714!)
        CCTArrayNew(98) = New CCTPoint(1274.0457!, 0.39254934!, 0.35881025!)
        CCTArrayNew(99) = New CCTPoint(1277.2307!, 0.39199877!, 0.35884312!)
        CCTArrayNew(100) = New CCTPoint(1280.4238!, 0.3914488!, 0.35887572!)
        CCTArrayNew(101) = New CCTPoint(1283.6249!, 0.3908994!, 0.35890806!)
        CCTArrayNew(102) = New CCTPoint(1286.834!, 0.39035055!, 0.35894012!)
        CCTArrayNew(103) = New CCTPoint(1290.051!, 0.3898023!, 0.35897192!)
        CCTArrayNew(104) = New CCTPoint(1293.2761!, 0.38925466!, 0.35900342!)
        CCTArrayNew(105) = New CCTPoint(1296.5094!, 0.38870758!, 0.3590347!)
        CCTArrayNew(106) = New CCTPoint(1299.7506!, 0.38816112!, 0.35906565!)
        CCTArrayNew(107) = New CCTPoint(1303!, 0.38761526!, 0.35909638!)
        CCTArrayNew(108) = New CCTPoint(1306.2574!, 0.38707!, 0.35912678!)
        CCTArrayNew(109) = New CCTPoint(1309.5232!, 0.38652536!, 0.35915694!)
        CCTArrayNew(110) = New CCTPoint(1312.797!, 0.38598132!, 0.3591868!)
        CCTArrayNew(111) = New CCTPoint(1316.079!, 0.38543788!, 0.35921636!)
        CCTArrayNew(112) = New CCTPoint(1319.3691!, 0.3848951!, 0.35924566!)
        CCTArrayNew(113) = New CCTPoint(1322.6676!, 0.3843529!, 0.35927466!)
        CCTArrayNew(114) = New CCTPoint(1325.9742!, 0.38381132!, 0.35930339!)
        CCTArrayNew(115) = New CCTPoint(1329.2892!, 0.38327038!, 0.35933182!)
        CCTArrayNew(116) = New CCTPoint(1332.6124!, 0.38273007!, 0.35935995!)
        CCTArrayNew(117) = New CCTPoint(1335.944!, 0.3821904!, 0.3593878!)
        CCTArrayNew(118) = New CCTPoint(1339.2838!, 0.38165137!, 0.35941535!)
        CCTArrayNew(119) = New CCTPoint(1342.632!, 0.381113!, 0.3594426!)
        CCTArrayNew(120) = New CCTPoint(1345.9885!, 0.38057524!, 0.35946956!)
        CCTArrayNew(121) = New CCTPoint(1349.3535!, 0.38003814!, 0.3594962!)
        CCTArrayNew(122) = New CCTPoint(1352.7269!, 0.37950167!, 0.35952258!)
        CCTArrayNew(123) = New CCTPoint(1356.1088!, 0.37896588!, 0.35954863!)
        CCTArrayNew(124) = New CCTPoint(1359.499!, 0.37843075!, 0.35957438!)
        CCTArrayNew(125) = New CCTPoint(1362.8978!, 0.37789628!, 0.35959983!)
        CCTArrayNew(126) = New CCTPoint(1366.305!, 0.37736246!, 0.35962495!)
        CCTArrayNew(127) = New CCTPoint(1369.7208!, 0.3768293!, 0.3596498!)
        CCTArrayNew(128) = New CCTPoint(1373.145!, 0.37629682!, 0.3596743!)
        CCTArrayNew(129) = New CCTPoint(1376.5779!, 0.37576503!, 0.35969853!)
        CCTArrayNew(130) = New CCTPoint(1380.0194!, 0.3752339!, 0.3597224!)
        CCTArrayNew(131) = New CCTPoint(1383.4695!, 0.37470344!, 0.359746!)
        CCTArrayNew(132) = New CCTPoint(1386.9281!, 0.37417367!, 0.35976925!)
        CCTArrayNew(133) = New CCTPoint(1390.3954!, 0.37364456!, 0.3597922!)
        CCTArrayNew(134) = New CCTPoint(1393.8715!, 0.37311617!, 0.35981482!)
        CCTArrayNew(135) = New CCTPoint(1397.3561!, 0.37258846!, 0.35983714!)
        CCTArrayNew(136) = New CCTPoint(1400.8495!, 0.37206143!, 0.3598591!)
        CCTArrayNew(137) = New CCTPoint(1404.3516!, 0.37153512!, 0.35988078!)
        CCTArrayNew(138) = New CCTPoint(1407.8624!, 0.3710095!, 0.3599021!)
        CCTArrayNew(139) = New CCTPoint(1411.3822!, 0.37048456!, 0.35992312!)
        CCTArrayNew(140) = New CCTPoint(1414.9106!, 0.36996037!, 0.3599438!)
        CCTArrayNew(141) = New CCTPoint(1418.4479!, 0.36943683!, 0.35996413!)
        CCTArrayNew(142) = New CCTPoint(1421.994!, 0.36891404!, 0.35998416!)
        CCTArrayNew(143) = New CCTPoint(1425.549!, 0.36839196!, 0.36000383!)
        CCTArrayNew(144) = New CCTPoint(1429.1128!, 0.36787057!, 0.3600232!)
        CCTArrayNew(145) = New CCTPoint(1432.6857!, 0.36734992!, 0.3600422!)
        CCTArrayNew(146) = New CCTPoint(1436.2673!, 0.36683!, 0.36006087!)
        CCTArrayNew(147) = New CCTPoint(1439.858!, 0.36631078!, 0.3600792!)
        CCTArrayNew(148) = New CCTPoint(1443.4576!, 0.36579227!, 0.3600972!)
        CCTArrayNew(149) = New CCTPoint(1447.0663!, 0.36527452!, 0.36011484!)
        CCTArrayNew(150) = New CCTPoint(1450.684!, 0.36475748!, 0.36013216!)
        CCTArrayNew(151) = New CCTPoint(1454.3107!, 0.36424118!, 0.36014912!)
        CCTArrayNew(152) = New CCTPoint(1457.9464!, 0.36372563!, 0.36016575!)
        CCTArrayNew(153) = New CCTPoint(1461.5913!, 0.3632108!, 0.36018202!)
        CCTArrayNew(154) = New CCTPoint(1465.2454!, 0.3626967!, 0.36019793!)
        CCTArrayNew(155) = New CCTPoint(1468.9084!, 0.3621834!, 0.36021352!)
        CCTArrayNew(156) = New CCTPoint(1472.5807!, 0.3616708!, 0.36022872!)
        CCTArrayNew(157) = New CCTPoint(1476.2621!, 0.36115894!, 0.3602436!)
        CCTArrayNew(158) = New CCTPoint(1479.9528!, 0.36064786!, 0.3602581!)
        CCTArrayNew(159) = New CCTPoint(1483.6527!, 0.3601375!, 0.36027226!)
        CCTArrayNew(160) = New CCTPoint(1487.3618!, 0.3596279!, 0.36028603!)
        CCTArrayNew(161) = New CCTPoint(1491.0802!, 0.3591191!, 0.36029947!)
        CCTArrayNew(162) = New CCTPoint(1494.8079!, 0.35861102!, 0.36031255!)
        CCTArrayNew(163) = New CCTPoint(1498.5449!, 0.3581037!, 0.36032528!)
        CCTArrayNew(164) = New CCTPoint(1502.2913!, 0.35759717!, 0.36033762!)
        CCTArrayNew(165) = New CCTPoint(1506.047!, 0.35709137!, 0.3603496!)
        CCTArrayNew(166) = New CCTPoint(1509.8121!, 0.35658637!, 0.36036122!)
        CCTArrayNew(167) = New CCTPoint(1513.5867!, 0.35608214!, 0.36037248!)
        CCTArrayNew(168) = New CCTPoint(1517.3706!, 0.35557866!, 0.36038336!)
        CCTArrayNew(169) = New CCTPoint(1521.1641!, 0.355076!, 0.36039388!)
        CCTArrayNew(170) = New CCTPoint(1524.9669!, 0.35457405!, 0.360404!)
        CCTArrayNew(171) = New CCTPoint(1528.7794!, 0.35407293!, 0.3604138!)
        CCTArrayNew(172) = New CCTPoint(1532.6013!, 0.35357258!, 0.36042318!)
        CCTArrayNew(173) = New CCTPoint(1536.4329!, 0.353073!, 0.3604322!)
        CCTArrayNew(174) = New CCTPoint(1540.2739!, 0.35257423!, 0.36044085!)
        CCTArrayNew(175) = New CCTPoint(1544.1246!, 0.35207623!, 0.3604491!)
        CCTArrayNew(176) = New CCTPoint(1547.9849!, 0.351579!, 0.360457!)
        CCTArrayNew(177) = New CCTPoint(1551.8549!, 0.3510826!, 0.3604645!)
        CCTArrayNew(178) = New CCTPoint(1555.7345!, 0.35058698!, 0.36047164!)
        CCTArrayNew(179) = New CCTPoint(1559.6239!, 0.35009214!, 0.36047837!)
        CCTArrayNew(180) = New CCTPoint(1563.523!, 0.3495981!, 0.36048472!)
        CCTArrayNew(181) = New CCTPoint(1567.4318!, 0.34910488!, 0.3604907!)
        CCTArrayNew(182) = New CCTPoint(1571.3503!, 0.34861246!, 0.36049628!)
        CCTArrayNew(183) = New CCTPoint(1575.2787!, 0.34812084!, 0.3605015!)
        CCTArrayNew(184) = New CCTPoint(1579.2169!, 0.34763002!, 0.3605063!)
        CCTArrayNew(185) = New CCTPoint(1583.1649!, 0.34714!, 0.36051074!)
        CCTArrayNew(186) = New CCTPoint(1587.1228!, 0.3466508!, 0.36051476!)
        CCTArrayNew(187) = New CCTPoint(1591.0907!, 0.3461624!, 0.3605184!)
        CCTArrayNew(188) = New CCTPoint(1595.0684!, 0.34567484!, 0.36052164!)
        CCTArrayNew(189) = New CCTPoint(1599.056!, 0.34518808!, 0.3605245!)
        CCTArrayNew(190) = New CCTPoint(1603.0537!, 0.34470212!, 0.36052695!)
        CCTArrayNew(191) = New CCTPoint(1607.0613!, 0.34421697!, 0.360529!)
        CCTArrayNew(192) = New CCTPoint(1611.079!, 0.34373268!, 0.36053067!)
        CCTArrayNew(193) = New CCTPoint(1615.1067!, 0.34324917!, 0.36053193!)
        CCTArrayNew(194) = New CCTPoint(1619.1444!, 0.3427665!, 0.3605328!)
        CCTArrayNew(195) = New CCTPoint(1623.1923!, 0.34228465!, 0.36053324!)
        ' v reaches its peak at this entry, 0.3605333, and is smaller on both sides. Near here the
        ' curve is almost horizontal, so the LocusSide test in ComputeCCTHighAccuracy, which
        ' compares v with the nearest entry's v, lines up closely with the two sides of the curve.
        CCTArrayNew(196) = New CCTPoint(1627.2502!, 0.34180364!, 0.3605333!)
        CCTArrayNew(197) = New CCTPoint(1631.3184!, 0.34132344!, 0.36053294!)
        CCTArrayNew(198) = New CCTPoint(1635.3967!, 0.3408441!, 0.3605322!)
        CCTArrayNew(199) = New CCTPoint(1639.4852!, 0.34036556!, 0.36053103!)
        CCTArrayNew(200) = New CCTPoint(1643.5839!, 0.33988786!, 0.36052948!)
        CCTArrayNew(201) = New CCTPoint(1647.6929!, 0.339411!, 0.3605275!)
        CCTArrayNew(202) = New CCTPoint(1651.8121!, 0.33893496!, 0.3605251!)
        CCTArrayNew(203) = New CCTPoint(1655.9417!, 0.33845976!, 0.36052233!)
        CCTArrayNew(204) = New CCTPoint(1660.0814!, 0.3379854!, 0.3605191!)
        CCTArrayNew(205) = New CCTPoint(1664.2317!, 0.3375119!, 0.3605155!)
        CCTArrayNew(206) = New CCTPoint(1668.3922!, 0.33703923!, 0.36051148!)
        CCTArrayNew(207) = New CCTPoint(1672.5632!, 0.3365674!, 0.36050704!)
        CCTArrayNew(208) = New CCTPoint(1676.7446!, 0.3360964!, 0.36050218!)
        CCTArrayNew(209) = New CCTPoint(1680.9365!, 0.33562624!, 0.3604969!)
        CCTArrayNew(210) = New CCTPoint(1685.1388!, 0.33515698!, 0.36049122!)
        CCTArrayNew(211) = New CCTPoint(1689.3517!, 0.3346885!, 0.36048514!)
        CCTArrayNew(212) = New CCTPoint(1693.5751!, 0.33422092!, 0.3604786!)
        CCTArrayNew(213) = New CCTPoint(1697.809!, 0.33375418!, 0.36047167!)
        CCTArrayNew(214) = New CCTPoint(1702.0536!, 0.33328828!, 0.3604643!)
        CCTArrayNew(215) = New CCTPoint(1706.3087!, 0.33282325!, 0.36045653!)
        CCTArrayNew(216) = New CCTPoint(1710.5745!, 0.33235905!, 0.3604483!)
        CCTArrayNew(217) = New CCTPoint(1714.8508!, 0.33189574!, 0.3604397!)
        CCTArrayNew(218) = New CCTPoint(1719.1381!, 0.33143327!, 0.36043063!)
        CCTArrayNew(219) = New CCTPoint(1723.4358!, 0.33097166!, 0.36042115!)
        CCTArrayNew(220) = New CCTPoint(1727.7444!, 0.33051088!, 0.36041126!)
        CCTArrayNew(221) = New CCTPoint(1732.0638!, 0.330051!, 0.36040092!)
        CCTArrayNew(222) = New CCTPoint(1736.3939!, 0.329592!, 0.36039016!)
        CCTArrayNew(223) = New CCTPoint(1740.735!, 0.3291338!, 0.36037898!)
        CCTArrayNew(224) = New CCTPoint(1745.0868!, 0.32867652!, 0.36036736!)
        CCTArrayNew(225) = New CCTPoint(1749.4495!, 0.32822007!, 0.36035532!)
        CCTArrayNew(226) = New CCTPoint(1753.8231!, 0.3277645!, 0.36034286!)
        CCTArrayNew(227) = New CCTPoint(1758.2076!, 0.32730982!, 0.36032996!)
        CCTArrayNew(228) = New CCTPoint(1762.6031!, 0.326856!, 0.36031663!)
        CCTArrayNew(229) = New CCTPoint(1767.0096!, 0.32640302!, 0.36030287!)
        CCTArrayNew(230) = New CCTPoint(1771.4272!, 0.32595095!, 0.36028865!)
        CCTArrayNew(231) = New CCTPoint(1775.8558!, 0.3254997!, 0.36027402!)
        CCTArrayNew(232) = New CCTPoint(1780.2954!, 0.32504937!, 0.36025897!)
        CCTArrayNew(233) = New CCTPoint(1784.7462!, 0.32459992!, 0.36024347!)
        CCTArrayNew(234) = New CCTPoint(1789.208!, 0.3241513!, 0.36022753!)
        CCTArrayNew(235) = New CCTPoint(1793.681!, 0.3237036!, 0.36021116!)
        CCTArrayNew(236) = New CCTPoint(1798.1653!, 0.32325676!, 0.36019433!)
        CCTArrayNew(237) = New CCTPoint(1802.6606!, 0.3228108!, 0.3601771!)
        CCTArrayNew(238) = New CCTPoint(1807.1674!, 0.3223657!, 0.3601594!)
        CCTArrayNew(239) = New CCTPoint(1811.6853!, 0.32192153!, 0.36014128!)
        CCTArrayNew(240) = New CCTPoint(1816.2145!, 0.3214782!, 0.3601227!)
        CCTArrayNew(241) = New CCTPoint(1820.755!, 0.32103574!, 0.36010373!)
        CCTArrayNew(242) = New CCTPoint(1825.3069!, 0.3205942!, 0.36008427!)
        CCTArrayNew(243) = New CCTPoint(1829.8701!, 0.32015353!, 0.3600644!)
        CCTArrayNew(244) = New CCTPoint(1834.4448!, 0.31971374!, 0.36004406!)
        CCTArrayNew(245) = New CCTPoint(1839.0309!, 0.31927484!, 0.3600233!)
        CCTArrayNew(246) = New CCTPoint(1843.6285!, 0.3188368!, 0.36000207!)
        CCTArrayNew(247) = New CCTPoint(1848.2375!, 0.3183997!, 0.3599804!)
        CCTArrayNew(248) = New CCTPoint(1852.8582!, 0.31796345!, 0.35995832!)
        CCTArrayNew(249) = New CCTPoint(1857.4904!, 0.3175281!, 0.3599358!)
        CCTArrayNew(250) = New CCTPoint(1862.134!, 0.3170936!, 0.35991278!)
        CCTArrayNew(251) = New CCTPoint(1866.7894!, 0.31666005!, 0.35988936!)
        CCTArrayNew(252) = New CCTPoint(1871.4564!, 0.31622738!, 0.3598655!)
        CCTArrayNew(253) = New CCTPoint(1876.135!, 0.31579557!, 0.35984117!)
        CCTArrayNew(254) = New CCTPoint(1880.8253!, 0.31536466!, 0.3598164!)
        CCTArrayNew(255) = New CCTPoint(1885.5273!, 0.31493467!, 0.35979116!)
        CCTArrayNew(256) = New CCTPoint(1890.2412!, 0.31450555!, 0.3597655!)
        CCTArrayNew(257) = New CCTPoint(1894.9668!, 0.31407732!, 0.3597394!)
        CCTArrayNew(258) = New CCTPoint(1899.7042!, 0.31365!, 0.35971284!)
        CCTArrayNew(259) = New CCTPoint(1904.4535!, 0.31322357!, 0.35968584!)
        CCTArrayNew(260) = New CCTPoint(1909.2146!, 0.31279802!, 0.3596584!)
        CCTArrayNew(261) = New CCTPoint(1913.9877!, 0.3123734!, 0.35963047!)
        CCTArrayNew(262) = New CCTPoint(1918.7726!, 0.31194964!, 0.35960212!)
        CCTArrayNew(263) = New CCTPoint(1923.5696!, 0.3115268!, 0.35957333!)
        CCTArrayNew(264) = New CCTPoint(1928.3785!, 0.31110486!, 0.35954407!)
        CCTArrayNew(265) = New CCTPoint(1933.1995!, 0.31068382!, 0.3595144!)
        CCTArrayNew(266) = New CCTPoint(1938.0325!, 0.31026366!, 0.35948423!)
        CCTArrayNew(267) = New CCTPoint(1942.8776!, 0.30984443!, 0.35945362!)
        CCTArrayNew(268) = New CCTPoint(1947.7347!, 0.30942607!, 0.35942256!)
        CCTArrayNew(269) = New CCTPoint(1952.604!, 0.30900863!, 0.35939106!)
        CCTArrayNew(270) = New CCTPoint(1957.4856!, 0.30859208!, 0.35935912!)
        CCTArrayNew(271) = New CCTPoint(1962.3793!, 0.30817643!, 0.35932672!)
        CCTArrayNew(272) = New CCTPoint(1967.2853!, 0.3077617!, 0.35929388!)
        CCTArrayNew(273) = New CCTPoint(1972.2035!, 0.30734786!, 0.35926056!)
        CCTArrayNew(274) = New CCTPoint(1977.1339!, 0.30693492!, 0.3592268!)
        CCTArrayNew(275) = New CCTPoint(1982.0768!, 0.30652288!, 0.35919258!)
        CCTArrayNew(276) = New CCTPoint(1987.032!, 0.30611175!, 0.35915792!)
        CCTArrayNew(277) = New CCTPoint(1991.9995!, 0.30570152!, 0.3591228!)
        CCTArrayNew(278) = New CCTPoint(1996.9795!, 0.30529222!, 0.35908726!)
        CCTArrayNew(279) = New CCTPoint(2001.972!, 0.3048838!, 0.35905123!)
        CCTArrayNew(280) = New CCTPoint(2006.9769!, 0.3044763!, 0.35901478!)
        CCTArrayNew(281) = New CCTPoint(2011.9944!, 0.30406967!, 0.35897785!)
        CCTArrayNew(282) = New CCTPoint(2017.0244!, 0.30366397!, 0.35894048!)
        CCTArrayNew(283) = New CCTPoint(2022.0669!, 0.3032592!, 0.35890266!)
        CCTArrayNew(284) = New CCTPoint(2027.1221!, 0.30285528!, 0.35886437!)
        CCTArrayNew(285) = New CCTPoint(2032.19!, 0.30245233!, 0.35882565!)
        CCTArrayNew(286) = New CCTPoint(2037.2704!, 0.30205023!, 0.35878646!)
        CCTArrayNew(287) = New CCTPoint(2042.3635!, 0.30164906!, 0.35874683!)
        CCTArrayNew(288) = New CCTPoint(2047.4695!, 0.30124882!, 0.35870674!)
        CCTArrayNew(289) = New CCTPoint(2052.5881!, 0.30084947!, 0.3586662!)
        CCTArrayNew(290) = New CCTPoint(2057.7195!, 0.300451!, 0.35862523!)
        CCTArrayNew(291) = New CCTPoint(2062.864!, 0.30005348!, 0.35858378!)
        CCTArrayNew(292) = New CCTPoint(2068.021!, 0.29965687!, 0.3585419!)
        CCTArrayNew(293) = New CCTPoint(2073.1912!, 0.29926112!, 0.35849956!)
        CCTArrayNew(294) = New CCTPoint(2078.374!, 0.29886633!, 0.35845676!)
        CCTArrayNew(295) = New CCTPoint(2083.57!, 0.29847243!, 0.35841352!)
        CCTArrayNew(296) = New CCTPoint(2088.779!, 0.29807943!, 0.35836983!)
        CCTArrayNew(297) = New CCTPoint(2094.001!, 0.29768735!, 0.35832566!)
        CCTArrayNew(298) = New CCTPoint(2099.2358!, 0.29729617!, 0.35828108!)
        CCTArrayNew(299) = New CCTPoint(2104.484!, 0.2969059!, 0.358236!)
        ' Entry 300 is 2109.745 K. The 300 entries below it cover only 997.5 K to 2109.7 K, while
        ' the remaining 916 cover 2109.7 K to 20,774 K. Equal steps in index are equal ratios, not
        ' equal kelvin, which is why findNearestIndex uses a logarithm and not a division.
        CCTArrayNew(300) = New CCTPoint(2109.745!, 0.29651654!, 0.35819054!)
        CCTArrayNew(301) = New CCTPoint(2115.0195!, 0.2961281!, 0.35814458!)
        CCTArrayNew(302) = New CCTPoint(2120.3071!, 0.29574054!, 0.35809818!)
        CCTArrayNew(303) = New CCTPoint(2125.608!, 0.29535392!, 0.35805133!)
        CCTArrayNew(304) = New CCTPoint(2130.9219!, 0.2949682!, 0.35800403!)
        CCTArrayNew(305) = New CCTPoint(2136.2493!, 0.29458338!, 0.3579563!)
        CCTArrayNew(306) = New CCTPoint(2141.5898!, 0.29419947!, 0.3579081!)
        CCTArrayNew(307) = New CCTPoint(2146.9438!, 0.29381648!, 0.35785946!)
        CCTArrayNew(308) = New CCTPoint(2152.311!, 0.2934344!, 0.35781035!)
        CCTArrayNew(309) = New CCTPoint(2157.692!, 0.2930532!, 0.35776082!)
        CCTArrayNew(310) = New CCTPoint(2163.0862!, 0.29267296!, 0.35771084!)
        CCTArrayNew(311) = New CCTPoint(2168.494!, 0.2922936!, 0.3576604!)
        CCTArrayNew(312) = New CCTPoint(2173.915!, 0.29191515!, 0.3576095!)
        CCTArrayNew(313) = New CCTPoint(2179.3499!, 0.2915376!, 0.3575582!)
        CCTArrayNew(314) = New CCTPoint(2184.7983!, 0.29116097!, 0.35750642!)
        CCTArrayNew(315) = New CCTPoint(2190.2603!, 0.29078525!, 0.3574542!)
        CCTArrayNew(316) = New CCTPoint(2195.7358!, 0.29041046!, 0.35740155!)
        CCTArrayNew(317) = New CCTPoint(2201.2253!, 0.29003656!, 0.35734844!)
        CCTArrayNew(318) = New CCTPoint(2206.7283!, 0.28966355!, 0.3572949!)
        CCTArrayNew(319) = New CCTPoint(2212.245!, 0.28929147!, 0.3572409!)
        CCTArrayNew(320) = New CCTPoint(2217.776!, 0.28892028!, 0.35718647!)
        CCTArrayNew(321) = New CCTPoint(2223.3203!, 0.28855002!, 0.35713157!)
        CCTArrayNew(322) = New CCTPoint(2228.8784!, 0.28818065!, 0.35707626!)
        CCTArrayNew(323) = New CCTPoint(2234.4507!, 0.2878122!, 0.3570205!)
        CCTArrayNew(324) = New CCTPoint(2240.0369!, 0.28744465!, 0.3569643!)
        CCTArrayNew(325) = New CCTPoint(2245.637!, 0.287078!, 0.35690764!)
        CCTArrayNew(326) = New CCTPoint(2251.251!, 0.28671226!, 0.35685056!)
        CCTArrayNew(327) = New CCTPoint(2256.8792!, 0.28634745!, 0.35679305!)
        CCTArrayNew(328) = New CCTPoint(2262.5212!, 0.28598353!, 0.35673508!)
        CCTArrayNew(329) = New CCTPoint(2268.1777!, 0.2856205!, 0.35667667!)
        CCTArrayNew(330) = New CCTPoint(2273.8481!, 0.2852584!, 0.35661784!)
        CCTArrayNew(331) = New CCTPoint(2279.5327!, 0.2848972!, 0.35655856!)
        CCTArrayNew(332) = New CCTPoint(2285.2314!, 0.2845369!, 0.35649887!)
        CCTArrayNew(333) = New CCTPoint(2290.9446!, 0.2841775!, 0.3564387!)
        CCTArrayNew(334) = New CCTPoint(2296.6719!, 0.28381902!, 0.35637814!)
        CCTArrayNew(335) = New CCTPoint(2302.4136!, 0.28346142!, 0.3563171!)
        CCTArrayNew(336) = New CCTPoint(2308.1697!, 0.28310475!, 0.35625565!)
        CCTArrayNew(337) = New CCTPoint(2313.9402!, 0.28274897!, 0.35619378!)
        CCTArrayNew(338) = New CCTPoint(2319.7249!, 0.2823941!, 0.35613146!)
        CCTArrayNew(339) = New CCTPoint(2325.5242!, 0.28204015!, 0.35606873!)
        CCTArrayNew(340) = New CCTPoint(2331.3381!, 0.28168708!, 0.35600555!)
        CCTArrayNew(341) = New CCTPoint(2337.1665!, 0.2813349!, 0.35594195!)
        CCTArrayNew(342) = New CCTPoint(2343.0093!, 0.28098366!, 0.3558779!)
        CCTArrayNew(343) = New CCTPoint(2348.867!, 0.28063327!, 0.35581344!)
        CCTArrayNew(344) = New CCTPoint(2354.739!, 0.28028384!, 0.35574856!)
        CCTArrayNew(345) = New CCTPoint(2360.626!, 0.27993527!, 0.35568324!)
        CCTArrayNew(346) = New CCTPoint(2366.5273!, 0.2795876!, 0.3556175!)
        CCTArrayNew(347) = New CCTPoint(2372.4438!, 0.27924085!, 0.35555133!)
        CCTArrayNew(348) = New CCTPoint(2378.3748!, 0.278895!, 0.35548472!)
        CCTArrayNew(349) = New CCTPoint(2384.3208!, 0.27855003!, 0.3554177!)
        CCTArrayNew(350) = New CCTPoint(2390.2815!, 0.27820596!, 0.35535026!)
        CCTArrayNew(351) = New CCTPoint(2396.2573!, 0.2778628!, 0.3552824!)
        CCTArrayNew(352) = New CCTPoint(2402.248!, 0.27752054!, 0.35521412!)
        CCTArrayNew(353) = New CCTPoint(2408.2537!, 0.27717915!, 0.35514542!)
        CCTArrayNew(354) = New CCTPoint(2414.2742!, 0.2768387!, 0.3550763!)
        CCTArrayNew(355) = New CCTPoint(2420.3098!, 0.27649912!, 0.35500675!)
        CCTArrayNew(356) = New CCTPoint(2426.3606!, 0.27616042!, 0.3549368!)
        CCTArrayNew(357) = New CCTPoint(2432.4265!, 0.27582264!, 0.35486645!)
        CCTArrayNew(358) = New CCTPoint(2438.5076!, 0.27548575!, 0.35479563!)
        CCTArrayNew(359) = New CCTPoint(2444.604!, 0.27514973!, 0.35472444!)
        CCTArrayNew(360) = New CCTPoint(2450.7153!, 0.27481464!, 0.35465282!)
        CCTArrayNew(361) = New CCTPoint(2456.8423!, 0.27448043!, 0.3545808!)
        CCTArrayNew(362) = New CCTPoint(2462.9844!, 0.2741471!, 0.35450837!)
        CCTArrayNew(363) = New CCTPoint(2469.1418!, 0.27381468!, 0.3544355!)
        CCTArrayNew(364) = New CCTPoint(2475.3147!, 0.27348313!, 0.35436225!)
        CCTArrayNew(365) = New CCTPoint(2481.503!, 0.27315247!, 0.35428858!)
        CCTArrayNew(366) = New CCTPoint(2487.7068!, 0.2728227!, 0.35421452!)
        CCTArrayNew(367) = New CCTPoint(2493.926!, 0.27249384!, 0.35414004!)
        CCTArrayNew(368) = New CCTPoint(2500.1606!, 0.27216586!, 0.35406515!)
        CCTArrayNew(369) = New CCTPoint(2506.4111!, 0.27183875!, 0.35398984!)
        CCTArrayNew(370) = New CCTPoint(2512.6772!, 0.27151254!, 0.35391417!)
        CCTArrayNew(371) = New CCTPoint(2518.959!, 0.27118722!, 0.35383806!)
        CCTArrayNew(372) = New CCTPoint(2525.2563!, 0.2708628!, 0.35376155!)
        CCTArrayNew(373) = New CCTPoint(2531.5693!, 0.27053922!, 0.35368466!)
        CCTArrayNew(374) = New CCTPoint(2537.8984!, 0.27021655!, 0.3536074!)
        CCTArrayNew(375) = New CCTPoint(2544.2432!, 0.26989478!, 0.3535297!)
        CCTArrayNew(376) = New CCTPoint(2550.6038!, 0.26957387!, 0.3534516!)
        CCTArrayNew(377) = New CCTPoint(2556.9802!, 0.26925385!, 0.3533731!)
        CCTArrayNew(378) = New CCTPoint(2563.3726!, 0.2689347!, 0.35329425!)
        CCTArrayNew(379) = New CCTPoint(2569.781!, 0.26861644!, 0.35321498!)
        CCTArrayNew(380) = New CCTPoint(2576.2056!, 0.26829904!, 0.35313532!)
        CCTArrayNew(381) = New CCTPoint(2582.646!, 0.26798254!, 0.35305527!)
        CCTArrayNew(382) = New CCTPoint(2589.1028!, 0.26766694!, 0.3529748!)
        CCTArrayNew(383) = New CCTPoint(2595.5754!, 0.26735216!, 0.35289398!)
        CCTArrayNew(384) = New CCTPoint(2602.0645!, 0.26703832!, 0.35281277!)
        CCTArrayNew(385) = New CCTPoint(2608.5696!, 0.2667253!, 0.35273117!)
        CCTArrayNew(386) = New CCTPoint(2615.091!, 0.26641318!, 0.35264918!)
        CCTArrayNew(387) = New CCTPoint(2621.6287!, 0.26610193!, 0.3525668!)
        CCTArrayNew(388) = New CCTPoint(2628.1829!, 0.26579157!, 0.35248408!)
        CCTArrayNew(389) = New CCTPoint(2634.7532!, 0.26548207!, 0.35240093!)
        CCTArrayNew(390) = New CCTPoint(2641.34!, 0.26517344!, 0.35231742!)
        CCTArrayNew(391) = New CCTPoint(2647.9434!, 0.26486567!, 0.35223353!)
        CCTArrayNew(392) = New CCTPoint(2654.5632!, 0.2645588!, 0.35214928!)
        CCTArrayNew(393) = New CCTPoint(2661.1997!, 0.26425275!, 0.35206464!)
        CCTArrayNew(394) = New CCTPoint(2667.8528!, 0.2639476!, 0.3519796!)
        CCTArrayNew(395) = New CCTPoint(2674.5222!, 0.26364332!, 0.35189423!)
        CCTArrayNew(396) = New CCTPoint(2681.2087!, 0.2633399!, 0.3518085!)
        CCTArrayNew(397) = New CCTPoint(2687.9116!, 0.26303735!, 0.35172236!)
        CCTArrayNew(398) = New CCTPoint(2694.6313!, 0.26273566!, 0.35163587!)
        CCTArrayNew(399) = New CCTPoint(2701.368!, 0.26243484!, 0.351549!)
        CCTArrayNew(400) = New CCTPoint(2708.1213!, 0.26213488!, 0.35146177!)
        CCTArrayNew(401) = New CCTPoint(2714.8918!, 0.26183575!, 0.35137418!)
        CCTArrayNew(402) = New CCTPoint(2721.679!, 0.26153752!, 0.35128623!)
        CCTArrayNew(403) = New CCTPoint(2728.4832!, 0.26124015!, 0.3511979!)
        CCTArrayNew(404) = New CCTPoint(2735.3044!, 0.26094362!, 0.35110924!)
        CCTArrayNew(405) = New CCTPoint(2742.1426!, 0.26064795!, 0.3510202!)
        CCTArrayNew(406) = New CCTPoint(2748.998!, 0.26035315!, 0.35093078!)
        CCTArrayNew(407) = New CCTPoint(2755.8706!, 0.2600592!, 0.35084105!)
        CCTArrayNew(408) = New CCTPoint(2762.7603!, 0.2597661!, 0.35075095!)
        CCTArrayNew(409) = New CCTPoint(2769.667!, 0.25947386!, 0.35066047!)
        CCTArrayNew(410) = New CCTPoint(2776.5913!, 0.25918248!, 0.35056967!)
        CCTArrayNew(411) = New CCTPoint(2783.5327!, 0.25889194!, 0.3504785!)
        CCTArrayNew(412) = New CCTPoint(2790.4915!, 0.25860223!, 0.350387!)
        CCTArrayNew(413) = New CCTPoint(2797.4678!, 0.25831342!, 0.35029516!)
        CCTArrayNew(414) = New CCTPoint(2804.4614!, 0.2580254!, 0.35020295!)
        CCTArrayNew(415) = New CCTPoint(2811.4727!, 0.2577383!, 0.3501104!)
        CCTArrayNew(416) = New CCTPoint(2818.5012!, 0.25745198!, 0.35001752!)
        CCTArrayNew(417) = New CCTPoint(2825.5476!, 0.25716653!, 0.3499243!)
        CCTArrayNew(418) = New CCTPoint(2832.6113!, 0.25688192!, 0.34983072!)
        CCTArrayNew(419) = New CCTPoint(2839.6929!, 0.25659817!, 0.3497368!)
        CCTArrayNew(420) = New CCTPoint(2846.7922!, 0.25631526!, 0.34964254!)
        CCTArrayNew(421) = New CCTPoint(2853.9092!, 0.25603318!, 0.34954798!)
        CCTArrayNew(422) = New CCTPoint(2861.044!, 0.25575194!, 0.34945306!)
        CCTArrayNew(423) = New CCTPoint(2868.1965!, 0.25547156!, 0.3493578!)
        CCTArrayNew(424) = New CCTPoint(2875.367!, 0.255192!, 0.34926224!)
        CCTArrayNew(425) = New CCTPoint(2882.5554!, 0.25491327!, 0.34916633!)
        CCTArrayNew(426) = New CCTPoint(2889.7617!, 0.2546354!, 0.3490701!)
        CCTArrayNew(427) = New CCTPoint(2896.9863!, 0.25435835!, 0.34897354!)
        CCTArrayNew(428) = New CCTPoint(2904.2288!, 0.25408214!, 0.34887666!)
        CCTArrayNew(429) = New CCTPoint(2911.4893!, 0.25380674!, 0.34877947!)
        CCTArrayNew(430) = New CCTPoint(2918.768!, 0.2535322!, 0.34868193!)
        CCTArrayNew(431) = New CCTPoint(2926.065!, 0.25325847!, 0.3485841!)
        CCTArrayNew(432) = New CCTPoint(2933.3801!, 0.2529856!, 0.34848592!)
        CCTArrayNew(433) = New CCTPoint(2940.7136!, 0.25271353!, 0.34838745!)
        CCTArrayNew(434) = New CCTPoint(2948.0652!, 0.25244227!, 0.34828866!)
        CCTArrayNew(435) = New CCTPoint(2955.4355!, 0.25217187!, 0.34818953!)
        CCTArrayNew(436) = New CCTPoint(2962.824!, 0.25190228!, 0.3480901!)
        CCTArrayNew(437) = New CCTPoint(2970.2312!, 0.25163352!, 0.3479904!)
        CCTArrayNew(438) = New CCTPoint(2977.6567!, 0.25136557!, 0.34789035!)
        CCTArrayNew(439) = New CCTPoint(2985.1008!, 0.25109845!, 0.34779!)
        CCTArrayNew(440) = New CCTPoint(2992.5635!, 0.25083217!, 0.34768936!)
        ' Entry 441 is 1000 × 1.0025^440 ≈ 3000.045 K. By here neighbours are about 0.00028 apart:
        ' entries 440 and 441 differ by 0.00026547 in u and 0.00010094 in v.
        CCTArrayNew(441) = New CCTPoint(3000.045!, 0.2505667!, 0.34758842!)
        CCTArrayNew(442) = New CCTPoint(3007.5452!, 0.25030202!, 0.34748715!)
        CCTArrayNew(443) = New CCTPoint(3015.064!, 0.25003818!, 0.34738562!)
        CCTArrayNew(444) = New CCTPoint(3022.6016!, 0.24977514!, 0.34728375!)
        CCTArrayNew(445) = New CCTPoint(3030.1582!, 0.24951293!, 0.3471816!)
        CCTArrayNew(446) = New CCTPoint(3037.7336!, 0.24925151!, 0.34707916!)
        CCTArrayNew(447) = New CCTPoint(3045.328!, 0.24899092!, 0.34697643!)
        CCTArrayNew(448) = New CCTPoint(3052.9412!, 0.24873114!, 0.3468734!)
        CCTArrayNew(449) = New CCTPoint(3060.5735!, 0.24847217!, 0.34677008!)
        CCTArrayNew(450) = New CCTPoint(3068.2249!, 0.24821399!, 0.34666649!)
        CCTArrayNew(451) = New CCTPoint(3075.8955!, 0.24795663!, 0.34656256!)
        CCTArrayNew(452) = New CCTPoint(3083.5852!, 0.24770008!, 0.3464584!)
        CCTArrayNew(453) = New CCTPoint(3091.2942!, 0.24744432!, 0.34635395!)
        CCTArrayNew(454) = New CCTPoint(3099.0225!, 0.24718937!, 0.3462492!)
        CCTArrayNew(455) = New CCTPoint(3106.77!, 0.24693522!, 0.34614417!)
        CCTArrayNew(456) = New CCTPoint(3114.5369!, 0.24668187!, 0.34603888!)
        CCTArrayNew(457) = New CCTPoint(3122.3232!, 0.24642932!, 0.34593332!)
        CCTArrayNew(458) = New CCTPoint(3130.1292!, 0.24617757!, 0.34582746!)
        CCTArrayNew(459) = New CCTPoint(3137.9543!, 0.2459266!, 0.34572133!)
        CCTArrayNew(460) = New CCTPoint(3145.7993!, 0.24567644!, 0.34561494!)
        CCTArrayNew(461) = New CCTPoint(3153.6638!, 0.24542707!, 0.34550828!)
        CCTArrayNew(462) = New CCTPoint(3161.5479!, 0.2451785!, 0.34540135!)
        CCTArrayNew(463) = New CCTPoint(3169.452!, 0.24493071!, 0.34529415!)
        CCTArrayNew(464) = New CCTPoint(3177.3755!, 0.24468371!, 0.3451867!)
        CCTArrayNew(465) = New CCTPoint(3185.3188!, 0.2444375!, 0.34507897!)
        CCTArrayNew(466) = New CCTPoint(3193.2822!, 0.24419208!, 0.344971!)
        CCTArrayNew(467) = New CCTPoint(3201.2654!, 0.24394745!, 0.34486276!)
        CCTArrayNew(468) = New CCTPoint(3209.2686!, 0.24370359!, 0.34475425!)
        CCTArrayNew(469) = New CCTPoint(3217.2917!, 0.24346052!, 0.3446455!)
        CCTArrayNew(470) = New CCTPoint(3225.335!, 0.24321823!, 0.34453648!)
        CCTArrayNew(471) = New CCTPoint(3233.3982!, 0.24297673!, 0.34442723!)
        CCTArrayNew(472) = New CCTPoint(3241.4817!, 0.242736!, 0.34431773!)
        CCTArrayNew(473) = New CCTPoint(3249.5854!, 0.24249604!, 0.34420797!)
        CCTArrayNew(474) = New CCTPoint(3257.7095!, 0.24225686!, 0.34409797!)
        CCTArrayNew(475) = New CCTPoint(3265.8538!, 0.24201846!, 0.34398773!)
        CCTArrayNew(476) = New CCTPoint(3274.0183!, 0.24178083!, 0.34387726!)
        CCTArrayNew(477) = New CCTPoint(3282.2034!, 0.24154398!, 0.3437665!)
        CCTArrayNew(478) = New CCTPoint(3290.409!, 0.2413079!, 0.34365556!)
        CCTArrayNew(479) = New CCTPoint(3298.635!, 0.24107258!, 0.34354433!)
        CCTArrayNew(480) = New CCTPoint(3306.8816!, 0.24083802!, 0.3434329!)
        CCTArrayNew(481) = New CCTPoint(3315.1487!, 0.24060424!, 0.34332123!)
        CCTArrayNew(482) = New CCTPoint(3323.4365!, 0.24037123!, 0.34320933!)
        CCTArrayNew(483) = New CCTPoint(3331.745!, 0.24013896!, 0.34309718!)
        CCTArrayNew(484) = New CCTPoint(3340.0745!, 0.23990747!, 0.34298483!)
        CCTArrayNew(485) = New CCTPoint(3348.4248!, 0.23967674!, 0.34287223!)
        CCTArrayNew(486) = New CCTPoint(3356.796!, 0.23944677!, 0.3427594!)
        CCTArrayNew(487) = New CCTPoint(3365.1877!, 0.23921755!, 0.34264636!)
        CCTArrayNew(488) = New CCTPoint(3373.6008!, 0.23898908!, 0.3425331!)
        CCTArrayNew(489) = New CCTPoint(3382.0347!, 0.23876138!, 0.34241962!)
        CCTArrayNew(490) = New CCTPoint(3390.49!, 0.23853444!, 0.34230593!)
        CCTArrayNew(491) = New CCTPoint(3398.966!, 0.23830824!, 0.34219202!)
        CCTArrayNew(492) = New CCTPoint(3407.4636!, 0.23808278!, 0.34207788!)
        CCTArrayNew(493) = New CCTPoint(3415.9822!, 0.23785809!, 0.34196356!)
        CCTArrayNew(494) = New CCTPoint(3424.5222!, 0.23763414!, 0.341849!)
        CCTArrayNew(495) = New CCTPoint(3433.0835!, 0.23741093!, 0.34173423!)
        CCTArrayNew(496) = New CCTPoint(3441.6663!, 0.23718847!, 0.34161928!)
        CCTArrayNew(497) = New CCTPoint(3450.2703!, 0.23696674!, 0.3415041!)
        CCTArrayNew(498) = New CCTPoint(3458.896!, 0.23674577!, 0.34138873!)
        CCTArrayNew(499) = New CCTPoint(3467.5432!, 0.23652554!, 0.34127316!)
        CCTArrayNew(500) = New CCTPoint(3476.2122!, 0.23630604!, 0.34115738!)
        CCTArrayNew(501) = New CCTPoint(3484.9026!, 0.23608728!, 0.34104142!)
        CCTArrayNew(502) = New CCTPoint(3493.615!, 0.23586926!, 0.34092525!)
        CCTArrayNew(503) = New CCTPoint(3502.3489!, 0.23565197!, 0.3408089!)
        CCTArrayNew(504) = New CCTPoint(3511.1047!, 0.23543541!, 0.34069234!)
        CCTArrayNew(505) = New CCTPoint(3519.8826!, 0.2352196!, 0.3405756!)
        CCTArrayNew(506) = New CCTPoint(3528.6821!, 0.2350045!, 0.34045866!)
        CCTArrayNew(507) = New CCTPoint(3537.504!, 0.23479013!, 0.34034157!)
        CCTArrayNew(508) = New CCTPoint(3546.3477!, 0.2345765!, 0.34022427!)
        CCTArrayNew(509) = New CCTPoint(3555.2136!, 0.23436359!, 0.3401068!)
        CCTArrayNew(510) = New CCTPoint(3564.1016!, 0.2341514!, 0.33998913!)
        CCTArrayNew(511) = New CCTPoint(3573.012!, 0.23393993!, 0.33987126!)
        CCTArrayNew(512) = New CCTPoint(3581.9443!, 0.23372918!, 0.33975324!)
        CCTArrayNew(513) = New CCTPoint(3590.8992!, 0.23351915!, 0.33963504!)
        CCTArrayNew(514) = New CCTPoint(3599.8765!, 0.23330985!, 0.33951667!)
        CCTArrayNew(515) = New CCTPoint(3608.8762!, 0.23310125!, 0.33939815!)
        CCTArrayNew(516) = New CCTPoint(3617.8984!, 0.23289338!, 0.33927944!)
        CCTArrayNew(517) = New CCTPoint(3626.943!, 0.23268622!, 0.33916056!)
        CCTArrayNew(518) = New CCTPoint(3636.0105!, 0.23247977!, 0.3390415!)
        CCTArrayNew(519) = New CCTPoint(3645.1006!, 0.23227403!, 0.3389223!)
        CCTArrayNew(520) = New CCTPoint(3654.2134!, 0.23206899!, 0.3388029!)
        CCTArrayNew(521) = New CCTPoint(3663.3489!, 0.23186468!, 0.3386834!)
        CCTArrayNew(522) = New CCTPoint(3672.507!, 0.23166105!, 0.33856368!)
        CCTArrayNew(523) = New CCTPoint(3681.6885!, 0.23145814!, 0.33844385!)
        CCTArrayNew(524) = New CCTPoint(3690.8926!, 0.23125592!, 0.33832383!)
        CCTArrayNew(525) = New CCTPoint(3700.1199!, 0.23105441!, 0.33820367!)
        CCTArrayNew(526) = New CCTPoint(3709.37!, 0.2308536!, 0.33808336!)
        CCTArrayNew(527) = New CCTPoint(3718.6436!, 0.2306535!, 0.3379629!)
        CCTArrayNew(528) = New CCTPoint(3727.9402!, 0.23045407!, 0.3378423!)
        CCTArrayNew(529) = New CCTPoint(3737.26!, 0.23025535!, 0.33772153!)
        CCTArrayNew(530) = New CCTPoint(3746.6033!, 0.23005733!, 0.33760065!)
        CCTArrayNew(531) = New CCTPoint(3755.9697!, 0.22986!, 0.3374796!)
        CCTArrayNew(532) = New CCTPoint(3765.3596!, 0.22966334!, 0.33735842!)
        CCTArrayNew(533) = New CCTPoint(3774.773!, 0.22946739!, 0.3372371!)
        CCTArrayNew(534) = New CCTPoint(3784.21!, 0.22927213!, 0.33711562!)
        CCTArrayNew(535) = New CCTPoint(3793.6704!, 0.22907755!, 0.33699402!)
        CCTArrayNew(536) = New CCTPoint(3803.1548!, 0.22888364!, 0.3368723!)
        CCTArrayNew(537) = New CCTPoint(3812.6626!, 0.22869043!, 0.33675045!)
        CCTArrayNew(538) = New CCTPoint(3822.1943!, 0.2284979!, 0.33662844!)
        CCTArrayNew(539) = New CCTPoint(3831.7498!, 0.22830604!, 0.33650634!)
        CCTArrayNew(540) = New CCTPoint(3841.329!, 0.22811486!, 0.3363841!)
        CCTArrayNew(541) = New CCTPoint(3850.9324!, 0.22792436!, 0.33626172!)
        CCTArrayNew(542) = New CCTPoint(3860.5598!, 0.22773454!, 0.33613923!)
        CCTArrayNew(543) = New CCTPoint(3870.2112!, 0.22754538!, 0.33601663!)
        CCTArrayNew(544) = New CCTPoint(3879.8867!, 0.2273569!, 0.33589387!)
        CCTArrayNew(545) = New CCTPoint(3889.5864!, 0.22716908!, 0.33577102!)
        CCTArrayNew(546) = New CCTPoint(3899.3103!, 0.22698194!, 0.33564806!)
        CCTArrayNew(547) = New CCTPoint(3909.0586!, 0.22679546!, 0.33552498!)
        CCTArrayNew(548) = New CCTPoint(3918.8313!, 0.22660966!, 0.3354018!)
        CCTArrayNew(549) = New CCTPoint(3928.6284!, 0.22642452!, 0.33527848!)
        CCTArrayNew(550) = New CCTPoint(3938.45!, 0.22624002!, 0.33515507!)
        CCTArrayNew(551) = New CCTPoint(3948.2961!, 0.2260562!, 0.33503157!)
        CCTArrayNew(552) = New CCTPoint(3958.1667!, 0.22587304!, 0.33490795!)
        CCTArrayNew(553) = New CCTPoint(3968.0623!, 0.22569053!, 0.3347842!)
        CCTArrayNew(554) = New CCTPoint(3977.9824!, 0.22550867!, 0.33466038!)
        CCTArrayNew(555) = New CCTPoint(3987.9272!, 0.22532748!, 0.33453646!)
        CCTArrayNew(556) = New CCTPoint(3997.8972!, 0.22514693!, 0.33441243!)
        CCTArrayNew(557) = New CCTPoint(4007.8918!, 0.22496705!, 0.33428833!)
        CCTArrayNew(558) = New CCTPoint(4017.9116!, 0.2247878!, 0.3341641!)
        CCTArrayNew(559) = New CCTPoint(4027.9563!, 0.2246092!, 0.3340398!)
        CCTArrayNew(560) = New CCTPoint(4038.0264!, 0.22443125!, 0.33391538!)
        CCTArrayNew(561) = New CCTPoint(4048.1213!, 0.22425395!, 0.3337909!)
        CCTArrayNew(562) = New CCTPoint(4058.2417!, 0.22407728!, 0.33366632!)
        CCTArrayNew(563) = New CCTPoint(4068.3872!, 0.22390127!, 0.33354166!)
        CCTArrayNew(564) = New CCTPoint(4078.5583!, 0.22372589!, 0.33341694!)
        CCTArrayNew(565) = New CCTPoint(4088.7546!, 0.22355114!, 0.3332921!)
        CCTArrayNew(566) = New CCTPoint(4098.9766!, 0.22337703!, 0.3331672!)
        CCTArrayNew(567) = New CCTPoint(4109.224!, 0.22320357!, 0.3330422!)
        CCTArrayNew(568) = New CCTPoint(4119.497!, 0.22303073!, 0.33291715!)
        CCTArrayNew(569) = New CCTPoint(4129.796!, 0.22285852!, 0.332792!)
        CCTArrayNew(570) = New CCTPoint(4140.12!, 0.22268695!, 0.3326668!)
        CCTArrayNew(571) = New CCTPoint(4150.4707!, 0.222516!, 0.33254153!)
        CCTArrayNew(572) = New CCTPoint(4160.8467!, 0.22234568!, 0.33241618!)
        CCTArrayNew(573) = New CCTPoint(4171.249!, 0.22217599!, 0.33229077!)
        CCTArrayNew(574) = New CCTPoint(4181.677!, 0.22200692!, 0.33216527!)
        CCTArrayNew(575) = New CCTPoint(4192.1313!, 0.22183847!, 0.3320397!)
        CCTArrayNew(576) = New CCTPoint(4202.6113!, 0.22167064!, 0.3319141!)
        CCTArrayNew(577) = New CCTPoint(4213.118!, 0.22150344!, 0.33178842!)
        CCTArrayNew(578) = New CCTPoint(4223.651!, 0.22133684!, 0.33166268!)
        CCTArrayNew(579) = New CCTPoint(4234.21!, 0.22117087!, 0.33153692!)
        CCTArrayNew(580) = New CCTPoint(4244.7954!, 0.22100551!, 0.33141106!)
        CCTArrayNew(581) = New CCTPoint(4255.407!, 0.22084077!, 0.33128515!)
        CCTArrayNew(582) = New CCTPoint(4266.046!, 0.22067663!, 0.3311592!)
        CCTArrayNew(583) = New CCTPoint(4276.711!, 0.2205131!, 0.3310332!)
        CCTArrayNew(584) = New CCTPoint(4287.403!, 0.22035019!, 0.33090714!)
        CCTArrayNew(585) = New CCTPoint(4298.1216!, 0.22018787!, 0.330781!)
        CCTArrayNew(586) = New CCTPoint(4308.8667!, 0.22002617!, 0.33065486!)
        CCTArrayNew(587) = New CCTPoint(4319.6387!, 0.21986505!, 0.33052868!)
        CCTArrayNew(588) = New CCTPoint(4330.438!, 0.21970455!, 0.33040243!)
        CCTArrayNew(589) = New CCTPoint(4341.264!, 0.21954465!, 0.33027616!)
        CCTArrayNew(590) = New CCTPoint(4352.117!, 0.21938534!, 0.33014983!)
        CCTArrayNew(591) = New CCTPoint(4362.9976!, 0.21922664!, 0.33002347!)
        CCTArrayNew(592) = New CCTPoint(4373.905!, 0.21906853!, 0.32989708!)
        CCTArrayNew(593) = New CCTPoint(4384.84!, 0.218911!, 0.32977065!)
        CCTArrayNew(594) = New CCTPoint(4395.802!, 0.21875407!, 0.3296442!)
        CCTArrayNew(595) = New CCTPoint(4406.7915!, 0.21859774!, 0.3295177!)
        CCTArrayNew(596) = New CCTPoint(4417.808!, 0.218442!, 0.32939118!)
        CCTArrayNew(597) = New CCTPoint(4428.853!, 0.21828683!, 0.32926464!)
        CCTArrayNew(598) = New CCTPoint(4439.925!, 0.21813224!, 0.32913804!)
        CCTArrayNew(599) = New CCTPoint(4451.025!, 0.21797825!, 0.32901144!)
        CCTArrayNew(600) = New CCTPoint(4462.1523!, 0.21782483!, 0.3288848!)
        CCTArrayNew(601) = New CCTPoint(4473.3076!, 0.217672!, 0.32875818!)
        CCTArrayNew(602) = New CCTPoint(4484.491!, 0.21751976!, 0.32863152!)
        CCTArrayNew(603) = New CCTPoint(4495.702!, 0.21736808!, 0.32850483!)
        CCTArrayNew(604) = New CCTPoint(4506.9414!, 0.21721698!, 0.3283781!)
        CCTArrayNew(605) = New CCTPoint(4518.209!, 0.21706645!, 0.3282514!)
        CCTArrayNew(606) = New CCTPoint(4529.5044!, 0.2169165!, 0.32812467!)
        CCTArrayNew(607) = New CCTPoint(4540.828!, 0.21676712!, 0.32799792!)
        CCTArrayNew(608) = New CCTPoint(4552.18!, 0.2166183!, 0.32787117!)
        CCTArrayNew(609) = New CCTPoint(4563.5605!, 0.21647006!, 0.3277444!)
        CCTArrayNew(610) = New CCTPoint(4574.9697!, 0.21632238!, 0.32761765!)
        CCTArrayNew(611) = New CCTPoint(4586.4067!, 0.21617526!, 0.32749087!)
        CCTArrayNew(612) = New CCTPoint(4597.873!, 0.21602872!, 0.3273641!)
        CCTArrayNew(613) = New CCTPoint(4609.3677!, 0.21588272!, 0.3272373!)
        CCTArrayNew(614) = New CCTPoint(4620.891!, 0.2157373!, 0.3271105!)
        CCTArrayNew(615) = New CCTPoint(4632.4434!, 0.21559241!, 0.32698372!)
        CCTArrayNew(616) = New CCTPoint(4644.0244!, 0.2154481!, 0.32685694!)
        CCTArrayNew(617) = New CCTPoint(4655.6343!, 0.21530434!, 0.32673016!)
        CCTArrayNew(618) = New CCTPoint(4667.2734!, 0.21516113!, 0.32660338!)
        CCTArrayNew(619) = New CCTPoint(4678.942!, 0.21501847!, 0.32647663!)
        CCTArrayNew(620) = New CCTPoint(4690.639!, 0.21487637!, 0.32634985!)
        CCTArrayNew(621) = New CCTPoint(4702.3657!, 0.21473481!, 0.3262231!)
        CCTArrayNew(622) = New CCTPoint(4714.1216!, 0.2145938!, 0.3260964!)
        CCTArrayNew(623) = New CCTPoint(4725.9067!, 0.21445332!, 0.32596964!)
        CCTArrayNew(624) = New CCTPoint(4737.7217!, 0.2143134!, 0.32584295!)
        CCTArrayNew(625) = New CCTPoint(4749.566!, 0.21417403!, 0.32571623!)
        CCTArrayNew(626) = New CCTPoint(4761.44!, 0.21403518!, 0.32558957!)
        CCTArrayNew(627) = New CCTPoint(4773.3438!, 0.21389689!, 0.32546288!)
        CCTArrayNew(628) = New CCTPoint(4785.277!, 0.21375912!, 0.32533625!)
        CCTArrayNew(629) = New CCTPoint(4797.24!, 0.21362188!, 0.32520962!)
        CCTArrayNew(630) = New CCTPoint(4809.2334!, 0.2134852!, 0.32508302!)
        CCTArrayNew(631) = New CCTPoint(4821.2563!, 0.21334903!, 0.32495645!)
        CCTArrayNew(632) = New CCTPoint(4833.3096!, 0.2132134!, 0.3248299!)
        CCTArrayNew(633) = New CCTPoint(4845.3926!, 0.2130783!, 0.3247034!)
        CCTArrayNew(634) = New CCTPoint(4857.5063!, 0.21294373!, 0.32457688!)
        CCTArrayNew(635) = New CCTPoint(4869.65!, 0.21280968!, 0.32445043!)
        CCTArrayNew(636) = New CCTPoint(4881.824!, 0.21267615!, 0.324324!)
        CCTArrayNew(637) = New CCTPoint(4894.029!, 0.21254316!, 0.3241976!)
        CCTArrayNew(638) = New CCTPoint(4906.2637!, 0.21241067!, 0.32407123!)
        CCTArrayNew(639) = New CCTPoint(4918.5293!, 0.21227872!, 0.32394493!)
        CCTArrayNew(640) = New CCTPoint(4930.8257!, 0.21214728!, 0.32381862!)
        CCTArrayNew(641) = New CCTPoint(4943.153!, 0.21201636!, 0.32369238!)
        CCTArrayNew(642) = New CCTPoint(4955.5107!, 0.21188594!, 0.32356617!)
        CCTArrayNew(643) = New CCTPoint(4967.8994!, 0.21175605!, 0.32344!)
        CCTArrayNew(644) = New CCTPoint(4980.3193!, 0.21162666!, 0.32331386!)
        CCTArrayNew(645) = New CCTPoint(4992.77!, 0.21149778!, 0.32318777!)
        CCTArrayNew(646) = New CCTPoint(5005.252!, 0.21136943!, 0.32306173!)
        CCTArrayNew(647) = New CCTPoint(5017.765!, 0.21124157!, 0.32293573!)
        CCTArrayNew(648) = New CCTPoint(5030.3096!, 0.21111421!, 0.3228098!)
        CCTArrayNew(649) = New CCTPoint(5042.8853!, 0.21098737!, 0.3226839!)
        CCTArrayNew(650) = New CCTPoint(5055.492!, 0.21086103!, 0.32255808!)
        CCTArrayNew(651) = New CCTPoint(5068.131!, 0.21073519!, 0.32243228!)
        CCTArrayNew(652) = New CCTPoint(5080.8013!, 0.21060984!, 0.32230654!)
        CCTArrayNew(653) = New CCTPoint(5093.5034!, 0.21048498!, 0.32218087!)
        CCTArrayNew(654) = New CCTPoint(5106.2373!, 0.21036063!, 0.32205522!)
        CCTArrayNew(655) = New CCTPoint(5119.003!, 0.21023679!, 0.32192966!)
        CCTArrayNew(656) = New CCTPoint(5131.8003!, 0.21011342!, 0.32180417!)
        CCTArrayNew(657) = New CCTPoint(5144.63!, 0.20999055!, 0.3216787!)
        CCTArrayNew(658) = New CCTPoint(5157.491!, 0.20986816!, 0.32155332!)
        CCTArrayNew(659) = New CCTPoint(5170.3853!, 0.20974627!, 0.321428!)
        CCTArrayNew(660) = New CCTPoint(5183.311!, 0.20962487!, 0.32130274!)
        CCTArrayNew(661) = New CCTPoint(5196.2695!, 0.20950395!, 0.32117754!)
        CCTArrayNew(662) = New CCTPoint(5209.26!, 0.20938352!, 0.3210524!)
        CCTArrayNew(663) = New CCTPoint(5222.283!, 0.20926356!, 0.32092735!)
        CCTArrayNew(664) = New CCTPoint(5235.339!, 0.20914409!, 0.32080236!)
        CCTArrayNew(665) = New CCTPoint(5248.4272!, 0.20902508!, 0.32067743!)
        CCTArrayNew(666) = New CCTPoint(5261.5483!, 0.20890658!, 0.3205526!)
        CCTArrayNew(667) = New CCTPoint(5274.702!, 0.20878853!, 0.3204278!)
        CCTArrayNew(668) = New CCTPoint(5287.8887!, 0.20867096!, 0.3203031!)
        CCTArrayNew(669) = New CCTPoint(5301.1084!, 0.20855387!, 0.32017848!)
        CCTArrayNew(670) = New CCTPoint(5314.3613!, 0.20843725!, 0.32005394!)
        CCTArrayNew(671) = New CCTPoint(5327.6475!, 0.2083211!, 0.31992945!)
        CCTArrayNew(672) = New CCTPoint(5340.9663!, 0.20820542!, 0.31980506!)
        CCTArrayNew(673) = New CCTPoint(5354.319!, 0.2080902!, 0.31968075!)
        CCTArrayNew(674) = New CCTPoint(5367.7046!, 0.20797545!, 0.31955653!)
        CCTArrayNew(675) = New CCTPoint(5381.124!, 0.20786116!, 0.31943238!)
        CCTArrayNew(676) = New CCTPoint(5394.5767!, 0.20774734!, 0.3193083!)
        CCTArrayNew(677) = New CCTPoint(5408.063!, 0.20763397!, 0.31918433!)
        CCTArrayNew(678) = New CCTPoint(5421.5835!, 0.20752107!, 0.31906044!)
        CCTArrayNew(679) = New CCTPoint(5435.137!, 0.20740862!, 0.31893665!)
        CCTArrayNew(680) = New CCTPoint(5448.725!, 0.20729662!, 0.31881294!)
        CCTArrayNew(681) = New CCTPoint(5462.3467!, 0.20718509!, 0.3186893!)
        CCTArrayNew(682) = New CCTPoint(5476.003!, 0.20707402!, 0.31856576!)
        CCTArrayNew(683) = New CCTPoint(5489.693!, 0.20696338!, 0.3184423!)
        CCTArrayNew(684) = New CCTPoint(5503.417!, 0.2068532!, 0.31831896!)
        CCTArrayNew(685) = New CCTPoint(5517.176!, 0.20674346!, 0.31819573!)
        CCTArrayNew(686) = New CCTPoint(5530.9683!, 0.20663418!, 0.31807256!)
        CCTArrayNew(687) = New CCTPoint(5544.796!, 0.20652534!, 0.3179495!)
        CCTArrayNew(688) = New CCTPoint(5558.6577!, 0.20641695!, 0.31782654!)
        CCTArrayNew(689) = New CCTPoint(5572.5547!, 0.20630899!, 0.31770366!)
        CCTArrayNew(690) = New CCTPoint(5586.486!, 0.2062015!, 0.3175809!)
        CCTArrayNew(691) = New CCTPoint(5600.452!, 0.20609441!, 0.31745824!)
        CCTArrayNew(692) = New CCTPoint(5614.453!, 0.20598778!, 0.31733567!)
        CCTArrayNew(693) = New CCTPoint(5628.4893!, 0.20588158!, 0.3172132!)
        CCTArrayNew(694) = New CCTPoint(5642.5605!, 0.20577583!, 0.31709087!)
        CCTArrayNew(695) = New CCTPoint(5656.667!, 0.20567049!, 0.31696862!)
        CCTArrayNew(696) = New CCTPoint(5670.8086!, 0.2055656!, 0.31684646!)
        CCTArrayNew(697) = New CCTPoint(5684.986!, 0.20546114!, 0.31672442!)
        CCTArrayNew(698) = New CCTPoint(5699.198!, 0.2053571!, 0.3166025!)
        CCTArrayNew(699) = New CCTPoint(5713.4463!, 0.2052535!, 0.3164807!)
        CCTArrayNew(700) = New CCTPoint(5727.73!, 0.20515032!, 0.31635898!)
        CCTArrayNew(701) = New CCTPoint(5742.0493!, 0.20504756!, 0.3162374!)
        CCTArrayNew(702) = New CCTPoint(5756.4043!, 0.20494522!, 0.31611592!)
        CCTArrayNew(703) = New CCTPoint(5770.7954!, 0.20484331!, 0.31599453!)
        CCTArrayNew(704) = New CCTPoint(5785.222!, 0.20474182!, 0.3158733!)
        CCTArrayNew(705) = New CCTPoint(5799.6855!, 0.20464076!, 0.31575215!)
        CCTArrayNew(706) = New CCTPoint(5814.1846!, 0.2045401!, 0.31563112!)
        CCTArrayNew(707) = New CCTPoint(5828.72!, 0.20443986!, 0.31551024!)
        CCTArrayNew(708) = New CCTPoint(5843.292!, 0.20434004!, 0.31538945!)
        CCTArrayNew(709) = New CCTPoint(5857.9!, 0.20424064!, 0.31526878!)
        CCTArrayNew(710) = New CCTPoint(5872.545!, 0.20414163!, 0.31514823!)
        CCTArrayNew(711) = New CCTPoint(5887.226!, 0.20404305!, 0.31502783!)
        CCTArrayNew(712) = New CCTPoint(5901.9443!, 0.20394488!, 0.31490752!)
        CCTArrayNew(713) = New CCTPoint(5916.699!, 0.2038471!, 0.31478736!)
        CCTArrayNew(714) = New CCTPoint(5931.4907!, 0.20374973!, 0.3146673!)
        CCTArrayNew(715) = New CCTPoint(5946.3193!, 0.20365277!, 0.3145474!)
        CCTArrayNew(716) = New CCTPoint(5961.1855!, 0.20355621!, 0.31442758!)
        CCTArrayNew(717) = New CCTPoint(5976.0884!, 0.20346005!, 0.31430793!)
        CCTArrayNew(718) = New CCTPoint(5991.0283!, 0.2033643!, 0.3141884!)
        CCTArrayNew(719) = New CCTPoint(6006.006!, 0.20326895!, 0.31406897!)
        CCTArrayNew(720) = New CCTPoint(6021.021!, 0.203174!, 0.31394967!)
        CCTArrayNew(721) = New CCTPoint(6036.0737!, 0.20307943!, 0.31383052!)
        CCTArrayNew(722) = New CCTPoint(6051.164!, 0.20298526!, 0.31371152!)
        CCTArrayNew(723) = New CCTPoint(6066.2915!, 0.20289148!, 0.31359264!)
        CCTArrayNew(724) = New CCTPoint(6081.4575!, 0.2027981!, 0.31347388!)
        CCTArrayNew(725) = New CCTPoint(6096.661!, 0.2027051!, 0.31335527!)
        CCTArrayNew(726) = New CCTPoint(6111.903!, 0.2026125!, 0.3132368!)
        CCTArrayNew(727) = New CCTPoint(6127.1826!, 0.20252028!, 0.31311846!)
        CCTArrayNew(728) = New CCTPoint(6142.5005!, 0.20242845!, 0.31300023!)
        CCTArrayNew(729) = New CCTPoint(6157.857!, 0.202337!, 0.31288218!)
        CCTArrayNew(730) = New CCTPoint(6173.2515!, 0.20224594!, 0.31276426!)
        CCTArrayNew(731) = New CCTPoint(6188.6846!, 0.20215526!, 0.31264645!)
        CCTArrayNew(732) = New CCTPoint(6204.1562!, 0.20206496!, 0.31252882!)
        CCTArrayNew(733) = New CCTPoint(6219.6665!, 0.20197503!, 0.3124113!)
        CCTArrayNew(734) = New CCTPoint(6235.216!, 0.20188549!, 0.31229395!)
        CCTArrayNew(735) = New CCTPoint(6250.8037!, 0.20179632!, 0.3121767!)
        CCTArrayNew(736) = New CCTPoint(6266.4307!, 0.20170753!, 0.31205964!)
        CCTArrayNew(737) = New CCTPoint(6282.0967!, 0.20161912!, 0.3119427!)
        CCTArrayNew(738) = New CCTPoint(6297.8022!, 0.20153107!, 0.31182593!)
        CCTArrayNew(739) = New CCTPoint(6313.547!, 0.20144339!, 0.31170928!)
        CCTArrayNew(740) = New CCTPoint(6329.3306!, 0.20135608!, 0.3115928!)
        CCTArrayNew(741) = New CCTPoint(6345.154!, 0.20126915!, 0.31147644!)
        CCTArrayNew(742) = New CCTPoint(6361.0166!, 0.20118257!, 0.31136024!)
        CCTArrayNew(743) = New CCTPoint(6376.9194!, 0.20109637!, 0.3112442!)
        CCTArrayNew(744) = New CCTPoint(6392.8613!, 0.20101053!, 0.31112832!)
        CCTArrayNew(745) = New CCTPoint(6408.8438!, 0.20092505!, 0.31101257!)
        CCTArrayNew(746) = New CCTPoint(6424.8657!, 0.20083992!, 0.31089696!)
        CCTArrayNew(747) = New CCTPoint(6440.928!, 0.20075516!, 0.31078154!)
        CCTArrayNew(748) = New CCTPoint(6457.0303!, 0.20067076!, 0.31066623!)
        CCTArrayNew(749) = New CCTPoint(6473.173!, 0.20058672!, 0.3105511!)
        CCTArrayNew(750) = New CCTPoint(6489.356!, 0.20050304!, 0.31043613!)
        CCTArrayNew(751) = New CCTPoint(6505.579!, 0.20041971!, 0.3103213!)
        CCTArrayNew(752) = New CCTPoint(6521.8433!, 0.20033672!, 0.31020665!)
        CCTArrayNew(753) = New CCTPoint(6538.148!, 0.2002541!, 0.31009212!)
        CCTArrayNew(754) = New CCTPoint(6554.493!, 0.20017183!, 0.30997777!)
        CCTArrayNew(755) = New CCTPoint(6570.8794!, 0.2000899!, 0.3098636!)
        CCTArrayNew(756) = New CCTPoint(6587.3066!, 0.20000832!, 0.30974954!)
        CCTArrayNew(757) = New CCTPoint(6603.775!, 0.19992709!, 0.30963567!)
        CCTArrayNew(758) = New CCTPoint(6620.284!, 0.1998462!, 0.30952197!)
        CCTArrayNew(759) = New CCTPoint(6636.835!, 0.19976565!, 0.3094084!)
        CCTArrayNew(760) = New CCTPoint(6653.4272!, 0.19968545!, 0.30929503!)
        CCTArrayNew(761) = New CCTPoint(6670.0605!, 0.1996056!, 0.30918178!)
        CCTArrayNew(762) = New CCTPoint(6686.736!, 0.19952607!, 0.3090687!)
        CCTArrayNew(763) = New CCTPoint(6703.4526!, 0.1994469!, 0.30895582!)
        CCTArrayNew(764) = New CCTPoint(6720.2114!, 0.19936806!, 0.30884308!)
        CCTArrayNew(765) = New CCTPoint(6737.0117!, 0.19928955!, 0.30873048!)
        CCTArrayNew(766) = New CCTPoint(6753.8545!, 0.19921137!, 0.3086181!)
        CCTArrayNew(767) = New CCTPoint(6770.739!, 0.19913353!, 0.30850583!)
        CCTArrayNew(768) = New CCTPoint(6787.666!, 0.19905603!, 0.30839378!)
        CCTArrayNew(769) = New CCTPoint(6804.635!, 0.19897886!, 0.30828187!)
        CCTArrayNew(770) = New CCTPoint(6821.6465!, 0.19890201!, 0.3081701!)
        CCTArrayNew(771) = New CCTPoint(6838.7007!, 0.1988255!, 0.30805853!)
        CCTArrayNew(772) = New CCTPoint(6855.7974!, 0.1987493!, 0.30794713!)
        CCTArrayNew(773) = New CCTPoint(6872.937!, 0.19867344!, 0.3078359!)
        CCTArrayNew(774) = New CCTPoint(6890.119!, 0.1985979!, 0.30772483!)
        CCTArrayNew(775) = New CCTPoint(6907.3447!, 0.19852267!, 0.30761394!)
        CCTArrayNew(776) = New CCTPoint(6924.613!, 0.19844778!, 0.30750322!)
        CCTArrayNew(777) = New CCTPoint(6941.9243!, 0.19837321!, 0.3073927!)
        CCTArrayNew(778) = New CCTPoint(6959.2793!, 0.19829896!, 0.3072823!)
        CCTArrayNew(779) = New CCTPoint(6976.6772!, 0.19822502!, 0.3071721!)
        CCTArrayNew(780) = New CCTPoint(6994.119!, 0.1981514!, 0.30706206!)
        CCTArrayNew(781) = New CCTPoint(7011.6045!, 0.1980781!, 0.3069522!)
        CCTArrayNew(782) = New CCTPoint(7029.1333!, 0.19800511!, 0.3068425!)
        CCTArrayNew(783) = New CCTPoint(7046.706!, 0.19793244!, 0.306733!)
        CCTArrayNew(784) = New CCTPoint(7064.323!, 0.19786008!, 0.30662367!)
        CCTArrayNew(785) = New CCTPoint(7081.984!, 0.19778802!, 0.30651453!)
        CCTArrayNew(786) = New CCTPoint(7099.689!, 0.19771628!, 0.30640554!)
        CCTArrayNew(787) = New CCTPoint(7117.438!, 0.19764484!, 0.30629674!)
        CCTArrayNew(788) = New CCTPoint(7135.2314!, 0.19757372!, 0.3061881!)
        CCTArrayNew(789) = New CCTPoint(7153.07!, 0.1975029!, 0.30607966!)
        CCTArrayNew(790) = New CCTPoint(7170.9526!, 0.19743238!, 0.30597138!)
        CCTArrayNew(791) = New CCTPoint(7188.88!, 0.19736217!, 0.30586332!)
        CCTArrayNew(792) = New CCTPoint(7206.852!, 0.19729225!, 0.3057554!)
        CCTArrayNew(793) = New CCTPoint(7224.869!, 0.19722265!, 0.30564767!)
        CCTArrayNew(794) = New CCTPoint(7242.931!, 0.19715334!, 0.3055401!)
        CCTArrayNew(795) = New CCTPoint(7261.0386!, 0.19708432!, 0.30543274!)
        CCTArrayNew(796) = New CCTPoint(7279.1914!, 0.19701561!, 0.30532557!)
        CCTArrayNew(797) = New CCTPoint(7297.389!, 0.1969472!, 0.30521855!)
        CCTArrayNew(798) = New CCTPoint(7315.633!, 0.19687907!, 0.30511174!)
        CCTArrayNew(799) = New CCTPoint(7333.922!, 0.19681124!, 0.30500507!)
        CCTArrayNew(800) = New CCTPoint(7352.2563!, 0.19674371!, 0.30489862!)
        CCTArrayNew(801) = New CCTPoint(7370.637!, 0.19667646!, 0.30479234!)
        CCTArrayNew(802) = New CCTPoint(7389.064!, 0.19660951!, 0.30468625!)
        CCTArrayNew(803) = New CCTPoint(7407.5366!, 0.19654284!, 0.30458036!)
        CCTArrayNew(804) = New CCTPoint(7426.055!, 0.19647647!, 0.30447462!)
        CCTArrayNew(805) = New CCTPoint(7444.6206!, 0.19641039!, 0.3043691!)
        CCTArrayNew(806) = New CCTPoint(7463.232!, 0.19634458!, 0.30426374!)
        CCTArrayNew(807) = New CCTPoint(7481.89!, 0.19627906!, 0.30415857!)
        CCTArrayNew(808) = New CCTPoint(7500.5947!, 0.19621383!, 0.30405357!)
        CCTArrayNew(809) = New CCTPoint(7519.346!, 0.19614887!, 0.3039488!)
        CCTArrayNew(810) = New CCTPoint(7538.1445!, 0.1960842!, 0.30384418!)
        CCTArrayNew(811) = New CCTPoint(7556.9897!, 0.19601981!, 0.30373976!)
        CCTArrayNew(812) = New CCTPoint(7575.8823!, 0.1959557!, 0.30363554!)
        CCTArrayNew(813) = New CCTPoint(7594.8223!, 0.19589186!, 0.3035315!)
        CCTArrayNew(814) = New CCTPoint(7613.809!, 0.19582829!, 0.30342764!)
        CCTArrayNew(815) = New CCTPoint(7632.8438!, 0.19576502!, 0.30332395!)
        CCTArrayNew(816) = New CCTPoint(7651.926!, 0.195702!, 0.30322048!)
        CCTArrayNew(817) = New CCTPoint(7671.0557!, 0.19563927!, 0.3031172!)
        CCTArrayNew(818) = New CCTPoint(7690.2334!, 0.1955768!, 0.3030141!)
        CCTArrayNew(819) = New CCTPoint(7709.459!, 0.1955146!, 0.3029112!)
        CCTArrayNew(820) = New CCTPoint(7728.7324!, 0.19545268!, 0.30280846!)
        CCTArrayNew(821) = New CCTPoint(7748.054!, 0.19539101!, 0.3027059!)
        CCTArrayNew(822) = New CCTPoint(7767.4243!, 0.19532964!, 0.30260357!)
        CCTArrayNew(823) = New CCTPoint(7786.8433!, 0.19526851!, 0.30250144!)
        CCTArrayNew(824) = New CCTPoint(7806.31!, 0.19520766!, 0.3023995!)
        CCTArrayNew(825) = New CCTPoint(7825.826!, 0.19514705!, 0.3022977!)
        CCTArrayNew(826) = New CCTPoint(7845.3906!, 0.19508673!, 0.30219615!)
        CCTArrayNew(827) = New CCTPoint(7865.004!, 0.19502667!, 0.30209476!)
        CCTArrayNew(828) = New CCTPoint(7884.6665!, 0.19496685!, 0.30199355!)
        CCTArrayNew(829) = New CCTPoint(7904.378!, 0.19490731!, 0.30189258!)
        CCTArrayNew(830) = New CCTPoint(7924.139!, 0.19484802!, 0.30179176!)
        CCTArrayNew(831) = New CCTPoint(7943.949!, 0.19478899!, 0.30169114!)
        CCTArrayNew(832) = New CCTPoint(7963.8096!, 0.1947302!, 0.30159074!)
        CCTArrayNew(833) = New CCTPoint(7983.7188!, 0.19467169!, 0.30149052!)
        CCTArrayNew(834) = New CCTPoint(8003.678!, 0.19461343!, 0.30139047!)
        CCTArrayNew(835) = New CCTPoint(8023.6875!, 0.19455542!, 0.30129063!)
        CCTArrayNew(836) = New CCTPoint(8043.7466!, 0.19449766!, 0.301191!)
        CCTArrayNew(837) = New CCTPoint(8063.856!, 0.19444014!, 0.30109155!)
        CCTArrayNew(838) = New CCTPoint(8084.0156!, 0.19438289!, 0.30099228!)
        CCTArrayNew(839) = New CCTPoint(8104.2256!, 0.19432588!, 0.30089325!)
        CCTArrayNew(840) = New CCTPoint(8124.4863!, 0.19426912!, 0.30079436!)
        CCTArrayNew(841) = New CCTPoint(8144.7974!, 0.1942126!, 0.30069572!)
        CCTArrayNew(842) = New CCTPoint(8165.159!, 0.19415633!, 0.30059722!)
        CCTArrayNew(843) = New CCTPoint(8185.5723!, 0.19410032!, 0.30049896!)
        CCTArrayNew(844) = New CCTPoint(8206.036!, 0.19404453!, 0.30040088!)
        CCTArrayNew(845) = New CCTPoint(8226.552!, 0.193989!, 0.30030298!)
        CCTArrayNew(846) = New CCTPoint(8247.118!, 0.19393371!, 0.3002053!)
        CCTArrayNew(847) = New CCTPoint(8267.735!, 0.19387865!, 0.3001078!)
        CCTArrayNew(848) = New CCTPoint(8288.405!, 0.19382383!, 0.3000105!)
        CCTArrayNew(849) = New CCTPoint(8309.126!, 0.19376926!, 0.2999134!)
        CCTArrayNew(850) = New CCTPoint(8329.898!, 0.19371492!, 0.29981652!)
        CCTArrayNew(851) = New CCTPoint(8350.724!, 0.19366083!, 0.2997198!)
        CCTArrayNew(852) = New CCTPoint(8371.601!, 0.19360696!, 0.2996233!)
        CCTArrayNew(853) = New CCTPoint(8392.529!, 0.19355333!, 0.299527!)
        CCTArrayNew(854) = New CCTPoint(8413.511!, 0.19349992!, 0.29943088!)
        CCTArrayNew(855) = New CCTPoint(8434.544!, 0.19344676!, 0.29933497!)
        CCTArrayNew(856) = New CCTPoint(8455.631!, 0.19339383!, 0.29923925!)
        CCTArrayNew(857) = New CCTPoint(8476.77!, 0.19334112!, 0.29914373!)
        CCTArrayNew(858) = New CCTPoint(8497.962!, 0.19328865!, 0.2990484!)
        CCTArrayNew(859) = New CCTPoint(8519.207!, 0.19323641!, 0.29895326!)
        CCTArrayNew(860) = New CCTPoint(8540.505!, 0.19318439!, 0.29885834!)
        CCTArrayNew(861) = New CCTPoint(8561.855!, 0.19313261!, 0.29876363!)
        CCTArrayNew(862) = New CCTPoint(8583.261!, 0.19308104!, 0.2986691!)
        CCTArrayNew(863) = New CCTPoint(8604.719!, 0.1930297!, 0.29857478!)
        CCTArrayNew(864) = New CCTPoint(8626.23!, 0.19297858!, 0.29848063!)
        CCTArrayNew(865) = New CCTPoint(8647.796!, 0.19292769!, 0.2983867!)
        CCTArrayNew(866) = New CCTPoint(8669.415!, 0.19287702!, 0.29829296!)
        CCTArrayNew(867) = New CCTPoint(8691.089!, 0.19282657!, 0.29819942!)
        CCTArrayNew(868) = New CCTPoint(8712.816!, 0.19277634!, 0.29810607!)
        CCTArrayNew(869) = New CCTPoint(8734.599!, 0.19272633!, 0.29801294!)
        CCTArrayNew(870) = New CCTPoint(8756.436!, 0.19267653!, 0.29792002!)
        CCTArrayNew(871) = New CCTPoint(8778.326!, 0.19262695!, 0.29782727!)
        CCTArrayNew(872) = New CCTPoint(8800.272!, 0.1925776!, 0.29773474!)
        CCTArrayNew(873) = New CCTPoint(8822.272!, 0.19252846!, 0.29764238!)
        CCTArrayNew(874) = New CCTPoint(8844.328!, 0.19247952!, 0.29755023!)
        CCTArrayNew(875) = New CCTPoint(8866.439!, 0.19243081!, 0.2974583!)
        CCTArrayNew(876) = New CCTPoint(8888.605!, 0.1923823!, 0.29736656!)
        CCTArrayNew(877) = New CCTPoint(8910.827!, 0.19233401!, 0.297275!)
        CCTArrayNew(878) = New CCTPoint(8933.1045!, 0.19228593!, 0.29718366!)
        CCTArrayNew(879) = New CCTPoint(8955.437!, 0.19223805!, 0.29709253!)
        CCTArrayNew(880) = New CCTPoint(8977.825!, 0.1921904!, 0.29700157!)
        CCTArrayNew(881) = New CCTPoint(9000.27!, 0.19214293!, 0.29691082!)
        CCTArrayNew(882) = New CCTPoint(9022.7705!, 0.19209568!, 0.29682028!)
        CCTArrayNew(883) = New CCTPoint(9045.327!, 0.19204864!, 0.29672992!)
        CCTArrayNew(884) = New CCTPoint(9067.94!, 0.19200179!, 0.29663977!)
        CCTArrayNew(885) = New CCTPoint(9090.61!, 0.19195516!, 0.29654983!)
        CCTArrayNew(886) = New CCTPoint(9113.337!, 0.19190873!, 0.2964601!)
        CCTArrayNew(887) = New CCTPoint(9136.121!, 0.19186251!, 0.29637054!)
        CCTArrayNew(888) = New CCTPoint(9158.961!, 0.19181648!, 0.2962812!)
        CCTArrayNew(889) = New CCTPoint(9181.858!, 0.19177064!, 0.29619202!)
        CCTArrayNew(890) = New CCTPoint(9204.8125!, 0.19172502!, 0.2961031!)
        CCTArrayNew(891) = New CCTPoint(9227.825!, 0.1916796!, 0.29601434!)
        CCTArrayNew(892) = New CCTPoint(9250.895!, 0.19163436!, 0.29592577!)
        CCTArrayNew(893) = New CCTPoint(9274.021!, 0.19158933!, 0.29583743!)
        CCTArrayNew(894) = New CCTPoint(9297.207!, 0.19154449!, 0.29574928!)
        CCTArrayNew(895) = New CCTPoint(9320.45!, 0.19149984!, 0.2956613!)
        CCTArrayNew(896) = New CCTPoint(9343.751!, 0.1914554!, 0.29557356!)
        CCTArrayNew(897) = New CCTPoint(9367.11!, 0.19141114!, 0.295486!)
        CCTArrayNew(898) = New CCTPoint(9390.528!, 0.19136707!, 0.29539865!)
        CCTArrayNew(899) = New CCTPoint(9414.005!, 0.1913232!, 0.29531148!)
        CCTArrayNew(900) = New CCTPoint(9437.539!, 0.19127953!, 0.29522452!)
        CCTArrayNew(901) = New CCTPoint(9461.134!, 0.19123605!, 0.29513776!)
        CCTArrayNew(902) = New CCTPoint(9484.786!, 0.19119275!, 0.2950512!)
        CCTArrayNew(903) = New CCTPoint(9508.498!, 0.19114964!, 0.29496485!)
        CCTArrayNew(904) = New CCTPoint(9532.27!, 0.1911067!, 0.29487866!)
        CCTArrayNew(905) = New CCTPoint(9556.1!, 0.19106397!, 0.2947927!)
        CCTArrayNew(906) = New CCTPoint(9579.99!, 0.19102143!, 0.29470694!)
        CCTArrayNew(907) = New CCTPoint(9603.94!, 0.19097906!, 0.29462138!)
        CCTArrayNew(908) = New CCTPoint(9627.95!, 0.19093688!, 0.294536!)
        CCTArrayNew(909) = New CCTPoint(9652.02!, 0.19089489!, 0.29445082!)
        CCTArrayNew(910) = New CCTPoint(9676.15!, 0.19085307!, 0.29436585!)
        CCTArrayNew(911) = New CCTPoint(9700.341!, 0.19081144!, 0.2942811!)
        CCTArrayNew(912) = New CCTPoint(9724.591!, 0.19076999!, 0.29419652!)
        CCTArrayNew(913) = New CCTPoint(9748.902!, 0.19072871!, 0.29411215!)
        CCTArrayNew(914) = New CCTPoint(9773.275!, 0.19068763!, 0.29402795!)
        CCTArrayNew(915) = New CCTPoint(9797.708!, 0.19064671!, 0.29394397!)
        CCTArrayNew(916) = New CCTPoint(9822.202!, 0.19060597!, 0.2938602!)
        CCTArrayNew(917) = New CCTPoint(9846.758!, 0.1905654!, 0.2937766!)
        CCTArrayNew(918) = New CCTPoint(9871.375!, 0.19052503!, 0.2936932!)
        CCTArrayNew(919) = New CCTPoint(9896.054!, 0.19048482!, 0.29361!)
        CCTArrayNew(920) = New CCTPoint(9920.793!, 0.19044478!, 0.29352704!)
        CCTArrayNew(921) = New CCTPoint(9945.596!, 0.19040494!, 0.29344422!)
        CCTArrayNew(922) = New CCTPoint(9970.459!, 0.19036524!, 0.29336163!)
        CCTArrayNew(923) = New CCTPoint(9995.386!, 0.19032574!, 0.29327923!)
        CCTArrayNew(924) = New CCTPoint(10020.374!, 0.19028638!, 0.293197!)
        CCTArrayNew(925) = New CCTPoint(10045.425!, 0.19024722!, 0.29311502!)
        CCTArrayNew(926) = New CCTPoint(10070.538!, 0.19020821!, 0.29303318!)
        CCTArrayNew(927) = New CCTPoint(10095.715!, 0.19016938!, 0.29295158!)
        CCTArrayNew(928) = New CCTPoint(10120.954!, 0.19013073!, 0.29287016!)
        CCTArrayNew(929) = New CCTPoint(10146.257!, 0.19009222!, 0.29278892!)
        CCTArrayNew(930) = New CCTPoint(10171.622!, 0.1900539!, 0.29270792!)
        CCTArrayNew(931) = New CCTPoint(10197.051!, 0.19001573!, 0.29262707!)
        CCTArrayNew(932) = New CCTPoint(10222.544!, 0.18997774!, 0.29254645!)
        CCTArrayNew(933) = New CCTPoint(10248.101!, 0.1899399!, 0.29246598!)
        CCTArrayNew(934) = New CCTPoint(10273.721!, 0.18990223!, 0.29238576!)
        CCTArrayNew(935) = New CCTPoint(10299.404!, 0.18986472!, 0.2923057!)
        CCTArrayNew(936) = New CCTPoint(10325.153!, 0.18982738!, 0.29222584!)
        CCTArrayNew(937) = New CCTPoint(10350.966!, 0.1897902!, 0.29214618!)
        CCTArrayNew(938) = New CCTPoint(10376.844!, 0.18975319!, 0.29206672!)
        CCTArrayNew(939) = New CCTPoint(10402.786!, 0.18971632!, 0.29198745!)
        CCTArrayNew(940) = New CCTPoint(10428.793!, 0.18967962!, 0.29190835!)
        CCTArrayNew(941) = New CCTPoint(10454.864!, 0.18964309!, 0.2918295!)
        CCTArrayNew(942) = New CCTPoint(10481.002!, 0.1896067!, 0.2917508!)
        CCTArrayNew(943) = New CCTPoint(10507.204!, 0.18957047!, 0.2916723!)
        CCTArrayNew(944) = New CCTPoint(10533.473!, 0.1895344!, 0.291594!)
        CCTArrayNew(945) = New CCTPoint(10559.806!, 0.18949848!, 0.2915159!)
        CCTArrayNew(946) = New CCTPoint(10586.205!, 0.18946274!, 0.29143798!)
        CCTArrayNew(947) = New CCTPoint(10612.671!, 0.18942712!, 0.29136026!)
        CCTArrayNew(948) = New CCTPoint(10639.203!, 0.18939167!, 0.2912827!)
        CCTArrayNew(949) = New CCTPoint(10665.801!, 0.18935637!, 0.29120538!)
        CCTArrayNew(950) = New CCTPoint(10692.465!, 0.18932123!, 0.29112825!)
        CCTArrayNew(951) = New CCTPoint(10719.196!, 0.18928623!, 0.2910513!)
        CCTArrayNew(952) = New CCTPoint(10745.994!, 0.1892514!, 0.29097453!)
        CCTArrayNew(953) = New CCTPoint(10772.859!, 0.1892167!, 0.29089797!)
        CCTArrayNew(954) = New CCTPoint(10799.792!, 0.18918216!, 0.29082158!)
        CCTArrayNew(955) = New CCTPoint(10826.791!, 0.18914777!, 0.2907454!)
        CCTArrayNew(956) = New CCTPoint(10853.858!, 0.18911353!, 0.2906694!)
        CCTArrayNew(957) = New CCTPoint(10880.992!, 0.18907942!, 0.2905936!)
        CCTArrayNew(958) = New CCTPoint(10908.195!, 0.18904547!, 0.290518!)
        CCTArrayNew(959) = New CCTPoint(10935.466!, 0.18901166!, 0.29044256!)
        CCTArrayNew(960) = New CCTPoint(10962.805!, 0.18897802!, 0.29036734!)
        CCTArrayNew(961) = New CCTPoint(10990.211!, 0.18894449!, 0.2902923!)
        CCTArrayNew(962) = New CCTPoint(11017.687!, 0.18891113!, 0.29021746!)
        CCTArrayNew(963) = New CCTPoint(11045.231!, 0.1888779!, 0.29014277!)
        CCTArrayNew(964) = New CCTPoint(11072.844!, 0.18884481!, 0.29006833!)
        CCTArrayNew(965) = New CCTPoint(11100.526!, 0.18881187!, 0.28999403!)
        CCTArrayNew(966) = New CCTPoint(11128.277!, 0.18877907!, 0.28991994!)
        CCTArrayNew(967) = New CCTPoint(11156.099!, 0.18874642!, 0.28984603!)
        CCTArrayNew(968) = New CCTPoint(11183.988!, 0.1887139!, 0.2897723!)
        CCTArrayNew(969) = New CCTPoint(11211.948!, 0.18868151!, 0.28969878!)
        CCTArrayNew(970) = New CCTPoint(11239.979!, 0.18864928!, 0.28962544!)
        CCTArrayNew(971) = New CCTPoint(11268.078!, 0.18861718!, 0.2895523!)
        CCTArrayNew(972) = New CCTPoint(11296.248!, 0.1885852!, 0.28947932!)
        CCTArrayNew(973) = New CCTPoint(11324.489!, 0.1885534!, 0.28940654!)
        CCTArrayNew(974) = New CCTPoint(11352.8!, 0.1885217!, 0.28933397!)
        CCTArrayNew(975) = New CCTPoint(11381.183!, 0.18849014!, 0.28926155!)
        CCTArrayNew(976) = New CCTPoint(11409.635!, 0.18845873!, 0.28918934!)
        CCTArrayNew(977) = New CCTPoint(11438.159!, 0.18842743!, 0.2891173!)
        CCTArrayNew(978) = New CCTPoint(11466.755!, 0.18839629!, 0.28904545!)
        CCTArrayNew(979) = New CCTPoint(11495.422!, 0.18836527!, 0.2889738!)
        CCTArrayNew(980) = New CCTPoint(11524.16!, 0.18833439!, 0.28890234!)
        CCTArrayNew(981) = New CCTPoint(11552.971!, 0.18830363!, 0.28883103!)
        CCTArrayNew(982) = New CCTPoint(11581.853!, 0.18827301!, 0.28875995!)
        CCTArrayNew(983) = New CCTPoint(11610.808!, 0.18824252!, 0.28868902!)
        CCTArrayNew(984) = New CCTPoint(11639.835!, 0.18821217!, 0.28861827!)
        CCTArrayNew(985) = New CCTPoint(11668.935!, 0.18818194!, 0.28854772!)
        CCTArrayNew(986) = New CCTPoint(11698.106!, 0.18815184!, 0.28847736!)
        CCTArrayNew(987) = New CCTPoint(11727.352!, 0.18812187!, 0.28840718!)
        CCTArrayNew(988) = New CCTPoint(11756.67!, 0.18809202!, 0.28833717!)
        CCTArrayNew(989) = New CCTPoint(11786.062!, 0.1880623!, 0.28826737!)
        CCTArrayNew(990) = New CCTPoint(11815.527!, 0.18803272!, 0.28819773!)
        CCTArrayNew(991) = New CCTPoint(11845.065!, 0.18800324!, 0.2881283!)
        CCTArrayNew(992) = New CCTPoint(11874.679!, 0.18797392!, 0.288059!)
        CCTArrayNew(993) = New CCTPoint(11904.365!, 0.1879447!, 0.2879899!)
        CCTArrayNew(994) = New CCTPoint(11934.126!, 0.18791561!, 0.287921!)
        CCTArrayNew(995) = New CCTPoint(11963.962!, 0.18788664!, 0.2878523!)
        CCTArrayNew(996) = New CCTPoint(11993.871!, 0.1878578!, 0.28778374!)
        CCTArrayNew(997) = New CCTPoint(12023.856!, 0.18782908!, 0.28771538!)
        CCTArrayNew(998) = New CCTPoint(12053.916!, 0.18780048!, 0.28764722!)
        CCTArrayNew(999) = New CCTPoint(12084.051!, 0.187772!, 0.2875792!)
        ' Every 100 entries multiply the temperature by 1.0025^100 ≈ 1.2836. Entry 900 is 9437.539
        ' K and entry 1000 is 12114.261 K, a ratio of 1.2836, which matches the constant that
        ' findNearestIndex assumes.
        CCTArrayNew(1000) = New CCTPoint(12114.261!, 0.18774366!, 0.28751138!)
        CCTArrayNew(1001) = New CCTPoint(12144.546!, 0.18771543!, 0.28744373!)
        CCTArrayNew(1002) = New CCTPoint(12174.907!, 0.18768731!, 0.28737628!)
        CCTArrayNew(1003) = New CCTPoint(12205.345!, 0.18765931!, 0.287309!)
        CCTArrayNew(1004) = New CCTPoint(12235.858!, 0.18763144!, 0.28724188!)
        CCTArrayNew(1005) = New CCTPoint(12266.448!, 0.18760368!, 0.28717497!)
        CCTArrayNew(1006) = New CCTPoint(12297.114!, 0.18757604!, 0.2871082!)
        CCTArrayNew(1007) = New CCTPoint(12327.856!, 0.18754852!, 0.28704163!)
        CCTArrayNew(1008) = New CCTPoint(12358.677!, 0.18752111!, 0.28697526!)
        CCTArrayNew(1009) = New CCTPoint(12389.573!, 0.18749382!, 0.28690904!)
        CCTArrayNew(1010) = New CCTPoint(12420.547!, 0.18746665!, 0.286843!)
        CCTArrayNew(1011) = New CCTPoint(12451.599!, 0.18743959!, 0.28677714!)
        CCTArrayNew(1012) = New CCTPoint(12482.728!, 0.18741265!, 0.28671145!)
        CCTArrayNew(1013) = New CCTPoint(12513.935!, 0.18738581!, 0.28664595!)
        CCTArrayNew(1014) = New CCTPoint(12545.219!, 0.1873591!, 0.2865806!)
        CCTArrayNew(1015) = New CCTPoint(12576.582!, 0.1873325!, 0.28651544!)
        CCTArrayNew(1016) = New CCTPoint(12608.023!, 0.187306!, 0.28645048!)
        CCTArrayNew(1017) = New CCTPoint(12639.544!, 0.18727961!, 0.28638566!)
        CCTArrayNew(1018) = New CCTPoint(12671.143!, 0.18725334!, 0.286321!)
        CCTArrayNew(1019) = New CCTPoint(12702.82!, 0.18722719!, 0.28625655!)
        CCTArrayNew(1020) = New CCTPoint(12734.577!, 0.18720114!, 0.28619227!)
        CCTArrayNew(1021) = New CCTPoint(12766.414!, 0.1871752!, 0.28612816!)
        CCTArrayNew(1022) = New CCTPoint(12798.33!, 0.18714938!, 0.28606424!)
        CCTArrayNew(1023) = New CCTPoint(12830.326!, 0.18712366!, 0.28600046!)
        CCTArrayNew(1024) = New CCTPoint(12862.401!, 0.18709804!, 0.28593686!)
        CCTArrayNew(1025) = New CCTPoint(12894.558!, 0.18707253!, 0.28587344!)
        CCTArrayNew(1026) = New CCTPoint(12926.794!, 0.18704714!, 0.2858102!)
        CCTArrayNew(1027) = New CCTPoint(12959.111!, 0.18702185!, 0.2857471!)
        CCTArrayNew(1028) = New CCTPoint(12991.509!, 0.18699667!, 0.2856842!)
        CCTArrayNew(1029) = New CCTPoint(13023.987!, 0.18697159!, 0.28562146!)
        CCTArrayNew(1030) = New CCTPoint(13056.548!, 0.18694662!, 0.2855589!)
        CCTArrayNew(1031) = New CCTPoint(13089.188!, 0.18692175!, 0.2854965!)
        CCTArrayNew(1032) = New CCTPoint(13121.912!, 0.18689698!, 0.28543428!)
        CCTArrayNew(1033) = New CCTPoint(13154.717!, 0.18687232!, 0.28537223!)
        CCTArrayNew(1034) = New CCTPoint(13187.604!, 0.18684776!, 0.28531036!)
        CCTArrayNew(1035) = New CCTPoint(13220.572!, 0.18682331!, 0.28524864!)
        CCTArrayNew(1036) = New CCTPoint(13253.624!, 0.18679896!, 0.2851871!)
        CCTArrayNew(1037) = New CCTPoint(13286.758!, 0.18677472!, 0.2851257!)
        CCTArrayNew(1038) = New CCTPoint(13319.975!, 0.18675056!, 0.2850645!)
        CCTArrayNew(1039) = New CCTPoint(13353.274!, 0.18672651!, 0.28500345!)
        CCTArrayNew(1040) = New CCTPoint(13386.658!, 0.18670256!, 0.28494257!)
        CCTArrayNew(1041) = New CCTPoint(13420.124!, 0.18667872!, 0.28488186!)
        CCTArrayNew(1042) = New CCTPoint(13453.675!, 0.18665497!, 0.28482133!)
        CCTArrayNew(1043) = New CCTPoint(13487.309!, 0.18663132!, 0.28476095!)
        CCTArrayNew(1044) = New CCTPoint(13521.027!, 0.18660778!, 0.28470075!)
        CCTArrayNew(1045) = New CCTPoint(13554.83!, 0.18658432!, 0.2846407!)
        CCTArrayNew(1046) = New CCTPoint(13588.717!, 0.18656097!, 0.28458083!)
        CCTArrayNew(1047) = New CCTPoint(13622.688!, 0.18653771!, 0.2845211!)
        CCTArrayNew(1048) = New CCTPoint(13656.745!, 0.18651456!, 0.28446156!)
        CCTArrayNew(1049) = New CCTPoint(13690.888!, 0.18649149!, 0.28440216!)
        CCTArrayNew(1050) = New CCTPoint(13725.114!, 0.18646853!, 0.28434294!)
        CCTArrayNew(1051) = New CCTPoint(13759.428!, 0.18644565!, 0.28428388!)
        CCTArrayNew(1052) = New CCTPoint(13793.826!, 0.18642288!, 0.284225!)
        CCTArrayNew(1053) = New CCTPoint(13828.311!, 0.1864002!, 0.28416628!)
        CCTArrayNew(1054) = New CCTPoint(13862.881!, 0.18637761!, 0.28410769!)
        CCTArrayNew(1055) = New CCTPoint(13897.538!, 0.18635511!, 0.2840493!)
        CCTArrayNew(1056) = New CCTPoint(13932.282!, 0.18633272!, 0.28399104!)
        CCTArrayNew(1057) = New CCTPoint(13967.113!, 0.18631041!, 0.28393295!)
        CCTArrayNew(1058) = New CCTPoint(14002.03!, 0.1862882!, 0.28387505!)
        CCTArrayNew(1059) = New CCTPoint(14037.036!, 0.18626606!, 0.2838173!)
        CCTArrayNew(1060) = New CCTPoint(14072.128!, 0.18624404!, 0.28375968!)
        CCTArrayNew(1061) = New CCTPoint(14107.309!, 0.1862221!, 0.28370225!)
        CCTArrayNew(1062) = New CCTPoint(14142.577!, 0.18620025!, 0.28364497!)
        CCTArrayNew(1063) = New CCTPoint(14177.934!, 0.18617849!, 0.28358784!)
        CCTArrayNew(1064) = New CCTPoint(14213.378!, 0.18615682!, 0.2835309!)
        CCTArrayNew(1065) = New CCTPoint(14248.912!, 0.18613525!, 0.2834741!)
        CCTArrayNew(1066) = New CCTPoint(14284.534!, 0.18611374!, 0.28341746!)
        CCTArrayNew(1067) = New CCTPoint(14320.245!, 0.18609235!, 0.28336096!)
        CCTArrayNew(1068) = New CCTPoint(14356.046!, 0.18607104!, 0.28330463!)
        CCTArrayNew(1069) = New CCTPoint(14391.936!, 0.1860498!, 0.28324848!)
        CCTArrayNew(1070) = New CCTPoint(14427.916!, 0.18602867!, 0.28319246!)
        CCTArrayNew(1071) = New CCTPoint(14463.985!, 0.18600762!, 0.2831366!)
        CCTArrayNew(1072) = New CCTPoint(14500.1455!, 0.18598665!, 0.2830809!)
        CCTArrayNew(1073) = New CCTPoint(14536.3955!, 0.18596578!, 0.28302535!)
        CCTArrayNew(1074) = New CCTPoint(14572.737!, 0.18594497!, 0.28296998!)
        CCTArrayNew(1075) = New CCTPoint(14609.169!, 0.18592428!, 0.28291476!)
        CCTArrayNew(1076) = New CCTPoint(14645.691!, 0.18590365!, 0.28285968!)
        CCTArrayNew(1077) = New CCTPoint(14682.306!, 0.1858831!, 0.28280476!)
        CCTArrayNew(1078) = New CCTPoint(14719.012!, 0.18586266!, 0.28274998!)
        CCTArrayNew(1079) = New CCTPoint(14755.81!, 0.18584229!, 0.28269538!)
        CCTArrayNew(1080) = New CCTPoint(14792.699!, 0.185822!, 0.2826409!)
        CCTArrayNew(1081) = New CCTPoint(14829.681!, 0.1858018!, 0.2825866!)
        CCTArrayNew(1082) = New CCTPoint(14866.755!, 0.18578167!, 0.28253245!)
        CCTArrayNew(1083) = New CCTPoint(14903.922!, 0.18576165!, 0.28247845!)
        CCTArrayNew(1084) = New CCTPoint(14941.182!, 0.18574168!, 0.2824246!)
        CCTArrayNew(1085) = New CCTPoint(14978.534!, 0.18572181!, 0.28237092!)
        CCTArrayNew(1086) = New CCTPoint(15015.98!, 0.18570201!, 0.28231737!)
        CCTArrayNew(1087) = New CCTPoint(15053.5205!, 0.1856823!, 0.282264!)
        CCTArrayNew(1088) = New CCTPoint(15091.154!, 0.18566267!, 0.28221074!)
        CCTArrayNew(1089) = New CCTPoint(15128.883!, 0.18564312!, 0.28215766!)
        CCTArrayNew(1090) = New CCTPoint(15166.704!, 0.18562365!, 0.2821047!)
        CCTArrayNew(1091) = New CCTPoint(15204.621!, 0.18560426!, 0.28205192!)
        CCTArrayNew(1092) = New CCTPoint(15242.633!, 0.18558493!, 0.2819993!)
        CCTArrayNew(1093) = New CCTPoint(15280.739!, 0.18556571!, 0.28194678!)
        CCTArrayNew(1094) = New CCTPoint(15318.941!, 0.18554655!, 0.28189445!)
        CCTArrayNew(1095) = New CCTPoint(15357.238!, 0.18552746!, 0.28184226!)
        CCTArrayNew(1096) = New CCTPoint(15395.632!, 0.18550846!, 0.2817902!)
        CCTArrayNew(1097) = New CCTPoint(15434.121!, 0.18548954!, 0.2817383!)
        CCTArrayNew(1098) = New CCTPoint(15472.706!, 0.18547069!, 0.28168654!)
        CCTArrayNew(1099) = New CCTPoint(15511.388!, 0.18545192!, 0.28163496!)
        CCTArrayNew(1100) = New CCTPoint(15550.166!, 0.18543322!, 0.2815835!)
        CCTArrayNew(1101) = New CCTPoint(15589.042!, 0.18541461!, 0.2815322!)
        CCTArrayNew(1102) = New CCTPoint(15628.015!, 0.18539606!, 0.28148103!)
        CCTArrayNew(1103) = New CCTPoint(15667.084!, 0.1853776!, 0.28143!)
        CCTArrayNew(1104) = New CCTPoint(15706.252!, 0.1853592!, 0.28137913!)
        CCTArrayNew(1105) = New CCTPoint(15745.518!, 0.18534088!, 0.2813284!)
        CCTArrayNew(1106) = New CCTPoint(15784.882!, 0.18532263!, 0.2812778!)
        CCTArrayNew(1107) = New CCTPoint(15824.344!, 0.18530446!, 0.28122738!)
        CCTArrayNew(1108) = New CCTPoint(15863.904!, 0.18528636!, 0.28117707!)
        CCTArrayNew(1109) = New CCTPoint(15903.564!, 0.18526833!, 0.28112692!)
        CCTArrayNew(1110) = New CCTPoint(15943.323!, 0.18525039!, 0.2810769!)
        CCTArrayNew(1111) = New CCTPoint(15983.182!, 0.1852325!, 0.28102705!)
        CCTArrayNew(1112) = New CCTPoint(16023.14!, 0.18521468!, 0.28097734!)
        CCTArrayNew(1113) = New CCTPoint(16063.197!, 0.18519695!, 0.28092775!)
        CCTArrayNew(1114) = New CCTPoint(16103.355!, 0.1851793!, 0.2808783!)
        CCTArrayNew(1115) = New CCTPoint(16143.614!, 0.1851617!, 0.280829!)
        CCTArrayNew(1116) = New CCTPoint(16183.973!, 0.18514417!, 0.28077984!)
        CCTArrayNew(1117) = New CCTPoint(16224.433!, 0.18512672!, 0.28073084!)
        CCTArrayNew(1118) = New CCTPoint(16264.994!, 0.18510933!, 0.28068197!)
        CCTArrayNew(1119) = New CCTPoint(16305.656!, 0.18509202!, 0.2806332!)
        CCTArrayNew(1120) = New CCTPoint(16346.421!, 0.18507478!, 0.28058463!)
        CCTArrayNew(1121) = New CCTPoint(16387.287!, 0.1850576!, 0.28053617!)
        CCTArrayNew(1122) = New CCTPoint(16428.254!, 0.18504049!, 0.28048787!)
        CCTArrayNew(1123) = New CCTPoint(16469.326!, 0.18502346!, 0.28043967!)
        CCTArrayNew(1124) = New CCTPoint(16510.498!, 0.18500648!, 0.28039163!)
        CCTArrayNew(1125) = New CCTPoint(16551.775!, 0.18498959!, 0.28034374!)
        CCTArrayNew(1126) = New CCTPoint(16593.154!, 0.18497275!, 0.28029597!)
        CCTArrayNew(1127) = New CCTPoint(16634.637!, 0.18495598!, 0.28024834!)
        CCTArrayNew(1128) = New CCTPoint(16676.225!, 0.18493928!, 0.28020084!)
        CCTArrayNew(1129) = New CCTPoint(16717.914!, 0.18492265!, 0.28015348!)
        CCTArrayNew(1130) = New CCTPoint(16759.709!, 0.18490608!, 0.28010628!)
        CCTArrayNew(1131) = New CCTPoint(16801.61!, 0.18488957!, 0.2800592!)
        CCTArrayNew(1132) = New CCTPoint(16843.613!, 0.18487313!, 0.28001225!)
        CCTArrayNew(1133) = New CCTPoint(16885.72!, 0.18485677!, 0.27996543!)
        CCTArrayNew(1134) = New CCTPoint(16927.936!, 0.18484046!, 0.27991876!)
        CCTArrayNew(1135) = New CCTPoint(16970.256!, 0.18482423!, 0.27987224!)
        CCTArrayNew(1136) = New CCTPoint(17012.682!, 0.18480805!, 0.2798258!)
        CCTArrayNew(1137) = New CCTPoint(17055.213!, 0.18479194!, 0.27977955!)
        CCTArrayNew(1138) = New CCTPoint(17097.852!, 0.18477589!, 0.27973342!)
        CCTArrayNew(1139) = New CCTPoint(17140.596!, 0.1847599!, 0.2796874!)
        CCTArrayNew(1140) = New CCTPoint(17183.447!, 0.18474399!, 0.27964154!)
        CCTArrayNew(1141) = New CCTPoint(17226.406!, 0.18472813!, 0.2795958!)
        CCTArrayNew(1142) = New CCTPoint(17269.473!, 0.18471234!, 0.27955016!)
        CCTArrayNew(1143) = New CCTPoint(17312.645!, 0.1846966!, 0.2795047!)
        CCTArrayNew(1144) = New CCTPoint(17355.928!, 0.18468092!, 0.27945936!)
        CCTArrayNew(1145) = New CCTPoint(17399.316!, 0.18466532!, 0.27941415!)
        CCTArrayNew(1146) = New CCTPoint(17442.814!, 0.18464977!, 0.27936906!)
        CCTArrayNew(1147) = New CCTPoint(17486.422!, 0.18463428!, 0.2793241!)
        CCTArrayNew(1148) = New CCTPoint(17530.139!, 0.18461886!, 0.2792793!)
        CCTArrayNew(1149) = New CCTPoint(17573.963!, 0.1846035!, 0.2792346!)
        CCTArrayNew(1150) = New CCTPoint(17617.898!, 0.1845882!, 0.27919003!)
        CCTArrayNew(1151) = New CCTPoint(17661.943!, 0.18457295!, 0.2791456!)
        CCTArrayNew(1152) = New CCTPoint(17706.098!, 0.18455777!, 0.27910128!)
        CCTArrayNew(1153) = New CCTPoint(17750.363!, 0.18454264!, 0.27905712!)
        CCTArrayNew(1154) = New CCTPoint(17794.74!, 0.18452758!, 0.27901307!)
        CCTArrayNew(1155) = New CCTPoint(17839.227!, 0.18451257!, 0.27896914!)
        CCTArrayNew(1156) = New CCTPoint(17883.824!, 0.18449762!, 0.27892533!)
        CCTArrayNew(1157) = New CCTPoint(17928.533!, 0.18448274!, 0.27888167!)
        CCTArrayNew(1158) = New CCTPoint(17973.355!, 0.18446791!, 0.27883813!)
        CCTArrayNew(1159) = New CCTPoint(18018.29!, 0.18445314!, 0.2787947!)
        CCTArrayNew(1160) = New CCTPoint(18063.334!, 0.18443844!, 0.27875143!)
        CCTArrayNew(1161) = New CCTPoint(18108.492!, 0.18442377!, 0.27870828!)
        CCTArrayNew(1162) = New CCTPoint(18153.764!, 0.18440919!, 0.2786652!)
        CCTArrayNew(1163) = New CCTPoint(18199.148!, 0.18439464!, 0.27862233!)
        CCTArrayNew(1164) = New CCTPoint(18244.646!, 0.18438016!, 0.27857953!)
        CCTArrayNew(1165) = New CCTPoint(18290.258!, 0.18436573!, 0.27853686!)
        CCTArrayNew(1166) = New CCTPoint(18335.982!, 0.18435135!, 0.27849433!)
        CCTArrayNew(1167) = New CCTPoint(18381.824!, 0.18433705!, 0.27845192!)
        CCTArrayNew(1168) = New CCTPoint(18427.777!, 0.18432279!, 0.27840963!)
        CCTArrayNew(1169) = New CCTPoint(18473.848!, 0.18430857!, 0.27836746!)
        CCTArrayNew(1170) = New CCTPoint(18520.031!, 0.18429443!, 0.2783254!)
        CCTArrayNew(1171) = New CCTPoint(18566.332!, 0.18428034!, 0.27828348!)
        CCTArrayNew(1172) = New CCTPoint(18612.748!, 0.1842663!, 0.2782417!)
        CCTArrayNew(1173) = New CCTPoint(18659.28!, 0.18425232!, 0.2782!)
        CCTArrayNew(1174) = New CCTPoint(18705.928!, 0.18423839!, 0.27815843!)
        CCTArrayNew(1175) = New CCTPoint(18752.693!, 0.18422452!, 0.278117!)
        CCTArrayNew(1176) = New CCTPoint(18799.574!, 0.18421069!, 0.2780757!)
        CCTArrayNew(1177) = New CCTPoint(18846.574!, 0.18419692!, 0.27803448!)
        CCTArrayNew(1178) = New CCTPoint(18893.69!, 0.18418321!, 0.2779934!)
        CCTArrayNew(1179) = New CCTPoint(18940.924!, 0.18416955!, 0.27795246!)
        CCTArrayNew(1180) = New CCTPoint(18988.275!, 0.18415594!, 0.27791163!)
        CCTArrayNew(1181) = New CCTPoint(19035.746!, 0.18414238!, 0.2778709!)
        CCTArrayNew(1182) = New CCTPoint(19083.336!, 0.18412888!, 0.2778303!)
        CCTArrayNew(1183) = New CCTPoint(19131.045!, 0.18411542!, 0.27778983!)
        CCTArrayNew(1184) = New CCTPoint(19178.873!, 0.18410203!, 0.27774945!)
        CCTArrayNew(1185) = New CCTPoint(19226.82!, 0.18408868!, 0.27770922!)
        CCTArrayNew(1186) = New CCTPoint(19274.887!, 0.18407539!, 0.27766907!)
        CCTArrayNew(1187) = New CCTPoint(19323.074!, 0.18406214!, 0.27762908!)
        CCTArrayNew(1188) = New CCTPoint(19371.38!, 0.18404894!, 0.27758917!)
        CCTArrayNew(1189) = New CCTPoint(19419.81!, 0.1840358!, 0.27754942!)
        CCTArrayNew(1190) = New CCTPoint(19468.36!, 0.18402271!, 0.27750975!)
        CCTArrayNew(1191) = New CCTPoint(19517.031!, 0.18400966!, 0.2774702!)
        CCTArrayNew(1192) = New CCTPoint(19565.822!, 0.18399666!, 0.27743077!)
        CCTArrayNew(1193) = New CCTPoint(19614.738!, 0.18398373!, 0.27739146!)
        CCTArrayNew(1194) = New CCTPoint(19663.773!, 0.18397084!, 0.27735224!)
        CCTArrayNew(1195) = New CCTPoint(19712.934!, 0.183958!, 0.27731317!)
        CCTArrayNew(1196) = New CCTPoint(19762.217!, 0.1839452!, 0.2772742!)
        CCTArrayNew(1197) = New CCTPoint(19811.621!, 0.18393245!, 0.27723536!)
        CCTArrayNew(1198) = New CCTPoint(19861.15!, 0.18391976!, 0.27719662!)
        CCTArrayNew(1199) = New CCTPoint(19910.803!, 0.1839071!, 0.27715796!)
        CCTArrayNew(1200) = New CCTPoint(19960.58!, 0.1838945!, 0.27711946!)
        CCTArrayNew(1201) = New CCTPoint(20010.482!, 0.18388195!, 0.27708104!)
        CCTArrayNew(1202) = New CCTPoint(20060.508!, 0.18386945!, 0.27704275!)
        CCTArrayNew(1203) = New CCTPoint(20110.66!, 0.183857!, 0.27700457!)
        CCTArrayNew(1204) = New CCTPoint(20160.936!, 0.18384458!, 0.2769665!)
        CCTArrayNew(1205) = New CCTPoint(20211.338!, 0.18383223!, 0.27692854!)
        CCTArrayNew(1206) = New CCTPoint(20261.867!, 0.1838199!, 0.27689072!)
        CCTArrayNew(1207) = New CCTPoint(20312.521!, 0.18380764!, 0.27685297!)
        CCTArrayNew(1208) = New CCTPoint(20363.303!, 0.18379542!, 0.27681535!)
        CCTArrayNew(1209) = New CCTPoint(20414.21!, 0.18378325!, 0.27677783!)
        CCTArrayNew(1210) = New CCTPoint(20465.246!, 0.18377112!, 0.27674043!)
        CCTArrayNew(1211) = New CCTPoint(20516.41!, 0.18375903!, 0.27670315!)
        CCTArrayNew(1212) = New CCTPoint(20567.701!, 0.183747!, 0.27666596!)
        CCTArrayNew(1213) = New CCTPoint(20619.12!, 0.18373501!, 0.27662888!)
        CCTArrayNew(1214) = New CCTPoint(20670.668!, 0.18372306!, 0.27659193!)
        CCTArrayNew(1215) = New CCTPoint(20722.344!, 0.18371117!, 0.27655506!)
        ' This is the last entry: 997.5062 × 1.0025^1216 ≈ 20,774 K. Its neighbour, entry 1215, is
        ' only about 0.000039 away (du ≈ 0.0000119, dv ≈ 0.0000367), roughly fifteen times closer
        ' than entries 0 and 1. Near this end, the 0.001 chord threshold in ComputeCCTHighAccuracy
        ' spans many entries.
        CCTArrayNew(1216) = New CCTPoint(20774.15!, 0.18369931!, 0.27651832!)
    End Sub

    ''' <summary>
    ''' Urd runs from 0 to 100 in steps of 10, then from 125 to 600 in steps of 25, then 666 and
    ''' 1000. Each m is the slope of the line through its (u, v) point. The coarse searches test
    ''' only indices 0 to 30.
    ''' </summary>
    Private Shared Sub InitializeTempArray()
        ' j is reused as the index for each block of four assignments. Each block writes Urd, u, v
        ' and m of one element in place, which works because an element of a structure array is
        ' changed directly through its index.
        Dim j As Short
        j = 0
        ' The zero Urd at index 0 is never used as a divisor, because the i = 1 exits in
        ' ComputeCCT and ComputeDeltaUVfromCCT keep i − 1 at 1 or above.
        CCTArray(j).Urd = 0.0
        CCTArray(j).u = 0.18006
        CCTArray(j).v = 0.26352
        CCTArray(j).m = -0.2434
        j = 1
        CCTArray(j).Urd = 10.0
        CCTArray(j).u = 0.18065
        CCTArray(j).v = 0.26589
        CCTArray(j).m = -0.2548
        j = 2
        CCTArray(j).Urd = 20.0
        CCTArray(j).u = 0.18132
        CCTArray(j).v = 0.26845
        CCTArray(j).m = -0.2687
        j = 3
        CCTArray(j).Urd = 30.0
        CCTArray(j).u = 0.18208
        CCTArray(j).v = 0.27118
        CCTArray(j).m = -0.2854
        j = 4
        CCTArray(j).Urd = 40.0
        CCTArray(j).u = 0.18293
        CCTArray(j).v = 0.27407
        CCTArray(j).m = -0.3047
        j = 5
        CCTArray(j).Urd = 50.0
        CCTArray(j).u = 0.18388
        CCTArray(j).v = 0.27708
        CCTArray(j).m = -0.3267
        j = 6
        CCTArray(j).Urd = 60.0
        CCTArray(j).u = 0.18494
        CCTArray(j).v = 0.2802
        CCTArray(j).m = -0.3515
        j = 7
        CCTArray(j).Urd = 70.0
        CCTArray(j).u = 0.18611
        CCTArray(j).v = 0.2834
        CCTArray(j).m = -0.379
        j = 8
        CCTArray(j).Urd = 80.0
        CCTArray(j).u = 0.18739
        CCTArray(j).v = 0.28666
        CCTArray(j).m = -0.4094
        j = 9
        CCTArray(j).Urd = 90.0
        CCTArray(j).u = 0.18879
        CCTArray(j).v = 0.28995
        CCTArray(j).m = -0.4426
        j = 10
        CCTArray(j).Urd = 100.0
        CCTArray(j).u = 0.19031
        CCTArray(j).v = 0.29325
        CCTArray(j).m = -0.4787
        j = 11
        CCTArray(j).Urd = 125.0
        CCTArray(j).u = 0.19461
        CCTArray(j).v = 0.30139
        CCTArray(j).m = -0.5817
        j = 12
        ' For this line the distance divisor is sqrt(1 + 0.7043²) = sqrt(1.49604) ≈ 1.2231, the
        ' value used in the signed-distance example in ComputeCCT.
        CCTArray(j).Urd = 150.0
        CCTArray(j).u = 0.1996
        CCTArray(j).v = 0.30918
        CCTArray(j).m = -0.7043
        j = 13
        CCTArray(j).Urd = 175.0
        CCTArray(j).u = 0.20523
        CCTArray(j).v = 0.31645
        CCTArray(j).m = -0.8484
        j = 14
        ' Urd 200 is 5000 K. A slope of −1.017 puts this line at about 45 degrees, so offsets in u
        ' and v weigh almost equally in its signed distance. The divisor is sqrt(1 + 1.0343) ≈
        ' 1.4263.
        CCTArray(j).Urd = 200.0
        CCTArray(j).u = 0.2114
        CCTArray(j).v = 0.32309
        CCTArray(j).m = -1.017
        j = 15
        CCTArray(j).Urd = 225.0
        CCTArray(j).u = 0.21804
        CCTArray(j).v = 0.32906
        CCTArray(j).m = -1.216
        j = 16
        CCTArray(j).Urd = 250.0
        CCTArray(j).u = 0.22507
        CCTArray(j).v = 0.33436
        CCTArray(j).m = -1.45
        j = 17
        CCTArray(j).Urd = 275.0
        CCTArray(j).u = 0.23243
        CCTArray(j).v = 0.33901
        CCTArray(j).m = -1.728
        j = 18
        CCTArray(j).Urd = 300.0
        CCTArray(j).u = 0.24005
        CCTArray(j).v = 0.34305
        CCTArray(j).m = -2.061
        j = 19
        CCTArray(j).Urd = 325.0
        CCTArray(j).u = 0.24787
        CCTArray(j).v = 0.34653
        CCTArray(j).m = -2.465
        j = 20
        CCTArray(j).Urd = 350.0
        CCTArray(j).u = 0.25585
        CCTArray(j).v = 0.34948
        CCTArray(j).m = -2.96
        j = 21
        CCTArray(j).Urd = 375.0
        CCTArray(j).u = 0.26394
        CCTArray(j).v = 0.35198
        CCTArray(j).m = -3.576
        j = 22
        CCTArray(j).Urd = 400.0
        CCTArray(j).u = 0.2721
        CCTArray(j).v = 0.35405
        CCTArray(j).m = -4.355
        j = 23
        CCTArray(j).Urd = 425.0
        CCTArray(j).u = 0.28032
        CCTArray(j).v = 0.35575
        CCTArray(j).m = -5.365
        j = 24
        CCTArray(j).Urd = 450.0
        CCTArray(j).u = 0.28854
        CCTArray(j).v = 0.35713
        CCTArray(j).m = -6.711
        j = 25
        CCTArray(j).Urd = 475.0
        CCTArray(j).u = 0.29676
        CCTArray(j).v = 0.35822
        CCTArray(j).m = -8.572
        j = 26
        CCTArray(j).Urd = 500.0
        CCTArray(j).u = 0.30496
        CCTArray(j).v = 0.35906
        CCTArray(j).m = -11.29
        j = 27
        CCTArray(j).Urd = 525.0
        CCTArray(j).u = 0.3131
        CCTArray(j).v = 0.35968
        CCTArray(j).m = -15.56
        j = 28
        CCTArray(j).Urd = 550.0
        CCTArray(j).u = 0.32119
        CCTArray(j).v = 0.36011
        CCTArray(j).m = -23.2
        j = 29
        CCTArray(j).Urd = 575.0
        CCTArray(j).u = 0.3292
        CCTArray(j).v = 0.36038
        CCTArray(j).m = -40.41
        j = 30
        CCTArray(j).Urd = 600.0
        CCTArray(j).u = 0.33713
        CCTArray(j).v = 0.36051
        CCTArray(j).m = -113.8
        j = 31
        CCTArray(j).Urd = 666.0
        CCTArray(j).u = 0.3579
        CCTArray(j).v = 0.3603
        CCTArray(j).m = -150.0
        j = 32
        ' Urd 1000 is 1000 K. This point, (0.4481, 0.3546), agrees with fine entry 1 at
        ' (0.44800586, 0.3546254) to within about 0.0001 in u and 0.00003 in v.
        CCTArray(j).Urd = 1000.0
        CCTArray(j).u = 0.4481
        CCTArray(j).v = 0.3546
        CCTArray(j).m = -200.0
    End Sub
End Class
