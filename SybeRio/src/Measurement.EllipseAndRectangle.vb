' Computes region statistics over the raw planes mTrisX, mTrisY and mTrisZ, which are indexed
' (column, row): sums, averages and thresholded averages for ellipses and rectangles, a
' transformed rectangle average, and maximum, minimum and standard deviation for circles, ellipses
' and rectangles. Most per-pixel work is passed to UnSafe, while the rectangle average and sum
' methods share the private helpers GetColorInRectangle1 and GetABSColorInRectangle1. The color
' methods read X and Z only when mContent is TriStimulus and otherwise leave them zero; the
' maximum, minimum and deviation methods look at Y alone. Raw results become output units by
' multiplying by mTrisScaleFactor and by the factor UOM.GetPhotometricConversionFactor returns for
' the spectral response, photometric term and unit. Thresholds reach UnSafe in raw units, either
' as an absolute value divided back by those two factors or as a fraction of a raw maximum.
Imports System.Drawing
Imports System.Collections.Generic
Imports SybeRioCS
Imports System.Runtime.InteropServices

Partial Public Class Measurement
    Inherits MeasurementBase

    '------------------------------------------------------------------------------
    '   Function:   GetPixelSumInEllipse
    '  Purpose:    Get the Sum of pixel Color in a ellipse defined by the bounding rectangle
    '               Region.
    ' Parameter:  [in]  Region 
    ' 			    [out] PixelCount	number of pixel used
    '------------------------------------------------------------------------------
    Friend Overrides Function GetPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        Dim X, Y, Z As Single
        Dim Conversion As Single

        ' X and Z keep these zeros unless mContent is TriStimulus, so a luminance-only measurement
        ' returns a color with only its middle component set.
        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Get the averave luminance from the nearest measurement pixel
        Y = UnSafe.GetBlockSumEllipse(mTrisY, Region, PixelCount)

        ' PixelCount is passed ByRef to each call; in tristimulus mode whatever the Z call leaves
        ' in it is what the caller receives, so all three calls use the same Region for the count
        ' to describe every component.
        If (mContent = MeasurementContentType.TriStimulus) Then
            X = UnSafe.GetBlockSumEllipse(mTrisX, Region, PixelCount)
            Z = UnSafe.GetBlockSumEllipse(mTrisZ, Region, PixelCount)
        End If

        ' Convert tristics if needed			
        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        ' Raw sums become output units through two factors: a raw sum of 1000 with
        ' mTrisScaleFactor 0.01 and a conversion factor of 2 gives 1000 × 0.01 × 2 = 20. The same
        ' multiplication closes the other methods in this file.
        Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetABSPixelSumInEllipse
    '  Purpose:    Get the Sum of pixel Color in a ellipse defined by the bounding rectangle
    '               Region.
    ' Parameter:  [in]  Region 
    ' 			    [out] PixelCount	number of pixel used
    '------------------------------------------------------------------------------
    Friend Overrides Function GetABSPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        Dim X, Y, Z As Single
        Dim Conversion As Single

        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Get the averave luminance from the nearest measurement pixel
        Y = UnSafe.GetABSBlockSumEllipse(mTrisY, Region, PixelCount)

        ' Same flow as GetPixelSumInEllipse, with each plane summed by the ABS variant; PixelCount
        ' again ends as written by the last call made.
        If (mContent = MeasurementContentType.TriStimulus) Then
            X = UnSafe.GetABSBlockSumEllipse(mTrisX, Region, PixelCount)
            Z = UnSafe.GetABSBlockSumEllipse(mTrisZ, Region, PixelCount)
        End If

        ' Convert tristics if needed			
        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetColorInEllipse
    '  Purpose:    Get the Avg of pixel Color in a ellipse defined by the bounding rectangle
    '               Region.
    ' Parameter:  [in]  Region
    ' Return value:	Average CIEColor
    '------------------------------------------------------------------------------
    Friend Overrides Function GetColorInEllipse(ByVal Region As RectangleF) As CIEColor

        Dim X, Y, Z As Single
        Dim Conversion As Single

        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Get the averave luminance from the nearest measurement pixel
        Y = UnSafe.GetBlockAvgEllipse(mTrisY, Region)

        ' No count comes back here; each plane's average comes from its own
        ' UnSafe.GetBlockAvgEllipse call on the same Region.
        If (mContent = MeasurementContentType.TriStimulus) Then
            X = UnSafe.GetBlockAvgEllipse(mTrisX, Region)
            Z = UnSafe.GetBlockAvgEllipse(mTrisZ, Region)
        End If

        ' Convert tristics if needed			
        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        ' Averaging is linear, so applying both factors after averaging gives the same result as
        ' converting each pixel first.
        Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetThresholdedColorInEllipse
    '  Purpose:    Get the Thresholded Avg of pixel color in a ellipse defined by the 
    '				bounding rectangle	Region. Only pixel that have malue higher than 
    '				the specified threshold percentage of the block max intensity are 
    '				considered valid
    ' Parameter:  [in]	Region 	the Rectangle to process
    '				[in]	Threshold	the threshold in percentage
    ' Result:		the avg of all pixel with value higher than threshold*maxIntensity
    '				-1.0 if no value was found in the block
    '------------------------------------------------------------------------------
    Friend Overrides Function GetThresholdedColorInEllipse(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        Dim Count As Integer
        Dim Conversion As Single
        Dim X, Y, Z As Single
        Dim Max As Short
        Dim ThresholdValue As Short

        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Max1 only receives the ByRef output of GetMaxValueEllipse; its value is not read
        ' afterwards.
        Dim Max1 As Short

        Max = 0
        ThresholdValue = 0

        ' The conversion factor is computed before the threshold is chosen, because an absolute
        ' threshold arrives in output units and has to be turned back into raw units.
        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        If (Absolute) Then
            ' Dividing by both factors undoes the output scaling: a threshold of 50 with
            ' mTrisScaleFactor 0.01 and conversion 1 becomes 5000 raw. Assigning the Single to a
            ' Short rounds it, so the product must be nonzero and the result must fit in Short
            ' range for the conversion to succeed.
            ThresholdValue = (Threshold / (mTrisScaleFactor * Conversion))
        Else
            Max = UnSafe.GetMaxValueEllipse(mTrisY, Region, Max1)
            ' Threshold is applied as a fraction, not a percentage: a maximum of 2000 and
            ' Threshold 0.25 give 500. The maximum comes from the Y plane only, and this one raw
            ' threshold is then applied to every plane.
            ThresholdValue = Max * Threshold
        End If

        If (mContent = MeasurementContentType.TriStimulus) Then
            ' The tristimulus overload fills X and Z through its ByRef arguments and returns the Y
            ' average; Count is set by the call but not used further.
            Y = UnSafe.GetBlockAvgEllipse(mTrisX, mTrisY, mTrisZ, Region, ThresholdValue, Count, X, Z)
        Else
            ' Luminance-only data takes the single-plane overload, so X and Z stay zero.
            Y = UnSafe.GetBlockAvgEllipse(mTrisY, Region, ThresholdValue, Count)
        End If

        ' Convert tristics if needed			

        Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetPixelSumInRectangle
    '  Purpose:    Get the Sum of pixel CIEColor in a rectangle offset.Region.
    ' Parameter:  [in]  Region Region to be considered
    ' 			    [out] PixelCount	number of pixel used
    '------------------------------------------------------------------------------
    Friend Overrides Function GetPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor
        PixelCount = 0
        ' The sum is rebuilt as average × count: an average of 12.5 over 20 pixels gives 250.
        ' Regions fully outside the image give count 0 and a zero sum, and a zero-size region
        ' counts as one pixel. The average already carries the scale and conversion factors, so
        ' the sum does too.
        Return GetColorInRectangle1(Region, PixelCount) * PixelCount
    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetABSPixelSumInRectangle
    '  Purpose:    Get the Sum of absolute pixel CIEColor in a rectangle offset.Region.
    ' Parameter:  [in]  Region Region to be considered
    ' 			    [out] PixelCount	number of pixel used
    '------------------------------------------------------------------------------
    Friend Overrides Function GetABSPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor
        ' Same as GetPixelSumInRectangle but through the absolute-value helper, so negative raw
        ' values add to the sum instead of cancelling positive ones.
        PixelCount = 0
        Return GetABSColorInRectangle1(Region, PixelCount) * PixelCount
    End Function

    '------------------------------------------------------------------------------
    '   Function:   GetColorInRectangle
    '  Purpose:    Get the Average of pixel CIEColor in a rectangle offset.Region.
    ' Parameter::	Region	Rectangle offset in pixel resolution
    '   1)  size 0 return the actual color
    '   2)  size N x M returns the avg Color of a rectangle
    '------------------------------------------------------------------------------
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle) As CIEColor
        ' The pixel count from the helper is discarded; only the average is returned.
        Dim PixelCount As Integer
        Return GetColorInRectangle1(Region, PixelCount)
    End Function

    ''' <summary>
    ''' Shared worker for the rectangle average and sum: returns the scaled average and reports how
    ''' many pixels went into it. Region follows System.Drawing, where Right = Left + Width and
    ''' Bottom = Top + Height, and both edges are included, so Left 2 with Width 3 covers columns 2
    ''' through 5. GetUpperBound(0) is the last column of mTrisY and GetUpperBound(1) the last row.
    ''' </summary>
    Private Function GetColorInRectangle1(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

        PixelCount = 0

        Dim X, Y, Z As Single
        Dim Conversion As Single

        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Handle border cases.
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then
            ' A region lying entirely outside the image returns black with PixelCount 0.
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf (Region.Width = 0) And (Region.Height = 0) Then
            ' Return a zero sized block
            PixelCount = 1
            ' A zero-width, zero-height region reads one pixel through GetColor; no clipping or
            ' scaling is applied here.
            Return GetColor(Region.Left, Region.Top)
        Else
            Dim ROIColMin As Integer
            Dim ROIColMax As Integer
            Dim ROIRowMin As Integer
            Dim ROIRowMax As Integer

            ' Get a valid rectangle that is contained in the image.
            ROIColMin = Math.Min(Math.Max(Region.Left, 0), mTrisY.GetUpperBound(0))
            ' Each edge is clamped into the range from 0 to the last index: with 640 columns, Left
            ' -3 and Right 4 become columns 0 to 4, and Right 700 becomes 639.
            ROIColMax = Math.Min(Math.Max(Region.Right, 0), mTrisY.GetUpperBound(0))
            ROIRowMin = Math.Min(Math.Max(Region.Top, 0), mTrisY.GetUpperBound(1))
            ROIRowMax = Math.Min(Math.Max(Region.Bottom, 0), mTrisY.GetUpperBound(1))

            ' Unsafe is ~10x faster for big regions; small blocks are summed here
            If (CLng(Region.Width) * Region.Height > 10) Then
                ' The size test above uses the requested Width and Height, before clipping, and
                ' CLng keeps the product from overflowing Integer. A 3×3 request (9) goes to the
                ' loop below, while 4×3 (12) or 1×20 (20) goes to UnSafe.
                Region.Location = New Point(ROIColMin, ROIRowMin)
                ' Region is a ByVal structure, so rewriting it to the clipped bounds leaves the
                ' caller's rectangle unchanged.
                Region.Size = New Size(ROIColMax - ROIColMin, ROIRowMax - ROIRowMin)

                Y = UnSafe.GetBlockAvg(mTrisY, Region, False)
                If (mContent = MeasurementContentType.TriStimulus) Then
                    X = UnSafe.GetBlockAvg(mTrisX, Region, False)
                    Z = UnSafe.GetBlockAvg(mTrisZ, Region, False)
                End If
                ' Width and Height are edge-to-edge distances, so the count is one more in each
                ' direction: a clipped 4×3 region counts 5 × 4 = 20 pixels.
                PixelCount = (Region.Width + 1) * (Region.Height + 1)
            Else
                ' Small blocks are accumulated in Double and divided once at the end.
                Dim R As Double = 0
                Dim G As Double = 0
                Dim B As Double = 0
                ' With a negative width or height the clamped minimum can exceed the maximum; the
                ' loops then run zero times and PixelCount stays 0.
                For Rw As Integer = ROIRowMin To ROIRowMax
                    For C As Integer = ROIColMin To ROIColMax
                        G += mTrisY(C, Rw)
                        PixelCount += 1
                        If (mContent = MeasurementContentType.TriStimulus) Then
                            R += mTrisX(C, Rw)
                            B += mTrisZ(C, Rw)
                        End If
                    Next
                Next
                ' The zero-count guard keeps that case from dividing by zero, and the result is
                ' then black.
                If PixelCount <> 0 Then
                    X = R / PixelCount
                    Y = G / PixelCount
                    Z = B / PixelCount
                End If

            End If

            Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
            Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

        End If

    End Function

    ''' <summary>
    ''' Mirror of GetColorInRectangle1 in which every raw value is taken as its absolute value, so
    ''' positive and negative pixels both add to the magnitude; borders, clipping, the ten-pixel
    ''' split and PixelCount follow the same rules.
    ''' </summary>
    Private Function GetABSColorInRectangle1(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

        PixelCount = 0

        Dim X, Y, Z As Single
        Dim Conversion As Single

        X = 0.0
        Y = 0.0
        Z = 0.0

        ' Handle border cases.
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf (Region.Width = 0) And (Region.Height = 0) Then
            ' Return a zero sized block
            PixelCount = 1
            ' The single-pixel case takes the absolute value of each component of GetColor's
            ' result, calling GetColor once per component.
            Return New CIEColor(Math.Abs(GetColor(Region.Left, Region.Top).X), Math.Abs(GetColor(Region.Left, Region.Top).Y), Math.Abs(GetColor(Region.Left, Region.Top).Z))
        Else
            Dim ROIColMin As Integer
            Dim ROIColMax As Integer
            Dim ROIRowMin As Integer
            Dim ROIRowMax As Integer

            ' Get a valid rectangle that is contained in the image.
            ROIColMin = Math.Min(Math.Max(Region.Left, 0), mTrisY.GetUpperBound(0))
            ROIColMax = Math.Min(Math.Max(Region.Right, 0), mTrisY.GetUpperBound(0))
            ROIRowMin = Math.Min(Math.Max(Region.Top, 0), mTrisY.GetUpperBound(1))
            ROIRowMax = Math.Min(Math.Max(Region.Bottom, 0), mTrisY.GetUpperBound(1))

            ' Unsafe is ~10x faster for big regions; small blocks are summed here
            If (CLng(Region.Width) * Region.Height > 10) Then
                Region.Location = New Point(ROIColMin, ROIRowMin)
                Region.Size = New Size(ROIColMax - ROIColMin, ROIRowMax - ROIRowMin)

                ' The ABS block averages replace the plain ones for requests larger than ten
                ' pixels.
                Y = UnSafe.GetABSBlockAvg(mTrisY, Region, False)
                If (mContent = MeasurementContentType.TriStimulus) Then
                    X = UnSafe.GetABSBlockAvg(mTrisX, Region, False)
                    Z = UnSafe.GetABSBlockAvg(mTrisZ, Region, False)
                End If
                PixelCount = (Region.Width + 1) * (Region.Height + 1)
            Else
                Dim R As Double = 0
                Dim G As Double = 0
                Dim B As Double = 0
                For Rw As Integer = ROIRowMin To ROIRowMax
                    For C As Integer = ROIColMin To ROIColMax
                        G += Math.Abs(mTrisY(C, Rw))
                        PixelCount += 1
                        If (mContent = MeasurementContentType.TriStimulus) Then
                            R += Math.Abs(mTrisX(C, Rw))
                            B += Math.Abs(mTrisZ(C, Rw))
                        End If
                    Next
                Next
                If PixelCount <> 0 Then
                    X = R / PixelCount
                    Y = G / PixelCount
                    Z = B / PixelCount
                End If

            End If

            Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
            Return New CIEColor(X * mTrisScaleFactor * Conversion, Y * mTrisScaleFactor * Conversion, Z * mTrisScaleFactor * Conversion)

        End If

    End Function

    ''' <summary>
    ''' Provides the values for the underlying measurement. Start from the Region offset.
    ''' A transformation is applied to coordinates according to T.
    ''' </summary>
    ''' <param name="Region">Rectangle offset in pixel resolution</param>
    ''' <param name="T">Transformation to be used for obtaining underlying measurement</param>
    ''' <returns>Average CIEColor of the transformed region.</returns>
    ''' <remarks></remarks>
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle, ByVal T As Transformation) As CIEColor

        ' Without a transformation the call falls back to the plain rectangle average.
        If T Is Nothing Then Return GetColorInRectangle(Region)

        Dim Conversion As Single
        Dim PixelCount As Integer = 0
        Dim ValueX, ValueY, ValueZ As Single   ' per restituire il valore su tutto il rettangolo

        ValueX = 0.0
        ValueY = 0.0
        ValueZ = 0.0


        Dim V As New Vector(2)
        Dim row, col As Integer

        ' Unlike the plain version, the region is not clipped; each source pixel is mapped and
        ' bounds-checked on its own.
        If Region.Width = 0 And Region.Height = 0 Then
            If (Region.Left < 0 Or Region.Left > mTrisY.GetUpperBound(0)) Then
                Return New CIEColor(0.0F, 0.0F, 0.0F)
            End If
            If Region.Top < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then
                Return New CIEColor(0.0F, 0.0F, 0.0F)
            End If

            ' Pixel indices become coordinates centred on (mCenterCol, mCenterRow) and scaled by
            ' mScaleFactorCol and mScaleFactorRow; the row term is reversed so larger rows give
            ' smaller vertical values. With mCenterCol 320 and mScaleFactorCol 0.1, column 330
            ' maps to 1.0.
            V.C(0) = (Region.Left - mCenterCol) * mScaleFactorCol
            V.C(1) = (mCenterRow - Region.Top) * mScaleFactorRow

            V.Transform(T)

            ' The mapping is inverted and rounded to the nearest pixel: a transformed value of 1.0
            ' returns to column 320 + 1.0 / 0.1 = 330. Math.Round sends halves to the even
            ' integer, so 330.5 becomes 330. Both scale factors must be nonzero.
            col = CInt(Math.Round(mCenterCol + V.C(0) / mScaleFactorCol))
            row = CInt(Math.Round(mCenterRow - V.C(1) / mScaleFactorRow))

            ' The target is checked after transforming, because a pixel inside the image can map
            ' outside it; such a pixel leaves the result black.
            If col >= 0 And col <= mTrisY.GetUpperBound(0) And _
                row >= 0 And row <= mTrisY.GetUpperBound(1) Then

                ' Get the nearest measurement pixel
                ValueY = mTrisY(col, row)
                If (mContent = MeasurementContentType.TriStimulus) Then
                    ValueX = mTrisX(col, row)
                    ValueZ = mTrisZ(col, row)
                End If
            End If
        Else
            Dim R As Double = 0
            Dim G As Double = 0
            Dim B As Double = 0
            Dim RegionCenterY As Single
            ' Both edges are included, as in GetColorInRectangle1; the vertical coordinate depends
            ' only on the row, so it is computed once per row.
            For RegionRow As Integer = Region.Top To Region.Bottom
                RegionCenterY = (mCenterRow - RegionRow) * mScaleFactorRow
                For RegionCol As Integer = Region.Left To Region.Right
                    V.C(0) = (RegionCol - mCenterCol) * mScaleFactorCol
                    V.C(1) = RegionCenterY
                    V.Transform(T)

                    col = CInt(Math.Round(mCenterCol + V.C(0) / mScaleFactorCol))
                    row = CInt(Math.Round(mCenterRow - V.C(1) / mScaleFactorRow))

                    ' Mapped points outside the image are skipped and not counted, so the average
                    ' covers only pixels that land inside; if none do, PixelCount stays 0 and the
                    ' result is black.
                    If col >= 0 And col <= mTrisY.GetUpperBound(0) And _
                        row >= 0 And row <= mTrisY.GetUpperBound(1) Then
                        G += mTrisY(col, row)
                        PixelCount += 1
                        If (mContent = MeasurementContentType.TriStimulus) Then
                            R += mTrisX(col, row)
                            B += mTrisZ(col, row)
                        End If
                    End If
                Next
            Next
            If PixelCount <> 0 Then
                ValueX = R / PixelCount
                ValueY = G / PixelCount
                ValueZ = B / PixelCount
            End If
        End If

        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        Return New CIEColor(ValueX * mTrisScaleFactor * Conversion, ValueY * mTrisScaleFactor * Conversion, ValueZ * mTrisScaleFactor * Conversion)

    End Function


    '------------------------------------------------------------------------------
    '   Function:   GetThresholdedColorInRectangle
    '  Purpose:    Get the Thresholded Avg of pixel intensity in a rectangle offset defined by the 
    '				bounding rectangle	Region. Only pixel that have malue higher than 
    '				the specified threshold percentage of the block max intensity are 
    '				considered valid
    ' Parameter:  [in]	Region 	the Rectangle to process
    '				[in]	Threshold	the threshold in percentage
    ' Result:		the avg of all pixel with value higher than threshold*maxIntensity
    '				-1.0 if no value was found in the block
    '------------------------------------------------------------------------------
    Friend Overrides Function GetThresholdedColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        Dim Count_ As Integer = 0
        Dim Conversion As Single
        Dim ValueZ, ValueY, ValueX As Single
        Dim Max As Short
        Dim ThresholdValue As Short

        ValueX = 0.0
        ValueY = 0.0
        ValueZ = 0.0

        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        ' MaxY only receives the ByRef output of GetMaxValue and is not read afterwards.
        Dim MaxY As Short

        ThresholdValue = 0

        ' Handle border cases.
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf (Region.Width <= 1) And (Region.Height <= 1) Then
            ' Regions at most one pixel wide and high return the pixel at (Left, Top) from
            ' GetColor without any thresholding.
            Return GetColor(Region.Left, Region.Top)
        Else
            Dim ROIColMin As Integer
            Dim ROIColMax As Integer
            Dim ROIRowMin As Integer
            Dim ROIRowMax As Integer

            ' Get a valid rectangle that is contained in the image.
            ROIColMin = Math.Min(Math.Max(Region.Left, 0), mTrisY.GetUpperBound(0))
            ROIColMax = Math.Min(Math.Max(Region.Right, 0), mTrisY.GetUpperBound(0))
            ROIRowMin = Math.Min(Math.Max(Region.Top, 0), mTrisY.GetUpperBound(1))
            ROIRowMax = Math.Min(Math.Max(Region.Bottom, 0), mTrisY.GetUpperBound(1))

            ' Every larger region goes to UnSafe with the clipped bounds; there is no per-pixel
            ' loop for small blocks here.
            Region.Location = New Point(ROIColMin, ROIRowMin)
            Region.Size = New Size(ROIColMax - ROIColMin, ROIRowMax - ROIRowMin)

            If (Absolute) Then
                ' As in the ellipse version, the threshold is divided back into raw units and
                ' rounded into a Short, so the product must be nonzero and the result within Short
                ' range.
                ThresholdValue = (Threshold / (mTrisScaleFactor * Conversion))
            Else
                Max = 0
                Max = UnSafe.GetMaxValue(mTrisY, Region, MaxY)
                ' The relative threshold is a fraction of the Y maximum in the clipped region, and
                ' that Y-based value is used for all three planes.
                ThresholdValue = Max * Threshold
            End If

            If (mContent = MeasurementContentType.TriStimulus) Then
                ' Count_ is filled by the call but not used here; X and Z come back through the
                ' ByRef arguments.
                ValueY = UnSafe.GetBlockAvg(mTrisX, mTrisY, mTrisZ, Region, ThresholdValue, Count_, ValueX, ValueZ)
            Else
                ValueY = UnSafe.GetBlockAvg(mTrisY, Region, ThresholdValue, Count_)
            End If

        End If

        ' Convert tristics if needed			

        Return New CIEColor(ValueX * mTrisScaleFactor * Conversion, ValueY * mTrisScaleFactor * Conversion, ValueZ * mTrisScaleFactor * Conversion)

    End Function

    ''' <summary>
    ''' Builds a thresholded, area-normalised color: each plane gets its own maximum and threshold,
    ''' and its thresholded average is turned back into a sum and divided by the given area
    ''' expressed in pixels. There is no single-pixel shortcut; a zero-size region is clipped and
    ''' passed to UnSafe like any other.
    ''' </summary>
    Friend Overrides Function GetCharacterColorInRectangle(ByVal Region As System.Drawing.Rectangle, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

        Dim Count_ As Integer = 0
        Dim Conversion_ As Single
        Dim SX_, SY_, SZ_ As Single
        Dim MaxX, MaxY, MaxZ As Short
        Dim ThresholdZ, ThresholdY, ThresholdX As Short
        Dim PixelM2 As Single

        SX_ = 0.0
        SY_ = 0.0
        SZ_ = 0.0

        MaxX = 0
        MaxY = 0
        MaxZ = 0

        ThresholdX = 0
        ThresholdY = 0
        ThresholdZ = 0

        ' Handle border cases.
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        ElseIf Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then
            Return New CIEColor(0.0F, 0.0F, 0.0F)
        Else
            Dim ROIColMin As Integer
            Dim ROIColMax As Integer
            Dim ROIRowMin As Integer
            Dim ROIRowMax As Integer

            ' Get a valid rectangle that is contained in the image.
            ROIColMin = Math.Min(Math.Max(Region.Left, 0), mTrisY.GetUpperBound(0))
            ROIColMax = Math.Min(Math.Max(Region.Right, 0), mTrisY.GetUpperBound(0))
            ROIRowMin = Math.Min(Math.Max(Region.Top, 0), mTrisY.GetUpperBound(1))
            ROIRowMax = Math.Min(Math.Max(Region.Bottom, 0), mTrisY.GetUpperBound(1))

            Region.Location = New Point(ROIColMin, ROIRowMin)
            Region.Size = New Size(ROIColMax - ROIColMin, ROIRowMax - ROIRowMin)

            ' Dividing the area by the area of one pixel gives a pixel count: AreaM2 0.0004 with
            ' both scale factors 0.01 gives 0.0004 / 0.0001 = 4 pixels.
            PixelM2 = AreaM2 / (mScaleFactorCol * mScaleFactorRow)

            MaxY = UnSafe.GetMaxValue(mTrisY, Region, MaxY)
            ' Threshold is a fraction of this plane's maximum; CShort rounds the product, and a
            ' product beyond Short range raises an overflow, which can happen once Threshold
            ' exceeds 1 on bright data.
            ThresholdY = CShort(MaxY * Threshold)
            SY_ = UnSafe.GetBlockAvg(mTrisY, Region, ThresholdY, Count_)
            ' Average × count gives the sum of the counted pixels, which is then spread over
            ' PixelM2: an average of 300 over 8 pixels with PixelM2 4 gives 600. When PixelM2 is
            ' not positive the plain thresholded average is kept.
            If PixelM2 > 0 Then SY_ = SY_ * Count_ / PixelM2

            If (mContent = MeasurementContentType.TriStimulus) Then
                ' X and Z each use their own maximum and threshold, unlike the thresholded methods
                ' above that reuse the Y threshold; Count_ is overwritten by each plane's call
                ' before that plane uses it.
                MaxX = UnSafe.GetMaxValue(mTrisX, Region, MaxY)
                ThresholdX = CShort(MaxX * Threshold)
                SX_ = UnSafe.GetBlockAvg(mTrisX, Region, ThresholdX, Count_)
                If PixelM2 > 0 Then SX_ = SX_ * Count_ / PixelM2


                MaxZ = UnSafe.GetMaxValue(mTrisZ, Region, MaxY)
                ThresholdZ = CShort(MaxZ * Threshold)
                SZ_ = UnSafe.GetBlockAvg(mTrisZ, Region, ThresholdZ, Count_)
                If PixelM2 > 0 Then SZ_ = SZ_ * Count_ / PixelM2
            End If

            Conversion_ = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
            Return New CIEColor(SX_ * mTrisScaleFactor * Conversion_, SY_ * mTrisScaleFactor * Conversion_, SZ_ * mTrisScaleFactor * Conversion_)

        End If

    End Function

    ''' <summary>
    ''' Finds the extreme raw Y values in a circular region through UnSafe.GetMaxMinInCircle,
    ''' optionally limited by a threshold, and scales both results to output units.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInCircle(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim Conversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        Dim UMax As Single
        Dim UMin As Single
        Dim UThreshold As Short
        Dim MaxY As Short

        ' A ThresholdType outside the three listed cases matches no branch, so UMax and UMin stay
        ' 0 and both outputs become 0.
        Select Case ThresholdType

            Case ROIThresholdTypeEnum.None
                UMax = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), UMin, False, 0)
            Case ROIThresholdTypeEnum.Fixed
                ' The zero check avoids dividing by zero; such a measurement then uses a raw
                ' threshold of 0.
                If (mTrisScaleFactor = 0 Or Conversion = 0) Then
                    UThreshold = 0
                Else
                    ' The fixed threshold arrives in output units and is divided back into raw
                    ' units: 100 with mTrisScaleFactor 0.05 and conversion 2 becomes 100 / 0.05 /
                    ' 2 = 1000. CShort rounds the result and fails if it leaves Short range.
                    UThreshold = CShort(ThresholdValue / mTrisScaleFactor / Conversion)
                End If
                UMax = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)
            Case ROIThresholdTypeEnum.Relative
                MaxY = UnSafe.GetMaxValueInCircle(mTrisY, Region, 0)
                ' The relative threshold is a fraction of the circle's Y maximum: a maximum of
                ' 4000 and ThresholdValue 0.1 give 400.
                UThreshold = CShort(MaxY * ThresholdValue)
                UMax = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)

        End Select

        ' UMin is filled through the ByRef argument of the UnSafe call; both extremes are scaled
        ' like the other outputs.
        MaxValue = UMax * mTrisScaleFactor * Conversion
        MinValue = UMin * mTrisScaleFactor * Conversion

    End Sub

    ''' <summary>
    ''' Same threshold handling as GetMaxMinInCircle, but asks UnSafe for the standard deviation of
    ''' the Y values and for the list of raw values used. A standard deviation scales linearly, so
    ''' multiplying the raw result by the two factors gives it in output units.
    ''' </summary>
    Friend Overrides Sub GetStdDevInCircle(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim LValuesTemp As List(Of Single) = New List(Of Single)
        Dim UThreshold As Short
        Dim Conversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        Dim UStdDev As Single
        Dim MaxY As Short

        ' An unrecognised ThresholdType matches no case and leaves StdDevValue as the caller
        ' passed it.
        Select Case ThresholdType

            Case ROIThresholdTypeEnum.None
                UStdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), LValuesTemp, 0)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion
            Case ROIThresholdTypeEnum.Fixed
                If (mTrisScaleFactor = 0 Or Conversion = 0) Then
                    UThreshold = 0
                Else
                    UThreshold = CShort(ThresholdValue / mTrisScaleFactor / Conversion)
                End If
                UStdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), LValuesTemp, UThreshold)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion
            Case ROIThresholdTypeEnum.Relative
                MaxY = UnSafe.GetMaxValueInCircle(mTrisY, Region, 0)
                UThreshold = CShort(MaxY * ThresholdValue)
                UStdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), LValuesTemp, UThreshold)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion

        End Select

        ' VDValuesList is replaced only when UnSafe returned values; with an empty list the
        ' caller's list, or Nothing, is left as it was.
        If (Not LValuesTemp Is Nothing AndAlso LValuesTemp.Count > 0) Then
            ' definisco e riempo VDValuesList
            VDValuesList = New List(Of Single)
            Dim tmpS As Single
            For Each tmpS In LValuesTemp
                ' Each raw value is converted with the same factors as the standard deviation, so
                ' the list and StdDevValue share one unit.
                VDValuesList.Add(tmpS * mTrisScaleFactor * Conversion)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Ellipse counterpart of GetMaxMinInCircle: the same three threshold modes, with the relative
    ''' maximum taken by GetMaxValueEllipse on the same Region, and zeros returned for an
    ''' unrecognised mode.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInEllipse(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim Conversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        Dim UMax As Single
        Dim UMin As Single
        Dim UThreshold As Short
        Dim MaxY As Short

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                UMax = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), UMin, False, 0)
            Case ROIThresholdTypeEnum.Fixed
                If (mTrisScaleFactor = 0 Or Conversion = 0) Then
                    UThreshold = 0
                Else
                    UThreshold = CShort(ThresholdValue / mTrisScaleFactor / Conversion)
                End If
                UMax = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)
            Case ROIThresholdTypeEnum.Relative
                MaxY = UnSafe.GetMaxValueEllipse(mTrisY, Region, 0)
                UThreshold = CShort(MaxY * ThresholdValue)
                UMax = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)
        End Select

        MaxValue = UMax * mTrisScaleFactor * Conversion
        MinValue = UMin * mTrisScaleFactor * Conversion

    End Sub

    ''' <summary>
    ''' Ellipse counterpart of GetStdDevInCircle; the relative threshold uses GetMaxValueEllipse,
    ''' and VDValuesList is replaced only when values come back.
    ''' </summary>
    Friend Overrides Sub GetStdDevInEllipse(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim LValuesTemp As List(Of Single) = New List(Of Single)
        Dim UThreshold As Short
        Dim Conversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        Dim UStdDev As Single
        Dim MaxY As Short

        Select Case ThresholdType

            Case ROIThresholdTypeEnum.None
                UStdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), LValuesTemp, 0)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion
            Case ROIThresholdTypeEnum.Fixed
                If (mTrisScaleFactor = 0 Or Conversion = 0) Then
                    UThreshold = 0
                Else
                    UThreshold = CShort(ThresholdValue / mTrisScaleFactor / Conversion)
                End If
                UStdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), LValuesTemp, UThreshold)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion
            Case ROIThresholdTypeEnum.Relative
                MaxY = UnSafe.GetMaxValueEllipse(mTrisY, Region, 0)
                UThreshold = CShort(MaxY * ThresholdValue)
                UStdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), LValuesTemp, UThreshold)
                StdDevValue = UStdDev * mTrisScaleFactor * Conversion

        End Select

        If (Not LValuesTemp Is Nothing AndAlso LValuesTemp.Count > 0) Then
            ' definisco e riempo VDValuesList
            VDValuesList = New List(Of Single)
            For Each tmpS As Single In LValuesTemp
                VDValuesList.Add(tmpS * mTrisScaleFactor * Conversion)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rectangle counterpart of GetMaxMinInCircle. Region goes to UnSafe as given, without the
    ''' clipping done by the rectangle average methods, and the relative threshold uses
    ''' UnSafe.GetMaxValue over the same Region.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRectangle(ByVal Region As System.Drawing.Rectangle, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim Conversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        Dim UMax As Single
        Dim UMin As Single
        Dim UThreshold As Short
        Dim MaxY As Short

        Select Case ThresholdType

            Case ROIThresholdTypeEnum.None
                UMax = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), UMin, False, 0)
            Case ROIThresholdTypeEnum.Fixed
                If (mTrisScaleFactor = 0 Or Conversion = 0) Then
                    UThreshold = 0
                Else
                    UThreshold = CShort(ThresholdValue / mTrisScaleFactor / Conversion)
                End If
                UMax = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)
            Case ROIThresholdTypeEnum.Relative
                MaxY = UnSafe.GetMaxValue(mTrisY, Region, 0)
                ' ThresholdValue is a fraction here as well; a value above 1 on bright data can
                ' push the rounded product out of Short range.
                UThreshold = CShort(MaxY * ThresholdValue)
                UMax = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), UMin, True, UThreshold)

        End Select

        MaxValue = UMax * mTrisScaleFactor * Conversion
        MinValue = UMin * mTrisScaleFactor * Conversion

    End Sub

End Class
