Imports System.Runtime.InteropServices
Imports g = System.Drawing.Graphics
Imports Rectangle = System.Drawing.Rectangle
Imports dc = System.Drawing.Color
Imports Ri.Excel9.Interop

Friend Class LuminanceHistogram : Inherits HistogramAnalysisBase


    'Constructor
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

        XAxisTitle = mMeasurement.PhotometricTermName(False) + mMeasurement.PhotometricUnitName(False, True)

    End Sub


    'Public Methods

    Public Overrides Sub Analyze()
        Dim ColorIncrement As Double
        Dim bolMaxGiven As Boolean
        Dim BinSize As Integer
        Dim bolConstantMaxY As Boolean
        Dim LumBinCount() As Integer
        Dim XPointArrayCount As Integer
        Dim color As CIEColor = Nothing
        Dim LeftX As Integer
        Dim RightX As Integer
        Dim TopY As Integer
        Dim BottomY As Integer
        Dim XCounter As Integer
        Dim YCounter As Integer
        Dim PercentOfImage As Single
        Dim HighestPercentValue As Integer
        Dim Lum As Single
        Dim TmpBinIndex As Integer
        Dim TmpArray As Single()
        Dim BinCountIndex As Integer
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim DataValues As List(Of Single) = New List(Of Single)
        Dim DataBins As List(Of Single) = New List(Of Single)
        Dim AreaofRect As Single

        'initialize variables
        color = Nothing
        Lum = 0

        BinSize = mNumberBins
        ' Sized 0 to BinSize, one more than BinSize, because the maximum value maps to index
        ' BinSize: min 0, max 100 and 10 bins give increment 10, and 100 maps to index 10.
        ReDim LumBinCount(BinSize)
        XPointArrayCount = 0
        MaxValue = Single.MinValue
        MinValue = Single.MaxValue

        'if the max values were defined by the user, set them from those values
        If mMaxValue <> -1 Then
            ' -1 in mMaxValue means no user limits. The limits are copied out here because
            ' mMaxValue and mMinValue are reused below for the data range.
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

        'Get the rectangle for the dot pitch not the pixel pitch
        LeftX = CInt(mRectCenter.X - mRect.Width / 2)
        ' RightX and BottomY are inclusive, hence the -1: center 50 and width 10 give columns 45
        ' to 54.
        RightX = LeftX + CInt(mRect.Width) - 1
        TopY = CInt(mRectCenter.Y - mRect.Height / 2)
        BottomY = TopY + CInt(mRect.Height) - 1


        'Check to see if the measurement rectangle is outside of the measurement range.
        ChangeLocationsifOutsideofMeas(mMeasurement, LeftX, RightX, TopY, BottomY)

        ' One slot per rectangle pixel; only the first XPointArrayCount entries are filled.
        ReDim TmpArray(mRect.Width * mRect.Height - 1)
        'This will create a count of the total pixels that are at each luminance level level.
        For XCounter = LeftX To RightX
            For YCounter = TopY To BottomY
                color = mMeasurement.GetColor(XCounter, YCounter)
                If color.Lv <> 0 Then 'There are cases where some pixels are 0 (used for measureing color shift). We need to leave them out of the min and max calculations.

                    TmpArray(XPointArrayCount) = color.Lv

                    XPointArrayCount += 1
                    If color.Lv < mMinValue Then
                        mMinValue = color.Lv
                    End If
                    If color.Lv > mMaxValue Then
                        mMaxValue = color.Lv
                    End If
                End If
            Next
        Next

        ' With a zero average, the range collapses to 0 and the count gains one, so the percent
        ' step never divides by zero.
        If mMeasurement.GetAverageColor.Lv = 0 Then
            mMinValue = 0
            mMaxValue = 0
            XPointArrayCount += 1
        End If

        'This code will determine the walk through the values
        If mRect.Width = 0 Or mRect.Height = 0 Or mMaxValue <= mMinValue Then ColorIncrement = 1 Else ColorIncrement = (mMaxValue - mMinValue) / BinSize

        'This will determine which bin we fit in to.
        For BinCountIndex = 0 To XPointArrayCount - 1
            ' ColorIncrement is 1 when the rectangle is empty or the range is flat, so this never
            ' divides by zero. Bin = floor((value - min) / increment): min 2, increment 0.5 and
            ' value 3.2 give bin 2.
            TmpBinIndex = CInt(Math.Floor((TmpArray(BinCountIndex) - mMinValue) / ColorIncrement))
            LumBinCount(TmpBinIndex) += 1
        Next

        HighestPercentValue = LumBinCount(0)

        ' -1 means auto-scale: the Y maximum grows to the largest percent. Otherwise percents are
        ' capped at the user's value.
        If mYMaxValue = -1 Then
            mYMaxValue = Single.MinValue
            bolConstantMaxY = False
        Else
            bolConstantMaxY = True
        End If

        Lum = CSng(mMinValue)

        'To create the data for the histogram
        For BinCountIndex = 0 To BinSize Step 1

            'clip data
            If bolMaxGiven Then
                ' Clipping tests each bin's lower edge against the user limits. Counts are zeroed,
                ' but the total used for the percent is unchanged.
                If (BinCountIndex * ColorIncrement) + mMinValue < MinValue Then LumBinCount(BinCountIndex) = 0
                If (BinCountIndex * ColorIncrement) + mMinValue > MaxValue Then LumBinCount(BinCountIndex) = 0
            End If

            'calculate percent of screen
            PercentOfImage = CSng(System.Math.Round(((LumBinCount(BinCountIndex) / XPointArrayCount) * 100), 2))

            ' The percent is of the counted nonzero points, rounded to 2 places: 37 of 1200 gives
            ' 3.08.
            If bolConstantMaxY Then
                If PercentOfImage > mYMaxValue Then PercentOfImage = CSng(mYMaxValue)
            Else
                If PercentOfImage > mYMaxValue Then mYMaxValue = PercentOfImage
            End If

            'Add points to the list
            DataValues.Add(PercentOfImage)
            ' Each label is the bin's lower edge, starting at the data minimum rather than the
            ' user limit.
            DataBins.Add(Lum)
            Lum += CSng(ColorIncrement)
        Next

        'Add the measurement to the base class. We no longer need to do any further calculation on the data
        ChartDataSeries.Add( _
        New HistogramDataSeries(DataValues, DataBins, _
                               dc.Green, _
                               mMeasurement.PhotometricTermName(True) & " " & mMeasurement.PhotometricUnitName(True, True)))

    End Sub


End Class
