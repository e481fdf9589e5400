Namespace XSection
Friend Class CCTXSection
    Inherits XSectionAnalysisBase
    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.CCTString
    End Sub
    Public Overrides Sub Analyze()

        Dim data(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim measuredColor As CIEColor = Nothing
        Dim averageCCT As Single

        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        'create line(s)

        For i As Integer = 0 To 3

            If mLine(i) IsNot Nothing Then
                data(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                ' InitLine restarts the walk for each line, and the loop stops when NextLinePoint
                ' returns False.
                Do Until NextLinePoint(mLine(i), measuredColor) = False

                    data(i).Add(measuredColor.CCTemp)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If measuredColor.CCTemp < mMinValueY Then
                            mMinValueY = measuredColor.CCTemp
                        End If
                        If measuredColor.CCTemp > mMaxValueY Then
                            mMaxValueY = measuredColor.CCTemp
                        End If
                        averageCCT += measuredColor.CCTemp
                    End If

                Loop
                If i = 0 Then
                    averageCCT /= data(i).Count
                End If

                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("CCT"), data(i), locations(i), GetLineColor(Color.FromArgb(128, 0, 0), i)))

            End If
            If i = 0 AndAlso locations(i) IsNot Nothing Then
                mMinValueX = locations(i)(0)
                mMaxValueX = locations(i)(locations(i).Count - 1)
            End If
        Next

        'create line statistics

        mLineStats1 = My.Resources.AverageString & " CCT = " & Format(averageCCT, "##,###")
        ' Only one statistic applies to CCT, so the other two are set empty.
        mLineStats2 = ""
        mlineStats3 = ""


    End Sub
End Class
End Namespace
