' Builds a chart of the Cx and Cy values read along up to four lines of a measurement, adding one
' Cx series and one Cy series for each line present. Only the first line sets the shared Y-axis
' range, the X-axis extent and the two average statistics. Each line is set up with InitLine and
' then walked point by point through NextLinePoint, and each point's position is taken from
' mLinePositionX.
Namespace XSection
Friend Class CIE1931XSection
    Inherits XSectionAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        YAxisTitle = My.Resources.CIE1931String
    End Sub
    Public Overrides Sub Analyze()
        ' The arrays have slots 0 to 4, but only indices 0 to 3 are filled; a slot stays Nothing
        ' when its line is absent.
        Dim dataX(4) As List(Of Single)
        Dim dataY(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim averageX As Single
        Dim averageY As Single

        Dim measuredColor As CIEColor = Nothing

        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        For i As Integer = 0 To 3

            If mLine(i) IsNot Nothing Then
                dataX(i) = New List(Of Single)
                dataY(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                Do Until NextLinePoint(mLine(i), measuredColor) = False

                    dataX(i).Add(measuredColor.Cx)
                    dataY(i).Add(measuredColor.Cy)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If measuredColor.Cx < mMinValueY Then
                            mMinValueY = measuredColor.Cx
                        End If
                        If measuredColor.Cx > mMaxValueY Then
                            mMaxValueY = measuredColor.Cx
                        End If

                        If measuredColor.Cy < mMinValueY Then
                            mMinValueY = measuredColor.Cy
                        End If
                        If measuredColor.Cy > mMaxValueY Then
                            mMaxValueY = measuredColor.Cy
                        End If
                        averageX += measuredColor.Cx
                        averageY += measuredColor.Cy
                    End If
                Loop
                If i = 0 Then
                    averageX /= dataX(i).Count
                    averageY /= dataY(i).Count
                End If
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("Cx"), dataX(i), locations(i), GetLineColor(Color.FromArgb(128, 0, 0), i)))
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel("Cy"), dataY(i), locations(i), GetLineColor(Color.Green, i)))

            End If
            If i = 0 AndAlso locations(i) IsNot Nothing Then
                mMinValueX = locations(i)(0)
                mMaxValueX = locations(i)(locations(i).Count - 1)
            End If

        Next

        'create line stats
        mLineStats1 = My.Resources.AverageString + " Cx = " + Format(averageX, ".0000")
        mLineStats2 = My.Resources.AverageString + " Cy = " + Format(averageY, ".0000")
        mlineStats3 = ""
    End Sub
End Class
End Namespace
