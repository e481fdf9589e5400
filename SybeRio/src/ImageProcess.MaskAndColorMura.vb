' Masks the tristimulus planes of measurements and detects coloured non-uniformity blobs. Each
' Mask overload decides from Content which planes to process, runs each one through
' ImageProcessUnSafe.MaskImage with either a mask image or a rectangle, and returns a CloneBase
' copy that carries the new arrays. FindColorMuraBlobs works in stages. It first settles the
' reference colour and splits the chromaticity plane around it into six hue sectors bounded by six
' colour points. It then writes a colour code for every pixel that is bright enough and different
' enough, turns each requested colour's codes into blobs measured on a colour-difference map, and
' finally attaches contours to them. The method returns the difference map and hands back blobs,
' reference and colour list through ByRef parameters.
Imports System.Drawing
Imports SybeRioCS

Partial Public Class ImageProcess

#Region "Masking"

    ''' <summary>
    ''' Masks a float measurement with another measurement's planes. Y is always masked. X and Z are
    ''' produced only when Measurement holds full tristimulus content; otherwise they stay Nothing
    ''' and the result carries only Y. When the mask has no X and Z, its Y plane is used as the mask
    ''' for all three planes, so a luminance-only mask can still mask a tristimulus measurement.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal MaskMeasurement As MeasurementF, Optional ByVal Inverse As Boolean = False) As MeasurementF

        Dim trisYArr(,) As Single = Nothing
        Dim trisXArr(,) As Single = Nothing
        Dim trisZArr(,) As Single = Nothing

        ' rect is never assigned in this method, so every MaskImage call below receives the same
        ' default Rectangle value.
        Dim rect As Rectangle

        trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), rect, Inverse)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If MaskMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), rect, Inverse)
                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), rect, Inverse)

            Else
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), rect, Inverse)
                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), rect, Inverse)
            End If

        End If

        ' The output starts from CloneBase and then takes the masked arrays. Properties copied by
        ' CloneBase therefore survive, while the pixel planes come from the masking step.
        Dim measurementOut As MeasurementF = Measurement.CloneBase()
        measurementOut.SetTristimulusArrays(trisXArr, trisYArr, trisZArr)
        Return measurementOut

    End Function

    ''' <summary>
    ''' Short-integer overload that uses one mask array for every plane. The same Content check
    ''' decides whether X and Z are masked or left Nothing.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As Measurement, ByVal MaskArr(,) As Short, Optional ByVal Inverse As Boolean = False) As Measurement

        Dim trisYArr(,) As Short = Nothing
        Dim trisXArr(,) As Short = Nothing
        Dim trisZArr(,) As Short = Nothing

        Dim rect As Rectangle

        trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), MaskArr, rect, Inverse)

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskArr, rect, Inverse)
            trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskArr, rect, Inverse)
        End If

        Dim measurementOut As Measurement = Measurement.CloneBase()
        ' The clone's own TrisScaleFactor is passed back in, so the scale used with the Short
        ' values stays what CloneBase gave it.
        measurementOut.SetTristimulusArrays(trisXArr, trisYArr, trisZArr, measurementOut.TrisScaleFactor)
        Return measurementOut

    End Function


    ''' <summary>
    ''' Single-precision counterpart of the Short overload. Unlike that overload,
    ''' SetTristimulusArrays takes no scale factor here.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal MaskArr(,) As Single, Optional ByVal Inverse As Boolean = False) As MeasurementF

        Dim trisYArr(,) As Single = Nothing
        Dim trisXArr(,) As Single = Nothing
        Dim trisZArr(,) As Single = Nothing

        Dim rect As Rectangle

        trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), MaskArr, rect, Inverse)

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskArr, rect, Inverse)
            trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskArr, rect, Inverse)
        End If

        Dim measurementOut As MeasurementF = Measurement.CloneBase()
        measurementOut.SetTristimulusArrays(trisXArr, trisYArr, trisZArr)

        Return measurementOut
    End Function

    ''' <summary>
    ''' Rectangle-based masking of a Short measurement. A MaskType other than the two handled leaves
    ''' all three arrays Nothing, so the returned clone has no pixel planes.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As Measurement, ByVal Rect As Rectangle, ByVal MaskType As RectangularMaskEnum) As Measurement

        Dim trisYArr(,) As Short = Nothing
        Dim trisXArr(,) As Short = Nothing
        Dim trisZArr(,) As Short = Nothing

        If MaskType = RectangularMaskEnum.InsideRectangle Then

            ' InsideRectangle hands Rect to MaskImage unchanged.
            trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Rect)

            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Rect)
                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Rect)
            End If

        ElseIf MaskType = RectangularMaskEnum.OutsideRectangle Then

            ' The outside case is built from four bands around Rect, fed to MaskImage in turn.
            ' Example: 100 columns by 80 rows with Rect at (20,10), size 30x40, gives Right = 50
            ' and Bottom = 50. The bands are then top (0,0,99,10), bottom (0,50,99,29), left
            ' (0,10,20,40) and right (50,10,49,40).
            Dim rectT As New Rectangle(0, 0, Measurement.NbrCols - 1, Rect.Top)
            Dim rectB As New Rectangle(0, Rect.Bottom, Measurement.NbrCols - 1, Measurement.NbrRows - 1 - Rect.Bottom)
            Dim rectL As New Rectangle(0, Rect.Top, Rect.Left, Rect.Height)
            Dim rectR As New Rectangle(Rect.Right, Rect.Top, Measurement.NbrCols - 1 - Rect.Right, Rect.Height)

            ' Only the first call reads the measurement's plane. Each later call works on the
            ' array returned by the one before, so the four bands add up to one result.
            trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), rectT)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectB)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectL)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectR)

            ' X and Z repeat the same four-band chain as Y, so all planes are masked the same way.
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), rectT)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectB)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectL)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectR)

                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), rectT)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectB)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectL)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectR)
            End If
        End If

        Dim measurementOut As Measurement = Measurement.CloneBase()
        measurementOut.SetTristimulusArrays(trisXArr, trisYArr, trisZArr, measurementOut.TrisScaleFactor)
        Return measurementOut
    End Function

    ''' <summary>
    ''' Single-precision twin of the rectangle overload above. It uses the same band layout and
    ''' gives the same empty result for an unhandled MaskType.
    ''' </summary>
    Public Shared Function Mask(ByVal Measurement As MeasurementF, ByVal Rect As Rectangle, ByVal MaskType As RectangularMaskEnum) As MeasurementF

        Dim trisYArr(,) As Single = Nothing
        Dim trisXArr(,) As Single = Nothing
        Dim trisZArr(,) As Single = Nothing

        If MaskType = RectangularMaskEnum.InsideRectangle Then

            trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Rect)

            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Rect)
                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Rect)
            End If

        ElseIf MaskType = RectangularMaskEnum.OutsideRectangle Then

            ' Same band geometry as the Short overload; a change to one should be mirrored in the
            ' other.
            Dim rectT As New Rectangle(0, 0, Measurement.NbrCols - 1, Rect.Top)
            Dim rectB As New Rectangle(0, Rect.Bottom, Measurement.NbrCols - 1, Measurement.NbrRows - 1 - Rect.Bottom)
            Dim rectL As New Rectangle(0, Rect.Top, Rect.Left, Rect.Height)
            Dim rectR As New Rectangle(Rect.Right, Rect.Top, Measurement.NbrCols - 1 - Rect.Right, Rect.Height)

            trisYArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), rectT)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectB)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectL)
            trisYArr = ImageProcessUnSafe.MaskImage(trisYArr, rectR)

            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                trisXArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), rectT)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectB)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectL)
                trisXArr = ImageProcessUnSafe.MaskImage(trisXArr, rectR)

                trisZArr = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), rectT)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectB)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectL)
                trisZArr = ImageProcessUnSafe.MaskImage(trisZArr, rectR)
            End If
        End If

        Dim measurementOut As MeasurementF = Measurement.CloneBase()
        measurementOut.SetTristimulusArrays(trisXArr, trisYArr, trisZArr)
        Return measurementOut
    End Function


#End Region

#Region "Color Mura"

    ''' <summary>
    ''' Finds coloured blobs and returns a map of each pixel's colour difference from the reference.
    ''' Reference and BlobColorEnumList are ByRef and may be replaced. BlobList is appended to, not
    ''' cleared, so blobs already in it stay and take part in the contour assignment at the end.
    ''' ColorDifferenceThreshold is indexed by BlobColorEnum values and needs an entry for each
    ''' colour from Red to Yellow.
    ''' </summary>
    Public Shared Function FindColorMuraBlobs(ByVal Measurement As MeasurementF, ByVal Rectangle As Rectangle, ByVal MinBlobSize As Integer, ByVal LuminanceThreshold As Single, ByVal ReferenceColorSpace As CIEColorSpace, ByVal ColorPoints() As CIEColor, ByVal ReferenceMethod As ImageProcess.ReferenceEnum, ByRef Reference As CIEColor, ByVal ColorSpace As ImageProcess.ColorMuraSpace, ByVal ColorDifferenceThreshold() As Single, ByRef BlobColorEnumList As List(Of BlobColorEnum), ByRef BlobList As List(Of DefectBase), ByVal ColorScaleFactor As Single, ByVal LowerBlobPercentile As Single, ByVal UpperBlobPercentile As Single) As MeasurementF

        ' An empty or missing colour list means every colour from Red to White. Because the
        ' parameter is ByRef, the caller receives the filled list.
        If BlobColorEnumList Is Nothing OrElse BlobColorEnumList.Count = 0 Then
            BlobColorEnumList = New List(Of BlobColorEnum)
            For i As BlobColorEnum = BlobColorEnum.Red To BlobColorEnum.White
                BlobColorEnumList.Add(i)
            Next
        End If

        ' Lookup table indexed by the enum value and eight slots wide. It lets the per-pixel test
        ' at the end check whether a colour was requested without searching the list.
        Dim colorEnumList(7) As Boolean
        For Each colorEnum As BlobColorEnum In BlobColorEnumList
            colorEnumList(colorEnum) = True
        Next


        ' Fill colours for blob overlays; the pen colours further down are a separate set.
        Dim redDefectColor As Color = Color.Firebrick
        Dim greenDefectColor As Color = Color.Green
        Dim blueDefectColor As Color = Color.Blue
        Dim cyanDefectColor As Color = Color.Cyan
        Dim magentaDefectColor As Color = Color.Violet
        Dim yellowDefectColor As Color = Color.Goldenrod
        Dim whiteDefectColor As Color = Color.White


        Dim colorRed As CIEColor
        Dim colorGreen As CIEColor
        Dim colorBlue As CIEColor
        Dim colorCyan As CIEColor
        Dim colorMagenta As CIEColor
        Dim colorYellow As CIEColor

        ' The caller's points are used only when exactly six are given (upper bound 5), in the
        ' order red, green, blue, cyan, yellow, magenta. Otherwise built-in defaults apply.
        If ColorPoints Is Nothing OrElse ColorPoints.GetUpperBound(0) <> 5 Then
            colorRed = New CIEColor(0.55, 0.177)
            colorGreen = New CIEColor(0.52, 0.478)
            colorBlue = New CIEColor(0.334, 0.658)
            colorCyan = New CIEColor(0.0088, 0.537)
            colorYellow = New CIEColor(0.07, 0.2)
            colorMagenta = New CIEColor(0.256, 0.04)
        Else
            colorRed = ColorPoints(0)
            colorGreen = ColorPoints(1)
            colorBlue = ColorPoints(2)
            colorCyan = ColorPoints(3)
            colorYellow = ColorPoints(4)
            colorMagenta = ColorPoints(5)
        End If

        Dim pointRed As PointF
        Dim pointGreen As PointF
        Dim pointBlue As PointF
        Dim pointCyan As PointF
        Dim pointMagenta As PointF
        Dim pointYellow As PointF

        ' The points are projected into the same 2-D plane used for the reference and pixel
        ' vectors: x,y or u,v. For User, ReferenceColorSpace chooses the plane.
        Select Case ColorSpace
            Case ImageProcess.ColorMuraSpace.CIE31xy
                pointRed = New PointF(colorRed.Cx, colorRed.Cy)
                pointGreen = New PointF(colorGreen.Cx, colorGreen.Cy)
                pointBlue = New PointF(colorBlue.Cx, colorBlue.Cy)
                pointCyan = New PointF(colorCyan.Cx, colorCyan.Cy)
                pointYellow = New PointF(colorYellow.Cx, colorYellow.Cy)
                pointMagenta = New PointF(colorMagenta.Cx, colorMagenta.Cy)

            Case ImageProcess.ColorMuraSpace.CIE76uv
                pointRed = New PointF(colorRed.u, colorRed.v)
                pointGreen = New PointF(colorGreen.u, colorGreen.v)
                pointBlue = New PointF(colorBlue.u, colorBlue.v)
                pointCyan = New PointF(colorCyan.u, colorCyan.v)
                pointYellow = New PointF(colorYellow.u, colorYellow.v)
                pointMagenta = New PointF(colorMagenta.u, colorMagenta.v)

            Case ImageProcess.ColorMuraSpace.User
                Select Case ReferenceColorSpace
                    Case ImageProcess.CIEColorSpace.CIE31xy
                        pointRed = New PointF(colorRed.Cx, colorRed.Cy)
                        pointGreen = New PointF(colorGreen.Cx, colorGreen.Cy)
                        pointBlue = New PointF(colorBlue.Cx, colorBlue.Cy)
                        pointCyan = New PointF(colorCyan.Cx, colorCyan.Cy)
                        pointYellow = New PointF(colorYellow.Cx, colorYellow.Cy)
                        pointMagenta = New PointF(colorMagenta.Cx, colorMagenta.Cy)

                    Case ImageProcess.CIEColorSpace.CIE76uv
                        pointRed = New PointF(colorRed.u, colorRed.v)
                        pointGreen = New PointF(colorGreen.u, colorGreen.v)
                        pointBlue = New PointF(colorBlue.u, colorBlue.v)
                        pointCyan = New PointF(colorCyan.u, colorCyan.v)
                        pointYellow = New PointF(colorYellow.u, colorYellow.v)
                        pointMagenta = New PointF(colorMagenta.u, colorMagenta.v)
                End Select
        End Select


        ' A user-defined reference given without a value falls back to the image average.
        If ReferenceMethod = ReferenceEnum.UserDefined And Reference Is Nothing Then
            ReferenceMethod = ReferenceEnum.Average
        End If

        ' For UserDefined with a supplied Reference neither case runs, so the caller's colour is
        ' kept. DeviceCenter samples a region 0.1 by 0.1 in relative units, placed at relative
        ' location (0.5, 0.5).
        Select Case ReferenceMethod
            Case ReferenceEnum.DeviceCenter
                Dim roiROI As New ROIRectangle(DistanceScaleType.Relative, 0.1, 0.1)
                roiROI.LocationDistanceScale = DistanceScaleType.Relative
                roiROI.Location = New PointF(0.5, 0.5)
                Reference = Measurement.GetColor(roiROI)

            Case ReferenceEnum.Average
                Reference = Measurement.GetAverageColor()
        End Select

        ' Prefix for blob labels. It names the difference metric and is put in front of each
        ' rounded blob value.
        Dim referencePrefix As String = ""

        Dim referencePoint As Vector
        Dim redPoint As Vector
        Dim greenPoint As Vector
        Dim bluePoint As Vector
        Dim cyanPoint As Vector
        Dim magentaPoint As Vector
        Dim yellowPoint As Vector

        referencePoint = Nothing

        Select Case ColorSpace
            Case ImageProcess.ColorMuraSpace.CIE31xy
                referencePoint = New Vector(Reference.Cx, Reference.Cy)
                referencePrefix = "dxy = "

            Case ImageProcess.ColorMuraSpace.CIE76uv
                referencePoint = New Vector(Reference.u, Reference.v)
                referencePrefix = "du'v' = "

            Case ImageProcess.ColorMuraSpace.User
                Select Case ReferenceColorSpace
                    Case ImageProcess.CIEColorSpace.CIE31xy
                        referencePoint = New Vector(Reference.Cx, Reference.Cy)
                    Case ImageProcess.CIEColorSpace.CIE76uv
                        referencePoint = New Vector(Reference.u, Reference.v)
                End Select
                referencePrefix = "dL*a*b* = "
        End Select

        ' Each colour point becomes a direction from the reference. Normalising keeps only the
        ' direction, since only angles are compared below.
        redPoint = New Vector(pointRed) - referencePoint
        greenPoint = New Vector(pointGreen) - referencePoint
        bluePoint = New Vector(pointBlue) - referencePoint
        cyanPoint = New Vector(pointCyan) - referencePoint
        yellowPoint = New Vector(pointYellow) - referencePoint
        magentaPoint = New Vector(pointMagenta) - referencePoint

        redPoint.Normalize()
        greenPoint.Normalize()
        bluePoint.Normalize()
        cyanPoint.Normalize()
        yellowPoint.Normalize()
        magentaPoint.Normalize()

        ' Angles are measured from the positive first axis, and negative results are raised by 2π.
        ' That makes all six boundary angles non-negative and comparable with the pixel angle,
        ' which is computed the same way.
        Dim startVector As New Vector(1, 0)

        ' The six points form three pairs of boundaries, whatever the variable names say: "Red" is
        ' the red and green points, "Green" is the blue and cyan points, and "Blue" is the yellow
        ' and magenta points. The gaps between pairs become the in-between sectors in the
        ' classification loop.
        Dim startAngleRed As Double = Vector.AngleBetween(startVector, redPoint)
        Dim endAngleRed As Double = Vector.AngleBetween(startVector, greenPoint)
        If startAngleRed < 0 Then startAngleRed += 2 * Math.PI
        If endAngleRed < 0 Then endAngleRed += 2 * Math.PI

        Dim startAngleGreen As Double = Vector.AngleBetween(startVector, bluePoint)
        Dim endAngleGreen As Double = Vector.AngleBetween(startVector, cyanPoint)
        If startAngleGreen < 0 Then startAngleGreen += 2 * Math.PI
        If endAngleGreen < 0 Then endAngleGreen += 2 * Math.PI

        Dim startAngleBlue As Double = Vector.AngleBetween(startVector, yellowPoint)
        Dim endAngleBlue As Double = Vector.AngleBetween(startVector, magentaPoint)
        If startAngleBlue < 0 Then startAngleBlue += 2 * Math.PI
        If endAngleBlue < 0 Then endAngleBlue += 2 * Math.PI

        Dim nbrCols As Integer = Measurement.NbrCols
        Dim nbrRows As Integer = Measurement.NbrRows
        Dim nbrPixels As Integer = nbrCols * nbrRows
        Dim pixelVector As New Vector(2)
        ' Colour-difference map indexed (column, row). It stays 0 for pixels skipped by the
        ' luminance test.
        Dim colorDiffArr(nbrCols - 1, nbrRows - 1) As Single


        ' Pen colours for outlines and labels. Blue is replaced by LightBlue when the pens are
        ' chosen.
        Dim colorDefectRed As Color = Color.Red
        Dim colorDefectGreen As Color = Color.Lime
        Dim colorDefectBlue As Color = Color.Blue
        Dim colorDefectCyan As Color = Color.Cyan
        Dim colorDefectMagenta As Color = Color.Magenta
        Dim colorDefectYellow As Color = Color.FromArgb(255, 255, 0)
        Dim colorDefectWhite As Color = Color.White

        'Create blobArr
        Dim blobMeasurement As New Measurement(Measurement.CloneBase)
        ' Label image, also indexed (column, row). Each classified pixel receives its colour's
        ' enum value as a Short; all others keep 0.
        Dim blobArr(nbrCols - 1, nbrRows - 1) As Short
        ' blobArr is read directly again in the per-colour pass, so this relies on SetPixel
        ' writing into the array handed over here.
        blobMeasurement.SetTristimulusArrays(Nothing, blobArr, Nothing, 1)

        ' With no luminance threshold, maxLuminance stays 0. The cut-off below is then 0, so only
        ' pixels with negative Lv are skipped.
        Dim maxLuminance As Single = 0
        If LuminanceThreshold > 0 Then
            ' maxLuminance comes from a 3x3-neighbourhood search over the full image, and the
            ' threshold is a percentage of it. Example: LuminanceThreshold 10 with maxLuminance
            ' 500 skips pixels under 50.
            Measurement.FindMinMax(1, New Size(3, 3), New Rectangle(0, 0, nbrCols, nbrRows), maxLuminance, Nothing, Nothing, Nothing)
        End If

        ' The smallest threshold from Red to Yellow serves as an early cut-off, so pixels that
        ' cannot pass any colour's own threshold skip the angle work. Example: thresholds 0.01,
        ' 0.005 and 0.02 give 0.005. A pixel at 0.003 is skipped here; one at 0.007 is classified
        ' and then checked against its own colour's threshold.
        Dim minColorDefThreshold As Single = ColorDifferenceThreshold(BlobColorEnum.Red)
        For colorIndex As BlobColorEnum = BlobColorEnum.Red To BlobColorEnum.Yellow
            If ColorDifferenceThreshold(colorIndex) < minColorDefThreshold Then
                minColorDefThreshold = ColorDifferenceThreshold(colorIndex)
            End If
        Next


        ' colorDiffArr is filled for every pixel that passes the luminance test, before the region
        ' check. The returned map therefore covers the whole image, while only pixels inside
        ' Rectangle are classified.
        For y As Integer = 0 To nbrRows - 1
            For x As Integer = 0 To nbrCols - 1

                Dim pixelColor As CIEColor = Measurement.GetColor(x, y)

                If pixelColor.Lv < LuminanceThreshold / 100 * maxLuminance Then
                    Continue For
                End If

                Dim deltaEColor As Single

                ' Each branch writes the difference and applies the early cut-off. It then loads
                ' the pixel's coordinates into the reused pixelVector, in the same plane as
                ' referencePoint.
                Select Case ColorSpace
                    Case ImageProcess.ColorMuraSpace.CIE31xy
                        deltaEColor = pixelColor.DeltaCxCy(Reference)
                        colorDiffArr(x, y) = deltaEColor
                        If deltaEColor < minColorDefThreshold Then
                            Continue For
                        End If

                        pixelVector.C(0) = pixelColor.Cx
                        pixelVector.C(1) = pixelColor.Cy

                    Case ImageProcess.ColorMuraSpace.CIE76uv
                        deltaEColor = pixelColor.DeltaUV(Reference)
                        colorDiffArr(x, y) = deltaEColor
                        If deltaEColor < minColorDefThreshold Then
                            Continue For
                        End If

                        pixelVector.C(0) = pixelColor.u
                        pixelVector.C(1) = pixelColor.v

                    Case ImageProcess.ColorMuraSpace.User
                        ' For User, the difference comes from the CIEColor default member called
                        ' with the reference.
                        deltaEColor = pixelColor(Reference)
                        colorDiffArr(x, y) = deltaEColor
                        If deltaEColor < minColorDefThreshold Then
                            Continue For
                        End If

                        Select Case ReferenceColorSpace
                            Case ImageProcess.CIEColorSpace.CIE31xy
                                pixelVector.C(0) = pixelColor.Cx
                                pixelVector.C(1) = pixelColor.Cy
                            Case ImageProcess.CIEColorSpace.CIE76uv
                                pixelVector.C(0) = pixelColor.u
                                pixelVector.C(1) = pixelColor.v
                        End Select
                End Select

                ' The bounds are inclusive on both sides, so a pixel at Rectangle.Right or
                ' Rectangle.Bottom is still classified.
                If x < Rectangle.Left Or x > Rectangle.Right Or y < Rectangle.Top Or y > Rectangle.Bottom Then
                    Continue For
                End If

                ' The pixel's hue direction relative to the reference, wrapped to a non-negative
                ' value the same way as the boundaries.
                Dim angle As Double = Vector.AngleBetween(startVector, pixelVector - referencePoint)
                If angle < 0 Then angle += 2 * Math.PI
                Dim startAngle, endAngle As Double

                Dim colorEnumBlob As BlobColorEnum = BlobColorEnum.White

                ' Sectors are tried in enum order from Red to Yellow, and the loop stops at the
                ' first one that contains the angle. Each sector runs from its start angle up to,
                ' but not including, its end angle. When the start is larger than the end, the
                ' sector crosses zero: start 5.8 and end 0.4 accept 6.0 and 0.2 but not 3.0.
                For blobColor As BlobColorEnum = BlobColorEnum.Red To BlobColorEnum.Yellow

                    Select Case blobColor
                        Case ImageProcess.BlobColorEnum.Red
                            startAngle = startAngleRed
                            endAngle = endAngleRed
                            colorEnumBlob = BlobColorEnum.Red
                        Case ImageProcess.BlobColorEnum.Yellow
                            startAngle = endAngleRed
                            endAngle = startAngleGreen
                            colorEnumBlob = BlobColorEnum.Yellow
                        Case ImageProcess.BlobColorEnum.Green
                            startAngle = startAngleGreen
                            endAngle = endAngleGreen
                            colorEnumBlob = BlobColorEnum.Green
                        Case ImageProcess.BlobColorEnum.Cyan
                            startAngle = endAngleGreen
                            endAngle = startAngleBlue
                            colorEnumBlob = BlobColorEnum.Cyan
                        Case ImageProcess.BlobColorEnum.Blue
                            startAngle = startAngleBlue
                            endAngle = endAngleBlue
                            colorEnumBlob = BlobColorEnum.Blue
                        Case ImageProcess.BlobColorEnum.Magenta
                            startAngle = endAngleBlue
                            endAngle = startAngleRed
                            colorEnumBlob = BlobColorEnum.Magenta
                    End Select


                    If startAngle < endAngle Then
                        If angle >= startAngle And angle < endAngle Then
                            Exit For
                        End If

                    Else
                        If angle >= startAngle Or angle < endAngle Then
                            'Color found
                            Exit For
                        End If
                    End If

                Next

                ' A pixel is labelled only if its difference reaches its own colour's threshold
                ' and that colour was requested.
                If deltaEColor < ColorDifferenceThreshold(colorEnumBlob) Then Continue For 'If color space is CIE31xy then delta is Cx,Cy
                If colorEnumList(colorEnumBlob) = False Then Continue For

                blobMeasurement.SetPixel(x, y, MeasurementBase.TristimlusType.TrisY, CShort(colorEnumBlob))
            Next
        Next

        If BlobList Is Nothing Then BlobList = New List(Of DefectBase)
        ' Difference map returned to the caller, stored as the Y plane and tagged with CLD term
        ' and unit. Blob values below are read from it.
        Dim measLCxCy As MeasurementF = Measurement.CloneBase()
        measLCxCy.SetTristimulusArrays(Nothing, colorDiffArr, Nothing)
        measLCxCy.PhotometricTerm = PhotometricTermType.CLD
        measLCxCy.PhotometricUnit = PhotometricUnitType.CLD
        ' Separate measurement, used only for the equivalent-ellipse calculation.
        Dim equivalentEllipseCalcMeasurement As New Measurement(Measurement.CloneBase, 0)
        ' scaleFactor is 1, so the divisions near the end of the blob loop leave the values
        ' unchanged.
        Dim scaleFactor As Single = 1.0


        ' Each requested colour is handled separately. Its code is used to derive a per-colour
        ' array from the label image, which is turned into a defect list. The level passed to
        ' GetBrightNeighborDefectList is one below the colour's code.
        For Each colorEnum As BlobColorEnum In BlobColorEnumList

            Dim blobArr2 As Short(,) = ImageProcessUnSafe.MaskImage(blobArr, CShort(colorEnum))
            Dim defectList As List(Of SybeRioCS.Defect) = ImageProcessUnSafe.GetBrightNeighborDefectList(blobArr2, CShort(colorEnum - 1), SybeRioCS.TristimType.Y)

            ' Every handled enum case replaces this default pen. Blue is drawn in LightBlue rather
            ' than colorDefectBlue.
            Dim pen As New System.Drawing.Pen(Color.White) 'White is default
            Dim colorDefect As Color = Nothing
            Select Case colorEnum
                Case ImageProcess.BlobColorEnum.Red
                    pen = New Pen(colorDefectRed)
                    colorDefect = redDefectColor
                Case ImageProcess.BlobColorEnum.Green
                    pen = New Pen(colorDefectGreen)
                    colorDefect = greenDefectColor
                Case ImageProcess.BlobColorEnum.Blue
                    pen = New Pen(Color.LightBlue)
                    colorDefect = blueDefectColor
                Case ImageProcess.BlobColorEnum.Cyan
                    pen = New Pen(colorDefectCyan)
                    colorDefect = cyanDefectColor
                Case ImageProcess.BlobColorEnum.Magenta
                    pen = New Pen(colorDefectMagenta)
                    colorDefect = magentaDefectColor
                Case ImageProcess.BlobColorEnum.Yellow
                    pen = New Pen(colorDefectYellow)
                    colorDefect = yellowDefectColor
                Case ImageProcess.BlobColorEnum.White
                    pen = New Pen(colorDefectWhite)
                    colorDefect = whiteDefectColor
            End Select

            For Each blob As SybeRioCS.Defect In defectList
                ' Defects with fewer pixels than MinBlobSize are dropped before any measurement.
                If blob.PixelList.Count < MinBlobSize Then Continue For

                Dim colorBlob As New ROIDefect(blob, Measurement)
                colorBlob.PenColor = pen
                colorBlob.ROIPenColor = pen
                colorBlob.EllipseVisible = False
                ' Average and maximum are read from the colour-difference map, so a blob's Value
                ' is its mean difference from the reference, not a luminance.
                colorBlob.SetAverageAndMaxValues(measLCxCy)
                colorBlob.Value = colorBlob.AvgValue 'Set Value = Average
                colorBlob.CalcEquivalentEllipse(equivalentEllipseCalcMeasurement)
                colorBlob.BlobColorEnum = colorEnum
                colorBlob.FillColor = colorDefect
                ' The overlay is drawn only when the Select assigned a fill colour.
                colorBlob.DrawBlobOverlay = (colorDefect <> Nothing)
                ' When the percentile range is narrower than 0 to 100, the values are recomputed
                ' with GetColor over measLCxCy. The Lv of the result becomes both Value and
                ' AvgValue, and the reported maximum becomes MaxValue.
                If LowerBlobPercentile > 0 Or UpperBlobPercentile < 100 Then
                    Dim maxDefect As Single = 0
                    colorBlob.Value = colorBlob.GetColor(measLCxCy, LowerBlobPercentile, UpperBlobPercentile, maxDefect).Lv
                    colorBlob.AvgValue = colorBlob.Value
                    colorBlob.MaxValue = maxDefect
                End If
                colorBlob.Value /= scaleFactor
                colorBlob.AvgValue /= scaleFactor
                colorBlob.MaxValue /= scaleFactor

                ' Only blobs with more than 100 pixels get a text label, drawn in the pen colour.
                ' Example: prefix "dxy = " with Value 0.012345 gives "dxy = 0.0123".
                If colorBlob.PixelList.Count > 100 Then
                    Dim unit As String = referencePrefix & Math.Round(colorBlob.Value, 4).ToString
                    colorBlob.Label = New ROILabel(unit, pen.Color)
                End If

                BlobList.Add(colorBlob)

            Next blob

        Next
        ' Contours are computed against blobMeasurement's label image for the whole BlobList,
        ' including entries the caller passed in.
        Dim blobContours As New BlobContours(BlobList, blobMeasurement, False)
        Dim blobEntry As Integer = 0
        ' The counter advances only for ROIDefect entries, so contour i goes to the i-th ROIDefect
        ' in list order. This depends on BlobContours yielding contours in that same order.
        For Each blob As DefectBase In BlobList
            If TypeOf (blob) Is ROIDefect Then
                DirectCast(blob, ROIDefect).ContourList = blobContours.Item(blobEntry)
                blobEntry += 1
            End If
        Next

        Return measLCxCy

    End Function

#End Region

End Class
