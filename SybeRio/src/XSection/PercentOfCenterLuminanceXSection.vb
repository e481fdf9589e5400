' Charts luminance along up to four lines as a percentage of the luminance a virtual detector
' reads at the measurement's centre. The centre reading is taken once, before any line is walked,
' and every point is divided by it. The first line alone sets the Y range, the average, the peak
' position for the optional cosine curve and the X extent. The min, max and average text therefore
' describes only that line.
Namespace XSection
Friend Class PercentOfCenterLuminanceXSection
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
        Dim centerLuminance As Single
        Dim percentOfCenter As Single

        average = 0

        ' The detector is centred on the measurement before its Lv is read as the 100 % reference.
        mVirtualDetector.Center(mMeasurement) = New PointF(mMeasurement.CenterCol, mMeasurement.CenterRow)
        centerLuminance = mVirtualDetector.GetColor(mMeasurement).Lv
        ' The centre is by definition 100 % of itself.
        mCenterValue = 100

        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        'Create line(s) for display

        For i As Integer = 0 To 3
            If mLine(i) IsNot Nothing Then
                data(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                Do Until NextLinePoint(mLine(i), measuredColor) = False
                    ' A zero centre reading would leave the ratio undefined, so every point is
                    ' charted as 0 instead.
                    If centerLuminance = 0 Then
                        percentOfCenter = 0
                    Else
                        ' For example, an Lv of 150 against a centre of 200 gives 75 %.
                        percentOfCenter = 100.0F * measuredColor.Lv / centerLuminance
                    End If
                    data(i).Add(percentOfCenter)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If percentOfCenter < mMinValueY Then
                            mMinValueY = percentOfCenter
                        End If
                        If percentOfCenter > mMaxValueY Then
                            mMaxValueY = percentOfCenter
                            maxLoc = locations(i).Count
                        End If
                        average += percentOfCenter
                    End If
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

        mLineStats1 = My.Resources.MinString & " = " & Format(mMinValueY, "#,###.00 ") & My.Resources.PercentOfCenterString
        mLineStats2 = My.Resources.MaxString & " = " & Format(mMaxValueY, "#,###.00 ") & My.Resources.PercentOfCenterString
        mlineStats3 = My.Resources.AvgString & " = " & Format(average, "#,###.00 ") & My.Resources.PercentOfCenterString
    End Sub


End Class
End Namespace
