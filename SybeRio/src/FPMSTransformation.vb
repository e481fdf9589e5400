' Maps points and whole images from the camera focal plane onto the DUT plane for a goniometer
' position. The point Transform does the work: it places a 2-D point at the DUT height, rotates it
' by a matrix built from GoniPosition, applies a perspective division based on camera distance and
' DUT offset, and can then stretch the result from a bounding box onto CropRectangle. The image
' overloads pull-sample: each output pixel's physical position goes through the point Transform,
' is turned back into source pixel coordinates and is filled by interpolation, with rows processed
' in parallel. Camera distance, DUT offset and NormalCropRectangle should be set before
' GoniPosition, because assigning GoniPosition is the only step that rebuilds the rotation matrix
' and the bounding box.
Option Explicit On
Imports SybeRioCS

Partial Public Class FPMSTransformation
    Inherits Transformation

    ''' <summary>
    ''' Built when GoniPosition is assigned. While it is Nothing, Transform(Vector) skips rotation,
    ''' projection and cropping, and returns the point placed at the DUT height.
    ''' </summary>
    Private mRotationMatrix As FPMSRotationMatrix
    Private mGoniPosition As GoniPosition
    ''' <summary>
    ''' Transform divides by the difference between this value and mDUTZOffsetM, so the two are
    ''' expected to differ.
    ''' </summary>
    Private mCameraDistanceM As Single
    ''' <summary>
    ''' Z of the DUT plane. Input points are placed at this height before rotation, and each result
    ''' of Transform(Vector) that is not Nothing carries it as its Z.
    ''' </summary>
    Private mDUTZOffsetM As Single
    ''' <summary>
    ''' Rectangle on the DUT plane, with Y pointing up, whose projected corners define mBoundingBox.
    ''' An empty rectangle leaves the box empty, which turns off the crop mapping.
    ''' </summary>
    Private mNormalCropRectangle As RectangleF
    ''' <summary>
    ''' Target of the crop mapping: projected points are stretched linearly from mBoundingBox onto
    ''' this rectangle. When it is empty, Transform returns the projected point without mapping.
    ''' </summary>
    Private mCropRectangle As RectangleF
    ''' <summary>
    ''' Only GetBoundingBox recomputes this, so only an assignment to GoniPosition does. Changing
    ''' NormalCropRectangle, CameraDistance or DUTZOffsetM afterwards leaves it describing the old
    ''' values.
    ''' </summary>
    Private mBoundingBox As RectangleF

    Public Sub New()
    End Sub

    ''' <summary>
    ''' No goniometer position is taken here, so Transform(Vector) only places points on the DUT
    ''' plane until GoniPosition is assigned.
    ''' </summary>
    Public Sub New(ByVal CameraDistanceM As Single, ByVal DUTZOffsetM As Single, ByVal NormalCropRectangle As RectangleF)
        mCameraDistanceM = CameraDistanceM
        mDUTZOffsetM = DUTZOffsetM
        mNormalCropRectangle = NormalCropRectangle
    End Sub

    Property GoniPosition() As GoniPosition
        Get
            Return mGoniPosition
        End Get
        Set(ByVal Value As GoniPosition)
            mGoniPosition = Value
            ' The matrix must exist before GetBoundingBox runs, because the box is found by
            ' pushing the corners through Transform, which needs the rotation.
            mRotationMatrix = New FPMSRotationMatrix(mGoniPosition)
            Me.GetBoundingBox()
        End Set
    End Property

    Property CameraDistance() As Single
        Get
            Return mCameraDistanceM
        End Get
        Set(ByVal Value As Single)
            mCameraDistanceM = Value
        End Set
    End Property

    Property DUTZOffsetM() As Single
        Get
            Return mDUTZOffsetM
        End Get
        Set(ByVal Value As Single)
            mDUTZOffsetM = Value
        End Set
    End Property

    Property NormalCropRectangle() As RectangleF
        Get
            Return mNormalCropRectangle
        End Get
        Set(ByVal Value As RectangleF)
            mNormalCropRectangle = Value
        End Set
    End Property


    Property CropRectangle() As RectangleF
        Get
            Return mCropRectangle
        End Get
        Set(ByVal Value As RectangleF)
            mCropRectangle = Value
        End Set
    End Property

    ''' <summary>
    ''' The box on the DUT plane that the corners of NormalCropRectangle project to for the current
    ''' goniometer position. Like the crop rectangles it is held with Y pointing up: Top is the
    ''' largest Y and the box reaches Height below it.
    ''' </summary>
    Private Sub GetBoundingBox()
        ' Cleared first so that the Transform calls below see an empty box and return raw
        ' projected corners. If the old box stayed set, the new box would be computed in the
        ' coordinates of the previous crop mapping.
        mBoundingBox = Nothing
        ' A RectangleF equals Nothing only when all four fields are zero. No crop rectangle means
        ' no box and therefore no crop mapping.
        If mNormalCropRectangle = Nothing Then Exit Sub
        Dim r As RectangleF = mNormalCropRectangle
        ' Corners use the Y-up convention: the top edge is r.Top and the bottom edge is r.Top
        ' minus r.Height.
        Dim Corners() As Vector = {New Vector(r.Left, r.Top), New Vector(r.Left + r.Width, r.Top),
                                   New Vector(r.Left, r.Top - r.Height), New Vector(r.Left + r.Width, r.Top - r.Height)}
        Dim MinX As Double = Double.MaxValue, MaxX As Double = Double.MinValue
        Dim MinY As Double = Double.MaxValue, MaxY As Double = Double.MinValue
        For Each c As Vector In Corners
            Dim p As Vector = Transform(c)
            ' If a corner hits the perspective singularity, the box stays empty and cropping is
            ' off for this position.
            If p Is Nothing Then Exit Sub
            MinX = Math.Min(MinX, p.C(0)) : MaxX = Math.Max(MaxX, p.C(0))
            MinY = Math.Min(MinY, p.C(1)) : MaxY = Math.Max(MaxY, p.C(1))
        Next
        ' Example: projected corners spanning X from -1 to 2 and Y from -3 to 1 give Left -1, Top
        ' 1, Width 3 and Height 4.
        mBoundingBox = New RectangleF(CSng(MinX), CSng(MaxY), CSng(MaxX - MinX), CSng(MaxY - MinY))
    End Sub

    ''' <summary>
    ''' Maps a focal-plane point to the DUT plane and reads only X and Y of Point. mDutVector is a
    ''' local, so the parallel image loops can call this at the same time while the fields stay
    ''' unchanged.
    ''' </summary>
    Public Overrides Function Transform(ByVal Point As Vector) As Vector

        Dim Temp1 As Double
        Dim Xnorm As Double
        Dim Ynorm As Double

        Dim mDutVector As New Vector(Point.C(0), Point.C(1), mDUTZOffsetM)

        If mRotationMatrix Is Nothing Then
            Return mDutVector
        End If

        mDutVector.Rotate(mRotationMatrix)

        ' Perspective factor from the rotated point's height above the DUT plane, relative to the
        ' camera's height. Example: camera distance 2, offset 0 and rotated Z 0.5 give 1 - 0.5/2 =
        ' 0.75, so X 0.3 becomes 0.4. Points raised toward the camera spread outward.
        Temp1 = 1.0# - (mDutVector.C(2) - mDUTZOffsetM) / (mCameraDistanceM - mDUTZOffsetM)
        ' A point at the camera's height cannot be projected, so the caller receives Nothing.
        If (Temp1 = 0.0) Then
            Return Nothing
        End If


        mDutVector.C(0) = mDutVector.C(0) / Temp1
        mDutVector.C(1) = mDutVector.C(1) / Temp1
        ' The projected point is flattened back onto the DUT plane.
        mDutVector.C(2) = mDUTZOffsetM

        ' If either rectangle is empty, the crop mapping is skipped; this is also how
        ' GetBoundingBox gets raw corners.
        If mBoundingBox = Nothing Or mCropRectangle = Nothing Then
            Return mDutVector
        End If

        ' Xnorm runs from 0 to 1 rightward from the box's left edge. Ynorm runs from 0 to 1
        ' downward from its top edge, matching the Y-up storage.
        Xnorm = (mDutVector.C(0) - mBoundingBox.Left) / mBoundingBox.Width
        Ynorm = (mBoundingBox.Top - mDutVector.C(1)) / mBoundingBox.Height

        ' Example: with box Left -1, Top 1, Width 3, Height 4 and crop rectangle Left 0, Top 10,
        ' Width 6, Height 8, the point (0.5, -1) gives Xnorm 0.5 and Ynorm 0.5 and lands at (3,
        ' 6).
        mDutVector.C(0) = mCropRectangle.Left + (Xnorm * mCropRectangle.Width)
        mDutVector.C(1) = mCropRectangle.Top - (Ynorm * mCropRectangle.Height)

        Return mDutVector

    End Function

    ''' <summary>
    ''' Pull-samples like the same-size MeasurementF overload, but onto a canvas enlarged on every
    ''' side by EnlargeImageFactor of the image size. The result is then cropped to the extent of
    ''' the pixels that received data.
    ''' </summary>
    Public Overloads Function Transform(ByVal m As MeasurementF, ByVal EnlargeImageFactor As Single) As MeasurementF

        If (m Is Nothing) Then Return Nothing

        'This routine transforms coordinates from the camera focal plane system from
        'the FPMS unit based on the camera distance, goniometer position,
        'and camera properties.
        If (EnlargeImageFactor <= 0.0#) Then Return Transform(m)

        ' Point takes integers, so the products are rounded. Example: 100 columns and factor 0.25
        ' give a margin of 25, so input columns run from -25 to 124 and the canvas is 150 wide.
        Dim EnlargeImageSize As New Point(m.NbrCols * EnlargeImageFactor, m.NbrRows * EnlargeImageFactor)

        Dim InColLow As Integer = -EnlargeImageSize.X
        Dim InColHigh As Integer = m.NbrCols - 1 + EnlargeImageSize.X
        Dim InRowLow As Integer = -EnlargeImageSize.Y
        Dim InRowHigh As Integer = m.NbrRows - 1 + EnlargeImageSize.Y

        Dim OutNbrCols As Integer = InColHigh - InColLow + 1
        Dim OutNbrRows As Integer = InRowHigh - InRowLow + 1

        Dim OutM As MeasurementF = m.CloneBase()
        ' Shifting the centre by the margin keeps the physical origin in place: centre column 50
        ' becomes 75 on the canvas.
        OutM.CenterCol = m.CenterCol - InColLow
        OutM.CenterRow = m.CenterRow - InRowLow

        Dim OutMTrisY(,) As Single = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)

        Dim OutMTrisX(,) As Single = Nothing
        Dim OutMTrisZ(,) As Single = Nothing

        Dim ConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)

        Dim TriStimulusPresent As Boolean = (m.Content = MeasurementBase.MeasurementContentType.TriStimulus)

        ' Arrays are indexed (column, row). Pixels whose source falls outside the input stay zero.
        Dim OutMDataY(OutNbrCols - 1, OutNbrRows - 1) As Single
        Dim OutMTrisXData(,) As Single = Nothing
        Dim OutMTrisZData(,) As Single = Nothing
        ' X and Z are read and allocated only for tristimulus content; otherwise Nothing is passed
        ' for them.
        If (m.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            OutMTrisX = m.GetTristimulusArray(MeasurementF.TristimlusType.TrisX)
            OutMTrisZ = m.GetTristimulusArray(MeasurementF.TristimlusType.TrisZ)
            ReDim OutMTrisXData(OutNbrCols - 1, OutNbrRows - 1)
            ReDim OutMTrisZData(OutNbrCols - 1, OutNbrRows - 1)
        End If
        OutM.SetTristimulusArrays(OutMTrisXData, OutMDataY, OutMTrisZData)

        ' Per-row extent slots. Each parallel iteration writes only its own row index, so no
        ' locking is needed, and the slots are merged serially after the loop.
        Dim lstCol(OutNbrRows - 1) As Integer
        Dim rstCol(OutNbrRows - 1) As Integer
        Dim lstRow(OutNbrRows - 1) As Integer
        Dim rstRow(OutNbrRows - 1) As Integer
        ' Sentinels make the first hit replace them. A row with no hit keeps them and so drops out
        ' of the merge below.
        For row As Integer = 0 To OutNbrRows - 1
            lstCol(row) = Integer.MaxValue
            rstCol(row) = Integer.MinValue
            lstRow(row) = Integer.MaxValue
            rstRow(row) = Integer.MinValue
        Next

        Parallel.For(0, OutNbrRows, Sub(row As Integer)
                                        Dim vIn As New Vector(2)
                                        Dim vOut As New Vector(2)
                                        ' Physical Y of the output row, increasing upward from the
                                        ' centre row. The canvas uses the shifted centre but the
                                        ' source's scale factors.
                                        vIn.Y = (OutM.CenterRow - row) * OutM.ScaleFactorRow
                                        For col As Integer = 0 To OutNbrCols - 1
                                            vIn.X = (col - OutM.CenterCol) * OutM.ScaleFactorCol
                                            ' The output position is mapped through the point
                                            ' Transform and then converted into source pixel
                                            ' coordinates with the source centre and scale, giving
                                            ' the place to sample.
                                            vOut = Me.Transform(vIn)
                                            vOut.X = vOut.X / m.ScaleFactorCol + m.CenterCol
                                            vOut.Y = m.CenterRow - (vOut.Y / m.ScaleFactorRow)

                                            ' The bounds are strict, so a source location exactly
                                            ' on column 0 or row 0 is skipped, as is anything
                                            ' outside the image.
                                            If ((vOut.X > 0.0#) AndAlso (vOut.X < m.NbrCols) AndAlso (vOut.Y > 0.0#) AndAlso (vOut.Y < m.NbrRows)) Then
                                                OutMDataY(col, row) = (CommonFunctions.InterpolateArray(OutMTrisY, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                                If (TriStimulusPresent) Then
                                                    OutMTrisXData(col, row) = (CommonFunctions.InterpolateArray(OutMTrisX, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                                    OutMTrisZData(col, row) = (CommonFunctions.InterpolateArray(OutMTrisZ, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                                End If
                                                'Find Left-most pixel extent
                                                If (col < lstCol(row)) Then lstCol(row) = col
                                                'Find Right-most pixel extent
                                                If (col > rstCol(row)) Then rstCol(row) = col
                                                'Find Top-most pixel extent
                                                If (row < lstRow(row)) Then lstRow(row) = row
                                                'Find Bottom-most pixel extent
                                                If (row > rstRow(row)) Then rstRow(row) = row
                                            End If
                                        Next
                                    End Sub)

        ' These variables are reused as the bounds of the filled area: the leftmost and rightmost
        ' columns and the top and bottom rows that got data.
        InColLow = Integer.MaxValue
        InColHigh = Integer.MinValue
        InRowLow = Integer.MaxValue
        InRowHigh = Integer.MinValue
        For row As Integer = 0 To OutNbrRows - 1
            If (lstCol(row) < InColLow) Then InColLow = lstCol(row)
            If (rstCol(row) > InColHigh) Then InColHigh = rstCol(row)
            If (lstRow(row) < InRowLow) Then InRowLow = lstRow(row)
            If (rstRow(row) > InRowHigh) Then InRowHigh = rstRow(row)
        Next

        'Autosize the resultant image
        OutM.Crop(New Rectangle(InColLow, InRowLow, InColHigh - InColLow, InRowHigh - InRowLow))

        Return OutM
    End Function
    ''' <summary>
    ''' Same-size pull-sampling. The output keeps the input's dimensions, centre and scale, and each
    ''' pixel is filled from the input where the point Transform maps it.
    ''' </summary>
    Public Overloads Function Transform(ByVal m As MeasurementF) As MeasurementF

        Dim nCols As Integer = m.NbrCols
        Dim nRows As Integer = m.NbrRows
        Dim OutM As MeasurementF = m.CloneBase()

        Dim OutMTrisY(,) As Single = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)

        Dim OutMTrisX(,) As Single = Nothing
        Dim OutMTrisZ(,) As Single = Nothing

        Dim ConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)

        Dim TriStimulusPresent As Boolean = (m.Content = MeasurementBase.MeasurementContentType.TriStimulus)

        Dim OutMDataY(nCols - 1, nRows - 1) As Single
        Dim OutMTrisXData(,) As Single = Nothing
        Dim OutMTrisZData(,) As Single = Nothing
        If (m.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            OutMTrisX = m.GetTristimulusArray(MeasurementF.TristimlusType.TrisX)
            OutMTrisZ = m.GetTristimulusArray(MeasurementF.TristimlusType.TrisZ)
            ReDim OutMTrisXData(nCols - 1, nRows - 1)
            ReDim OutMTrisZData(nCols - 1, nRows - 1)
        End If
        OutM.SetTristimulusArrays(OutMTrisXData, OutMDataY, OutMTrisZData)

        ' Each iteration owns one row index and its own vectors, so iterations write disjoint
        ' cells of the (column, row) arrays.
        Parallel.For(0, nRows, Sub(row As Integer)
                                   Dim vIn As New Vector(2)
                                   Dim vOut As New Vector(2)
                                   vIn.Y = (m.CenterRow - row) * m.ScaleFactorRow
                                   For col As Integer = 0 To nCols - 1
                                       vIn.X = (col - m.CenterCol) * m.ScaleFactorCol
                                       vOut = Me.Transform(vIn)
                                       vOut.X = vOut.X / m.ScaleFactorCol + m.CenterCol
                                       vOut.Y = m.CenterRow - (vOut.Y / m.ScaleFactorRow)

                                       If ((vOut.X > 0.0#) AndAlso (vOut.X < nCols) AndAlso (vOut.Y > 0.0#) AndAlso (vOut.Y < nRows)) Then
                                           OutMDataY(col, row) = (CommonFunctions.InterpolateArray(OutMTrisY, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                           If (TriStimulusPresent) Then
                                               OutMTrisXData(col, row) = (CommonFunctions.InterpolateArray(OutMTrisX, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                               OutMTrisZData(col, row) = (CommonFunctions.InterpolateArray(OutMTrisZ, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                           End If
                                       End If
                                   Next
                               End Sub)

        Return OutM
    End Function

    ''' <summary>
    ''' Same-size resampling for Measurement input. The Short tristimulus arrays are sampled into a
    ''' Single-valued MeasurementF, which is wrapped as a Measurement at the end.
    ''' </summary>
    Public Overloads Function Transform(ByVal m As Measurement) As Measurement

        Dim nCols As Integer = m.NbrCols
        Dim nRows As Integer = m.NbrRows

        'Note that we convert it to a MeasurementF here to ensure that we're not transforming a scaled measurement.  This negates the tris scale
        'factor problem later.
        Dim OutM As New MeasurementF(m.CloneBase())

        Dim MTrisY(,) As Short = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)

        Dim MTrisX(,) As Short = Nothing
        Dim MTrisZ(,) As Short = Nothing

        Dim ConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        ' The raw Short samples still need TrisScaleFactor. Folding it into the conversion factor
        ' makes each interpolated sample come out scaled in one multiplication.
        ConversionFactor *= m.TrisScaleFactor

        Dim TriStimulusPresent As Boolean = (m.Content = MeasurementBase.MeasurementContentType.TriStimulus)

        Dim OutMDataY(nCols - 1, nRows - 1) As Single
        Dim OutMTrisXData(,) As Single = Nothing
        Dim OutMTrisZData(,) As Single = Nothing
        If (m.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            MTrisX = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
            MTrisZ = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
            OutMTrisXData = New Single(nCols - 1, nRows - 1) {}
            OutMTrisZData = New Single(nCols - 1, nRows - 1) {}
        End If
        OutM.SetTristimulusArrays(OutMTrisXData, OutMDataY, OutMTrisZData)

        Parallel.For(0, nRows, Sub(row As Integer)
                                   Dim vIn As New Vector(2)
                                   Dim vOut As New Vector(2)
                                   vIn.Y = (m.CenterRow - row) * m.ScaleFactorRow
                                   For col As Integer = 0 To nCols - 1
                                       vIn.X = (col - m.CenterCol) * m.ScaleFactorCol
                                       vOut = Me.Transform(vIn)
                                       vOut.X = vOut.X / m.ScaleFactorCol + m.CenterCol
                                       vOut.Y = m.CenterRow - (vOut.Y / m.ScaleFactorRow)

                                       If ((vOut.X > 0.0#) AndAlso (vOut.X < nCols) AndAlso (vOut.Y > 0.0#) AndAlso (vOut.Y < nRows)) Then
                                           OutMDataY(col, row) = (CommonFunctions.InterpolateArray(MTrisY, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                           If (TriStimulusPresent) Then
                                               OutMTrisXData(col, row) = (CommonFunctions.InterpolateArray(MTrisX, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                               OutMTrisZData(col, row) = (CommonFunctions.InterpolateArray(MTrisZ, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                           End If
                                       End If
                                   Next
                               End Sub)

        ' Wraps the Single-valued result back into a Measurement.
        Return New Measurement(OutM, 0.0F)
    End Function

    ''' <summary>
    ''' Transforms the measurement onto an output image of NbrCols by NbrRows pixels, centred on the
    ''' original image, and returns a measurement representing the new data.
    ''' </summary>
    Public Function TransformSpecial(ByVal m As Measurement, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Measurement

        'Note that we convert it to a MeasurementF here to ensure that we're not transforming a scaled measurement.  This negates the tris scale
        'factor problem later.
        Dim OutM As New MeasurementF(m.CloneBase())
        ' Integer division splits the size difference. Example: 100 source columns centred at 50
        ' and NbrCols 120 give centre 60, so the source sits 10 pixels in from each side. A
        ' smaller NbrCols moves the centre left and clips the edges.
        OutM.CenterCol = m.CenterCol + (NbrCols - m.NbrCols) \ 2
        OutM.CenterRow = m.CenterRow + (NbrRows - m.NbrRows) \ 2

        Dim MTrisY(,) As Short = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)

        Dim MTrisX(,) As Short = Nothing
        Dim MTrisZ(,) As Short = Nothing

        Dim ConversionFactor As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        ConversionFactor *= m.TrisScaleFactor

        Dim TriStimulusPresent As Boolean = (m.Content = MeasurementBase.MeasurementContentType.TriStimulus)

        Dim OutMDataY(NbrCols - 1, NbrRows - 1) As Single
        Dim OutMTrisXData(,) As Single = Nothing
        Dim OutMTrisZData(,) As Single = Nothing
        If (m.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            MTrisX = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
            MTrisZ = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
            OutMTrisXData = New Single(NbrCols - 1, NbrRows - 1) {}
            OutMTrisZData = New Single(NbrCols - 1, NbrRows - 1) {}
        End If
        OutM.SetTristimulusArrays(OutMTrisXData, OutMDataY, OutMTrisZData)

        Parallel.For(0, NbrRows, Sub(row As Integer)
                                     Dim vIn As New Vector(2)
                                     Dim vOut As New Vector(2)
                                     ' Output positions use the source scale factors, so an output
                                     ' pixel covers the same physical size as a source pixel.
                                     vIn.Y = (OutM.CenterRow - row) * m.ScaleFactorRow
                                     For col As Integer = 0 To NbrCols - 1
                                         vIn.X = (col - OutM.CenterCol) * m.ScaleFactorCol
                                         vOut = Me.Transform(vIn)
                                         vOut.X = vOut.X / m.ScaleFactorCol + m.CenterCol
                                         vOut.Y = m.CenterRow - (vOut.Y / m.ScaleFactorRow)

                                         ' Bounds are checked against the source size, not against
                                         ' NbrCols and NbrRows.
                                         If ((vOut.X > 0.0#) AndAlso (vOut.X < m.NbrCols) AndAlso (vOut.Y > 0.0#) AndAlso (vOut.Y < m.NbrRows)) Then
                                             OutMDataY(col, row) = (CommonFunctions.InterpolateArray(MTrisY, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                             If (TriStimulusPresent) Then
                                                 OutMTrisXData(col, row) = (CommonFunctions.InterpolateArray(MTrisX, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                                 OutMTrisZData(col, row) = (CommonFunctions.InterpolateArray(MTrisZ, CType(vOut.X, Single), CType(vOut.Y, Single)) * ConversionFactor)
                                             End If
                                         End If
                                     Next
                                 End Sub)

        Return New Measurement(OutM, 0.0F)
    End Function


End Class
