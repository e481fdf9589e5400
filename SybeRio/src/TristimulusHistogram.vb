' Builds a three-series histogram of the CIE X, Y and Z tristimulus values inside a rectangular
' region of a measurement and adds it to the inherited chart series list. The constructor only
' forwards its settings to HistogramAnalysisBase and sets the axis title. Analyze reads the
' inherited region, bin count and limit fields. It uses mMinValue and mMaxValue first as the user
' clip range and then as the data range, and fills all three series on one shared bin axis.
Imports System.Runtime.InteropServices
Imports g = System.Drawing.Graphics
Imports Rectangle = System.Drawing.Rectangle
Imports dc = System.Drawing.Color
Imports Ri.Excel9.Interop

Friend Class TristimulusHistogram : Inherits HistogramAnalysisBase

    Public Sub New(ByVal measurement As MeasurementBase, _
                   ByVal Rectangle As ROIRectangle, _
                   ByVal RectCenter As PointF, _
                   ByVal NbrBins As Double, _
                   ByVal YMaxValue As Double, _
                   ByVal XMaxValue As Double, _
                   ByVal XMinValue As Double)
        MyBase.New(measurement, _
                   Rectangle, _
                   RectCenter, _
                   NbrBins, _
                   YMaxValue, _
                   XMaxValue, _
                   XMinValue)

        XAxisTitle = My.Resources.TristimulusValuesString
    End Sub

    'Public Methods
    Public Overrides Sub Analyze()
        Dim ColorIncrement As Double
        Dim bolMaxGiven As Boolean
        Dim BinSize As Integer
        Dim bolConstantMaxY As Boolean
        Dim XTrisBinCount() As Double
        Dim YTrisBinCount() As Double
        Dim ZTrisBinCount() As Double
        Dim XPointArrayCount As Integer
        Dim color As CIEColor = Nothing
        Dim LeftX As Integer
        Dim RightY As Integer
        Dim TopX As Integer
        Dim BottomY As Integer
        Dim XCounter As Integer
        Dim YCounter As Integer
        Dim PercentOfImage As Single
        Dim Tris As Single
        Dim TmpBinIndex As Integer
        Dim TmpArray1 As Single()
        Dim TmpArray2 As Single()
        Dim TmpArray3 As Single()
        Dim BinCountIndex As Integer
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim DataValue1 As List(Of Single) = New List(Of Single)
        Dim DataValue2 As List(Of Single) = New List(Of Single)
        Dim DataValue3 As List(Of Single) = New List(Of Single)
        Dim DataBins As List(Of Single) = New List(Of Single)
        Dim AreaofRect As Single

        'initialize variables
        color = Nothing
        Tris = 0

        BinSize = mNumberBins
        ' ReDim takes an upper bound, so each count array has BinSize + 1 slots, 0 to BinSize; the
        ' top slot is needed because a value equal to the data maximum gets index exactly BinSize.
        ReDim XTrisBinCount(BinSize)
        ReDim YTrisBinCount(BinSize)
        ReDim ZTrisBinCount(BinSize)
        XPointArrayCount = 0
        MaxValue = Single.MinValue
        MinValue = Single.MaxValue

        'if the max values were defined by the user, set them from those values
        If mMaxValue <> -1 Then
            ' A value other than -1 is a user clip range; it is saved in locals here because
            ' mMaxValue and mMinValue are reset just below and from then on hold the data
            ' extremes.
            MaxValue = mMaxValue
            MinValue = mMinValue
            bolMaxGiven = True
        Else
            bolMaxGiven = False
        End If

        'calculate the screen area
        AreaofRect = mRect.Width * mRect.Height

        'Initialize 
        mMaxValue = Single.MinValue
        mMinValue = Single.MaxValue
        ' The buffers hold one entry per pixel of the rectangle, but only the first
        ' XPointArrayCount entries are filled, since pixels with zero Lv are skipped.
        ReDim TmpArray1(mRect.Width * mRect.Height - 1)
        ReDim TmpArray2(mRect.Width * mRect.Height - 1)
        ReDim TmpArray3(mRect.Width * mRect.Height - 1)

        'Get the rectangle for the dot pitch not the pixel pitch
        LeftX = CInt(mRectCenter.X - mRect.Width / 2)
        ' Right and bottom bounds are inclusive, hence the -1: center Y 20 and height 6 give rows
        ' 17 to 22.
        RightY = LeftX + CInt(mRect.Width) - 1
        TopX = CInt(mRectCenter.Y - mRect.Height / 2)
        BottomY = TopX + CInt(mRect.Height) - 1

        'Check to see if the measurement rectangle is outside of the measurement range.
        ChangeLocationsifOutsideofMeas(mMeasurement, LeftX, RightY, TopX, BottomY)


        ReDim TmpArray1((mRect.Width * mRect.Height) - 1)

        'This will create a count of the total pixels that are at each tristimulus level level.
        For YCounter = LeftX To RightY
            ' The outer counter walks columns and this one walks rows; GetColor takes the column
            ' first.
            For XCounter = TopX To BottomY

                'Get the color measurement at the x,y location.
                color = mMeasurement.GetColor(YCounter, XCounter)
                If color.Lv <> 0 Then 'There are cases where some pixels are 0 (used for measureing color shift). We need to leave them out of the min and max calculations.

                    TmpArray1(XPointArrayCount) = color.X
                    TmpArray2(XPointArrayCount) = color.Y
                    TmpArray3(XPointArrayCount) = color.Z

                    XPointArrayCount += 1

                    'set min and max values
                    If color.X < mMinValue Then mMinValue = color.X
                    If color.X > mMaxValue Then mMaxValue = color.X
                    ' Y and Z widen the same range as X, so all three histograms share one set of
                    ' bins and the single DataBins axis.
                    If color.Y < mMinValue Then mMinValue = color.Y
                    If color.Y > mMaxValue Then mMaxValue = color.Y
                    If color.Z < mMinValue Then mMinValue = color.Z
                    If color.Z > mMaxValue Then mMaxValue = color.Z

                End If
            Next
        Next

        ' With a zero average luminance the range collapses to 0 and the count gains one, so the
        ' binning loop below takes one more entry from the buffers.
        If mMeasurement.GetAverageColor.Lv = 0 Then
            mMinValue = 0
            mMaxValue = 0
            XPointArrayCount += 1
        End If

        'This code will determine the walk through the values
        If mRect.Width = 0 Or mRect.Height = 0 Or mMaxValue <= mMinValue Then ColorIncrement = 1 Else ColorIncrement = (mMaxValue - mMinValue) / BinSize

        'This will determine which bin we fit in to.
        For BinCountIndex = 0 To XPointArrayCount - 1
            ' With min 0, max 100 and BinSize 10 the increment is 10, so 35 goes to bin 3 and the
            ' maximum 100 to bin 10; a zero-size rectangle or flat range uses an increment of 1,
            ' which keeps the division finite.
            TmpBinIndex = CInt(Math.Floor((TmpArray1(BinCountIndex) - mMinValue) / ColorIncrement))
            XTrisBinCount(TmpBinIndex) += 1

            TmpBinIndex = CInt(Math.Floor((TmpArray2(BinCountIndex) - mMinValue) / ColorIncrement))
            YTrisBinCount(TmpBinIndex) += 1

            TmpBinIndex = CInt(Math.Floor((TmpArray3(BinCountIndex) - mMinValue) / ColorIncrement))
            ZTrisBinCount(TmpBinIndex) += 1
        Next

        ' -1 makes the Y limit automatic: mYMaxValue is then raised to the largest percent seen
        ' across all three series, while any other value caps each percent.
        If mYMaxValue = -1 Then
            mYMaxValue = Single.MinValue
            bolConstantMaxY = False
        Else
            bolConstantMaxY = True
        End If

        ' Bin labels start at the data minimum and step by the increment, so each label is the
        ' lower edge of its bin.
        Tris = CSng(mMinValue)

        ' The loop runs from 0 to BinSize inclusive, giving BinSize + 1 points per series; one
        ' index fills the X, Y and Z entries together, so the three value lists stay aligned with
        ' DataBins.
        For BinCountIndex = 0 To BinSize Step 1

            If bolMaxGiven Then
                ' With a user range, a bin whose lower edge lies outside it is zeroed: with min 0,
                ' increment 10 and a range of 20 to 60, only bins 2 to 6 keep their counts.
                If (BinCountIndex * ColorIncrement) + mMinValue < MinValue Then XTrisBinCount(BinCountIndex) = 0
                If (BinCountIndex * ColorIncrement) + mMinValue > MaxValue Then XTrisBinCount(BinCountIndex) = 0
            End If

            ' The percent is the count over the whole rectangle area, rounded to two decimals, so
            ' skipped zero-Lv pixels still count in the total: 7 hits in a 10 by 10 rectangle give
            ' 7.
            PercentOfImage = CSng(System.Math.Round(((XTrisBinCount(BinCountIndex) / AreaofRect) * 100), 2))

            If bolConstantMaxY Then
                If PercentOfImage > mYMaxValue Then PercentOfImage = CSng(mYMaxValue)
            Else
                If PercentOfImage > mYMaxValue Then mYMaxValue = CSng(PercentOfImage)
            End If
            DataValue1.Add(PercentOfImage)


            If bolMaxGiven Then
                If (BinCountIndex * ColorIncrement) + mMinValue < MinValue Then YTrisBinCount(BinCountIndex) = 0
                If (BinCountIndex * ColorIncrement) + mMinValue > MaxValue Then YTrisBinCount(BinCountIndex) = 0
            End If

            PercentOfImage = CSng(System.Math.Round(((YTrisBinCount(BinCountIndex) / AreaofRect) * 100), 2))

            If bolConstantMaxY Then
                If PercentOfImage > mYMaxValue Then PercentOfImage = CSng(mYMaxValue)
            Else
                If PercentOfImage > mYMaxValue Then mYMaxValue = CSng(PercentOfImage)
            End If
            DataValue2.Add(PercentOfImage)


            If bolMaxGiven Then
                If (BinCountIndex * ColorIncrement) + mMinValue < MinValue Then ZTrisBinCount(BinCountIndex) = 0
                If (BinCountIndex * ColorIncrement) + mMinValue > MaxValue Then ZTrisBinCount(BinCountIndex) = 0
            End If

            PercentOfImage = CSng(System.Math.Round(((ZTrisBinCount(BinCountIndex) / AreaofRect) * 100), 2))

            If bolConstantMaxY Then
                If PercentOfImage > mYMaxValue Then PercentOfImage = CSng(mYMaxValue)
            Else
                If PercentOfImage > mYMaxValue Then mYMaxValue = CSng(PercentOfImage)
            End If
            DataValue3.Add(PercentOfImage)

            DataBins.Add(Tris)
            Tris += CSng(ColorIncrement)
        Next

        ' Each series gets its own color and label but takes the same DataBins list as its x
        ' values.
        ChartDataSeries.Add(New HistogramDataSeries(DataValue1, DataBins, dc.Red, "Tris X"))
        ChartDataSeries.Add(New HistogramDataSeries(DataValue2, DataBins, dc.Green, "Tris Y"))
        ChartDataSeries.Add(New HistogramDataSeries(DataValue3, DataBins, dc.Blue, "Tris Z"))

    End Sub
End Class
