Namespace XSection
Friend Class DeltaUVXSection
    Inherits XSectionAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.DeltaUVString
    End Sub
    Public Overrides Sub Analyze()
        Dim maxLoc As Integer
        Dim data(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim average As Single
        Dim measuredColor As CIEColor = Nothing
        Dim centerColor As CIEColor
        Dim duv As Single

        average = 0

        ' The centre colour is read once, before any line, so every point compares against the
        ' same reference.
        mVirtualDetector.Center(mMeasurement) = New PointF(mMeasurement.CenterCol, mMeasurement.CenterRow)
        centerColor = mVirtualDetector.GetColor(mMeasurement)

        ' The centre value is fixed at zero here instead of being read from the detector.
        mCenterValue = 0.0

        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        'create line(s)
        For i As Integer = 0 To 3
            If mLine(i) IsNot Nothing Then
                data(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                Do Until NextLinePoint(mLine(i), measuredColor) = False

                    ' Every line is measured against the same centerColor, not against its own
                    ' first point.
                    duv = measuredColor.DeltaUV(centerColor)

                    data(i).Add(duv)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If duv < mMinValueY Then
                            mMinValueY = duv
                        End If
                        ' The comparison is strict, so the first of equal maxima is kept: values
                        ' 0.002, 0.005 and 0.005 leave maxLoc at 2.
                        If duv > mMaxValueY Then
                            mMaxValueY = duv
                            ' Count, taken just after Add, is the 1-based index of the new
                            ' maximum. CreateCosineCurve receives it.
                            maxLoc = locations(i).Count
                        End If
                        average += duv
                    End If
                Loop
                If i = 0 Then
                    average /= data(i).Count
                End If
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("Delta uv"), data(i), locations(i), GetLineColor(Color.Green, i)))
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

        mLineStats1 = My.Resources.MinString & " = " & Format(mMinValueY, "#.0000 ") & My.Resources.DeltaUVString
        ' "#.0000 " keeps four decimals and a space before the unit, so 0.0042 shows as ".0042 ".
        mLineStats2 = My.Resources.MaxString & " = " & Format(mMaxValueY, "#.0000 ") & My.Resources.DeltaUVString
        ' The average uses the same four-decimal format and unit suffix as the minimum and
        ' maximum.
        mlineStats3 = My.Resources.AvgString & " = " & Format(average, "#.0000 ") & My.Resources.DeltaUVString


    End Sub

End Class
End Namespace
