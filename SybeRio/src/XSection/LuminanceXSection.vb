Imports SybeRioCS

Namespace XSection
Friend Class LuminanceXSection
    Inherits XSectionAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, ByVal line() As XSectionLine)
        MyBase.New(measurement, line)
        ' The axis title joins the photometric term with the unit name, both taken from the
        ' measurement.
        YAxisTitle = mMeasurement.PhotometricTermName(False) & mMeasurement.PhotometricUnitName(False, True)
    End Sub
    Public Overrides Sub Analyze()
        Dim maxLoc As Integer
        Dim data(4) As List(Of Single)
        Dim locations(4) As List(Of Single)
        Dim average As Single
        Dim measuredColor As CIEColor = Nothing
        Dim luminance As Single
        Dim yunit As String

        ' The short unit name is both the series label and the suffix of each statistic.
        yunit = mMeasurement.PhotometricUnitName(True, True)

        average = 0

        ' mCenterValue holds the luminance at the measurement centre, in the same units as the
        ' plotted data.
        mVirtualDetector.Location = New PointF(mMeasurement.CenterCol, mMeasurement.CenterRow)
        mCenterValue = mVirtualDetector.GetColor(mMeasurement).Lv
        mMaxValueY = Single.MinValue
        mMinValueY = Single.MaxValue

        'Create line(s) for display

        For i As Integer = 0 To 3
            If mLine(i) IsNot Nothing Then
                data(i) = New List(Of Single)
                locations(i) = New List(Of Single)
                InitLine(mLine(i))

                Do Until NextLinePoint(mLine(i), measuredColor) = False

                    luminance = measuredColor.Lv
                    data(i).Add(luminance)
                    locations(i).Add(mLinePositionX)

                    If i = 0 Then
                        If luminance < mMinValueY Then
                            mMinValueY = luminance
                        End If
                        ' The comparison is strict, so a tie keeps the earlier point: values 120,
                        ' 300 and 300 give maxLoc 2.
                        If luminance > mMaxValueY Then
                            mMaxValueY = luminance
                            ' Count, taken just after Add, is the 1-based index of the brightest
                            ' point, which goes to CreateCosineCurve.
                            maxLoc = locations(i).Count
                        End If
                        average += luminance
                    End If
                Loop
                If i = 0 Then
                    average /= data(i).Count
                End If
                ' The series label is the short unit name, and GetLineColor gets the line index
                ' along with the green base colour.
                ChartDataSeries.Add(New XSectionDataSeries(New XSectionLabel(yunit), data(i), locations(i), GetLineColor(Color.Green, i)))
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

        mLineStats1 = My.Resources.MinString & " = " & FriendFunctions.RiFormat(mMinValueY) & yunit
        ' All three statistics go through FriendFunctions.RiFormat, and the unit is appended with
        ' no separator added here.
        mLineStats2 = My.Resources.MaxString & " = " & FriendFunctions.RiFormat(mMaxValueY) & yunit
        mlineStats3 = My.Resources.AvgString & " = " & FriendFunctions.RiFormat(average) & yunit

    End Sub


End Class
End Namespace
