Imports System.Drawing
Partial Public Class CommonFunctions
    ''' <summary>
    ''' Gives the array's index range relative to the offset. A 640x480 array with offset (320, 240)
    ''' gives BegCol -320, BegRow -240, EndCol 319, EndRow 239.
    ''' </summary>
    Public Shared Sub FindArrayBounds(Of T)(ByVal ImageArray2 As T(,), ByVal OffsetCol As Integer, ByVal OffsetRow As Integer, ByRef BegCol As Integer, ByRef BegRow As Integer, ByRef EndCol As Integer, ByRef EndRow As Integer)
        BegCol = 0 - OffsetCol
        BegRow = 0 - OffsetRow
        EndCol = ImageArray2.GetUpperBound(0) - OffsetCol
        EndRow = ImageArray2.GetUpperBound(1) - OffsetRow
    End Sub

    ''' <summary>
    ''' Bilinear interpolation, with dimension 0 as the column. Int floors, so a negative coordinate
    ''' such as -0.5 becomes -1 and returns 0.
    ''' </summary>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Int16, ByVal Col As Single, ByVal Row As Single) As Single
        Dim nLowCol As Integer = Int(Col)
        Dim nHighCol As Integer
        Dim nLowRow As Integer = Int(Row)
        Dim nHighRow As Integer
        Dim dOffsetLow_X As Double
        Dim dOffsetHigh_X As Double
        Dim dOffsetLow_Y As Double
        Dim dOffsetHigh_Y As Double
        Dim dMultVal As Double

        If nLowCol > ImgArr.GetUpperBound(0) Or nLowRow > ImgArr.GetUpperBound(1) Or nLowCol < 0 Or nLowRow < 0 Then Return 0
        ' With fewer than 3 samples in either dimension, the sample at the floored position is
        ' returned without interpolation.
        If ImgArr.GetUpperBound(0) < 2 Or ImgArr.GetUpperBound(1) < 2 Then Return ImgArr(nLowCol, nLowRow)

        ' If the location is on a greatest upper boundary, move to a 
        ' lower value for the two lower positions: (nLowCol and nLowRow)
        If nLowCol = ImgArr.GetUpperBound(0) Then nLowCol = nLowCol - 1
        ' On the last column or row the low index steps back one, so the offset becomes 1 and all
        ' weight goes to the high sample.
        If nLowRow = ImgArr.GetUpperBound(1) Then nLowRow = nLowRow - 1

        ' Finds the fractions needed to calculate the mel.
        dOffsetLow_X = Col - nLowCol
        dOffsetLow_Y = Row - nLowRow

        ' Based upon the fractions, derive the next higher coordinates
        nHighCol = nLowCol + 1
        nHighRow = nLowRow + 1

        ' Calculate the fractions to the high side.
        dOffsetHigh_X = 1 - dOffsetLow_X
        dOffsetHigh_Y = 1 - dOffsetLow_Y

        ' summing the scaled energy of the four corners of the Pel in which the desired
        ' coordinate is located yields the energy of the pel and it's fragment.
        ' use the dMultVal to calculate the fragment energy and accumlate the 
        '  and accumulate the pel + fragment energy.

        dMultVal = dOffsetHigh_X * dOffsetHigh_Y * CDbl(ImgArr(nLowCol, nLowRow)) + _
                    dOffsetLow_X * dOffsetHigh_Y * CDbl(ImgArr(nHighCol, nLowRow)) + _
                    dOffsetLow_X * dOffsetLow_Y * CDbl(ImgArr(nHighCol, nHighRow)) + _
                    dOffsetHigh_X * dOffsetLow_Y * CDbl(ImgArr(nLowCol, nHighRow))
        Return dMultVal

    End Function

    ''' <summary>
    ''' Same method as the Int16 overload, for Single data; keep the two in step.
    ''' </summary>
    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Single, ByVal Col As Single, ByVal Row As Single) As Single
        Dim nLowCol As Integer = Int(Col)
        Dim nHighCol As Integer
        Dim nLowRow As Integer = Int(Row)
        Dim nHighRow As Integer
        Dim dOffsetLow_X As Double
        Dim dOffsetHigh_X As Double
        Dim dOffsetLow_Y As Double
        Dim dOffsetHigh_Y As Double
        Dim dMultVal As Double

        If nLowCol > ImgArr.GetUpperBound(0) Or nLowRow > ImgArr.GetUpperBound(1) Or nLowCol < 0 Or nLowRow < 0 Then Return 0
        If ImgArr.GetUpperBound(0) < 2 Or ImgArr.GetUpperBound(1) < 2 Then Return ImgArr(nLowCol, nLowRow)

        ' If the location is on a greatest upper boundary, move to a 
        ' lower value for the two lower positions: (nLowCol and nLowRow)
        If nLowCol = ImgArr.GetUpperBound(0) Then nLowCol = nLowCol - 1
        If nLowRow = ImgArr.GetUpperBound(1) Then nLowRow = nLowRow - 1

        ' Finds the fractions needed to calculate the mel.
        dOffsetLow_X = Col - nLowCol
        dOffsetLow_Y = Row - nLowRow

        ' Based upon the fractions, derive the next higher coordinates
        nHighCol = nLowCol + 1
        nHighRow = nLowRow + 1

        ' Calculate the fractions to the high side.
        dOffsetHigh_X = 1 - dOffsetLow_X
        dOffsetHigh_Y = 1 - dOffsetLow_Y

        ' summing the scaled energy of the four corners of the Pel in which the desired
        ' coordinate is located yields the energy of the pel and it's fragment.
        ' use the dMultVal to calculate the fragment energy and accumlate the 
        '  and accumulate the pel + fragment energy.

        dMultVal = dOffsetHigh_X * dOffsetHigh_Y * ImgArr(nLowCol, nLowRow) + _
                    dOffsetLow_X * dOffsetHigh_Y * ImgArr(nHighCol, nLowRow) + _
                    dOffsetLow_X * dOffsetLow_Y * ImgArr(nHighCol, nHighRow) + _
                    dOffsetHigh_X * dOffsetLow_Y * ImgArr(nLowCol, nHighRow)
        Return dMultVal

    End Function

    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Short, ByVal PixelLocation As PointF) As Single
        ' Short is Int16, so this calls the Int16 overload.
        Return CommonFunctions.InterpolateArray(ImgArr, PixelLocation.X, PixelLocation.Y)
    End Function

    Public Shared Function InterpolateArray(ByRef ImgArr(,) As Single, ByVal PixelLocation As PointF) As Single
        Return CommonFunctions.InterpolateArray(ImgArr, PixelLocation.X, PixelLocation.Y)
    End Function


End Class
