' Builds this measurement's tristimulus planes (mTrisX, mTrisY, mTrisZ, stored as scaled integer
' arrays with one shared mTrisScaleFactor) from filtered camera images or from native image
' handles, and renders those planes as bitmaps. The CreateMeasurement overloads count the filter
' images supplied, copy their statistics and set geometry from the last one present. A single
' image is then kept as a monochromatic Y plane; otherwise the images are combined through color
' matrices into X, Y and Z, which NormalizeTristimulusArrays scales into the member planes.
' GetColorMatrix picks each calibration's matrix from the ND positions of the images supplied.
' CreateThumbNail bins the planes into a new Measurement and draws it through
' CreateBitmapTrueColor.
Imports SybeRio.FriendFunctions
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports SybeRioCS


Partial Public Class Measurement
    Inherits MeasurementBase

#Region " Fields "

#End Region

#Region " Structures "


#End Region

#Region " Constructors "

    ''' <summary>
    ''' Create a Measurement object from an array of images
    ''' </summary>
    ''' <param name="Images"></param>
    ''' <param name="AdaptiveColorCal"></param>
    ''' <remarks></remarks>
    Public Sub CreateMeasurement(ByVal Images As RiImageF(), ByVal AdaptiveColorCal As AdaptiveColorCalibration)

        ' Images is indexed by filter-wheel position from 1 to cNbrFilterWheelPositions, and a
        ' Nothing entry means no image through that filter; index 0 is never read.
        Dim i, NbrImages, NbrMeasuredPoints, Filter, ColorCalID, BestColorCalID As Integer
        Dim BrightnessSum As Single
        Dim ColorMatrices(,) As Double
        Dim calBrightnesses As Single(,)
        Dim SquaredError() As Double
        Dim ColorMatrix As ColorMatrix
        Dim BlockSize As Integer
        Dim ColorCalibrationIDs() As Integer
        Dim LeadImageIdx As Integer
        Dim X(,) As Single = New Single(0, 0) {}
        Dim Y(,) As Single = New Single(0, 0) {}
        Dim Z(,) As Single = New Single(0, 0) {}

        NbrImages = 0
        ' NbrMeasuredPoints is the number of calibration readings the per-pixel search chooses
        ' among. ColorMatrices holds one row per reading, with columns indexed by filter position;
        ' column 0 is never written and stays zero.
        NbrMeasuredPoints = AdaptiveColorCal.NbrMeasuredPoints
        ReDim ColorMatrices(NbrMeasuredPoints - 1, 6)
        ColorMatrix = New ColorMatrix
        calBrightnesses = AdaptiveColorCal.Brightnesses
        BlockSize = AdaptiveColorCal.BlockSize
        ColorCalibrationIDs = AdaptiveColorCal.ColorCalibrationIDs

        ' When the loop ends, LeadImageIdx is the highest filter position that has an image, and
        ' that image sets the size and geometry of everything built below.
        i = 1
        'Find out how many images are present and set the image statistics
        Do While i <= cNbrFilterWheelPositions
            If Images(i) Is Nothing Then
                mImageStats(i) = Nothing
            Else
                NbrImages += 1
                LeadImageIdx = i
                mImageStats(i) = Images(i).ImageStatistics.Clone
            End If
            i += 1
        Loop

        'Normalize the brightnesses for the number of images
        For i = 0 To NbrMeasuredPoints - 1
            ' Each reading's brightnesses, taken only through filters that have images, are
            ' divided by their sum, so a row adds up to 1 and compares directly with a pixel's
            ' normalized response. Example: brightnesses 2, 6 and 2 become 0.2, 0.6 and 0.2. A
            ' reading whose brightnesses sum to zero keeps a row of zeros.
            BrightnessSum = 0
            For Filter = 1 To cNbrFilterWheelPositions
                If Not Images(Filter) Is Nothing Then
                    BrightnessSum += calBrightnesses(Filter, i)
                End If
            Next

            If Not BrightnessSum = 0 Then
                For Filter = 1 To cNbrFilterWheelPositions
                    If Not Images(Filter) Is Nothing Then
                        ColorMatrices(i, Filter) = calBrightnesses(Filter, i) / BrightnessSum
                    End If
                Next
            End If
        Next

        'Now find the reading that most closely matches the values
        'First build the squared error matrix
        If NbrImages > 0 Then
            ' SetMembersFromImage runs before any plane is built. With no images the method leaves
            ' at once, setting neither content nor timestamp.
            SetMembersFromImage(Images(LeadImageIdx))
        Else
            Exit Sub
        End If


        ' With one image the measurement is monochromatic: SingleToShort converts the float image
        ' to the Y plane and reports its conversion factor through mTrisScaleFactor. The final
        ' factor is the row-0 entry, at the lead filter, of the matrix for the first calibration
        ' ID, divided by that conversion factor; a factor that is not positive is left as
        ' reported.
        If NbrImages = 1 Then
            ReDim mTrisY(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            mTrisY = SybeRioCS.UnSafe.SingleToShort(Images(LeadImageIdx).GetImageArray, mTrisScaleFactor)
            ColorMatrix = GetColorMatrix(Images, AdaptiveColorCal.GetColorCalibration(ColorCalibrationIDs(0)))
            If mTrisScaleFactor > 0 Then
                mTrisScaleFactor = ColorMatrix.Matrix(0, LeadImageIdx) / mTrisScaleFactor
            End If
            mContent = MeasurementContentType.Monochromatic
        Else

            Dim CalibrationIndices() As Integer

            'Redimension the image arrays
            ReDim X(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            ReDim Y(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            ReDim Z(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)

            'Get ready to loop
            Dim PixelValue(cNbrFilterWheelPositions) As Single
            Dim BlockAverage(cNbrFilterWheelPositions) As Single
            Dim NormalizedPixelValue(cNbrFilterWheelPositions) As Double
            Dim PixelSum As Single

            'Loop through all of the pixels
            For PixelX As Integer = 0 To Images(LeadImageIdx).NbrCols - 1
                For PixelY As Integer = 0 To Images(LeadImageIdx).NbrRows - 1
                    'Loop through the filters for each image and calculate the sum
                    PixelSum = 0
                    For Filter = 1 To cNbrFilterWheelPositions
                        If Not Images(Filter) Is Nothing Then
                            ' With BlockSize zero, each filter's own pixel value goes into the
                            ' sum. Otherwise the block average goes into the sum while PixelValue
                            ' still holds the single pixel, so block averaging only changes which
                            ' calibration is chosen, not the tristimulus values computed from it.
                            If BlockSize = 0 Then
                                'process each pixel individually
                                PixelValue(Filter) = Images(Filter).GetPixel(PixelX, PixelY)
                                PixelSum += PixelValue(Filter)
                            Else
                                'Process pixel blocks
                                BlockAverage(Filter) = Images(Filter).GetBlockAverage(PixelX, PixelY, BlockSize, BlockSize)
                                PixelValue(Filter) = Images(Filter).GetPixel(PixelX, PixelY)
                                PixelSum += BlockAverage(Filter)
                            End If
                        End If
                    Next

                    'Now normalize
                    If Not PixelSum = 0 Then
                        ' Each filter's share of the pixel's sum, on the same scale as the
                        ' ColorMatrices rows. Example: pixel values 10, 30 and 10 give 0.2, 0.6
                        ' and 0.2, which matches the example reading above with zero error.
                        For Filter = 1 To cNbrFilterWheelPositions
                            If BlockSize = 0 Then
                                'process each pixel individually
                                NormalizedPixelValue(Filter) = PixelValue(Filter) / PixelSum
                            Else
                                'Process pixel blocks
                                NormalizedPixelValue(Filter) = BlockAverage(Filter) / PixelSum
                            End If
                        Next
                    End If

                    'Now compare to each of the ColorMatrices; save the best match
                    Dim MinimumError As Double = Double.MaxValue
                    ColorCalID = -1

                    ReDim CalibrationIndices(NbrMeasuredPoints - 1)
                    ReDim SquaredError(NbrMeasuredPoints - 1)

                    ' The squared error adds up every filter position's squared difference. The
                    ' strict less-than keeps the first reading when two readings tie.
                    ' BestColorCalID stores that reading's calibration ID, not its index.
                    For i = 0 To NbrMeasuredPoints - 1
                        CalibrationIndices(i) = i

                        For Filter = 1 To cNbrFilterWheelPositions
                            SquaredError(i) += ((NormalizedPixelValue(Filter) - ColorMatrices(i, Filter)) ^ 2)
                        Next

                        If SquaredError(i) < MinimumError Then
                            MinimumError = SquaredError(i)
                            BestColorCalID = ColorCalibrationIDs(i)
                        End If
                    Next

                    If Not BestColorCalID = ColorCalID Then
                        ColorMatrix = GetColorMatrix(Images, AdaptiveColorCal.GetColorCalibration(BestColorCalID))
                    End If
                    ColorCalID = BestColorCalID

                    'Now we have the best color matrix, calculate the TriStimulus Values
                    For Filter = 1 To cNbrFilterWheelPositions
                        ' X, Y and Z are matrix rows 1, 2 and 3 applied to the raw pixel values by
                        ' filter position. The arrays start at zero from ReDim, so the += builds
                        ' the dot product.
                        X(PixelX, PixelY) += PixelValue(Filter) * ColorMatrix.Matrix(1, Filter)
                        Y(PixelX, PixelY) += PixelValue(Filter) * ColorMatrix.Matrix(2, Filter)
                        Z(PixelX, PixelY) += PixelValue(Filter) * ColorMatrix.Matrix(3, Filter)
                    Next
                Next
            Next

            'Normalize the Tristimulus image arrays
            NormalizeTristimulusArrays(X, Y, Z, mTrisX, mTrisY, mTrisZ, mTrisScaleFactor, 0.0F)
            mContent = MeasurementContentType.TriStimulus
        End If

        ' The timestamp is text built from the local date and time of day, in the current
        ' culture's format.
        mMeasurementDateTime = CStr(Today) & " " & CStr(TimeOfDay)
    End Sub
    ''' <summary>
    ''' Each calibration area's pixels use that area's own color calibration, and every pixel that
    ''' no area filled uses the base calibration. A single image is handled as in the adaptive
    ''' overload, but with BaseColorCalID.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal Images As RiImageF(), ByVal MultiAreaColorCal As MultiAreaColorCalibration)

        Dim i, j, pX, pY As Integer
        Dim ImageStartX, ImageEndX, ImageStartY, ImageEndY As Integer
        Dim NbrImages, LeadImageIdx, NbrAreas, ColorCalID As Integer

        Dim X(,) As Single = New Single(0, 0) {}
        Dim Y(,) As Single = New Single(0, 0) {}
        Dim Z(,) As Single = New Single(0, 0) {}

        Dim HasPixelData(,) As Boolean = New Boolean(0, 0) {}

        Dim ColorMatrix As ColorMatrix
        Dim Region As Rectangle
        Dim Region2D() As System.Drawing.Rectangle

        NbrAreas = MultiAreaColorCal.NbrAreas

        ColorMatrix = New ColorMatrix
        ' ColorCalID starts at -1, so the first area fetches its matrix unless its ID is itself
        ' -1.
        ColorCalID = -1

        i = 1

        'Find out how many images are present and set the image statistics
        Do While i <= cNbrFilterWheelPositions
            If Images(i) Is Nothing Then
                mImageStats(i) = Nothing
            Else
                NbrImages += 1
                LeadImageIdx = i
                mImageStats(i) = Images(i).ImageStatistics.Clone
            End If
            i += 1
        Loop

        If NbrImages > 0 Then
            SetMembersFromImage(Images(LeadImageIdx))
        Else
            Exit Sub
        End If

        'Get the coordinates of each region and store in Region2D
        ReDim Region2D(MultiAreaColorCal.NbrAreas - 1)
        ' MultiAreaColorCal's default indexer takes an area index and this measurement and returns
        ' the area's rectangle, which the code below uses as pixel column and row bounds.
        For pX = 0 To MultiAreaColorCal.NbrAreas - 1
            Region2D(pX) = MultiAreaColorCal(pX, Me)
        Next

        If NbrImages = 1 Then
            ReDim mTrisY(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            mTrisY = SybeRioCS.UnSafe.SingleToShort(Images(LeadImageIdx).GetImageArray, mTrisScaleFactor)

            ColorMatrix = GetColorMatrix(Images, MultiAreaColorCal.GetColorCalibration(MultiAreaColorCal.BaseColorCalID))

            If mTrisScaleFactor > 0 Then
                mTrisScaleFactor = ColorMatrix.Matrix(0, LeadImageIdx) / mTrisScaleFactor
            End If
            mContent = MeasurementContentType.Monochromatic

        Else

            ReDim X(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            ReDim Y(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)
            ReDim Z(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)

            ReDim HasPixelData(Images(LeadImageIdx).NbrCols - 1, Images(LeadImageIdx).NbrRows - 1)

            ' Process each area according to its color calibration
            For i = 0 To MultiAreaColorCal.NbrAreas - 1
                Region = MultiAreaColorCal(i, Me)

                ' Compute the boundaries of the intersection of this area with
                ' the image bounds.
                ImageStartY = Math.Max(0, Region.Top)
                ImageStartY = Math.Min(ImageStartY, Images(LeadImageIdx).NbrRows - 1)
                ' Bottom and Right are exclusive, hence the -1. Example: a region with Left -5 and
                ' Width 20 on a 10-column image covers columns 0 to 9.
                ImageEndY = Math.Max(0, Region.Bottom - 1)
                ImageEndY = Math.Min(ImageEndY, Images(LeadImageIdx).NbrRows - 1)
                ImageStartX = Math.Max(0, Region.Left)
                ImageStartX = Math.Min(ImageStartX, Images(LeadImageIdx).NbrCols - 1)
                ImageEndX = Math.Max(0, Region.Right - 1)
                ImageEndX = Math.Min(ImageEndX, Images(LeadImageIdx).NbrCols - 1)

                ' Create a color matrix (ColorIDs can repeat, so basically
                ' we attempt to optimize for number recalculations)
                j = MultiAreaColorCal.ColorCalibrationIDs(i)
                If Not j = ColorCalID Then
                    ColorMatrix = GetColorMatrix(Images, MultiAreaColorCal.GetColorCalibration(j))
                End If
                ' ColorCalID is saved before j is reused below as the filter index, so the next
                ' area's test compares calibration IDs and not a filter position.
                ColorCalID = j

                ' Apply these colors to the specified area
                For pX = ImageStartX To ImageEndX
                    For pY = ImageStartY To ImageEndY
                        For j = 1 To cNbrFilterWheelPositions
                            If Not Images(j) Is Nothing Then
                                ' Contributions are added and X, Y and Z are not reset between
                                ' areas, so a pixel inside two areas holds the sum of both areas'
                                ' results.
                                X(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(1, j)
                                Y(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(2, j)
                                Z(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(3, j)
                                ' HasPixelData marks the pixels that at least one area has filled;
                                ' the base-calibration pass below skips them.
                                HasPixelData(pX, pY) = True
                            End If
                        Next
                    Next
                Next
            Next

            ' Now set uncalibrated pixels to BaseColorCalID (and use the baseMultipliers)
            ColorMatrix = GetColorMatrix(Images, MultiAreaColorCal.GetColorCalibration(MultiAreaColorCal.BaseColorCalID))
            For pX = 0 To Images(LeadImageIdx).NbrCols - 1
                For pY = 0 To Images(LeadImageIdx).NbrRows - 1
                    If Not HasPixelData(pX, pY) Then
                        For j = 1 To cNbrFilterWheelPositions
                            If Not Images(j) Is Nothing Then
                                X(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(1, j)
                                Y(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(2, j)
                                Z(pX, pY) += Images(j).GetPixel(pX, pY) * ColorMatrix.Matrix(3, j)
                            End If
                        Next
                    End If
                Next
            Next

            ' Normalize the Tristimulus image arrays
            NormalizeTristimulusArrays(X, Y, Z, mTrisX, mTrisY, mTrisZ, mTrisScaleFactor, 0.0F)
            mContent = MeasurementContentType.TriStimulus

        End If

        mMeasurementDateTime = CStr(Today) & " " & CStr(TimeOfDay)
    End Sub
    ''' <summary>
    ''' Looks up the calibration's matrix for these images and passes its raw entries to the
    ''' overload that takes a matrix; this overload has no normalization option.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal Images As RiImage(), ByVal ColorCal As ColorCalibration)
        Dim ColorMatrix As ColorMatrix = GetColorMatrix(Images, ColorCal)
        CreateMeasurement(Images, ColorMatrix.Matrix)

    End Sub
    Public Sub CreateMeasurement(ByVal Images As RiImageF(), ByVal ColorCal As ColorCalibration, Optional ByVal NormalizeColorMatrix As Boolean = False)
        Dim ColorMatrix As ColorMatrix = GetColorMatrix(Images, ColorCal)
        ' When NormalizeColorMatrix is set, the matrix is normalized before use; otherwise the
        ' calibration's entries are applied as they are.
        If NormalizeColorMatrix Then
            ColorMatrix.Normalize()
        End If
        CreateMeasurement(Images, ColorMatrix.Matrix)

    End Sub
    ''' <summary>
    ''' Same lookup and optional normalization as the overload above, but the matrix goes to
    ''' CreateMeasurementFast.
    ''' </summary>
    Public Sub CreateMeasurementFast(ByVal Images As RiImageF(), ByVal ColorCal As ColorCalibration, Optional ByVal NormalizeColorMatrix As Boolean = False)
        Dim ColorMatrix As ColorMatrix = GetColorMatrix(Images, ColorCal)
        If NormalizeColorMatrix Then
            ColorMatrix.Normalize()
        End If
        CreateMeasurementFast(Images, ColorMatrix.Matrix)

    End Sub

    Private Function GetColorMatrix(ByVal Images As RiImageBase(), ByVal ColorCal As ColorCalibration) As ColorMatrix
        ' The key of the images (by filter position from 1) through the filters the calibration
        ' uses, by ColorCalibration.ColorMatrixKey's rule: ND 1 at position 1, no image at position
        ' 2 and a filter the calibration does not use at position 3 give "200000". Images needs an
        ' entry for each filter position the calibration uses.
        Dim ColorFilters() As Boolean = ColorCal.ColorFilters
        ' The lambda returns -1 for a position beyond the calibration's filter list, a filter the
        ' calibration does not use, or a position with no image; otherwise it returns the image's
        ' ND position as an integer.
        Return ColorCal.GetColorMatrix(ColorCalibration.ColorMatrixKey(Function(position) If(position <= ColorFilters.GetUpperBound(0) AndAlso ColorFilters(position) AndAlso Images(position) IsNot Nothing, CInt(Images(position).FilterPositionND), -1)))
    End Function

    ''' <summary>
    ''' Keeps one image as a monochromatic Y plane, copying its pixel array and taking its
    ''' LuminanceScaleFactor unchanged.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal Image As RiImage)
        ReDim mTrisY(Image.NbrCols - 1, Image.NbrRows - 1)
        Array.Copy(Image.GetImageArray, mTrisY, Image.NbrCols * Image.NbrRows)
        SetMembersFromImage(Image)

        ' MeasurementBase members
        mTrisScaleFactor = Image.LuminanceScaleFactor

        mContent = MeasurementContentType.Monochromatic
        mMeasurementDateTime = CStr(Today) & " " & CStr(TimeOfDay)

        Dim FilterPosition As Integer

        For FilterPosition = 1 To cNbrFilterWheelPositions
            mImageStats(FilterPosition) = Nothing
        Next
        ' Every statistics slot is cleared and the image's statistics go into slot 1, whatever
        ' filter the image was taken through.
        mImageStats(1) = Image.ImageStatistics.Clone
    End Sub

    ''' <summary>
    ''' hImage holds native image handles indexed by TristimlusType, and a handle of zero counts as
    ''' absent.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal hImage() As Integer)
        Dim TristimulusIndex As TristimlusType

        Dim ImageInfo As RiImage20NoLead.ImageType
        Dim NbrTristimulusImages As Integer
        Dim Luminance(0, 0) As Single
        Dim ChromaX(0, 0) As Single
        Dim ChromaZ(0, 0) As Single

        Dim CalibrationScaleFactors() As Single
        Dim TristimulusMaxima() As Short
        Dim TrisScaleFactor As Single
        Dim ScaleFactor As Single

        ReDim CalibrationScaleFactors(2)
        ReDim TristimulusMaxima(2)


        ' First determine how many color format handles are present
        NbrTristimulusImages = 0
        For TristimulusIndex = TristimlusType.TrisX To TristimlusType.TrisZ
            If Not hImage(TristimulusIndex) = Nothing Then
                NbrTristimulusImages += 1
            End If
        Next

        Select Case NbrTristimulusImages
            Case 0
                MsgBox("Image Handles cannot be converted - all handles were zero")
            ' With exactly one non-zero handle, the TrisY handle is the one read.
            Case 1
                Resl = RiImage20NoLead.riGetImageInfo(ImageInfo, hImage(TristimlusType.TrisY))
                ' A negative LuxPerGray is made positive and divided by 1000; for example, -500
                ' becomes 0.5.
                If ImageInfo.LuxPerGray < 0 Then
                    ImageInfo.LuxPerGray = -ImageInfo.LuxPerGray / 1000.0F
                End If
                ReDim mTrisY(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))

                Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage(TristimlusType.TrisY), mTrisY(0, 0))
                ' The Y plane is rescaled so its maximum becomes 32767, and the scale factor is
                ' divided by the same amount, so a plane value times mTrisScaleFactor is
                ' unchanged. Example: maximum 1000 and LuxPerGray 0.2 give ScaleFactor 32.767, a
                ' stored maximum of 32767 and mTrisScaleFactor of about 0.0061, while 32767 ×
                ' 0.0061 is still about 200, the same as 1000 × 0.2.
                TristimulusMaxima(TristimlusType.TrisY) = FindMaxValue(mTrisY)
                ScaleFactor = 32767 / TristimulusMaxima(TristimlusType.TrisY)
                mTrisY = ScaleArray(mTrisY, ScaleFactor)
                mTrisScaleFactor = ImageInfo.LuxPerGray / ScaleFactor
            Case Else
                ' Initialize all scale factors to 0, and scale to luminance values
                ' This will be the scale factor for the tristimulus images
                TrisScaleFactor = 0

                For TristimulusIndex = TristimlusType.TrisX To TristimlusType.TrisZ
                    Resl = RiImage20NoLead.riGetImageInfo(ImageInfo, hImage(TristimulusIndex))

                    If ImageInfo.LuxPerGray < 0 Then
                        ImageInfo.LuxPerGray = -ImageInfo.LuxPerGray / 1000.0F
                    End If
                    CalibrationScaleFactors(TristimulusIndex) = ImageInfo.LuxPerGray

                    Select Case TristimulusIndex
                        Case TristimlusType.TrisX
                            ReDim mTrisX(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage(TristimulusIndex), mTrisX(0, 0))
                            TristimulusMaxima(TristimulusIndex) = FindMaxValue(mTrisX)

                        Case TristimlusType.TrisY
                            ReDim mTrisY(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage(TristimulusIndex), mTrisY(0, 0))
                            TristimulusMaxima(TristimulusIndex) = FindMaxValue(mTrisY)

                        Case TristimlusType.TrisZ
                            ReDim mTrisZ(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage(TristimulusIndex), mTrisZ(0, 0))
                            TristimulusMaxima(TristimulusIndex) = FindMaxValue(mTrisZ)
                    End Select

                    TrisScaleFactor = Math.Max(TristimulusMaxima(TristimulusIndex) * CalibrationScaleFactors(TristimulusIndex), TrisScaleFactor)
                Next

                mTrisScaleFactor = TrisScaleFactor / 32767.0F

                If mTrisScaleFactor > 0 Then
                    mTrisX = ScaleArray(mTrisX, CalibrationScaleFactors(TristimlusType.TrisX) / mTrisScaleFactor)
                    mTrisY = ScaleArray(mTrisY, CalibrationScaleFactors(TristimlusType.TrisY) / mTrisScaleFactor)
                    mTrisZ = ScaleArray(mTrisZ, CalibrationScaleFactors(TristimlusType.TrisZ) / mTrisScaleFactor)
                End If
        End Select

    End Sub
#End Region

#Region " Region-based Functions "

    ''' <summary>
    ''' Measurement Constructor using an array of RiImage objects.
    ''' </summary>
    ''' <param name="ImageArray"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ImageArray() As RiImage)
        Initialize()
    End Sub

    ''' <summary>
    ''' Color can be calculated in several different ways, depending upon the content of the image
    ''' Monochromatic images typically calculate color as TrisY centroid, while TriStimulus images
    ''' calculate the color by computing the xyz coordinates from the tristimulus images, averaging
    ''' over the region, and then calculating x,y and luminance
    ''' </summary>
    ''' <param name="Region"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetColor(ByVal Region As RegionOfInterest) As CIEColor
        ' The region computes its own color from this measurement's planes and content.
        Return Region.GetColor(Me)
    End Function

#End Region

#Region " Utility Procedures "
    ''' <summary>
    ''' Derived from SEMATECH-Based definition of mura
    ''' </summary>
    ''' <param name="Region"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSEMU(ByVal Region As RegionOfInterest) As Single
        Dim Result As Single
        Dim NbrPixels As Integer

        ' Average absolute luminance per pixel over the region.
        Result = Region.GetABSPixelSum(Me, NbrPixels).Lv / NbrPixels

        ' The pixel count becomes an area in square millimetres: ScaleFactorCol and ScaleFactorRow
        ' are metres per pixel, since GetImageHandle inverts them into pixels per metre, and each
        ' is multiplied by 1000. The average is then divided by 1.97 / area^0.33 + 0.72, and a
        ' zero area gives 0. Example: 1000 mm² gives a divisor of about 0.92.
        Dim dbNbrPixels As Double = NbrPixels * ScaleFactorCol * ScaleFactorRow * 1000.0F * 1000.0F
        Dim TunerFactor As Single
        TunerFactor = 0.0F
        If Not dbNbrPixels = 0 Then

            TunerFactor = Result / (1.97 / Math.Pow(dbNbrPixels, 0.33) + 0.72)
        End If
        Return TunerFactor
    End Function


#End Region

    ''' <summary>
    ''' Direct access to the single factor shared by all three planes; setting it changes what every
    ''' stored value means, without touching the planes.
    ''' </summary>
    Public Property TrisScaleFactor() As Single
        Get
            Return mTrisScaleFactor
        End Get
        Set(ByVal Value As Single)
            mTrisScaleFactor = Value
        End Set
    End Property

#Region " Interface Procedures "
    ''' <summary>
    ''' Only positive handles are read, and a non-zero result from riGetImageInfo leaves the planes
    ''' and factor unchanged. The Catch block ignores any exception, keeping whatever had already
    ''' been assigned. Content is not changed here.
    ''' </summary>
    Public Sub SetImageHandle(ByVal TristimlusIndex As TristimlusType, ByVal hImage As Integer)


        Dim ImageInfo As RiImage20NoLead.ImageType
        Dim ex As Exception
        If hImage > 0 Then
            Try
                Resl = RiImage20NoLead.riGetImageInfo(ImageInfo, hImage)
                If Resl = 0 Then
                    ' Every call overwrites the shared scale factor, so the handle set last
                    ' decides it for all three channels. Negative LuxPerGray values are made
                    ' positive and divided by 1000, as in CreateMeasurement.
                    If ImageInfo.LuxPerGray < 0 Then
                        ImageInfo.LuxPerGray = -ImageInfo.LuxPerGray / 1000.0F
                    End If
                    mTrisScaleFactor = ImageInfo.LuxPerGray
                    Select Case TristimlusIndex
                        Case TristimlusType.TrisX
                            ReDim mTrisX(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage, mTrisX(0, 0))

                        Case TristimlusType.TrisY
                            ReDim mTrisY(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage, mTrisY(0, 0))

                        Case TristimlusType.TrisZ
                            ReDim mTrisZ(CInt(ImageInfo.PelCols - 1), CInt(ImageInfo.PelRows - 1))
                            Resl = RiImage20NoLead.riHandleToShortSafeArrayNew(hImage, mTrisZ(0, 0))
                    End Select
                End If
            Catch ex
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds a native image header from this measurement's geometry: LuxPerGray is half the shared
    ''' scale factor, and pixels per metre are the reciprocals of the per-pixel scale factors. The
    ''' chosen plane is then copied into a new handle. A missing plane returns 0, and so does an
    ''' index outside X, Y and Z, because ImagePtr keeps its default.
    ''' </summary>
    Public Function GetImageHandle(ByVal TristimlusIndex As TristimlusType) As Integer
        Dim ImagePtr As Integer

        Dim ImageInfo As New RiImage20NoLead.ImageType

        ImageInfo.BinHoriz = mBinLevelCol
        ImageInfo.BinVert = mBinLevelRow

        ImageInfo.CenterCol = mCenterCol
        ImageInfo.CenterRow = mCenterRow

        ImageInfo.Exposure = 0

        ImageInfo.LuxPerGray = mTrisScaleFactor / 2.0F

        ImageInfo.PelsPerMeterX = 1.0F / mScaleFactorCol
        ImageInfo.PelsPerMeterY = 1.0F / mScaleFactorRow
        ImageInfo.SourceDistance = mDUTDistance
        ImageInfo.TotalPelValue = 0
        ImageInfo.MaxPelValue = 32767
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                If mTrisX Is Nothing Then
                    Return 0
                End If
                ' The center value averages a 2×2 block whose top-left corner is one column and
                ' one row before the center. Example: center (100, 50) averages columns 99 to 100
                ' and rows 49 to 50.
                ImageInfo.CenterPelValue = UnSafe.GetBlockAvg(mTrisX, New Rectangle(CInt(mCenterCol) - 1, CInt(mCenterRow) - 1, 2, 2))
                ImageArrayToHandle(mTrisX, ImageInfo, ImagePtr)

            Case TristimlusType.TrisY
                If mTrisY Is Nothing Then
                    Return 0
                End If
                ImageInfo.CenterPelValue = UnSafe.GetBlockAvg(mTrisY, New Rectangle(CInt(mCenterCol) - 1, CInt(mCenterRow) - 1, 2, 2))
                ImageArrayToHandle(mTrisY, ImageInfo, ImagePtr)

            Case TristimlusType.TrisZ
                If mTrisZ Is Nothing Then
                    Return 0
                End If
                ImageInfo.CenterPelValue = UnSafe.GetBlockAvg(mTrisZ, New Rectangle(CInt(mCenterCol) - 1, CInt(mCenterRow) - 1, 2, 2))
                ImageArrayToHandle(mTrisZ, ImageInfo, ImagePtr)

        End Select

        Return ImagePtr

    End Function
    Public Sub FillArea(ByVal Area As System.Drawing.Rectangle, ByVal RemovalMethod As RemoveHoleMethod)

        ' The Y plane is always filled; X and Z are filled only when the measurement holds
        ' tristimulus content.
        FriendFunctions.RemoveHoles(mTrisY, Area, RemovalMethod)

        If Content = MeasurementContentType.TriStimulus Then
            FriendFunctions.RemoveHoles(mTrisX, Area, RemovalMethod)
            FriendFunctions.RemoveHoles(mTrisZ, Area, RemovalMethod)
        End If
    End Sub

#End Region


#Region " Bmp creation "

    ''' <summary>
    ''' Create a thumbnail image of the current measurement
    ''' </summary>
    ''' <param name="Size">Defines the size of the 'longest' dimension</param>
    ''' <param name="WhiteBackground"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateThumbNail(ByVal Size As Integer, ByVal WhiteBackground As Boolean) As Bitmap
        Dim ThumbNailColumns As Integer
        Dim ThumbNailRows As Integer

        ' The longer side gets Size and the other side keeps the aspect ratio, with CInt rounding.
        ' Example: 1000 × 500 with Size 100 gives 100 × 50 and a binning factor of 10 × 10.
        If Me.NbrCols > Me.NbrRows Then
            ThumbNailColumns = Size
            ThumbNailRows = CInt((Size * Me.NbrRows) / Me.NbrCols)
        Else
            ThumbNailRows = Size
            ThumbNailColumns = CInt((Size * Me.NbrCols) / Me.NbrRows)
        End If

        ' Binning factors are truncated and never less than 1, so a measurement smaller than Size
        ' is not enlarged.
        Dim BinningFactor As New Size(Math.Max(1, CInt(Math.Truncate(NbrCols / ThumbNailColumns))), Math.Max(1, CInt(Math.Truncate(NbrRows / ThumbNailRows))))

        Dim ThumbNailY, ThumbNailX, ThumbNailZ As Short(,)
        Dim ThumbNailMeasurement As Measurement

        'Create the thumbnail
        ThumbNailY = ImageProcessUnSafe.BinImage(Me.GetTristimulusArray(TristimlusType.TrisY), BinningFactor)
        ThumbNailX = Nothing
        ThumbNailZ = Nothing

        If Me.mContent = MeasurementContentType.TriStimulus Then
            ThumbNailX = ImageProcessUnSafe.BinImage(Me.GetTristimulusArray(TristimlusType.TrisX), BinningFactor)
            ThumbNailZ = ImageProcessUnSafe.BinImage(Me.GetTristimulusArray(TristimlusType.TrisZ), BinningFactor)
        End If

        ' For a monochromatic measurement, X and Z stay Nothing. The thumbnail keeps the source's
        ' scale factor and is drawn with sRGB D65, unit channel factors, gamma 1 and no gray-level
        ' array.
        ThumbNailMeasurement = New Measurement(ThumbNailX, ThumbNailY, ThumbNailZ, Me.TrisScaleFactor)

        Dim FactorRGBnull(2) As Single
        FactorRGBnull(0) = 1
        FactorRGBnull(1) = 1
        FactorRGBnull(2) = 1

        Dim GrayLevelArray(,) As Byte = Nothing
        Return ThumbNailMeasurement.CreateBitmapTrueColor(TransformMethod.sRGB_D65, FactorRGBnull, WhiteBackground, 1.0F, False, GrayLevelArray)

    End Function

    Public Overloads Overrides Function CreateBitmapTrueColor(ByVal TransformMethod As MeasurementBase.TransformMethod, ByVal RGBFactor() As Single, ByVal WhiteBackground As Boolean, ByVal GammaFactor As Single, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap

        Dim StdDev As Single
        Dim Factor As Single



        'First set the color proc, based on whether the image is monochromatic or TriStimulus
        If mContent = MeasurementBase.MeasurementContentType.Monochromatic Then
            ' Monochromatic content is drawn as a false-color luminance map, and none of the
            ' true-color code below runs for it.
            Return CreateBitmapFalseColor(WhiteBackground, False, False, FalseColorOptions.SymmetricOG100, Nothing, Nothing, 0, 0, QuantityEnum.Luminance, BuildGrayLevelArray, GrayLevelArray)
        End If

        Dim Bmp As Bitmap = New Bitmap(Me.NbrCols, Me.NbrRows, PixelFormat.Format24bppRgb)
        Dim BmpRect As New Rectangle(0, 0, Bmp.Width, Bmp.Height)
        Dim BmpPropertyData As BitmapData = Bmp.LockBits(BmpRect, ImageLockMode.ReadWrite, Bmp.PixelFormat)
        Dim ScanPtr As IntPtr = BmpPropertyData.Scan0

        Dim BytesPerRow, BytesInBmp As Integer
        BytesInBmp = BmpPropertyData.Stride * Bmp.Height

        Dim BmpByte() As Byte
        ReDim BmpByte(BytesInBmp - 1)
        ' BytesPerRow holds only the padding at the end of each row, not the row length. Example:
        ' width 10 uses 30 bytes, and a stride of 32 leaves 2 bytes of padding.
        BytesPerRow = BmpPropertyData.Stride - (Bmp.Width * 3)


        Dim sRGBMatrix As New sRGBMatrix(TransformMethod, sRGBMatrix.SRGBTransformType.XYZtoRGB)
        Dim ConvMatrix = sRGBMatrix.C

        'First, define the top and bottom pixel values
        Dim NbrPixels, TopIgnore As Integer

        NbrPixels = Math.Max((mTrisX.GetUpperBound(0) + 1) * (mTrisX.GetUpperBound(1) + 1), Math.Max((mTrisY.GetUpperBound(0) + 1) * (mTrisY.GetUpperBound(1) + 1), (mTrisZ.GetUpperBound(0) + 1) * (mTrisZ.GetUpperBound(1) + 1)))
        TopIgnore = Math.Max(Math.Min(CInt(NbrPixels * TopIgnoreFactor), MaxIgnore), MinIgnore)

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        ' Factor is the largest mean + 3σ of the three planes, and every value is divided by it,
        ' so that level maps to 1. Example: Y with mean 1000 and σ 200 gives 1600.
        StdDev = 3.0F
        Dim Average As Single
        Dim MaxPixel As Single

        MaxPixel = StdDev * UnSafe.CalcStdDev(mTrisX, Average)
        MaxPixel += Average
        Factor = MaxPixel

        MaxPixel = StdDev * UnSafe.CalcStdDev(mTrisY, Average)
        MaxPixel += Average

        Factor = Math.Max(Factor, MaxPixel)

        MaxPixel = StdDev * UnSafe.CalcStdDev(mTrisZ, Average)
        MaxPixel += Average

        Factor = Math.Max(Factor, MaxPixel)

        sw.Stop()
        Console.WriteLine("Elapsed Time For Each: " & sw.ElapsedMilliseconds.ToString())

        Dim FactorNormalized As Single = 1.0F / Factor

        ' The gray-level array stays empty unless the caller asked for it.
        Dim LocalGrayLevelArray(-1, -1) As Byte
        If BuildGrayLevelArray Then ReDim LocalGrayLevelArray(NbrCols - 1, NbrRows - 1)

        'Process the color conversion row by row in parallel
        Parallel.For(0, mTrisY.GetUpperBound(1) + 1,
            Sub(Row As Integer)
                ' One row of the bitmap: the same colour conversion as MeasurementBase's true-colour
                ' bitmap, on the gray planes scaled by FactorNormalized.
                Dim RGB(2) As Double
                Dim RGBByte(2) As Byte
                ' A row starts at Row × stride, because width × 3 plus the padding equals the
                ' stride. Each row therefore writes its own range of bytes and its own gray-level
                ' cells, and RGB and RGBByte are declared inside the lambda, so parallel rows
                ' share no writable state.
                Dim BufferIndex As Integer = Row * (Bmp.Width * 3 + BytesPerRow)
                For Col As Integer = 0 To mTrisY.GetUpperBound(0)
                    Dim X As Single = mTrisX(Col, Row) * FactorNormalized
                    Dim Y As Single = mTrisY(Col, Row) * FactorNormalized
                    Dim Z As Single = mTrisZ(Col, Row) * FactorNormalized
                    ' Gamma scales all three components by max(X, Y, Z)^(gamma − 1), which keeps
                    ' their ratios. Example: gamma 0.5 and a maximum of 0.25 give a multiplier of
                    ' 2. Gamma values of 1 or 0, and pixels with Y at or below zero, skip this
                    ' step.
                    If (GammaFactor <> 1.0F) And (GammaFactor <> 0) And Y > 0 Then
                        Dim adj As Single = CType(Math.Max(X, Math.Max(Y, Z)) ^ (GammaFactor - 1.0F), Single)
                        X = adj * X
                        Y = adj * Y
                        Z = adj * Z
                    End If
                    X = Math.Max(X, 0)
                    Z = Math.Max(Z, 0)
                    ' The gray level is normalized Y times 255, clamped to 0–255.
                    If BuildGrayLevelArray Then LocalGrayLevelArray(Col, Row) = CByte(Math.Max(Math.Min(Y * 255, 255), 0))
                    For i As Integer = 0 To 2
                        ' A negative Y makes the pixel black before the transfer curve is applied;
                        ' negative X and Z were already clipped to zero.
                        If Y < 0 Then
                            RGB(i) = 0
                        Else
                            RGB(i) = ConvMatrix(i, 0) * X + ConvMatrix(i, 1) * Y + ConvMatrix(i, 2) * Z
                        End If
                        ' Only sRGB_D65 applies the sRGB transfer curve, where 0.4166 stands in
                        ' for 1/2.4. Example: linear 0.5 becomes about 0.735, which is byte 188
                        ' with a channel factor of 1.
                        If TransformMethod = MeasurementBase.TransformMethod.sRGB_D65 Then
                            If RGB(i) <= 0.0031308 Then
                                RGB(i) = 12.92 * RGB(i)
                            Else
                                RGB(i) = 1.055 * (RGB(i) ^ 0.4166) - 0.055
                            End If
                        End If
                        ' RGBFactor scales each channel separately before the value is clamped to
                        ' 0–255; CByte rounds it.
                        RGBByte(i) = CByte(Math.Min(Math.Max(255.0 * RGB(i) * RGBFactor(i), 0.0), 255.0))
                    Next
                    ' With WhiteBackground set, pure black pixels are painted LightSteelBlue.
                    If WhiteBackground AndAlso (CInt(RGBByte(0)) + RGBByte(1) + RGBByte(2)) = 0 Then
                        RGBByte(0) = Color.LightSteelBlue.R
                        RGBByte(1) = Color.LightSteelBlue.G
                        RGBByte(2) = Color.LightSteelBlue.B
                    End If
                    ' Bitmap bytes run blue, green, red.
                    BmpByte(BufferIndex) = RGBByte(2)
                    BmpByte(BufferIndex + 1) = RGBByte(1)
                    BmpByte(BufferIndex + 2) = RGBByte(0)
                    BufferIndex += 3
                Next
            End Sub)

        ' GrayLevelArray is assigned only when it was built; otherwise the caller's array is left
        ' untouched.
        If BuildGrayLevelArray Then GrayLevelArray = LocalGrayLevelArray

        ' The whole buffer, padding included, is copied into the locked bits in one call, and the
        ' bits are unlocked before the bitmap is returned.
        Marshal.Copy(BmpByte, 0, ScanPtr, BytesInBmp)

        Bmp.UnlockBits(BmpPropertyData)
        Return Bmp

    End Function

#End Region

End Class
