' Charts the X value of each point along the first line only, labelled CCT, and reports its
' average. The Y range and the X extent come from the same single pass.
Namespace XSection
Friend Class MyXSection
    Inherits XSectionAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.CIE1931String
    End Sub

    Public Overrides Sub Analyze()
        Dim data As New List(Of Single)
        Dim locations As New List(Of Single)
        Dim average As Single

        Dim measuredColor As CIEColor = Nothing

        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        InitLine(mLine(0))

        Do Until NextLinePoint(mLine(0), measuredColor) = False

            data.Add(measuredColor.X)
            locations.Add(mLinePositionX)

            ' The bounds start inverted at the top of the method, so the first point sets both the
            ' minimum and the maximum.
            If measuredColor.X < mMinValueY Then
                mMinValueY = measuredColor.X
            End If
            If measuredColor.X > mMaxValueY Then
                mMaxValueY = measuredColor.X
            End If
            average += measuredColor.X
        Loop

        ' The running sum becomes the mean of the points; the stats text formats it with thousands
        ' grouping and no decimals, so 6543.7 shows as 6,544.
        average /= data.Count
        ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("CCT"), data, locations, GetLineColor(Color.Red, 0)))

        'create line stats

        mLineStats1 = My.Resources.AverageString & " CCT = " & Format(average, "##,###")
        mLineStats2 = ""
        mlineStats3 = ""
        ' The X extent is the first and last position walked along the line.
        mMinValueX = locations(0)
        mMaxValueX = locations(locations.Count - 1)
    End Sub
End Class
End Namespace
