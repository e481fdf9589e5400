' Charts luminance along up to four lines as a percentage of the highest Lv found on any of them.
' A first pass walks every present line only to find that maximum. A second pass then initialises
' and walks each line again to convert its points, so each line is walked twice. Only the first
' line feeds the minimum, the average, the peak position for the cosine curve and the X extent.
Namespace XSection
Friend Class PercentOfMaxLuminanceXSection
    Inherits XSectionAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.PercentString
    End Sub
    Public Overrides Sub Analyze()
        Dim maxLoc As Integer
        Dim data(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim average As Single
        Dim measuredColor As CIEColor = Nothing
        Dim percentOfMax As Single
        Dim maxValue As Single

        average = 0
        maxValue = Single.MinValue
        For i As Integer = 0 To 3
            If mLine(i) IsNot Nothing Then
                InitLine(mLine(i))
                Do Until NextLinePoint(mLine(i), measuredColor) = False
                    If measuredColor.Lv > maxValue Then maxValue = measuredColor.Lv
                Loop
            End If
        Next

        mVirtualDetector.Center(mMeasurement) = New PointF(mMeasurement.CenterCol, mMeasurement.CenterRow)
        ' The centre is put on the same scale: a centre Lv of 180 with a maximum of 200 gives 90.
        mCenterValue = 100.0F * mVirtualDetector.GetColor(mMeasurement).Lv / maxValue
        ' The overall maximum maps to exactly 100, so the Y range tops out there and the Max text
        ' always shows 100.
        mMaxValueY = 100
        mMinValueY = Single.MaxValue

        'Create line(s) for display

        For i As Integer = 0 To 3
            If mLine(i) IsNot Nothing Then
                data(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                Do Until NextLinePoint(mLine(i), measuredColor) = False
                    percentOfMax = 100.0F * measuredColor.Lv / maxValue
                    data(i).Add(percentOfMax)
                    locations(i).Add(mLinePositionX)
                    If i = 0 Then
                        If percentOfMax < mMinValueY Then
                            mMinValueY = percentOfMax
                        End If
                        average += percentOfMax
                    End If
                    If percentOfMax >= 99.99 Then maxLoc = locations(i).Count
                Loop
                If i = 0 Then
                    average /= data(i).Count

                End If
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel(mMeasurement.PhotometricUnitName(False, False)), data(i), locations(i), GetLineColor(Color.Green, i)))
            End If


            If i = 0 AndAlso locations(i) IsNot Nothing Then
                If mShowCosineCurve Then
                    CreateCosineCurve(maxLoc, locations(i), data(i))
                End If
                mMinValueX = locations(i)(0)
                mMaxValueX = locations(i)(locations(i).Count - 1)
            End If
        Next

        'create line stats

        mLineStats1 = My.Resources.MinString & " = " & Format(mMinValueY, "#,###.00 ") & My.Resources.PercentOfMaxString
        mLineStats2 = My.Resources.MaxString & " = " & Format(mMaxValueY, "#,###.00 ") & My.Resources.PercentOfMaxString
        mlineStats3 = My.Resources.AvgString & " = " & Format(average, "#,###.00 ") & My.Resources.PercentOfMaxString

    End Sub

End Class
End Namespace
