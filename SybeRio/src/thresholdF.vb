' Holds the settings of a threshold operation on a measurement and applies it to a clone of that
' measurement. EvaluateThresholdValue turns the method and the threshold value into an X/Y/Z
' threshold color, which is either the constant itself or a percentage of a color read from the
' measurement. Threshold calls it once for the threshold and again, with the replacement value
' swapped in, for the replacement color. For each selected tristimulus channel it passes that
' channel's array, or all three arrays when masking, to a floor or ceiling routine for the
' rectangle or its border. It then writes the arrays back into the clone it returns.
Imports SybeRioCS
Imports SybeRioCS.ImageProcessUnSafe

Public Class ThresholdF
    ''' <summary>
    ''' Used as a fixed level for Constant and as a percentage otherwise, e.g. 50 means half of the
    ''' reference color.
    ''' </summary>
    Private mThresholdValue As Single
    Private mMethod As ImageProcess.ThresholdMethod
    ''' <summary>
    ''' Goes through the same method as the threshold value; zero leaves the replacement color black
    ''' (0,0,0).
    ''' </summary>
    Private mReplacementValue As Single
    ''' <summary>
    ''' Floor selects the Threshold* routines; any other value selects the Ceiling* routines.
    ''' </summary>
    Private mType As ImageProcess.ThresholdType
    ''' <summary>
    ''' When True, the routines receive all three channel arrays instead of only the channel being
    ''' tested; it is ignored for monochromatic measurements.
    ''' </summary>
    Private mMaskImages As Boolean

    ''' <summary>
    ''' Leaves the values at zero, masking off and both enums at their zero value.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal ThresholdValue As Single, ByVal Method As ImageProcess.ThresholdMethod, ByVal Type As ImageProcess.ThresholdType, ByVal ReplacementValue As Single, Optional ByVal MaskImages As Boolean = False)
        mThresholdValue = ThresholdValue
        mMethod = Method
        mType = Type
        mReplacementValue = ReplacementValue
        mMaskImages = MaskImages
    End Sub

    Public Property Method() As ImageProcess.ThresholdMethod
        Get
            Return mMethod
        End Get
        Set(ByVal Value As ImageProcess.ThresholdMethod)
            mMethod = Value
        End Set
    End Property

    Public Property ThresholdValue() As Single
        Get
            Return mThresholdValue
        End Get
        Set(ByVal Value As Single)
            mThresholdValue = Value
        End Set
    End Property

    Public Property ReplacementValue() As Single
        Get
            Return mReplacementValue
        End Get
        Set(ByVal Value As Single)
            mReplacementValue = Value
        End Set
    End Property

    Public Property Type() As ImageProcess.ThresholdType
        Get
            Return mType
        End Get
        Set(ByVal Value As ImageProcess.ThresholdType)
            mType = Value
        End Set
    End Property

    Public Property MaskImages() As Boolean
        Get
            Return mMaskImages
        End Get
        Set(value As Boolean)
            mMaskImages = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the threshold as a CIEColor. Every method except Constant scales the color it reads
    ''' from m by mThresholdValue percent. TristimlusType matters only for PercentOfMax, which
    ''' searches that channel for its peak. The result is Nothing if m is Nothing or mMethod matches
    ''' no case.
    ''' </summary>
    Public Function EvaluateThresholdValue(ByVal m As MeasurementF, ByVal TristimlusType As MeasurementBase.TristimlusType, ByVal Rect As Rectangle) As CIEColor
        If m Is Nothing Then Return Nothing

        Dim ColorAverage As CIEColor
        ColorAverage = Nothing

        Dim rectX As Rectangle
        ' Monochromatic measurements are always searched on Y.
        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then TristimlusType = MeasurementBase.TristimlusType.TrisY
        ' Rectangle is a structure, so this compares Rect with the empty rectangle (0,0,0,0). In
        ' that case, and for any zero-size Rect, rectX spans the image: 640 columns by 480 rows
        ' gives (0, 0, 639, 479).
        If Rect = Nothing Then
            rectX = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
        Else
            If Rect.Width = 0 And Rect.Height = 0 Then
                rectX = New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1)
            Else
                rectX = New Rectangle(Rect.X, Rect.Y, Rect.Width, Rect.Height)
            End If
        End If

        Select Case mMethod
            Case ImageProcess.ThresholdMethod.Constant
                ' The same constant is used for the X, Y and Z components.
                ColorAverage = New CIEColor(mThresholdValue, mThresholdValue, mThresholdValue)

            Case ImageProcess.ThresholdMethod.PercentOfAverage
                Dim RoiAvg As ROICircle
                ' Circle built with a pixel scale and 10; its center is then set in relative
                ' coordinates to (0.5, 0.5), the middle of the image. This method ignores rectX.
                RoiAvg = New ROICircle(DistanceScaleType.Pixels, 10)
                RoiAvg.LocationDistanceScale = DistanceScaleType.Relative
                RoiAvg.Center(m) = New PointF(0.5, 0.5)
                ColorAverage = m.GetColor(RoiAvg)
                ' Percentage of the sampled color, e.g. a Y of 200 with mThresholdValue 50 gives a
                ' Y threshold of 100.
                ColorAverage = ColorAverage * mThresholdValue / 100

            Case ImageProcess.ThresholdMethod.PercentOfMax
                Dim MaxX As Single
                Dim MaxLocation As Point
                Dim MinX As Single
                Dim MinLocation As Point
                ' Searches the chosen channel inside rectX with a 3x3 size argument; only
                ' MaxLocation is used afterwards.
                m.FindMinMax(TristimlusType, New Size(3, 3), rectX, MaxX, MaxLocation, MinX, MinLocation)
                Dim Roi As ROICircle
                Roi = New ROICircle(DistanceScaleType.Pixels, 10)
                Roi.LocationDistanceScale = DistanceScaleType.Pixels
                ' Centers the circle on the peak in pixel coordinates, so the percentage is taken
                ' of the color read around the maximum.
                Roi.Center(m) = New PointF(MaxLocation.X, MaxLocation.Y)

                Dim ColorPeak As CIEColor
                ColorPeak = m.GetColor(Roi)
                ColorAverage = ColorPeak * mThresholdValue / 100

            Case ImageProcess.ThresholdMethod.PercentOfROI
                Dim Roi As ROIRectangle
                ' Samples the whole of rectX, so an empty Rect samples the full image.
                Roi = New ROIRectangle(rectX)
                Roi.LocationDistanceScale = DistanceScaleType.Pixels
                Dim ColorAvg As CIEColor
                ColorAvg = m.GetColor(Roi)
                ColorAverage = ColorAvg * mThresholdValue / 100
        End Select
        Return ColorAverage
    End Function

    ''' <summary>
    ''' Returns a thresholded clone of m, and the routines work only on arrays taken from the clone.
    ''' TristimType picks the channels: M processes X, Y and Z, while X, Y or Z processes that
    ''' channel alone. Region Inside_Rect calls the *Image routines, and any other region calls the
    ''' *Border routines.
    ''' </summary>
    Public Function Threshold(ByVal m As MeasurementF, ByVal TristimType As TristimType, ByVal Rect As Rectangle, Optional ByVal Region As ImageProcess.ThresholdRegion = ImageProcess.ThresholdRegion.Inside_Rect) As MeasurementF
        Dim TristimlusTypeStart As MeasurementBase.TristimlusType
        Dim TristimlusTypeEnd As MeasurementBase.TristimlusType

        Dim x(,) As Single = Nothing
        Dim y(,) As Single = Nothing
        Dim z(,) As Single = Nothing
        Dim tM As MeasurementF
        Dim MaskImagesX As Boolean

        MaskImagesX = mMaskImages

        ' For a monochromatic measurement only Y is processed, and masking is switched off, so
        ' only the Y array is passed.
        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            TristimType = TristimType.Y
            MaskImagesX = False
        End If

        tM = m.Clone
        x = tM.TristimulusArray(MeasurementBase.TristimlusType.TrisX)
        y = tM.TristimulusArray(MeasurementBase.TristimlusType.TrisY)
        z = tM.TristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim ThresholdColor As CIEColor
        Dim ReplacementColor As CIEColor
        ThresholdColor = Nothing
        ' Stays black unless mReplacementValue is non-zero.
        ReplacementColor = New CIEColor(0, 0, 0)

        Dim ThresholdValue As Single
        ' Outside PercentOfMax the threshold does not depend on the channel, so it is computed
        ' once here, and the TrisX argument has no effect. Both colors are divided by the same UOM
        ' factor for m's spectral response, photometric term and unit.
        If mMethod <> ImageProcess.ThresholdMethod.PercentOfMax Then
            ThresholdColor = EvaluateThresholdValue(m, MeasurementBase.TristimlusType.TrisX, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
            ' Evaluates the replacement with the same method by putting mReplacementValue into
            ' mThresholdValue and restoring it afterwards. For example, PercentOfROI with an ROI Y
            ' of 200, a threshold of 50 and a replacement of 10 gives a threshold Y of 100 and a
            ' replacement Y of 20 before the division.
            If mReplacementValue <> 0 Then
                ThresholdValue = mThresholdValue
                mThresholdValue = mReplacementValue
                ReplacementColor = EvaluateThresholdValue(m, MeasurementBase.TristimlusType.TrisX, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                mThresholdValue = ThresholdValue
            End If
        End If

        Select Case TristimType
            Case TristimType.M
                TristimlusTypeStart = MeasurementBase.TristimlusType.TrisX
                TristimlusTypeEnd = MeasurementBase.TristimlusType.TrisZ

            Case TristimType.X
                TristimlusTypeStart = MeasurementBase.TristimlusType.TrisX
                TristimlusTypeEnd = MeasurementBase.TristimlusType.TrisX

            Case TristimType.Y
                TristimlusTypeStart = MeasurementBase.TristimlusType.TrisY
                TristimlusTypeEnd = MeasurementBase.TristimlusType.TrisY

            Case TristimType.Z
                TristimlusTypeStart = MeasurementBase.TristimlusType.TrisZ
                TristimlusTypeEnd = MeasurementBase.TristimlusType.TrisZ
        End Select

        Dim TristimlusType As MeasurementBase.TristimlusType
        ' Steps through the enum values from start to end, so M covers every value from TrisX to
        ' TrisZ.
        For TristimlusType = TristimlusTypeStart To TristimlusTypeEnd
            ' PercentOfMax finds its peak in the channel being processed, so both colors are
            ' recomputed on each pass, using the same value swap as above.
            If mMethod = ImageProcess.ThresholdMethod.PercentOfMax Then
                ThresholdColor = EvaluateThresholdValue(m, TristimlusType, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                If mReplacementValue <> 0 Then
                    ThresholdValue = mThresholdValue
                    mThresholdValue = mReplacementValue
                    ReplacementColor = EvaluateThresholdValue(m, TristimlusType, Rect) / UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
                    mThresholdValue = ThresholdValue
                End If
            End If
            ' The routines receive the caller's Rect unchanged, not the full-image fallback used
            ' when the threshold is evaluated.
            If Region = ImageProcess.ThresholdRegion.Inside_Rect Then
                Select Case TristimlusType
                    Case MeasurementBase.TristimlusType.TrisX
                        ' With masking, the tested channel's array comes first, followed by the
                        ' other two arrays, and the replacement components are passed in the same
                        ' order.
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdImage(x, y, z, ThresholdColor.X, ReplacementColor.X, ReplacementColor.Y, ReplacementColor.Z, Rect)
                            Else
                                CeilingImage(x, y, z, ThresholdColor.X, ReplacementColor.X, ReplacementColor.Y, ReplacementColor.Z, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdImage(x, ThresholdColor.X, ReplacementColor.X, Rect)
                            Else
                                CeilingImage(x, ThresholdColor.X, ReplacementColor.X, Rect)
                            End If
                        End If
                    Case MeasurementBase.TristimlusType.TrisY
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ' Same layout with Y first, then X and Z.
                                ThresholdImage(y, x, z, ThresholdColor.Y, ReplacementColor.Y, ReplacementColor.X, ReplacementColor.Z, Rect)
                            Else
                                CeilingImage(y, x, z, ThresholdColor.Y, ReplacementColor.Y, ReplacementColor.X, ReplacementColor.Z, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdImage(y, ThresholdColor.Y, ReplacementColor.Y, Rect)
                            Else
                                CeilingImage(y, ThresholdColor.Y, ReplacementColor.Y, Rect)
                            End If
                        End If
                    Case MeasurementBase.TristimlusType.TrisZ
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ' Same layout with Z first, then X and Y.
                                ThresholdImage(z, x, y, ThresholdColor.Z, ReplacementColor.Z, ReplacementColor.X, ReplacementColor.Y, Rect)
                            Else
                                CeilingImage(z, x, y, ThresholdColor.Z, ReplacementColor.Z, ReplacementColor.X, ReplacementColor.Y, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdImage(z, ThresholdColor.Z, ReplacementColor.Z, Rect)
                            Else
                                CeilingImage(z, ThresholdColor.Z, ReplacementColor.Z, Rect)
                            End If
                        End If
                End Select
            Else
                ' Same channel order and arguments as the inside branch, but the *Border routines
                ' are called.
                Select Case TristimlusType
                    Case MeasurementBase.TristimlusType.TrisX
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(x, y, z, ThresholdColor.X, ReplacementColor.X, ReplacementColor.Y, ReplacementColor.Z, Rect)
                            Else
                                CeilingBorder(x, y, z, ThresholdColor.X, ReplacementColor.X, ReplacementColor.Y, ReplacementColor.Z, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(x, ThresholdColor.X, ReplacementColor.X, Rect)
                            Else
                                CeilingBorder(x, ThresholdColor.X, ReplacementColor.X, Rect)
                            End If
                        End If
                    Case MeasurementBase.TristimlusType.TrisY
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(y, x, z, ThresholdColor.Y, ReplacementColor.Y, ReplacementColor.X, ReplacementColor.Z, Rect)
                            Else
                                CeilingBorder(y, x, z, ThresholdColor.Y, ReplacementColor.Y, ReplacementColor.X, ReplacementColor.Z, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(y, ThresholdColor.Y, ReplacementColor.Y, Rect)
                            Else
                                CeilingBorder(y, ThresholdColor.Y, ReplacementColor.Y, Rect)
                            End If
                        End If
                    Case MeasurementBase.TristimlusType.TrisZ
                        If MaskImagesX Then
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(z, x, y, ThresholdColor.Z, ReplacementColor.Z, ReplacementColor.X, ReplacementColor.Y, Rect)
                            Else
                                CeilingBorder(z, x, y, ThresholdColor.Z, ReplacementColor.Z, ReplacementColor.X, ReplacementColor.Y, Rect)
                            End If
                        Else
                            If mType = ImageProcess.ThresholdType.Floor Then
                                ThresholdBorder(z, ThresholdColor.Z, ReplacementColor.Z, Rect)
                            Else
                                CeilingBorder(z, ThresholdColor.Z, ReplacementColor.Z, Rect)
                            End If
                        End If
                End Select
            End If
        Next
        ' Writes the processed arrays into the clone before returning it.
        tM.SetTristimulusArrays(x, y, z)
        Return tM
    End Function

End Class
