' Builds defect lists and derived contrast images from luminance or tristimulus image data,
' handing the pixel work to SybeRioCS.ImageProcessUnSafe routines and wrapping what they return.
' The defect functions pick one or more of the X, Y and Z arrays and pass them, with cluster, size
' and count limits, to a native search. They then wrap each returned SybeRioCS.Defect in an
' ROIDotDefect or ROIDefect tied to the source measurement. Some variants also produce an object
' image, either written back into the caller's measurement or returned as a separate Measurement.
' LocalRange, MTF and the contrast functions compute per-channel arrays into a new measurement,
' and Threshold masks every channel with the thresholded result of one channel.
Imports SybeRio.MeasurementFunctions
Imports SybeRio.Enums
Imports CameraImage


Partial Public Class ImageProcess
#Region " Defects "
    ''' <summary>
    ''' Searches only the Y array for dot defects, whatever the measurement's content, and wraps
    ''' each result in an ROIDotDefect tied to PixelDefects. With ConvertToBlobNumber set, the
    ''' caller's measurement is overwritten. Its Y array becomes the object image from the search, X
    ''' and Z are cleared, and it is relabelled as blobs in gray units, so the original luminance is
    ''' gone after the call.
    ''' </summary>
    Public Shared Function GetROIDotDefectList( _
                        ByRef PixelDefects As MeasurementF, _
                        ByVal ConvertToBlobNumber As Boolean, _
                        ByVal ClustSize As Integer, _
                        ByVal MinSize As Integer, _
                        ByVal Rect As Rectangle, _
                        ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing


        Dim MaxSignal As Integer
        ' ObjImg is filled by the native search through its last argument and is only read when
        ' blob conversion is requested.
        Dim ObjImg As Short(,) = Nothing

        DefectList = SybeRioCS.ImageProcessUnSafe.GetDotDefectList( _
                         PixelDefects.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                         ClustSize, _
                         MinSize, _
                         SybeRioCS.TristimType.eTrisY, _
                         MaxSignal, _
                         Rect, _
                         MaxDefectCount, _
                         ObjImg)


        ' The wrappers are built before the conversion below, so anything ROIDotDefect reads from
        ' PixelDefects while it is constructed still comes from the original luminance data.
        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            ROIDotDefectList.Add(New ROIDotDefect(Defect, PixelDefects))
        Next
        If ConvertToBlobNumber Then
            ' ShortToSingle turns the Short object image into the Single layout that MeasurementF
            ' stores, with 1 as its second argument. X and Z are passed as Nothing, so only the
            ' object image remains in the measurement.
            PixelDefects.SetTristimulusArrays( _
                        Nothing, _
                        SybeRioCS.UnSafe.ShortToSingle(ObjImg, 1), _
                        Nothing)
            PixelDefects.PhotometricTerm = PhotometricTermType.Blobs
            PixelDefects.PhotometricUnit = PhotometricUnitType.Gray
        End If
        Return ROIDotDefectList
    End Function


    ''' <summary>
    ''' Groups maxima found in the Y array of PixelDefects into defects, using ClustSize, MinSize
    ''' and MaxDefectCount as the dot search does. It passes no rectangle and gets no object image
    ''' back. Unlike GetROIDotDefectList, each wrapper also receives a copy of the defect's pixel
    ''' list.
    ''' </summary>
    Public Shared Function GroupHoughSpaceMaxima( _
                        ByRef PixelDefects As MeasurementF, _
                        ByVal ClustSize As Integer, _
                        ByVal MinSize As Integer, _
                        ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing


        Dim MaxSignal As Integer

        ' The native routine receives the full Y array and no Rect, so nothing limits the search
        ' area here.
        DefectList = SybeRioCS.ImageProcessUnSafe.GroupHoughSpaceMaxima( _
                         PixelDefects.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                         ClustSize, _
                         MinSize, _
                         SybeRioCS.TristimType.eTrisY, _
                         MaxSignal, _
                         MaxDefectCount)


        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            Dim ROIDotDefect As New ROIDotDefect(Defect, PixelDefects)
            ' The wrapper's PixelList is replaced by a new PointF list built from the defect's
            ' integer points, so a pixel at (3, 7) is stored as (3.0, 7.0). Because the list is
            ' new, later edits to it do not touch Defect.PixelList.
            ROIDotDefect.PixelList = New List(Of PointF)
            For Each point As Point In Defect.PixelList
                ROIDotDefect.PixelList.Add(New PointF(point.X, point.Y))
            Next
            ROIDotDefectList.Add(ROIDotDefect)
        Next

        Return ROIDotDefectList

    End Function
    ''' <summary>
    ''' Follows the same flow as the first GetROIDotDefectList. The native search receives separate
    ''' minimum sizes for dark and bright spots, so the two kinds are filtered independently.
    ''' </summary>
    Public Shared Function GetROIDotDefectList( _
                        ByRef PixelDefects As MeasurementF, _
                        ByVal ConvertToBlobNumber As Boolean, _
                        ByVal ClustSize As Integer, _
                        ByVal MinDarkSize As Integer, _
                        ByVal MinBrightSize As Integer, _
                        ByVal Rect As Rectangle, _
                        ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing


        Dim MaxSignal As Integer
        Dim ObjImg As Short(,) = Nothing

        DefectList = SybeRioCS.ImageProcessUnSafe.GetDotDefectList( _
                         PixelDefects.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                         ClustSize, _
                         MinDarkSize, _
                         MinBrightSize, _
                         SybeRioCS.TristimType.eTrisY, _
                         MaxSignal, _
                         Rect, _
                         MaxDefectCount, _
                         ObjImg)


        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            ROIDotDefectList.Add(New ROIDotDefect(Defect, PixelDefects))
        Next
        ' As in the other overload, the conversion changes the caller's measurement, so a caller
        ' that needs the luminance afterwards must copy it first.
        If ConvertToBlobNumber Then
            PixelDefects.SetTristimulusArrays( _
                       Nothing, _
                       SybeRioCS.UnSafe.ShortToSingle(ObjImg, 1), _
                       Nothing)
            PixelDefects.PhotometricTerm = PhotometricTermType.Blobs
            PixelDefects.PhotometricUnit = PhotometricUnitType.Gray
        End If
        Return ROIDotDefectList

    End Function
    ''' <summary>
    ''' Runs the same Y-channel dot search as the first overload but leaves PixelDefects unchanged.
    ''' The object image comes back through Objects as a new Measurement with the image in its Y
    ''' slot, X and Z empty, and 1 as the final constructor argument.
    ''' </summary>
    Public Shared Function GetROIDotDefectList( _
                  ByRef PixelDefects As MeasurementF, _
                  ByVal ClustSize As Integer, _
                  ByVal MinSize As Integer, _
                  ByVal Rect As Rectangle, _
                  ByVal MaxDefectCount As Integer, _
                  ByRef Objects As Measurement) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing


        Dim MaxSignal As Integer
        Dim DarkObjImg As Short(,) = Nothing
        DefectList = SybeRioCS.ImageProcessUnSafe.GetDotDefectList( _
                         PixelDefects.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                         ClustSize, _
                         MinSize, _
                         SybeRioCS.TristimType.eTrisY, _
                         MaxSignal, _
                         Rect, _
                         MaxDefectCount, _
                         DarkObjImg)

        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            ROIDotDefectList.Add(New ROIDotDefect(Defect, PixelDefects))
        Next

        ' Objects is replaced even when the search finds no defects, so any value the caller
        ' passed in is discarded.
        Objects = New Measurement( _
                        Nothing, _
                        DarkObjImg, _
                        Nothing, _
                        1)

        Return ROIDotDefectList

    End Function
    ''' <summary>
    ''' Finds defects in one or all tristimulus channels with no cap on their number and wraps each
    ''' in an ROIDotDefect. A monochromatic measurement always uses Y and ignores TristimType.
    ''' </summary>
    Public Shared Function GetDefectList( _
                   ByRef Measurement As MeasurementF, _
                   ByVal TristimType As SybeRioCS.TristimType, _
                   ByVal ClustSize As Integer, _
                   ByVal MinSize As Integer, _
                   ByVal Rect As Rectangle) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing
        Dim MaxSignal As Integer
        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                             Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                             ClustSize, _
                             MinSize, _
                             SybeRioCS.TristimType.eTrisY, _
                             MaxSignal, _
                             Rect)
        Else
            Select Case TristimType
                Case SybeRioCS.TristimType.eTrisX
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxSignal, _
                                     Rect)
                Case SybeRioCS.TristimType.eTrisY
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxSignal, _
                                     Rect)
                Case SybeRioCS.TristimType.eTrisZ
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxSignal, _
                                     Rect)
                ' eTrisAll runs the search once per channel and concatenates the X, then Y, then Z
                ' results. Nothing here merges entries, so a spot found in two channels appears
                ' twice.
                Case SybeRioCS.TristimType.eTrisAll
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxSignal, _
                                     Rect)
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxSignal, _
                                     Rect))
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxSignal, _
                                     Rect))
            End Select
        End If

        ' Each wrapper holds the whole Measurement, whichever channel produced the defect.
        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            ROIDotDefectList.Add(New ROIDotDefect(Defect, Measurement))
        Next

        Return ROIDotDefectList

    End Function
    ''' <summary>
    ''' Uses the same channel selection as the uncapped GetDefectList. MaxDefectCount is passed to
    ''' each native call and enforced again while the defects are wrapped.
    ''' </summary>
    Public Shared Function GetDefectList( _
                    ByRef Measurement As MeasurementF, _
                    ByVal TristimType As SybeRioCS.TristimType, _
                    ByVal ClustSize As Integer, _
                    ByVal MinSize As Integer, _
                    ByVal Rect As Rectangle, _
                    ByVal MaxDefectCount As Integer) As List(Of ROIDotDefect)
        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing
        Dim MaxSignal As Integer

        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                             Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                             ClustSize, _
                             MinSize, _
                             SybeRioCS.TristimType.eTrisY, _
                             MaxSignal, _
                             Rect, _
                             MaxDefectCount)
        Else
            Select Case TristimType
                Case SybeRioCS.TristimType.eTrisX
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount)
                Case SybeRioCS.TristimType.eTrisY
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount)
                Case SybeRioCS.TristimType.eTrisZ
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount)
                ' Each channel is capped separately, so with MaxDefectCount 5 the combined list
                ' can hold up to 15 entries before the loop below trims it.
                Case SybeRioCS.TristimType.eTrisAll
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount)
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount))
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetDefectList( _
                                     Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     ClustSize, _
                                     MinSize, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxSignal, _
                                     Rect, _
                                     MaxDefectCount))
            End Select
        End If

        Dim ROIDotDefectList As New List(Of ROIDotDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            ROIDotDefectList.Add(New ROIDotDefect(Defect, Measurement))
            ' A count of 0 or less disables the cap; otherwise wrapping stops once the list
            ' reaches it, keeping the earliest entries. With a cap of 5 under eTrisAll and X
            ' yielding 5 defects, no Y or Z defects are returned. The And operator evaluates both
            ' sides, which is harmless here because both are plain comparisons.
            If MaxDefectCount > 0 And ROIDotDefectList.Count = MaxDefectCount Then Exit For
        Next

        Return ROIDotDefectList

    End Function
    ''' <summary>
    ''' Finds defects in a processed copy of the measurement called Dust, can trace their contours,
    ''' and returns an object image through Blobs. The search reads only Dust, while each returned
    ''' ROIDefect refers to the original Measurement.
    ''' </summary>
    Public Shared Function GetROIDefectList( _
                        ByRef Measurement As MeasurementF, _
                        ByVal TristimType As SybeRioCS.TristimType, _
                        ByVal SmoothingBlockSize As Size, _
                        ByVal CalculateContours As Boolean, _
                        ByVal MaxDefectCount As Integer, _
                        ByRef Blobs As Measurement) As List(Of ROIDefect)
        'smooth DustImage
        Dim Dust As New Measurement(Measurement, 0)
        Dust = Abs(Dust, SybeRioCS.TristimType.eTrisAll)
        ' Order matters here, because the block-size pass works on the output of Abs. Both steps
        ' assign a new result to Dust, which is the only data the defect search below reads.
        Dust = ConnectPixels(Dust, SmoothingBlockSize)

        Dim DefectList As List(Of SybeRioCS.Defect) = Nothing


        Dim ObjImg As Short(,)
        ' For monochromatic content TristimType is ignored and Y is searched.
        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            ' The bright-neighbour search gets 1 as its second argument and MaxDefectCount as a
            ' per-call cap. Unlike the dot searches, it takes no cluster size, minimum size or
            ' rectangle.
            DefectList = SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                             Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                             1, _
                             SybeRioCS.TristimType.eTrisY, _
                             MaxDefectCount)
        Else
            Select Case TristimType
                Case SybeRioCS.TristimType.eTrisX
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxDefectCount)
                Case SybeRioCS.TristimType.eTrisY
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxDefectCount)
                Case SybeRioCS.TristimType.eTrisZ
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxDefectCount)
                ' eTrisAll appends the X, Y and Z results in that order, each capped separately.
                ' The combined list is trimmed afterwards.
                Case SybeRioCS.TristimType.eTrisAll
                    DefectList = SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisX, _
                                     MaxDefectCount)
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisY, _
                                     MaxDefectCount))
                    DefectList.AddRange(SybeRioCS.ImageProcessUnSafe.GetBrightNeighborDefectList( _
                                     Dust.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                     1, _
                                     SybeRioCS.TristimType.eTrisZ, _
                                     MaxDefectCount))
            End Select
        End If
        Dim NbrRemoved As Integer = 0
        ' Keeps only the first MaxDefectCount entries: for 12 defects and a cap of 5,
        ' RemoveRange(5, 7) drops entries 5 through 11. A cap of 0 keeps everything. This runs
        ' before the object image is built, so Blobs shows only the defects that are kept.
        If MaxDefectCount > 0 And DefectList.Count > MaxDefectCount Then
            DefectList.RemoveRange(MaxDefectCount, DefectList.Count - MaxDefectCount)
        End If
        ' The object image takes its size from the columns and rows of Dust and is built from the
        ' trimmed list.
        ObjImg = SybeRioCS.ImageProcessUnSafe.GetObjectImage(DefectList, Dust.NbrCols, Dust.NbrRows)
        ' Blobs starts from CloneBase of Dust, receives the object image in its Y slot with X and
        ' Z empty and 1 as the last argument, and is labelled as blobs. The caller's Blobs
        ' reference is always replaced.
        Blobs = Dust.CloneBase()
        Blobs.SetTristimulusArrays(Nothing, ObjImg, Nothing, 1)
        Blobs.PhotometricTerm = PhotometricTermType.Blobs
        Dim ROIDefectList As New List(Of ROIDefect)
        For Each Defect As SybeRioCS.Defect In DefectList
            Dim AbsDefect As SybeRioCS.Defect = Defect
            AbsDefect.Value *= Dust.TrisScaleFactor
            Dim ROIDefect As New ROIDefect(Defect, Measurement)
            ' Every defect gets a new white Pen for the defect and a new transparent Pen for its
            ' ROI.
            ROIDefect.PenColor = New Pen(Color.White)
            ROIDefect.ROIPenColor = New Pen(Color.Transparent)
            ROIDefectList.Add(ROIDefect)
        Next

        If CalculateContours Then
            ' BlobContours is built from the finished wrapper list and Dust, with False as its
            ' third argument. Its entries are read back by position, so contour i belongs to the
            ' i-th defect, and the list must not be reordered between building and reading.
            Dim BlobContours As New BlobContours(ROIDefectList, Dust, False)
            Dim i As Integer = 0
            For Each ContourDefect As ROIDefect In ROIDefectList
                ContourDefect.ContourList = BlobContours(i)
                i += 1
            Next
        End If

        Return ROIDefectList


    End Function
    ''' <summary>
    ''' Uncapped variant that forwards MaxDefectCount 0, which turns off trimming in the main
    ''' overload.
    ''' </summary>
    Public Shared Function GetROIDefectList( _
                      ByRef Measurement As MeasurementF, _
                      ByVal TristimType As SybeRioCS.TristimType, _
                      ByVal SmoothingBlockSize As Size, _
                      ByVal CalculateContours As Boolean, _
                      ByRef Blobs As Measurement) As List(Of ROIDefect)
        Return ImageProcess.GetROIDefectList( _
                        Measurement, _
                        TristimType, _
                        SmoothingBlockSize, _
                        CalculateContours, _
                        0, _
                        Blobs)
    End Function

    ''' <summary>
    ''' Convenience variant that always computes contours and never caps the defect count.
    ''' </summary>
    Public Shared Function GetROIDefectList( _
                      ByRef Measurement As MeasurementF, _
                      ByVal TristimType As SybeRioCS.TristimType, _
                      ByVal SmoothingBlockSize As Size, _
                      ByRef Blobs As Measurement) As List(Of ROIDefect)
        Return ImageProcess.GetROIDefectList( _
                        Measurement, _
                        TristimType, _
                        SmoothingBlockSize, _
                        True, _
                        0, _
                        Blobs)
    End Function
#End Region

    ''' <summary>
    ''' Computes a local range image for each selected channel with the native CalcLocalRange and
    ''' BlockSize, and returns it in a copy of the measurement's base data. Y is computed when Y or
    ''' all channels are chosen, and for any monochromatic input. X and Z are computed only for
    ''' tristimulus inputs, and channels not computed stay Nothing in the result.
    ''' </summary>
    Public Shared Function LocalRange( _
                                ByRef Measurement As MeasurementF, _
                                ByVal TristimType As SybeRioCS.TristimType, _
                                ByVal BlockSize As System.Drawing.Size, _
                                ByVal NormalizeToLocalAvg As Boolean) As MeasurementF
        Dim RangeX As Single(,) = Nothing
        Dim RangeY As Single(,) = Nothing
        Dim RangeZ As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.eTrisY Or _
           TristimType = SybeRioCS.TristimType.eTrisAll Or _
           Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            RangeY = SybeRioCS.ImageProcessUnSafe.CalcLocalRange( _
                        Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                        BlockSize, _
                        NormalizeToLocalAvg)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.eTrisX Or _
              TristimType = SybeRioCS.TristimType.eTrisAll Then
                RangeX = SybeRioCS.ImageProcessUnSafe.CalcLocalRange( _
                             Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                             BlockSize, _
                             NormalizeToLocalAvg)
            End If
            If TristimType = SybeRioCS.TristimType.eTrisZ Or _
               TristimType = SybeRioCS.TristimType.eTrisAll Then
                RangeZ = SybeRioCS.ImageProcessUnSafe.CalcLocalRange( _
                             Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                             BlockSize, _
                             NormalizeToLocalAvg)
            End If
        End If

        ' CloneBase supplies the output's base data, and SetTristimulusArrays then installs all
        ' three arrays, including any that are Nothing.
        Dim RangeMeasurement As MeasurementF = Measurement.CloneBase()
        RangeMeasurement.SetTristimulusArrays(RangeX, RangeY, RangeZ)
        ' Only the normalized form is relabelled as a contrast ratio. Without normalization, the
        ' term and unit stay as CloneBase produced them.
        If NormalizeToLocalAvg Then
            RangeMeasurement.PhotometricTerm = PhotometricTermType.ContrastRatio
            RangeMeasurement.PhotometricUnit = PhotometricUnitType.ContrastRatio
        End If
        Return RangeMeasurement
    End Function

    ''' <summary>
    ''' Computes an MTF image for each selected channel with the native CalcMTF and BlockSize,
    ''' following the same channel rules as LocalRange. The result is always labelled as a contrast
    ''' ratio, and unselected channels are Nothing.
    ''' </summary>
    Public Shared Function MTF( _
                                    ByRef Measurement As MeasurementF, _
                                    ByVal TristimType As SybeRioCS.TristimType, _
                                    ByVal BlockSize As System.Drawing.Size) As MeasurementF
        Dim MTFArrayX As Single(,) = Nothing
        Dim MTFArrayY As Single(,) = Nothing
        Dim MTFArrayZ As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.eTrisY Or _
           TristimType = SybeRioCS.TristimType.eTrisAll Or _
           Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            MTFArrayY = SybeRioCS.ImageProcessUnSafe.CalcMTF( _
                            Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                            BlockSize)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.eTrisX Or _
              TristimType = SybeRioCS.TristimType.eTrisAll Then
                MTFArrayX = SybeRioCS.ImageProcessUnSafe.CalcMTF(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                BlockSize)
            End If
            If TristimType = SybeRioCS.TristimType.eTrisZ Or _
               TristimType = SybeRioCS.TristimType.eTrisAll Then
                MTFArrayZ = SybeRioCS.ImageProcessUnSafe.CalcMTF( _
                               Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                                BlockSize)
            End If
        End If

        Dim MTFMeasurement As MeasurementF = Measurement.CloneBase()
        MTFMeasurement.SetTristimulusArrays(MTFArrayX, MTFArrayY, MTFArrayZ)
        MTFMeasurement.PhotometricTerm = PhotometricTermType.ContrastRatio
        MTFMeasurement.PhotometricUnit = PhotometricUnitType.ContrastRatio
        Return MTFMeasurement
    End Function

    ''' <summary>
    ''' Computes local contrast for each selected channel and returns it in a new MeasurementF built
    ''' only from the three arrays. Unlike LocalRange and MTF, it clones no base data from the input
    ''' and sets no photometric term here. Y is computed only for eTrisY or eTrisAll, so a
    ''' monochromatic input with eTrisX or eTrisZ yields no array at all.
    ''' </summary>
    Public Shared Function CalcLocalContrast( _
                        ByRef Measurement As MeasurementF, _
                        ByVal TristimType As SybeRioCS.TristimType, _
                        ByVal BlockSize As Size) As MeasurementF
        Dim ConX As Single(,) = Nothing
        Dim ConY As Single(,) = Nothing
        Dim ConZ As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.eTrisY Or _
            TristimType = SybeRioCS.TristimType.eTrisAll Then
            ConY = SybeRioCS.ImageProcessUnSafe.CalcLocalContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
            BlockSize)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.eTrisX Or _
              TristimType = SybeRioCS.TristimType.eTrisAll Then
                ConX = SybeRioCS.ImageProcessUnSafe.CalcLocalContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                BlockSize)
            End If
            If TristimType = SybeRioCS.TristimType.eTrisZ Or _
               TristimType = SybeRioCS.TristimType.eTrisAll Then
                ConZ = SybeRioCS.ImageProcessUnSafe.CalcLocalContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                BlockSize)
            End If
        End If
        Return New MeasurementF(ConX, ConY, ConZ)
    End Function

    ''' <summary>
    ''' Computes a contrast array for each selected channel with the native CalcContrast, using the
    ''' same channel rules as CalcLocalContrast. The arrays are stored in a CloneBase copy labelled
    ''' as a contrast ratio.
    ''' </summary>
    Public Shared Function CalcContrast( _
                ByRef Measurement As MeasurementF, _
                ByVal TristimType As SybeRioCS.TristimType) As MeasurementF
        Dim ConX As Single(,) = Nothing
        Dim ConY As Single(,) = Nothing
        Dim ConZ As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.eTrisY Or _
            TristimType = SybeRioCS.TristimType.eTrisAll Then
            ConY = SybeRioCS.ImageProcessUnSafe.CalcContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY))
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.eTrisX Or _
              TristimType = SybeRioCS.TristimType.eTrisAll Then
                ConX = SybeRioCS.ImageProcessUnSafe.CalcContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX))
            End If
            If TristimType = SybeRioCS.TristimType.eTrisZ Or _
               TristimType = SybeRioCS.TristimType.eTrisAll Then
                ConZ = SybeRioCS.ImageProcessUnSafe.CalcContrast(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ))
            End If
        End If
        Dim ContrastMeasurement As MeasurementF = Measurement.CloneBase()
        ' All three slots are assigned, so channels that were not computed are set to Nothing
        ' explicitly.
        ContrastMeasurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX) = ConX
        ContrastMeasurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY) = ConY
        ContrastMeasurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ) = ConZ
        ContrastMeasurement.PhotometricTerm = PhotometricTermType.ContrastRatio
        ContrastMeasurement.PhotometricUnit = PhotometricUnitType.ContrastRatio
        Return ContrastMeasurement
    End Function


    ''' <summary>
    ''' Thresholds one channel inside Rect, then masks the other channels with that result, and
    ''' returns a clone whose arrays are replaced. ThresholdMethod decides how ThresholdValue
    ''' becomes a raw Short threshold.
    ''' </summary>
    Public Shared Function Threshold( _
                        ByRef Measurement As Measurement, _
                        ByVal TristimType As MeasurementBase.TristimlusType, _
                        ByVal ThresholdMethod As ThresholdMethod, _
                        ByVal ThresholdValue As Single, _
                        ByVal Rect As Rectangle) As Measurement
        ' Holds the threshold in raw Short units. VB converts the Single expressions below to
        ' Short by rounding ties to even, and a result outside the Short range raises an
        ' OverflowException. If ThresholdMethod matches no case, the threshold stays 0.
        Dim ThresholdValueUsed As Short

        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing

        ' Monochromatic data is always thresholded on Y, whatever channel was requested.
        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            TristimType = MeasurementBase.TristimlusType.TrisY
        End If

        Select Case ThresholdMethod
            Case ImageProcess.ThresholdMethod.eConstant  'units of Scale Factor
                ' For a constant threshold, the value is in scaled units and is divided by
                ' TrisScaleFactor. ThresholdValue 50 with a factor of 0.5 gives a raw threshold of
                ' 100.
                ThresholdValueUsed = ThresholdValue / Measurement.TrisScaleFactor
            Case ImageProcess.ThresholdMethod.ePercent
                ' For a percent threshold, the reference is the colour inside a circle created
                ' with 10 in pixel units and centred at the relative point (0.5, 0.5), which is
                ' the middle of the image.
                Dim Circle As New ROICircle(DistanceScaleType.Pixels, 10)
                Circle.LocationDistanceScale = DistanceScaleType.Relative
                Circle.Center(Measurement) = New PointF(0.5, 0.5)
                Dim Color As CIEColor = Measurement.GetColor(Circle)
                Dim Signal As Single
                Select Case TristimType
                    Case MeasurementBase.TristimlusType.TrisX
                        Signal = Color.X
                    Case MeasurementBase.TristimlusType.TrisY
                        Signal = Color.Y
                    Case MeasurementBase.TristimlusType.TrisZ
                        Signal = Color.Z
                End Select
                ' The centre signal is converted to raw units, and ThresholdValue is a percentage
                ' of it: a raw signal of 2000 with ThresholdValue 25 gives 500.
                Signal /= Measurement.TrisScaleFactor
                ThresholdValueUsed = Signal * ThresholdValue / 100.0
            Case ImageProcess.ThresholdMethod.eMax
                Dim MaxSignal As Single, XMax As Point, MinSum As Single, XMinSum As Point
                ' For a max threshold, FindMinMax with a 3 by 3 block supplies MaxSignal, which is
                ' used directly without dividing by TrisScaleFactor. ThresholdValue 80 on a
                ' maximum of 1000 gives 800.
                Measurement.FindMinMax(TristimType, New Size(3, 3), Nothing, MaxSignal, XMax, MinSum, XMinSum)
                ThresholdValueUsed = MaxSignal * ThresholdValue / 100.0
            Case ImageProcess.ThresholdMethod.eAvg
                Dim AvgSignal As Single
                Dim UsedPixels As Short
                Dim NbrSatPixels As Short
                ' For an average threshold, the reference is the average that GetAvgValue returns
                ' for the selected array, also used directly as a raw value.
                AvgSignal = SybeRioCS.UnSafe.GetAvgValue(Measurement.GetTristimulusArray(TristimType), _
                                            UsedPixels, NbrSatPixels)
                ThresholdValueUsed = AvgSignal * ThresholdValue / 100.0
        End Select


        'nonselected pixels set to 0
        'selected pixels determined by mask of thresholded pixels
        Select Case TristimType
            ' X is thresholded, and Y and Z are masked with the X result. MaskImage gets False as
            ' its last argument in every case.
            Case MeasurementBase.TristimlusType.TrisX
                NewX = SybeRioCS.ImageProcessUnSafe.ThresholdNewImage( _
                            Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                            ThresholdValueUsed, 0, Rect)
                NewY = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), NewX, Rect, False)
                NewZ = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewX, Rect, False)
            Case MeasurementBase.TristimlusType.TrisY
                NewY = SybeRioCS.ImageProcessUnSafe.ThresholdNewImage( _
                           Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                           ThresholdValueUsed, 0, Rect)
                ' Only the Y case checks content, so monochromatic data gets just a thresholded Y.
                ' The X and Z cases always mask both other channels.
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    NewX = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), NewY, Rect, False)
                    NewZ = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewY, Rect, False)
                End If
            Case MeasurementBase.TristimlusType.TrisZ
                NewZ = SybeRioCS.ImageProcessUnSafe.ThresholdNewImage( _
                           Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                           ThresholdValueUsed, 0, Rect)
                NewX = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), NewZ, Rect, False)
                NewY = SybeRioCS.ImageProcessUnSafe.MaskImage(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), NewZ, Rect, False)
        End Select


        ' Assigning to the function name sets the return value. Because the result starts from
        ' Clone, any channel left Nothing above keeps the cloned original array.
        Threshold = Measurement.Clone
        If NewX IsNot Nothing Then Threshold.TristimulusArray(MeasurementBase.TristimlusType.TrisX) = NewX
        If NewY IsNot Nothing Then Threshold.TristimulusArray(MeasurementBase.TristimlusType.TrisY) = NewY
        If NewZ IsNot Nothing Then Threshold.TristimulusArray(MeasurementBase.TristimlusType.TrisZ) = NewZ

    End Function
    ''' <summary>
    ''' Maps a channel choice to flags indexed 0 for X, 1 for Y and 2 for Z, and eTrisAll sets all
    ''' three. A value not listed leaves every flag False, the default for a new Boolean array.
    ''' </summary>
    Private Shared Function TriStimSelected( _
                        ByVal TristimType As SybeRioCS.TristimType) As Boolean()
        Dim Selected(2) As Boolean

        Select Case TristimType
            Case TristimType.eTrisAll
                Selected(0) = True
                Selected(1) = True
                Selected(2) = True
            Case TristimType.eTrisX
                Selected(0) = True
                Selected(1) = False
                Selected(2) = False
            Case TristimType.eTrisY
                Selected(0) = False
                Selected(1) = True
                Selected(2) = False
            Case TristimType.eTrisZ
                Selected(0) = False
                Selected(1) = False
                Selected(2) = True
        End Select

        Return Selected
    End Function


End Class
