Namespace XSection
Friend Class CIE1976XSection
    Inherits XSectionAnalysisBase
    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.CIE1976String
    End Sub
    Public Overrides Sub Analyze()
        Dim dataU(4) As List(Of Single)
        Dim dataV(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim averageU As Single
        Dim averageV As Single

        ' u' and v' share one Y range, which starts inverted so that the first sample sets both
        ' ends.
        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        For i As Integer = 0 To 3

            ' An empty slot in mLine adds no series, and later slots still pass their own index to
            ' GetLineColor.
            If mLine(i) IsNot Nothing Then
                dataU(i) = New List(Of Single)
                dataV(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))
                ' NextLinePoint supplies the colour of each point on this line.
                Dim measuredColor As CIEColor = Nothing

                Do Until NextLinePoint(mLine(i), measuredColor) = False

                    dataU(i).Add(measuredColor.u)
                    dataV(i).Add(measuredColor.v)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If measuredColor.u < mMinValueY Then mMinValueY = measuredColor.u
                        If measuredColor.u > mMaxValueY Then mMaxValueY = measuredColor.u

                        If measuredColor.v < mMinValueY Then mMinValueY = measuredColor.v
                        If measuredColor.v > mMaxValueY Then mMaxValueY = measuredColor.v

                        averageU += measuredColor.u
                        averageV += measuredColor.v
                    End If
                Loop
                If i = 0 Then
                    averageU /= dataU(i).Count
                    averageV /= dataV(i).Count
                End If

                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("u'"), dataU(i), locations(i), GetLineColor(Color.FromArgb(128, 0, 0), i)))
                ' The v' series reuses locations(i) from the u' series and is drawn in green,
                ' while u' is dark red.
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("v'"), dataV(i), locations(i), GetLineColor(Color.Green, i)))
            End If
            If i = 0 AndAlso locations(i) IsNot Nothing Then
                mMinValueX = locations(i)(0)
                mMaxValueX = locations(i)(locations(i).Count - 1)
            End If
        Next

        'create line stats
        mLineStats1 = My.Resources.AverageString + " u' = " + Format(averageU, ".0000")
        ' Four decimals, so an average of 0.19783 shows as ".1978".
        mLineStats2 = My.Resources.AverageString + " v' = " + Format(averageV, ".0000")
        ' Only two averages apply, so the third statistic is empty.
        mlineStats3 = ""
    End Sub

End Class
End Namespace
