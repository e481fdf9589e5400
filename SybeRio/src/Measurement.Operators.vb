' Defines the arithmetic operators and construction routines for a Measurement, an image that
' stores one (monochromatic) or three (X, Y, Z tristimulus) channels as Short arrays with one
' shared scale factor. Each binary operator clones the left operand and passes both operands'
' channels to an array helper, together with the difference of their centre column and row. It
' then normalizes the Single results back into the clone's Short arrays and scale factor. When
' either operand is monochromatic, only Y is combined, or the right operand's Y stands in for its
' missing X and Z. The CreateMeasurement routines fill the same fields from up to six images
' indexed 1 to 6 and a colour matrix: a single image gives monochromatic data, and several images
' are summed into X, Y and Z.
Option Strict On
Option Explicit On

Imports System.Array
Imports System.Linq
Imports System.Math
Imports System.Drawing

Partial Public Class Measurement
    Inherits MeasurementBase

#Region " Class Members "

#End Region

#Region " Operator Overloads "

    ''' <summary>
    ''' Subtracts a floating-point MeasurementF from a Measurement. The result keeps the left
    ''' operand's metadata because it starts as Clone(). The offsets are the right centre minus the
    ''' left centre. For example, centres at column 320 and column 318 give a column offset of 2.
    ''' </summary>
    Public Shared Operator -(ByVal Measurement1 As Measurement, ByVal Measurement2 As MeasurementF) As Measurement

        'Operator to difference two Measurement objects

        'Declare and initialize return value
        Dim rM As Measurement = Measurement1.Clone()

        'Dimension work variables
        Dim VX(,) As Single, VY(,) As Single, VZ(,) As Single
        Dim sX(,) As Short, sY(,) As Short, sZ(,) As Short
        Dim VY2(,) As Single
        Dim sY2(,) As Short

        'Scale second object to Measurement
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' Y is differenced before the right operand's content is tested because every branch
            ' below needs it. The left operand's Short data is passed with its own scale factor,
            ' while the right side is already in Single form and needs none.
            VY = ArraySubtractSingleShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, _
                    Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                    Measurement2.CenterRow - Measurement1.CenterRow)
            ' X and Z can only be differenced when the right operand also carries them.
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                VX = ArraySubtractSingleShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisX), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                VZ = ArraySubtractSingleShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, _
                    Measurement2(MeasurementBase.TristimlusType.TrisZ), Measurement2.CenterCol - Measurement1.CenterCol, _
                    Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                ' The right operand has no X or Z here, so the left operand's X and Z are only
                ' expanded to Single with its scale factor. They enter normalization unchanged
                ' while Y carries the difference.
                VX = SybeRioCS.UnSafe.ShortToSingle(Measurement1.mTrisX, Measurement1.TrisScaleFactor)
                VZ = SybeRioCS.UnSafe.ShortToSingle(Measurement1.mTrisZ, Measurement1.TrisScaleFactor)
            End If
            ReDim sX(0, 0)
            ReDim sY(0, 0)
            ReDim sZ(0, 0)
            ' All three channels are renormalized together into the clone's arrays, so they come
            ' out sharing the single mTrisScaleFactor of the result.
            NormalizeTristimulusArrays(VX, VY, VZ, rM.mTrisX, rM.mTrisY, rM.mTrisZ, _
                    rM.mTrisScaleFactor)
        Else
            ' Left operand is monochromatic: only Y is differenced, whatever the right operand
            ' contains.
            VY2 = ArraySubtractSingleShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, _
                    Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                    Measurement2.CenterRow - Measurement1.CenterRow)

            ReDim sY2(0, 0)

            ' Only mTrisY and the scale factor are replaced. Any other fields of rM stay as
            ' Clone() copied them from the left operand.
            rM.mTrisY = NormalizeArray(VY2, rM.mTrisScaleFactor)
        End If

        ' The returned object is a new clone, so neither operand's arrays are modified by the
        ' subtraction.
        Return rM

    End Operator

    ''' <summary>
    ''' Divides one Measurement by another channel by channel. Both operands are Short data, so each
    ''' side's scale factor goes to ArrayDivideShort. Every quotient plane is passed through a 3x3
    ''' median filter before normalization.
    ''' </summary>
    Public Shared Operator /(ByVal Measurement1 As Measurement, ByVal Measurement2 As Measurement) As Measurement

        'Operator to divide two Measurement objects

        'Declare and initialize return value
        Dim rM As Measurement = Measurement1.Clone()

        'Dimension work variables
        Dim SX(,) As Single, SY(,) As Single, SZ(,) As Single
        Dim VX(,) As Short, VY(,) As Short, VZ(,) As Short
        Dim VX2(,) As Single, VY2(,) As Single, VZ2(,) As Single
        Dim sX2(,) As Short, sY2(,) As Short, sZ2(,) As Short
        Dim SYMono(,) As Single
        Dim sY3(,) As Short

        'Scale second object array to Measurement
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                'Scale second object data to measurement
                SY = ArrayDivideShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                                       Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                       Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                ' The median filter replaces each value with the median of its 3x3 neighbourhood.
                ' This evens out isolated extreme quotients, such as those near small divisors,
                ' before they can dominate the common scale factor chosen during normalization.
                SY = SybeRioCS.ImageProcessUnSafe.MedianFilter(SY, New Size(3, 3), New Rectangle(0, 0, SY.GetUpperBound(0), SY.GetUpperBound(1)))
                SX = ArrayDivideShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisX, _
                                       Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                       Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                SX = SybeRioCS.ImageProcessUnSafe.MedianFilter(SX, New Size(3, 3), New Rectangle(0, 0, SX.GetUpperBound(0), SX.GetUpperBound(1)))
                SZ = ArrayDivideShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisZ, _
                                       Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                       Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                SZ = SybeRioCS.ImageProcessUnSafe.MedianFilter(SZ, New Size(3, 3), New Rectangle(0, 0, SZ.GetUpperBound(0), SZ.GetUpperBound(1)))
                ReDim VX(0, 0)
                ReDim VY(0, 0)
                ReDim VZ(0, 0)
                NormalizeTristimulusArrays(SX, SY, SZ, rM.mTrisX, rM.mTrisY, rM.mTrisZ, _
                        rM.mTrisScaleFactor)
            Else
                ' Right operand is monochromatic, so its Y plane serves as the divisor for all
                ' three of the left operand's channels. This is done in this call and in the next
                ' two.
                VY2 = ArrayDivideShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                                       Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                       Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VY2 = SybeRioCS.ImageProcessUnSafe.MedianFilter(VY2, New Size(3, 3), New Rectangle(0, 0, VY2.GetUpperBound(0), VY2.GetUpperBound(1)))
                ' X of the left operand divided by Y of the right operand, with the right
                ' operand's scale factor.
                VX2 = ArrayDivideShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                                       Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                       Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VX2 = SybeRioCS.ImageProcessUnSafe.MedianFilter(VX2, New Size(3, 3), New Rectangle(0, 0, VX2.GetUpperBound(0), VX2.GetUpperBound(1)))
                ' Z of the left operand is likewise divided by the right operand's Y.
                VZ2 = ArrayDivideShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                         Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                         Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VZ2 = SybeRioCS.ImageProcessUnSafe.MedianFilter(VZ2, New Size(3, 3), New Rectangle(0, 0, VZ2.GetUpperBound(0), VZ2.GetUpperBound(1)))
                ReDim sX2(0, 0)
                ReDim sY2(0, 0)
                ReDim sZ2(0, 0)
                ' The filtered quotients are renormalized together into the result, giving all
                ' three channels one scale factor.
                NormalizeTristimulusArrays(VX2, VY2, VZ2, rM.mTrisX, rM.mTrisY, rM.mTrisZ, _
                         rM.mTrisScaleFactor)
            End If
        Else
            ' Left operand is monochromatic: only the Y planes are divided and filtered, even if
            ' the right operand is tristimulus.
            SYMono = ArrayDivideShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                                   Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                                   Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            SYMono = SybeRioCS.ImageProcessUnSafe.MedianFilter(SYMono, New Size(3, 3), New Rectangle(0, 0, SYMono.GetUpperBound(0), SYMono.GetUpperBound(1)))
            ReDim sY3(0, 0)
            rM.mTrisY = NormalizeArray(SYMono, rM.mTrisScaleFactor)
        End If

        Return rM

    End Operator

    ''' <summary>
    ''' Delegates to the Single-first overload so both operand orders give the same result.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement As Measurement, ByVal ScaleFactor As Single) As Measurement

        'Operator to multiply a Measurement object by a scalar 
        Return ScaleFactor * Measurement

    End Operator

    ''' <summary>
    ''' Scales via the floating-point MeasurementF. The data is expanded to Single, multiplied
    ''' there, and converted back by the Measurement constructor. That constructor recomputes the
    ''' Short arrays and scale factor for the new range.
    ''' </summary>
    Public Shared Operator *(ByVal ScaleFactor As Single, ByVal Measurement As Measurement) As Measurement

        'Operator  to multiply a Measurement object by a scalar 

        'Create a MeasurementF object
        Dim mF As New MeasurementF(Measurement)

        'Scale it
        mF = ScaleFactor * mF

        'Create a Measurement object from scaled data
        Return New Measurement(mF)

    End Operator

    ''' <summary>
    ''' Multiplies each channel by the matching CIEColor component: X by X, Y by Y, Z by Z. For
    ''' example, a TrisY value of 50 and a CIEColor.Y of 0.4 give 20. For monochromatic input only Y
    ''' is scaled, and TrisX and TrisZ reach the MeasurementF constructor as Nothing.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement As Measurement, ByVal CIEColor As CIEColor) As Measurement

        'Executes Measurement = Measurement * CIEColor

        'Dimension work variables
        Dim m As Measurement
        Dim TrisF As MeasurementF
        Dim TrisX(,) As Single = Nothing
        Dim TrisY(,) As Single = Nothing
        Dim TrisZ(,) As Single = Nothing

        'Get TrisY data array
        Dim x(,) As Single = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)

        'Create array of products
        TrisY = ScaleArray(x, CIEColor.Y)

        'Get TrisX and TrisZ if available
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' The same working array x is reused for each channel because ScaleArray returns a
            ' separate product array.
            x = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
            TrisX = ScaleArray(x, CIEColor.X)
            x = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
            TrisZ = ScaleArray(x, CIEColor.Z)
        End If

        'Create a TrisF object
        TrisF = New MeasurementF(TrisX, TrisY, TrisZ)

        'Push data into a new Measurement object
        m = New Measurement(TrisF)
        ' CloneBase supplies the left operand's non-array members. The arrays and scale factor are
        ' then taken from m, which was rebuilt from the scaled data.
        Dim mOut As Measurement = Measurement.CloneBase()
        ' All three channels are requested from m even for monochromatic input. They are set
        ' together with m's one scale factor.
        mOut.SetTristimulusArrays(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), m.TrisScaleFactor)

        'Return result
        Return mOut

    End Operator

    ''' <summary>
    ''' Multiplies two Short-based Measurements channel by channel. Each side's scale factor and the
    ''' centre offset go to ArrayMultiplyShort, and the Single products are renormalized into a
    ''' clone of the left operand.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement1 As Measurement, ByVal Measurement2 As Measurement) As Measurement

        'executes Measurement3 = Measurement1 * Measurement2

        Dim SX(,) As Short, SY(,) As Short, SZ(,) As Short
        Dim VX(,) As Single
        Dim VY(,) As Single
        Dim VZ(,) As Single

        'Create a working Measurement object
        Dim Measurement As Measurement = Measurement1.Clone

        'Scale second object array to Measurement
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' Both tristimulus: X×X, Y×Y and Z×Z.
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                'Scale second object data to measurement
                VY = ArrayMultiplyShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VX = ArrayMultiplyShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisX, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VZ = ArrayMultiplyShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisZ, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                ReDim SX(0, 0)
                ReDim SY(0, 0)
                ReDim SZ(0, 0)
                NormalizeTristimulusArrays(VX, VY, VZ, Measurement.mTrisX, Measurement.mTrisY, Measurement.mTrisZ, _
                                           Measurement.mTrisScaleFactor)
            Else
                'Scale second object data to measurement
                VY = ArrayMultiplyShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                ' Right operand is monochromatic, so its Y plane multiplies each of the left
                ' operand's X, Y and Z channels.
                VX = ArrayMultiplyShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                VZ = ArrayMultiplyShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                        Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                        Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                ReDim SX(0, 0)
                ReDim SY(0, 0)
                ReDim SZ(0, 0)
                ' Normalization writes into the working clone's fields, so Measurement1 itself is
                ' left unchanged.
                NormalizeTristimulusArrays(VX, VY, VZ, Measurement.mTrisX, Measurement.mTrisY, Measurement.mTrisZ, _
                                           Measurement.mTrisScaleFactor)
            End If
        Else
            'Scale second object array to Measurement and multiply
            Dim T(,) As Single = ArrayMultiplyShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, _
                            Measurement2.mTrisScaleFactor, Measurement2.CenterCol - _
                            Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            ReDim SY(0, 0)
            ' Monochromatic left operand: only Y is multiplied and stored. X and Z, if the clone
            ' has them, remain copied from Measurement1.
            Measurement.mTrisY = NormalizeArray(T, Measurement.mTrisScaleFactor)
        End If

        'Return result
        Return Measurement

    End Operator

    ''' <summary>
    ''' Multiplies a Measurement by a MeasurementF. Measurement2(type) returns a channel already in
    ''' Single form, so only the left operand's scale factor is passed. The branches mirror those of
    ''' the Measurement×Measurement operator.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement1 As Measurement, ByVal Measurement2 As MeasurementF) As Measurement

        'Executes Measurement3 = Measurement1 * Measurement2

        Dim SX(,) As Short, SY(,) As Short, SZ(,) As Short
        Dim VX(,) As Single
        Dim VY(,) As Single
        Dim VZ(,) As Single
        Dim SY2(,) As Single
        Dim SY3(,) As Short

        'Create a working Measurement object
        Dim Measurement As Measurement = Measurement1.Clone

        'Scale second object to Measurement
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' With both operands tristimulus, channels are paired by name.
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                VY = ArrayMultiplySingleShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                VX = ArrayMultiplySingleShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisX), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                VZ = ArrayMultiplySingleShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisZ), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                ReDim SX(0, 0)
                ReDim SY(0, 0)
                ReDim SZ(0, 0)
                NormalizeTristimulusArrays(VX, VY, VZ, Measurement.mTrisX, Measurement.mTrisY, Measurement.mTrisZ, _
                                           Measurement.mTrisScaleFactor)
            Else
                ' Right operand monochromatic: its Y is fetched in each of the three calls and
                ' applied to every left-operand channel.
                VY = ArrayMultiplySingleShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                VX = ArrayMultiplySingleShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                VZ = ArrayMultiplySingleShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, _
                        Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                        Measurement2.CenterRow - Measurement1.CenterRow)
                ReDim SX(0, 0)
                ReDim SY(0, 0)
                ReDim SZ(0, 0)
                NormalizeTristimulusArrays(VX, VY, VZ, Measurement.mTrisX, Measurement.mTrisY, Measurement.mTrisZ, _
                                           Measurement.mTrisScaleFactor)
            End If
        Else
            ' Left operand monochromatic: only Y is multiplied, regardless of the right operand's
            ' content.
            SY2 = ArrayMultiplySingleShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, _
                    Measurement2(MeasurementBase.TristimlusType.TrisY), Measurement2.CenterCol - Measurement1.CenterCol, _
                    Measurement2.CenterRow - Measurement1.CenterRow)
            ReDim SY3(0, 0)
            Measurement.mTrisY = NormalizeArray(SY2, Measurement.mTrisScaleFactor)
        End If

        Return Measurement

    End Operator

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fills this object from Short images. Only Images(1) through Images(6) are read, so the array
    ''' needs an upper bound of at least 6. ColorMatrix row 0 holds a luminance factor per image,
    ''' rows 1 to 3 hold the X, Y and Z weights, and the column is the image index. One non-null
    ''' image gives monochromatic data; two or more give tristimulus data.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal Images() As RiImage, ByVal ColorMatrix(,) As Single)

        'Purpose: Create a Measurement object from color calibrated data

        'I/O
        'Images         RiImage array containing images to be used in creating the Measurement object
        'ColorMatrix    Color correction matrix

        Dim i, iRef As Integer
        ' Placeholders for the monochromatic path. The tristimulus path redimensions them to full
        ' image size.
        Dim x(,) As Single = New Single(0, 0) {}
        Dim y(,) As Single = New Single(0, 0) {}
        Dim z(,) As Single = New Single(0, 0) {}
        Dim ig As Short(,)
        Dim c As Integer = 0 'count of images used
        Dim s As Single

        'Insure that there are images to process
        For i = 1 To 6

            'initialize return value & process non-null images
            If Images(i) Is Nothing Then

                'Set the ImageStats array element to null
                mImageStats(i) = Nothing

            Else
                'Increment count of images used
                c = c + 1

                'Set reference scale
                iRef = i

                'Update ImageStats array
                mImageStats(i) = Images(i).ImageStatistics.Clone
            End If
        Next i
        ' With no images, the method returns before any array or scale factor changes. However,
        ' every mImageStats entry 1 to 6 has already been set to Nothing. Otherwise the
        ' highest-indexed non-null image, iRef, supplies size and base members.
        If c > 0 Then
            'Get basic information from reference image
            SetMembersFromImage(Images(iRef))
        Else
            'No valid images found, return
            Return
        End If

        'Test for monochromatic data
        If c = 1 Then
            'Normalize image data
            Images(iRef).NormalizeImageData()
            ' The array is sized columns by rows. Array.Copy then copies exactly NbrCols*NbrRows
            ' elements of the image's already-normalized data.
            ReDim mTrisY(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            Array.Copy(Images(iRef).GetImageArray, mTrisY, Images(iRef).NbrCols * Images(iRef).NbrRows)
            ' The stored factor combines the matrix luminance factor and the image's own scale.
            ' For example, 0.5 and 4 give 2.
            mTrisScaleFactor = ColorMatrix(0, iRef) * Images(iRef).LuminanceScaleFactor
            mContent = MeasurementBase.MeasurementContentType.Monochromatic
        Else
            'Create XYZ data
            ReDim x(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim y(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim z(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ' Each image whose three XYZ weights are not all zero is accumulated into x, y and z.
            ' Images with only a row-0 factor add nothing to the tristimulus result.
            For i = 1 To 6

                'Test for nonzero image value and valid Color Matrix
                If Not Images(i) Is Nothing And _
                   (ColorMatrix(1, i) <> 0 Or ColorMatrix(2, i) <> 0 Or ColorMatrix(3, i) <> 0) Then

                    'Add to current sums
                    ig = Images(i).GetImageArray
                    ' Each image's own luminance scale goes into the accumulation, so images with
                    ' different exposures can be summed.
                    s = Images(i).LuminanceScaleFactor
                    SybeRioCS.UnSafe.ColorCalArrayScale(ig, x, y, z, ColorMatrix(1, i), ColorMatrix(2, i), _
                        ColorMatrix(3, i), s)

                End If
            Next i

            'Normalize xyz arrays if necessary
            NormalizeTristimulusArraysFast(x, y, z, mTrisX, mTrisY, mTrisZ, mTrisScaleFactor)
            ' mTrisX, mTrisY and mTrisZ now share the one scale factor produced by the
            ' normalization above.
            mContent = MeasurementBase.MeasurementContentType.TriStimulus
        End If

        ' The timestamp is built as text from today's date and the current time of day, then
        ' parsed back by CDate under the current culture.
        mMeasurementDateTime = CDate(Today & " " & TimeOfDay)

    End Sub

    ''' <summary>
    ''' Variant for floating-point images. In the single-image case, the data is converted to Short
    ''' and the row-0 factor is folded into the scale factor. In the multi-image case, colour
    ''' accumulation and normalization use the parallel and threaded helpers, without a per-image
    ''' luminance scale.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal Images() As RiImageF, ByVal ColorMatrix(,) As Single)

        'Purpose: Create a Measurement object from color calibrated data

        'I/O
        'Images         RiImageF array containing images to be used in creating the Measurement object
        'ColorMatrix    Color correction matrix

        Dim i As Integer
        Dim iRef As Integer
        Dim x(,) As Single = New Single(0, 0) {}
        Dim y(,) As Single = New Single(0, 0) {}
        Dim z(,) As Single = New Single(0, 0) {}
        Dim ig(,) As Single
        Dim c As Integer = 0 'count of images used

        'Insure that there are images to process
        For i = 1 To 6

            'initialize return value & process non-null images
            If Images(i) Is Nothing Then

                'Set the ImageStats array element to null
                mImageStats(i) = Nothing

            Else
                'Increment count of images used
                c = c + 1

                'Set reference scale
                iRef = i

                'Update ImageStats array
                mImageStats(i) = Images(i).ImageStatistics.Clone
            End If
        Next i
        If c > 0 Then
            'Get basic information from reference image
            SetMembersFromImage(Images(iRef))
        Else
            'No valid images found, return
            Return
        End If

        'Test for monochromatic data
        If c = 1 Then
            'Normalize & scale image data
            ReDim mTrisY(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ' The conversion returns a fresh array, replacing the one just allocated. The next
            ' line reads mTrisScaleFactor as it stands after this call.
            mTrisY = SybeRioCS.UnSafe.SingleToShort(Images(iRef).GetImageArray, mTrisScaleFactor)
            ' Only a positive factor is combined with the matrix. For example, a factor of 100 and
            ' ColorMatrix(0, iRef) of 2 give 0.02. A zero factor is left as is, which avoids a
            ' division by zero.
            If mTrisScaleFactor > 0! Then mTrisScaleFactor = ColorMatrix(0, iRef) / mTrisScaleFactor
            mContent = MeasurementBase.MeasurementContentType.Monochromatic
        Else
            'Create XYZ data
            ReDim x(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim y(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim z(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)

            For i = 1 To 6

                'Test for nonzero image value and valid Color Matrix
                If Not Images(i) Is Nothing And _
                   (ColorMatrix(1, i) <> 0 Or ColorMatrix(2, i) <> 0 Or ColorMatrix(3, i) <> 0) Then

                    'Add to current sums
                    ig = Images(i).GetImageArray
                    ' Unlike the Short overload, no luminance scale is passed here. The Single
                    ' image values are weighted only by the three matrix coefficients.
                    ColorCalArrayParallel(ig, x, y, z, ColorMatrix(1, i), ColorMatrix(2, i), ColorMatrix(3, i))
                End If
            Next i

            'Normalize xyz arrays if necessary
            ReDim mTrisX(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim mTrisY(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim mTrisZ(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ' The output arrays are allocated at image size just above, before the threaded
            ' normalization writes into them.
            NormalizeTristimulusArrays_Threaded(x, y, z, mTrisX, mTrisY, mTrisZ, mTrisScaleFactor)
            mContent = MeasurementBase.MeasurementContentType.TriStimulus
        End If
        ' The same culture-dependent timestamp is built as in the other overloads.
        mMeasurementDateTime = CDate(Today & " " & TimeOfDay)

    End Sub


    ''' <summary>
    ''' Same flow as the RiImageF overload. Here the accumulation and normalization use the
    ''' single-pass unsafe ColorCalArrayScale and NormalizeTristimulusArraysFast helpers, and the
    ''' output arrays are not pre-allocated before normalization.
    ''' </summary>
    Public Sub CreateMeasurementFast(ByVal Images() As RiImageF, ByVal ColorMatrix(,) As Single)

        'Purpose: Create a Measurement object from color calibrated data

        'I/O
        'Images         RiImageF array containing images to be used in creating the Measurement object
        'ColorMatrix    Color correction matrix

        Dim i, iRef As Integer
        Dim x(,) As Single = New Single(0, 0) {}
        Dim y(,) As Single = New Single(0, 0) {}
        Dim z(,) As Single = New Single(0, 0) {}
        Dim ig(,) As Single
        Dim c As Integer = 0 'count of images used

        'Insure that there are images to process
        For i = 1 To 6

            'initialize return value & process non-null images
            If Images(i) Is Nothing Then

                'Set the ImageStats array element to null
                mImageStats(i) = Nothing

            Else
                'Increment count of images used
                c = c + 1

                'Set reference scale
                iRef = i

                'Update ImageStats array
                mImageStats(i) = Images(i).ImageStatistics.Clone
            End If
        Next i
        If c > 0 Then
            'Get basic information from reference image
            SetMembersFromImage(Images(iRef))
        Else
            'No valid images found, return
            Return
        End If

        'Test for monochromatic data
        If c = 1 Then
            'Normalize & scale image data
            ReDim mTrisY(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ' The single-image path here is identical to the other RiImageF overload: the factor
            ' is divided into ColorMatrix(0, iRef) only when it is positive.
            mTrisY = SybeRioCS.UnSafe.SingleToShort(Images(iRef).GetImageArray, mTrisScaleFactor)
            If mTrisScaleFactor > 0! Then mTrisScaleFactor = ColorMatrix(0, iRef) / mTrisScaleFactor
            mContent = MeasurementBase.MeasurementContentType.Monochromatic
        Else
            'Create XYZ data
            ReDim x(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim y(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            ReDim z(Images(iRef).NbrCols - 1, Images(iRef).NbrRows - 1)
            For i = 1 To 6

                'Test for nonzero image value and valid Color Matrix
                If Not Images(i) Is Nothing And _
                   (ColorMatrix(1, i) <> 0 Or ColorMatrix(2, i) <> 0 Or ColorMatrix(3, i) <> 0) Then

                    'Add to current sums
                    ig = Images(i).GetImageArray
                    ' This call omits the luminance-scale argument used by the Short overload, so
                    ' only the three matrix weights apply.
                    SybeRioCS.UnSafe.ColorCalArrayScale(ig, x, y, z, ColorMatrix(1, i), ColorMatrix(2, i), ColorMatrix(3, i))
                End If
            Next i

            'Normalize xyz arrays if necessary
            NormalizeTristimulusArraysFast(x, y, z, mTrisX, mTrisY, mTrisZ, mTrisScaleFactor)
            mContent = MeasurementBase.MeasurementContentType.TriStimulus
        End If
        ' The measurement time is recorded only after the data has been built, and not at all when
        ' there were no images.
        mMeasurementDateTime = CDate(Today & " " & TimeOfDay)

    End Sub

#End Region

End Class
