' Grows pixel regions in 2D image arrays and wraps the shared defect-detection helpers so they can
' be run on whole measurements. The dilation functions each read only the input array and write
' into a copy, so a pixel set during the pass never spreads further. The Find*Defects, Segment and
' GetDefectList wrappers share one dispatch pattern. TrisY is handled when TrisY or Luminance is
' asked for. TrisX and TrisZ are handled only for tristimulus content, with Luminance selecting
' all three. Results from each channel are merged, summed or concatenated into a single return
' value.
Imports SybeRioCS
Imports SybeRioCS.ImageProcessUnSafe
Imports SybeRioCS.DataConversion
Imports SybeRioCS.GraphicsFunctions
Imports SybeRio.MeasurementBase
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class ImageProcess
    ''' <summary>
    ''' Dilates black pixels
    ''' </summary>
    ''' <param name="ImgArr">The 2D data array to process</param>
    ''' <param name="BlockSize">The dimensions of the dilation filter</param>
    ''' <returns>A 2D array of floats</returns>
    ''' <remarks>The dimensions of the filter should be odd values, e.g. 3x3, to ensure symmetry</remarks>
    Public Shared Function DilateBlackPixels(ImgArr As Single(,), BlockSize As Size) As Single(,)
        ' Dimension 0 is taken as columns and dimension 1 as rows, so pixels are addressed as
        ' (column, row) throughout this function.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim FilteredArr(NbrCols - 1, NbrRows - 1) As Single
        Dim iLeft, iRight, jAbove, jBelow As Integer

        ' Array.Copy walks both arrays as flat sequences of the same length, so the output starts
        ' as an exact duplicate; pixels no zero window reaches keep their input value.
        Array.Copy(ImgArr, FilteredArr, FilteredArr.Length)

        ' Only a 0x0 block returns early. With Width 0 and Height 3, iLeft is 0 and iRight is -1,
        ' so each window's column range is empty and the copy comes back unchanged anyway.
        If BlockSize.Width = 0 And BlockSize.Height = 0 Then Return FilteredArr

        ' The block is split around the pixel, with the larger half on the left or top. Width 3
        ' gives iLeft 1 and iRight 1, a centred window. Width 4 gives iLeft 2 and iRight 1, so the
        ' window leans left, which is why odd sizes are recommended.
        iLeft = BlockSize.Width \ 2
        iRight = BlockSize.Width - iLeft - 1
        jAbove = BlockSize.Height \ 2
        jBelow = BlockSize.Height - jAbove - 1

        For j As Integer = 0 To NbrRows - 1

            For i As Integer = 0 To NbrCols - 1
                ' The test reads the source array, not FilteredArr, so zeros written earlier in
                ' the scan do not trigger more zeroing; one call dilates by exactly one block.
                If ImgArr(i, j) = 0 Then
                    ' The window limits are clamped to the array bounds. A zero at i = 0 with
                    ' iLeft 1 spans columns 0..1 instead of -1..1.
                    Dim ileft_excl As Integer = Math.Max(0, i - iLeft)
                    Dim iright_excl As Integer = Math.Min(i + iRight, NbrCols - 1)
                    Dim jabove_excl As Integer = Math.Max(0, j - jAbove)
                    Dim jBelow_excl As Integer = Math.Min(j + jBelow, NbrRows - 1)

                    For jj As Integer = jabove_excl To jBelow_excl

                        For ii As Integer = ileft_excl To iright_excl
                            FilteredArr(ii, jj) = 0
                        Next

                    Next

                End If
            Next

        Next

        Return FilteredArr
    End Function
    ''' <summary>
    ''' Dilates non-zero pixels
    ''' </summary>
    ''' <param name="ImgArr">The 2D ShortArray to process</param>
    ''' <param name="BlockSize">The dimensions of the dilation filter</param>
    ''' <returns>New 2D ShortArray</returns>
    ''' <remarks>The dimensions of the filter should be odd values, e.g. 3x3, to ensure symmetry</remarks>
    Public Shared Function DilateNonZeroPixels(ImgArr As Short(,), BlockSize As Size) As Short(,)
        ' This is the same layout and window arithmetic as DilateBlackPixels, but here the
        ' non-zero values are what spreads, and each one carries its own value.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim FilteredArr(NbrCols - 1, NbrRows - 1) As Short
        Dim iLeft, iRight, jAbove, jBelow As Integer

        ' Because the output starts as a copy, every non-zero input pixel is already present and
        ' can never be overwritten by a neighbour's value.
        Array.Copy(ImgArr, FilteredArr, FilteredArr.Length)

        ' As in DilateBlackPixels, only a 0x0 block short-circuits; a zero width or height alone
        ' yields empty windows and no change.
        If BlockSize.Width = 0 And BlockSize.Height = 0 Then Return FilteredArr

        iLeft = BlockSize.Width \ 2
        iRight = BlockSize.Width - iLeft - 1
        jAbove = BlockSize.Height \ 2
        jBelow = BlockSize.Height - jAbove - 1

        ' The scan runs row by row, left to right, and only zero cells are filled, so where
        ' windows overlap the value seen first wins. With value 5 at (2,2), value 7 at (3,2) and a
        ' 3x3 block, the empty cell (3,3) gets 5 because (2,2) is visited first.
        For j As Integer = 0 To NbrRows - 1

            For i As Integer = 0 To NbrCols - 1
                ' The check reads the source array, so values spread in this pass do not
                ' themselves spread again.
                If ImgArr(i, j) <> 0 Then
                    Dim ileft_excl As Integer = Math.Max(0, i - iLeft)
                    Dim iright_excl As Integer = Math.Min(i + iRight, NbrCols - 1)
                    Dim jabove_excl As Integer = Math.Max(0, j - jAbove)
                    Dim jBelow_excl As Integer = Math.Min(j + jBelow, NbrRows - 1)

                    For jj As Integer = jabove_excl To jBelow_excl

                        For ii As Integer = ileft_excl To iright_excl
                            ' Writing only into cells that are still zero keeps both the original
                            ' pixels and the first value assigned to a cell.
                            If FilteredArr(ii, jj) = 0 Then FilteredArr(ii, jj) = ImgArr(i, j)
                        Next

                    Next

                End If
            Next

        Next

        Return FilteredArr

    End Function
    ''' <summary>
    ''' Dilates non-zero pixels of the specified ROI
    ''' </summary>
    ''' <param name="ImgArr">The 2D source ShortArray to process</param>
    ''' <param name="nLeft">The left distance in columns that will be processed.</param>
    ''' <param name="nRight">The right distance in columns that will be processed.</param>
    ''' <param name="nTop">The top distance in rows that will be processed.</param>
    ''' <param name="nBottom">The bottom distance in rows that will be processed.</param>
    ''' <returns>New 2D FloatArray.</returns>
    ''' <remarks>Overload added for code using LineDefectRemoval, 3/14/2013</remarks>
    Public Shared Function DilateNonZeroPixels(ImgArr As Short(,), nLeft As Integer, nRight As Integer, nTop As Integer, nBottom As Integer) As Single(,)
        ' Instead of a block size, this overload takes explicit reach distances on each side. The
        ' window for a pixel covers nLeft + 1 + nRight columns and nTop + 1 + nBottom rows. nLeft
        ' 2 and nRight 0, for example, spreads a value only to the two columns on its left.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim FilteredArr(NbrCols - 1, NbrRows - 1) As Single
        Dim sVal As Short

        ' Array.Copy widens each Short element into the Single output while duplicating the input,
        ' so the result holds the same values as floats.
        Array.Copy(ImgArr, FilteredArr, FilteredArr.Length)

        ' The early return happens only when every distance is zero or below. A single positive
        ' distance still runs the full scan, and a zero distance limits that side to the pixel's
        ' own row or column.
        If nLeft <= 0 And nRight <= 0 And nTop <= 0 And nBottom <= 0 Then Return FilteredArr

        For j As Integer = 0 To NbrRows - 1

            For i As Integer = 0 To NbrCols - 1
                ' The Short value is read once per pixel and assigned into Single cells, so the
                ' spread values are the widened source values.
                sVal = ImgArr(i, j)
                If sVal = 0 Then
                    Continue For
                Else
                    ' Clamping keeps each window inside the array. For i = 1 with nLeft 3, the
                    ' window starts at column 0.
                    Dim ileft_excl As Integer = Math.Max(0, i - nLeft)
                    Dim iright_excl As Integer = Math.Min(i + nRight, NbrCols - 1)
                    Dim jabove_excl As Integer = Math.Max(0, j - nTop)
                    Dim jBelow_excl As Integer = Math.Min(j + nBottom, NbrRows - 1)

                    For jj As Integer = jabove_excl To jBelow_excl

                        For ii As Integer = ileft_excl To iright_excl
                            ' Only zero cells are filled, so original pixels stay intact and
                            ' overlapping windows keep the value from the pixel reached first in
                            ' row-then-column order.
                            If FilteredArr(ii, jj) = 0 Then FilteredArr(ii, jj) = sVal
                        Next

                    Next

                End If
            Next

        Next

        Return FilteredArr

    End Function
    ''' <summary>
    ''' Dilates non-zero pixels of the specified ROI
    ''' </summary>
    ''' <param name="ImgArr">The 2D source ShortArray to process</param>
    ''' <param name="nLeft">The left distance in columns that will be processed.</param>
    ''' <param name="nRight">The right distance in columns that will be processed.</param>
    ''' <param name="nTop">The top distance in rows that will be processed.</param>
    ''' <param name="nBottom">The bottom distance in rows that will be processed.</param>
    ''' <returns>New 2D FloatArray.</returns>
    ''' <remarks>Overload added for code using LineDefectRemoval, 3/14/2013</remarks>
    Public Shared Function DilateNonZeroPixels(ImgArr As Single(,), nLeft As Integer, nRight As Integer, nTop As Integer, nBottom As Integer) As Single(,)
        ' The Single counterpart of the Short distance overload has identical window and fill
        ' rules but no type widening.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim FilteredArr(NbrCols - 1, NbrRows - 1) As Single
        Dim sVal As Single

        Array.Copy(ImgArr, FilteredArr, FilteredArr.Length)

        ' As in the Short overload, only all-non-positive distances skip the scan.
        If nLeft <= 0 And nRight <= 0 And nTop <= 0 And nBottom <= 0 Then Return FilteredArr

        For j As Integer = 0 To NbrRows - 1

            For i As Integer = 0 To NbrCols - 1
                sVal = ImgArr(i, j)
                ' An exact comparison with zero is used, so any non-zero float, however small or
                ' negative, counts as a value to spread.
                If sVal = 0 Then
                    Continue For
                Else
                    Dim ileft_excl As Integer = Math.Max(0, i - nLeft)
                    Dim iright_excl As Integer = Math.Min(i + nRight, NbrCols - 1)
                    Dim jabove_excl As Integer = Math.Max(0, j - nTop)
                    Dim jBelow_excl As Integer = Math.Min(j + nBottom, NbrRows - 1)

                    For jj As Integer = jabove_excl To jBelow_excl

                        For ii As Integer = ileft_excl To iright_excl
                            ' Zero-only filling means the first value to reach a cell, in
                            ' row-then-column scan order, is the one kept.
                            If FilteredArr(ii, jj) = 0 Then FilteredArr(ii, jj) = sVal
                        Next

                    Next

                End If
            Next

        Next

        Return FilteredArr

    End Function

    ''' <summary>
    ''' Dilates non-zero pixels
    ''' </summary>
    ''' <param name="ImgArr">The 2D data source array to process</param>
    ''' <param name="BlockSize">The dimensions of the dilation filter</param>
    ''' <returns>New 2D Float array</returns>
    ''' <remarks>The dimensions of the filter should be odd values, e.g. 3x3, to ensure symmetry</remarks>
    Public Shared Function DilateNonZeroPixels(ImgArr As Single(,), BlockSize As Size) As Single(,)
        ' The Single version of the block-size dilation has the same asymmetric split for even
        ' sizes (a width of 4 gives two columns left and one right) and the same first-value-wins
        ' filling.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim FilteredArr(NbrCols - 1, NbrRows - 1) As Single
        Dim iLeft, iRight, jAbove, jBelow As Integer

        Array.Copy(ImgArr, FilteredArr, FilteredArr.Length)

        ' Only a 0x0 block returns early; a block with one zero side leaves the copy unchanged
        ' because its windows are empty.
        If BlockSize.Width = 0 And BlockSize.Height = 0 Then Return FilteredArr

        iLeft = BlockSize.Width \ 2
        iRight = BlockSize.Width - iLeft - 1
        jAbove = BlockSize.Height \ 2
        jBelow = BlockSize.Height - jAbove - 1

        For j As Integer = 0 To NbrRows - 1

            For i As Integer = 0 To NbrCols - 1
                ' The source array is tested, so each non-zero pixel spreads exactly once and
                ' filled cells do not spread again.
                If ImgArr(i, j) <> 0 Then
                    Dim ileft_excl As Integer = Math.Max(0, i - iLeft)
                    Dim iright_excl As Integer = Math.Min(i + iRight, NbrCols - 1)
                    Dim jabove_excl As Integer = Math.Max(0, j - jAbove)
                    Dim jBelow_excl As Integer = Math.Min(j + jBelow, NbrRows - 1)

                    For jj As Integer = jabove_excl To jBelow_excl

                        For ii As Integer = ileft_excl To iright_excl
                            If FilteredArr(ii, jj) = 0 Then FilteredArr(ii, jj) = ImgArr(i, j)
                        Next

                    Next

                End If
            Next

        Next

        Return FilteredArr

    End Function

    ''' <summary>
    ''' Line defects are collected per colour channel through FriendFunctions.FindLineDefects and
    ''' combined into one list. The TristimType argument chooses the channels, and TristimlusType
    ''' names the channel passed down to the helper.
    ''' </summary>
    Public Shared Function FindLineDefects(Measurement As Measurement, TristimType As TristimType,
       LineType As LineDefectType, Threshold As Single, Rect As Rectangle) As List(Of ROILineDefect)
        Dim LineDefectList As List(Of ROILineDefect) = Nothing

        ' The Y channel is searched first and its list becomes the running result. When TrisX or
        ' TrisZ alone is requested, the running list is still Nothing when the first merge
        ' happens.
        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            LineDefectList = FriendFunctions.FindLineDefects(Measurement, TristimlusType.TrisY, LineType, Threshold, Rect)
        End If

        ' X and Z are searched only for tristimulus content. For a measurement of any other
        ' content, asking for TrisX or TrisZ returns Nothing without searching.
        If Measurement.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = FriendFunctions.FindLineDefects(Measurement, TristimlusType.TrisX, LineType, Threshold, Rect)
                ' Each extra channel's list is handed to MergeROILineDefectLists with the running
                ' list as the second argument. The function returns whatever that variable holds
                ' after the merges.
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = Nothing
                NewDefectList = FriendFunctions.FindLineDefects(Measurement, TristimlusType.TrisZ, LineType, Threshold, Rect)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If
        End If

        Return LineDefectList
    End Function
    ''' <summary>
    ''' This overload searches using a second MeasurementF passed ByRef alongside the measurement.
    ''' Its channel selection follows the other overload, but the content test is made on
    ''' Difference.
    ''' </summary>
    Public Shared Function FindLineDefects(Measurement As MeasurementF, ByRef Difference As MeasurementF, TristimType As TristimType, LineType As LineDefectType, Threshold As Single) As List(Of ROILineDefect)
        Dim LineDefectList As List(Of ROILineDefect)

        ' Without a Difference measurement, nothing is searched and Nothing is returned.
        If Difference Is Nothing Then
            Return Nothing
        End If

        LineDefectList = Nothing
        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            LineDefectList = FriendFunctions.FindLineDefects(Measurement, Difference, TristimlusType.TrisY, LineType, Threshold)
        End If

        ' The tristimulus check reads Difference.Content, not Measurement.Content, so Difference
        ' alone decides whether the X and Z channels are searched.
        If Difference.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = Nothing
                NewDefectList = FriendFunctions.FindLineDefects(Measurement, Difference, TristimlusType.TrisX, LineType, Threshold)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = Nothing
                NewDefectList = FriendFunctions.FindLineDefects(Measurement, Difference, TristimlusType.TrisZ, LineType, Threshold)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If
        End If

        Return LineDefectList
    End Function

    ''' <summary>
    ''' Row defects are gathered per channel with FriendFunctions.FindRowDefects. Mode, Threshold,
    ''' BlockHeight and Rect are passed unchanged to every channel. The dispatch and merge order (Y,
    ''' then X, then Z) matches FindLineDefects.
    ''' </summary>
    Public Shared Function FindRowDefects(Measurement As MeasurementBase, TristimType As TristimType, Mode As PixelDefectMode,
                                          Threshold As Single, BlockHeight As Integer, Rect As Rectangle) As List(Of ROILineDefect)
        Dim LineDefectList As List(Of ROILineDefect) = Nothing

        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            LineDefectList = FriendFunctions.FindRowDefects(Measurement, TristimlusType.TrisY, Mode, Threshold, BlockHeight, Rect)
        End If

        ' For content that is not tristimulus, only the Y result can be returned. A TrisX or TrisZ
        ' request then yields Nothing.
        If Measurement.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = FriendFunctions.FindRowDefects(Measurement, TristimlusType.TrisX, Mode, Threshold, BlockHeight, Rect)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = Nothing
                NewDefectList = FriendFunctions.FindRowDefects(Measurement, TristimlusType.TrisZ, Mode, Threshold, BlockHeight, Rect)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If
        End If

        Return LineDefectList
    End Function

    ''' <summary>
    ''' This is the column counterpart of FindRowDefects. BlockWidth replaces BlockHeight,
    ''' FriendFunctions.FindColDefects is called per channel, and the Y, X, Z merge order is kept.
    ''' </summary>
    Public Shared Function FindColDefects(Measurement As MeasurementBase, TristimType As TristimType, Mode As PixelDefectMode,
                                          Threshold As Single, BlockWidth As Integer, Rect As Rectangle) As List(Of ROILineDefect)
        Dim LineDefectList As List(Of ROILineDefect) = Nothing

        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            LineDefectList = FriendFunctions.FindColDefects(Measurement, TristimlusType.TrisY, Mode, Threshold, BlockWidth, Rect)
        End If

        ' X and Z are searched only for tristimulus content, so a TrisX or TrisZ request on other
        ' content returns Nothing.
        If Measurement.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = FriendFunctions.FindColDefects(Measurement, TristimlusType.TrisX, Mode, Threshold, BlockWidth, Rect)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                Dim NewDefectList As List(Of ROILineDefect) = Nothing
                NewDefectList = FriendFunctions.FindColDefects(Measurement, TristimlusType.TrisZ, Mode, Threshold, BlockWidth, Rect)
                FriendFunctions.MergeROILineDefectLists(NewDefectList, LineDefectList)
            End If
        End If

        Return LineDefectList
    End Function

    ''' <summary>
    ''' Builds a new gray-scale Measurement from the segmentation result of each selected channel,
    ''' and returns in NbrDefects the total reported by all segmentation calls.
    ''' </summary>
    Public Shared Function Segment(ByRef Measurement As Measurement, TristimType As TristimType, ClustSize As Integer,
                                   ByRef NbrDefects As Integer, Rect As Rectangle) As Measurement
        Dim Temp As Integer
        Dim MeasX As Short(,) = Nothing
        Dim MeasY As Short(,) = Nothing
        Dim MeasZ As Short(,) = Nothing

        Temp = 0
        ' NbrDefects is reset so that a request which selects no segmented channel reports zero.
        NbrDefects = 0

        ' Get the defects using the ROI if specified with the Rectangle
        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            ' The Y call writes its count straight into NbrDefects; the X and Z counts then go
            ' through Temp and are added to it.
            MeasY = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, NbrDefects, Rect)
        End If

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                ' Temp is reused for the X and Z calls and added straight after each, so with
                ' Luminance the total is Y + X + Z.
                MeasX = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, Temp, Rect)
                NbrDefects += Temp
            End If
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                MeasZ = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, Temp, Rect)
                NbrDefects += Temp
            End If
        End If

        ' Channels that were not segmented are still Nothing here and are passed that way into the
        ' new Measurement.
        Dim SegMeas As New Measurement(MeasX, MeasY, MeasZ, 1.0F)
        ' The centre position is copied from the source so the segmented image keeps the same
        ' reference point.
        SegMeas.CenterCol = Measurement.CenterCol
        SegMeas.CenterRow = Measurement.CenterRow
        ' The output holds segmentation results rather than photometric values, so both term and
        ' unit are set to Gray.
        SegMeas.PhotometricTerm = PhotometricTermType.Gray
        SegMeas.PhotometricUnit = PhotometricUnitType.Gray

        Return SegMeas
    End Function
    ''' <summary>
    ''' The MeasurementF variant converts its input into a Measurement first, then runs the same
    ''' channel dispatch and count summing as the Measurement overload.
    ''' </summary>
    Public Shared Function Segment(ByRef MeasurementF As MeasurementF, TristimType As TristimType, ClustSize As Integer,
                                   ByRef NbrDefects As Integer, Rect As Rectangle) As Measurement
        Dim Temp As Integer
        Dim MeasX As Short(,) = Nothing
        Dim MeasY As Short(,) = Nothing
        Dim MeasZ As Short(,) = Nothing

        Temp = 0
        NbrDefects = 0
        ' Channel arrays, content and centre position are all read from this converted copy, not
        ' from the MeasurementF argument.
        Dim Measurement As New Measurement(MeasurementF, 0.0F)

        ' Get the defects using the ROI if specified with the Rectangle
        If TristimType = TristimType.TrisY Or TristimType = TristimType.Luminance Then
            MeasY = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, NbrDefects, Rect)
        End If

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.Luminance Then
                MeasX = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, Temp, Rect)
                NbrDefects += Temp
            End If
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.Luminance Then
                MeasZ = ImageProcessUnSafe.SegmentImage(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, Temp, Rect)
                NbrDefects += Temp
            End If
        End If

        Dim SegMeas As New Measurement(MeasX, MeasY, MeasZ, 1.0F)
        SegMeas.CenterCol = Measurement.CenterCol
        SegMeas.CenterRow = Measurement.CenterRow
        SegMeas.PhotometricTerm = PhotometricTermType.Gray
        SegMeas.PhotometricUnit = PhotometricUnitType.Gray

        Return SegMeas
    End Function
    ''' <summary>
    ''' This overload is a direct pass-through to ImageProcessUnSafe.SegmentImage for a single Short
    ''' array.
    ''' </summary>
    Public Shared Function Segment(ByRef ImgArr As Short(,), ClustSize As Integer, ByRef NbrDefects As Integer, Rect As Rectangle) As Short(,)
        Return ImageProcessUnSafe.SegmentImage(ImgArr, ClustSize, NbrDefects, Rect)
    End Function

    ''' <summary>
    ''' Turns each defect found in an already segmented measurement into a ROIDotDefect tied to that
    ''' measurement. MinSize is passed to the helper for each channel searched.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef SegMeasurement As Measurement, TristimType As TristimType, MinSize As Integer) As List(Of ROIDotDefect)
        Dim Defects As List(Of SybeRioCS.Defect) = Nothing
        Dim DefList As List(Of ROIDotDefect)

        ' Monochromatic content is always searched on the Y channel, whatever TristimType asks
        ' for.
        If SegMeasurement.Content = MeasurementContentType.Monochromatic Then
            Defects = ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisY), MinSize, TristimType.TrisY)
        Else
            Select Case TristimType
                Case TristimType.TrisX
                    Defects = ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisX), MinSize, TristimType.TrisX)
                Case TristimType.TrisY
                    Defects = ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisY), MinSize, TristimType.TrisY)
                Case TristimType.TrisZ
                    Defects = ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisZ), MinSize, TristimType.TrisZ)
                ' Luminance concatenates the X, Y and Z lists in that order. AddRange does not
                ' merge them, so a defect present in several channels appears once per channel.
                Case TristimType.Luminance
                    Defects = ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisX), MinSize, TristimType.TrisX)
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisY), MinSize, TristimType.TrisY))
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(SegMeasurement.GetTristimulusArray(TristimlusType.TrisZ), MinSize, TristimType.TrisZ))
            End Select
        End If

        ' Each Defect is wrapped with a reference to SegMeasurement, and the order of the combined
        ' list is preserved.
        DefList = New List(Of ROIDotDefect)
        For Each DefectItem As SybeRioCS.Defect In Defects
            DefList.Add(New ROIDotDefect(DefectItem, SegMeasurement))
        Next
        Return DefList
    End Function

    ''' <summary>
    ''' This works like the segmented-measurement overload, but runs segmentation and defect
    ''' extraction on the raw channel with ClustSize and Rect. It also caps the result at
    ''' MaxDefectCount when that value is positive.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef Measurement As Measurement, TristimType As TristimType, ClustSize As Integer, MinSize As Integer, Rect As Rectangle, MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Dim Defects As List(Of SybeRioCS.Defect) = Nothing
        ' NbrDefects is handed ByRef to every helper call, so each call can overwrite it; its
        ' value is not read afterwards.
        Dim NbrDefects As Integer
        Dim DefectListROI As List(Of ROIDotDefect)

        If Measurement.Content = MeasurementContentType.Monochromatic Then
            Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect, MaxDefectCount)
        Else
            Select Case TristimType
                Case TristimType.TrisX
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, MinSize, TristimType.TrisX, NbrDefects, Rect, MaxDefectCount)
                Case TristimType.TrisY
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect, MaxDefectCount)
                Case TristimType.TrisZ
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, MinSize, TristimType.TrisZ, NbrDefects, Rect, MaxDefectCount)
                Case TristimType.Luminance
                    ' For Luminance, MaxDefectCount is passed to each channel separately, so the
                    ' combined list can be longer than the cap before the loop below trims it.
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, MinSize, TristimType.TrisX, NbrDefects, Rect, MaxDefectCount)
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect, MaxDefectCount))
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, MinSize, TristimType.TrisZ, NbrDefects, Rect, MaxDefectCount))
            End Select
        End If

        DefectListROI = New List(Of ROIDotDefect)
        For Each DefectItem As SybeRioCS.Defect In Defects
            DefectListROI.Add(New ROIDotDefect(DefectItem, Measurement))
            ' The cap is applied while wrapping, so earlier channels take priority. With a cap of
            ' 10, six X defects and eight Y defects, the result holds the six X defects and the
            ' first four Y defects. A cap of zero or below disables trimming.
            If MaxDefectCount > 0 And DefectListROI.Count = MaxDefectCount Then Exit For
        Next
        Return DefectListROI
    End Function
    ''' <summary>
    ''' This overload matches the capped version but has no limit, so every defect from the selected
    ''' channels is wrapped and returned.
    ''' </summary>
    Public Shared Function GetDefectList(ByRef Measurement As Measurement, TristimType As TristimType, ClustSize As Integer, MinSize As Integer, Rect As Rectangle) As List(Of ROIDotDefect)
        Dim Defects As List(Of SybeRioCS.Defect) = Nothing
        Dim NbrDefects As Integer
        Dim DefectListROI As List(Of ROIDotDefect)

        If Measurement.Content = MeasurementContentType.Monochromatic Then
            Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect)
        Else
            Select Case TristimType
                Case TristimType.TrisX
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, MinSize, TristimType.TrisX, NbrDefects, Rect)
                Case TristimType.TrisY
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect)
                Case TristimType.TrisZ
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, MinSize, TristimType.TrisZ, NbrDefects, Rect)
                ' Luminance again appends the X, Y and Z results in order, without removing
                ' duplicates.
                Case TristimType.Luminance
                    Defects = ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisX), ClustSize, MinSize, TristimType.TrisX, NbrDefects, Rect)
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect))
                    Defects.AddRange(ImageProcessUnSafe.GetDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisZ), ClustSize, MinSize, TristimType.TrisZ, NbrDefects, Rect))
            End Select
        End If

        DefectListROI = New List(Of ROIDotDefect)
        For Each DefectItem As SybeRioCS.Defect In Defects
            DefectListROI.Add(New ROIDotDefect(DefectItem, Measurement))
        Next
        Return DefectListROI
    End Function

    ''' <summary>
    ''' Only the Y channel of the MeasurementF is searched, through GetDotDefectList rather than
    ''' GetDefectList. Each result is wrapped with the MeasurementF it came from.
    ''' </summary>
    Public Shared Function GetROIDotDefectList(ByRef Measurement As MeasurementF, ClustSize As Integer, MinSize As Integer, Rect As Rectangle) As List(Of ROIDotDefect)
        Dim Defects As List(Of SybeRioCS.Defect) = Nothing
        Dim NbrDefects As Integer

        ' ClustSize, MinSize and Rect pass straight through. NbrDefects is handed ByRef to the
        ' helper and is not read again here.
        Defects = ImageProcessUnSafe.GetDotDefectList(Measurement.GetTristimulusArray(TristimlusType.TrisY), ClustSize, MinSize, TristimType.TrisY, NbrDefects, Rect)

        Dim DefectListROI As New List(Of ROIDotDefect)
        For Each DefectItem As SybeRioCS.Defect In Defects
            DefectListROI.Add(New ROIDotDefect(DefectItem, Measurement))
        Next
        Return DefectListROI
    End Function

End Class
