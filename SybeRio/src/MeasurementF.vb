Option Strict Off
Option Explicit On
Imports SybeRioCS
''' <summary>
''' MeasurementF keeps one Single array per tristimulus channel, indexed (column, row). mTrisY is
''' always the reference channel: NbrCols, NbrRows, Resolution and every bounds check are taken from
''' it. mTrisX and mTrisZ are only read when mContent is TriStimulus.
''' </summary>
Public Class MeasurementF
    Inherits MeasurementBase

    Protected mTrisX As Single(,)
    Protected mTrisY As Single(,)
    Protected mTrisZ As Single(,)

    Public Sub New()
        Initialize()
    End Sub

    ''' <summary>
    ''' CloneBaseMembers runs first so mContent is known before deciding whether X and Z are
    ''' converted. The short arrays are scaled to Single by TrisScaleFactor.
    ''' </summary>
    Public Sub New(ByVal M As Measurement)
        Me.CloneBaseMembers(Me, M)
        mTrisY = UnSafe.ShortToSingle(M.GetTristimulusArray(TristimlusType.TrisY), M.TrisScaleFactor)
        If Me.mContent = MeasurementContentType.TriStimulus Then
            mTrisX = UnSafe.ShortToSingle(M.GetTristimulusArray(TristimlusType.TrisX), M.TrisScaleFactor)
            mTrisZ = UnSafe.ShortToSingle(M.GetTristimulusArray(TristimlusType.TrisZ), M.TrisScaleFactor)
        End If
    End Sub

    ''' <summary>
    ''' Creates zero-filled arrays. Any other content type leaves the arrays unset.
    ''' </summary>
    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Type As MeasurementContentType)
        Select Case Type
            Case MeasurementContentType.Monochromatic
                Dim YData(NbrCols - 1, NbrRows - 1) As Single
                CreateMeasurement(Nothing, YData, Nothing)
            Case MeasurementContentType.TriStimulus
                Dim XData(NbrCols - 1, NbrRows - 1) As Single
                Dim YData(NbrCols - 1, NbrRows - 1) As Single
                Dim ZData(NbrCols - 1, NbrRows - 1) As Single
                CreateMeasurement(XData, YData, ZData)
        End Select
    End Sub

    ''' <summary>
    ''' The given arrays are kept by reference.
    ''' </summary>
    Public Sub New(ByRef TrisX As Single(,), ByRef TrisY As Single(,), ByRef TrisZ As Single(,))
        CreateMeasurement(TrisX, TrisY, TrisZ)
    End Sub

    Public Sub New(ByRef TrisX As Single, ByRef TrisY As Single, ByRef TrisZ As Single)
        'Create Single element Arrays for X,Y,Z
        Dim XA(0, 0) As Single
        Dim YA(0, 0) As Single
        Dim ZA(0, 0) As Single

        'Assign single values to Single Element Arrays
        XA(0, 0) = TrisX
        YA(0, 0) = TrisY
        ZA(0, 0) = TrisZ

        ' A point with X and Z both 0 is stored as monochromatic Y only.
        If (TrisX = 0) And (TrisZ = 0) Then
            XA = Nothing
            ZA = Nothing
        End If

        CreateMeasurement(XA, YA, ZA)
    End Sub

    Public Sub CreateMeasurement(ByRef TrisX As Single(,), ByRef TrisY As Single(,), ByRef TrisZ As Single(,))
        Initialize()
        SetTristimulusArrays(TrisX, TrisY, TrisZ)
    End Sub

    ''' <summary>
    ''' When all three arrays are given the content is TriStimulus. Otherwise it becomes
    ''' Monochromatic, and the first non-null array in the order Y, X, Z is kept as mTrisY while X
    ''' and Z are cleared. The arrays are stored as given, not copied, so the caller shares them.
    ''' </summary>
    Public Sub SetTristimulusArrays(ByVal TrisX As Single(,), ByVal TrisY As Single(,), ByVal TrisZ As Single(,))
        If (Not (TrisX Is Nothing)) And (Not (TrisY Is Nothing)) And (Not (TrisZ Is Nothing)) Then
            mContent = MeasurementContentType.TriStimulus

            mTrisX = TrisX
            mTrisY = TrisY
            mTrisZ = TrisZ
        Else
            mContent = MeasurementContentType.Monochromatic

            mTrisX = Nothing
            mTrisY = Nothing
            mTrisZ = Nothing

            If Not (TrisY Is Nothing) Then
                mTrisY = TrisY
            ElseIf Not (TrisX Is Nothing) Then
                mTrisY = TrisX
            ElseIf Not (TrisZ Is Nothing) Then
                mTrisY = TrisZ
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one quantity per pixel. MinValue only tracks values above 0, so it stays
    ''' Single.MaxValue when no value is positive. MaxValue starts at 0, so an all-negative result
    ''' reports 0.
    ''' </summary>
    Public Overrides Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)
        Dim Value As Single
        Dim c As New SybeRio.CIEColor
        Dim dataArray(mTrisY.GetUpperBound(0), mTrisY.GetUpperBound(1)) As Single

        MinValue = Single.MaxValue
        MaxValue = 0

        'If quantity is DeltaUV, and the CIEReference is nothing then
        'Get the average of the whole measurement
        If Quantity = QuantityEnum.DeltaUV Then
            ' The uv reference is computed once and kept in mCIEReference for later calls.
            ' Cartesian uses the whole-image average and Polar the colour at the centre pixel; any
            ' other system leaves it Nothing.
            If mCIEReference Is Nothing Then
                If mCoordinateSystem = CoordinateSystemType.Cartesian Then
                    mCIEReference = GetAverageColor()
                ElseIf mCoordinateSystem = CoordinateSystemType.Polar Then
                    mCIEReference = GetColor(mCenterCol, mCenterRow)
                End If
            End If
        End If

        For j As Integer = 0 To mTrisY.GetUpperBound(1)
            For k As Integer = 0 To mTrisY.GetUpperBound(0)
                Select Case Quantity
                    ' Complex-part quantities read the Y array like luminance does.
                    Case QuantityEnum.Luminance, QuantityEnum.TrisY, QuantityEnum.Magnitude, _
                               QuantityEnum.Phase, QuantityEnum.Real, QuantityEnum.Imaginary
                        Value = mTrisY(k, j)
                    Case QuantityEnum.TrisX
                        Value = mTrisX(k, j)
                    Case QuantityEnum.TrisZ
                        Value = mTrisZ(k, j)
                    ' Colorimetric quantities read X and Z as well, so they need tristimulus
                    ' content.
                    Case Else
                        c.SetTristimulus(mTrisX(k, j), mTrisY(k, j), mTrisZ(k, j))
                        Select Case Quantity
                            Case QuantityEnum.Cx
                                Value = c.Cx
                            Case QuantityEnum.Cy
                                Value = c.Cy
                            Case QuantityEnum.u
                                Value = c.u
                            Case QuantityEnum.v
                                Value = c.v
                            Case QuantityEnum.CCT
                                Value = c.CCTemp
                            Case QuantityEnum.DeltaUV
                                Value = c.DeltaUV(mCIEReference)
                        End Select
                End Select

                dataArray(k, j) = Value
                If Value > 0 Then
                    MinValue = Math.Min(Value, MinValue)
                End If
                MaxValue = Math.Max(Value, MaxValue)
            Next
        Next
        Return dataArray
    End Function

    ''' <summary>
    ''' location is rebuilt before each channel so every channel starts from the same centre. The
    ''' stored centre is read from location after the last rotation.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
        Dim location As New PointF(CenterOfRotation.X, CenterOfRotation.Y)
        mTrisY = ImageProcessUnSafe.RotateImage(Me.mTrisY, RotationAngleDeg, location)
        If Me.mContent = MeasurementContentType.TriStimulus Then
            location = New PointF(CenterOfRotation.X, CenterOfRotation.Y)
            mTrisX = ImageProcessUnSafe.RotateImage(Me.mTrisX, RotationAngleDeg, location)
            location = New PointF(CenterOfRotation.X, CenterOfRotation.Y)
            mTrisZ = ImageProcessUnSafe.RotateImage(Me.mTrisZ, RotationAngleDeg, location)
        End If
        mCenterCol = CInt(location.X)
        mCenterRow = CInt(location.Y)
    End Sub

    Public Overrides Sub Crop(ByVal Rect As Rectangle)
        ' Only a region no larger than 1×1 is ignored; a 1-pixel-wide strip is still cropped.
        If Rect.Width <= 1 And Rect.Height <= 1 Then
            Exit Sub
        End If

        FriendFunctions.CropArraySingle(Me.mTrisY, Rect)
        If Me.mContent = MeasurementContentType.TriStimulus Then
            FriendFunctions.CropArraySingle(Me.mTrisX, Rect)
            FriendFunctions.CropArraySingle(Me.mTrisZ, Rect)
        End If

        ' The centre moves with the crop origin. Example: centre (100,80) cropped at (20,10)
        ' becomes (80,70).
        mCenterCol = mCenterCol - Rect.X
        mCenterRow = mCenterRow - Rect.Y
    End Sub

    ''' <summary>
    ''' Searches one channel block by block; an empty SearchArea searches the whole image.
    ''' </summary>
    Public Overrides Sub FindMinMax(ByVal TristimlusIndex As TristimlusType, ByVal IntegrationBlockSize As Size, ByVal SearchArea As Rectangle,
                                    ByRef MaxValue As Single, ByRef MaxLocation As Point, ByRef MinValue As Single, ByRef MinLocation As Point)
        ImageProcess.FindMinMaxInRegion(Me, TristimlusIndex, IntegrationBlockSize, SearchArea, MinValue, MaxValue, MinLocation, MaxLocation)
    End Sub

    ''' <summary>
    ''' Returns a cropped copy and leaves this measurement unchanged. The centre is shifted by the
    ''' crop origin as in Crop.
    ''' </summary>
    Public Function CropOut(ByVal Rect As Rectangle) As MeasurementF
        Dim Out As MeasurementF = Me.Clone
        Me.CloneBaseMembers(Out, Me)

        If Not (mTrisY Is Nothing) Then
            Out.mTrisY = FriendFunctions.CropOutArraySingle(Me.mTrisY, Rect)

            If Me.mContent = MeasurementContentType.TriStimulus Then
                Out.mTrisX = FriendFunctions.CropOutArraySingle(Me.mTrisX, Rect)
                Out.mTrisZ = FriendFunctions.CropOutArraySingle(Me.mTrisZ, Rect)
            End If
        End If

        Out.mCenterCol = mCenterCol - Rect.X
        Out.mCenterRow = mCenterRow - Rect.Y

        Return Out
    End Function

    'Bins the measurement
    Public Overrides Sub Bin(ByVal BinSize As Size)

        'First bin the tristmulus arrays
        mTrisY = ImageProcessUnSafe.BinImage(mTrisY, BinSize)
        'Bin X and Z if the color or the measurement is greater than monochromatic
        If Me.Content = MeasurementContentType.TriStimulus Then
            ' X and Z are binned with the same size so all channels keep matching dimensions.
            mTrisX = ImageProcessUnSafe.BinImage(mTrisX, BinSize)
            mTrisZ = ImageProcessUnSafe.BinImage(mTrisZ, BinSize)
        End If

        'Note the binning level
        mBinLevelCol = BinSize.Width
        ' The bin level records this call's size only. Below, the centre is divided by the bin
        ' size with CInt rounding (half to even): column 101 with bin 2 gives 50.5, which becomes
        ' 50.
        mBinLevelRow = BinSize.Height

        'Adjust the center of measurement based on the binning level
        mCenterCol = CInt(mCenterCol / BinSize.Width)
        mCenterRow = CInt(mCenterRow / BinSize.Height)

        'Adjust the scale factor
        mScaleFactorCol = mScaleFactorCol * BinSize.Width
        ' A binned pixel covers BinSize source pixels per axis. Example: 0.1 per pixel with bin 4
        ' becomes 0.4.
        mScaleFactorRow = mScaleFactorRow * BinSize.Height
    End Sub

    ''' <summary>
    ''' Deep copy: the arrays are reallocated with the same bounds, so the flat Array.Copy preserves
    ''' the (column, row) layout.
    ''' </summary>
    Public Overridable Function Clone() As MeasurementF
        Dim M As New MeasurementF

        Me.CloneBaseMembers(M, Me)

        If Not (Me.mTrisY Is Nothing) Then
            ReDim M.mTrisY(Me.mTrisY.GetUpperBound(0), Me.mTrisY.GetUpperBound(1))
            Array.Copy(Me.mTrisY, M.mTrisY, Me.mTrisY.Length)

            If Me.mContent = MeasurementContentType.TriStimulus Then
                ReDim M.mTrisX(Me.mTrisX.GetUpperBound(0), Me.mTrisX.GetUpperBound(1))
                ReDim M.mTrisZ(Me.mTrisZ.GetUpperBound(0), Me.mTrisZ.GetUpperBound(1))
                Array.Copy(Me.mTrisX, M.mTrisX, Me.mTrisX.Length)
                Array.Copy(Me.mTrisZ, M.mTrisZ, Me.mTrisZ.Length)
            End If
        End If

        Return M
    End Function

    ''' <summary>
    ''' Copies metadata only, with no pixel arrays. The operators use this before
    ''' SetTristimulusArrays.
    ''' </summary>
    Public Function CloneBase() As MeasurementF
        Dim M As New MeasurementF
        Me.CloneBaseMembers(M, Me)
        Return M
    End Function

    'Returns Tristimulus DFT X, Y, Z according to the measurement contents
    'Fourier Transform is defined for the Y channel only.
    'The measurement X and Z are DFTed only when the measurement is of Tristimulus
    Public Function FourierTransform(Optional ByVal PaddingMethod As Fourier.PaddingMethod = Fourier.PaddingMethod.NoPadding) As MeasurementComplexF
        'Returns Complex array x, Y, Z of DFT of of non cropped values
        Dim X(,) As Single = Nothing
        Dim Y(Me.NbrCols - 1, Me.NbrRows - 1) As Single
        Dim Z(,) As Single = Nothing

        ' The transform works on copies, so the measurement's own arrays are never handed to the
        ' transform objects.
        Array.Copy(Me.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), Y, Me.NbrCols * Me.NbrRows)

        If Me.Content = MeasurementContentType.TriStimulus Then
            ReDim X(Me.NbrCols - 1, Me.NbrRows - 1)
            ReDim Z(Me.NbrCols - 1, Me.NbrRows - 1)

            Array.Copy(Me.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX), X, Me.NbrCols * Me.NbrRows)
            Array.Copy(Me.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ), Z, Me.NbrCols * Me.NbrRows)
        End If

        'Save the original size
        Dim os As New Size(Y.GetUpperBound(0) + 1, Y.GetUpperBound(1) + 1)

        'Create Empty Complex Arrays and new Size
        Dim FTx() As Fourier.ComplexF = Nothing
        Dim FTy() As Fourier.ComplexF = Nothing
        Dim FTz() As Fourier.ComplexF = Nothing

        'Calculate the DFT of each array to Apply the Photometric correction factor
        Dim XFT As SybeRio.FourierTransform
        Dim YFT As SybeRio.FourierTransform
        Dim ZFT As SybeRio.FourierTransform

        Dim NewSize As Size

        'If the Fourier Transform is calculated from monochromatic measurement
        'Then Create an array of ony Y channel.
        'Table I below shows the measurement content vs the ComplexPart property
        '***Table I
        'Measurement Content   ImaginaryPart   RealPart    MagnitudePart   PhasePart
        '******************************************************************************
        '   TriStimulus            X              X              X             Y,Z
        '   Monochromatic          N/A            Y              Y              0
        If (X IsNot Nothing) AndAlso (Y IsNot Nothing) AndAlso (Z IsNot Nothing) Then
            XFT = New SybeRio.FourierTransform(X, PaddingMethod)
            YFT = New SybeRio.FourierTransform(Y, PaddingMethod)
            ZFT = New SybeRio.FourierTransform(Z, PaddingMethod)

            ImageProcess.Execute(XFT, YFT, ZFT)

            FTx = XFT.Data
            FTy = YFT.Data
            FTz = ZFT.Data

            NewSize = YFT.NewSize

        Else
            YFT = New SybeRio.FourierTransform(Y, PaddingMethod)
            YFT.Execute()
            FTy = YFT.Data
            NewSize = YFT.NewSize
        End If

        'Create a new FourierTransform Object and assign the Fourier Transformed arrays
        Dim m As New MeasurementComplexF(FTx, FTy, FTz, NewSize.Width, NewSize.Height, Fourier.ComplexPart.RealandImaginary)
        ' OriginalSize keeps the pre-padding size, which can be smaller than NewSize when padding
        ' was requested.
        m.OriginalSize = os
        m.OriginalCenter = New Point(mCenterCol, mCenterRow)
        m.PaddingMethod = PaddingMethod

        'Also assign the original Measurementbase Properties.
        CloneBaseMembers(m, Me)

        'Scale Factor:
        If NewSize <> os Then
            ' For zero-padded and zoomed transforms the pitch is first divided by the size ratio, so
            ' the frequency step below stays based on the original width, as
            ' MeasurementComplexF.FourierTransform undoes it. Example: pitch 0.01 with 500 columns
            ' padded to 512 gives 0.01 / 1.024 = 0.009766.
            Select Case PaddingMethod
                Case Fourier.PaddingMethod.Zoom, Fourier.PaddingMethod.ZeroPadding
                    m.ScaleFactorCol = m.ScaleFactorCol / (NewSize.Width / os.Width)
                    m.ScaleFactorRow = m.ScaleFactorRow / (NewSize.Height / os.Height)
            End Select

        End If

        ' Frequency step = 1 / (pitch × number of transformed columns). Continuing the example
        ' with 512 columns: 0.009766 × 512 = 5, so the step is 0.2, the same as 1 / (0.01 × 500)
        ' unpadded.
        m.ScaleFactorCol = 1 / (m.ScaleFactorCol * m.NbrCols)
        m.ScaleFactorRow = 1 / (m.ScaleFactorRow * m.NbrRows)

        ' The result is marked as a magnitude. The source photometric term is kept separately in
        ' OriginalPhotometricTerm.
        m.PhotometricTerm = PhotometricTermType.Magnitude

        m.OriginalPhotometricTerm = Me.PhotometricTerm

        ' The centre is put at the middle of the transformed grid, for example 256 for 512
        ' columns.
        m.CenterCol = m.NbrCols / 2
        m.CenterRow = m.NbrRows / 2

        ' The sign is forced negative whatever it was before, so this holds even when the source
        ' unit was already negative.
        m.DistanceUnit = -Math.Abs(m.DistanceUnit)


        Return m
    End Function

    'Returns Color of the desired Location
    Public Overrides Function GetColor(ByVal Col As Integer, ByVal Row As Integer) As CIEColor
        ' Out-of-range integer positions return black instead of throwing. Monochromatic content
        ' returns X = Z = 0.
        Dim Factor As Single

        If (Col < 0) Or (Col > Me.NbrCols - 1) Then Return New CIEColor(0, 0, 0)
        If (Row < 0) Or (Row > Me.NbrRows - 1) Then Return New CIEColor(0, 0, 0)
        'Added code for Graylevel Conversion
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        If mContent = MeasurementContentType.TriStimulus Then
            Return New CIEColor(mTrisX(Col, Row) * Factor, mTrisY(Col, Row) * Factor, mTrisZ(Col, Row) * Factor)
        Else
            Return New CIEColor(0, mTrisY(Col, Row) * Factor, 0)
        End If
    End Function

    'Returns Color of the desired Location
    Public Overrides Function GetColor(ByVal Col As Single, ByVal Row As Single) As CIEColor
        'Added code for Graylevel Conversion
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        ' Unlike the integer overload, no range check is made here. The value comes from
        ' interpolation between neighbouring pixels.
        Dim dX, dY, dZ As Single

        If mContent = MeasurementContentType.TriStimulus Then
            dX = CommonFunctions.InterpolateArray(mTrisX, Col, Row)
            dY = CommonFunctions.InterpolateArray(mTrisY, Col, Row)
            dZ = CommonFunctions.InterpolateArray(mTrisZ, Col, Row)
            Return New CIEColor(dX * Factor, dY * Factor, dZ * Factor)
        Else
            dY = CommonFunctions.InterpolateArray(mTrisY, Col, Row)
            Return New CIEColor(0, dY * Factor, 0)
        End If
    End Function

    'Returns cumulative CIE color
    Public Overrides Function GetColor(ByVal Region As RegionOfInterest) As CIEColor
        Return Region.GetColor(Me)
    End Function

    'Returns the SEMU area
    Public Overrides Function GetSEMU(ByVal Region As RegionOfInterest) As Single
        ' Mean absolute luminance over the region, passed through a size-dependent divisor.
        Dim PixelCount As Integer = 0
        Dim SEMU_Area As Single
        Dim CEA_Area As Single

        SEMU_Area = Region.GetABSPixelSum(Me, PixelCount).Lv / PixelCount

        ' Region size in physical units squared, multiplied by 1000 × 1000. Example: 100 pixels at
        ' 0.001 × 0.001 gives ScaleFx = 100.
        Dim ScaleFx As Double = (PixelCount * Me.ScaleFactorCol * Me.ScaleFactorRow) * 1000 * 1000

        CEA_Area = 0
        If ScaleFx <> 0 Then
            ' Continuing the example: 100^0.33 ≈ 4.57, so the divisor is 1.97 / 4.57 + 0.72 ≈ 1.15
            ' and the result is about 0.87 of the mean. A zero scale factor returns 0.
            CEA_Area = SEMU_Area / ((1.97 / ScaleFx ^ 0.33) + 0.72)
        End If

        Return CEA_Area

    End Function

    'Returns cumulative CIE color in Circle
    Friend Overrides Function GetPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        ' The single-point case returns the colour at that point. Region.Left is Single, so this
        ' uses the interpolating GetColor. PixelCount is set by each channel call over the same
        ' region.
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            'Validate the give point
            If (Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0)) Then Return New CIEColor(0, 0, 0)
            If (Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1)) Then Return New CIEColor(0, 0, 0)

            PixelCount = 1
            Return Me.GetColor(Region.Left, Region.Top)
        End If

        'Provided the Region is not a single point, return the color in that region
        Y = UnSafe.GetBlockSumCircle(mTrisY, Region, PixelCount)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetBlockSumCircle(mTrisX, Region, PixelCount)
            Z = UnSafe.GetBlockSumCircle(mTrisZ, Region, PixelCount)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns cumulative CIE color in Circle treating all pixel values the same (positive)
    Friend Overrides Function GetABSPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        ' In the single-point case GetColor already applies the conversion factor, so no factor is
        ' applied again there.
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            'Validate the give point
            If (Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0)) Then Return New CIEColor(0, 0, 0)
            If (Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1)) Then Return New CIEColor(0, 0, 0)

            PixelCount = 1
            X = GetColor(Region.Left, Region.Top).X
            Y = GetColor(Region.Left, Region.Top).Y
            Z = GetColor(Region.Left, Region.Top).Z
            Return New CIEColor(Math.Abs(X), Math.Abs(Y), Math.Abs(Z))

        End If

        'Provided the Region is not a single point, return the color in that region
        Y = UnSafe.GetABSBlockSumCircle(mTrisY, Region, PixelCount)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetABSBlockSumCircle(mTrisX, Region, PixelCount)
            Z = UnSafe.GetABSBlockSumCircle(mTrisZ, Region, PixelCount)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in the circle
    Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF) As CIEColor
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            'Validate the give point
            If (Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0)) Then Return New CIEColor(0, 0, 0)
            If (Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1)) Then Return New CIEColor(0, 0, 0)

            Return Me.GetColor(Region.Left, Region.Top)
        End If

        'Provided the Region is not a single point, return the color in that region
        Y = UnSafe.GetBlockAvgCircle(mTrisY, Region)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetBlockAvgCircle(mTrisX, Region)
            Z = UnSafe.GetBlockAvgCircle(mTrisZ, Region)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in the circle
    Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF, ByVal T As Transformation) As CIEColor
        ' Average over a circle whose sample positions are moved through T. Each pixel offset from
        ' (mCenterCol, mCenterRow) is converted to physical units with the row axis reversed, so
        ' positive is toward smaller rows. It is transformed, then rounded back to the nearest
        ' pixel. Mapped samples outside the image are skipped and not counted.
        Dim Factor As Single
        Dim X, Y, Z As Single
        Dim rad, temp, xcoord As Single
        Dim centerIdx As New PointF
        Dim count As Integer
        Dim xsum, ysum, zsum As Double
        Dim mint, maxt As Integer
        Dim ColIdx, Rowidx As Integer
        Dim dy As Integer
        Dim xu As Integer
        Dim Dist As Double
        Dim cq As Vector   'Coordinate Quantity - displacement from center for quantity to be calculated

        ' Without a transformation this is the plain circular average.
        If T Is Nothing Then Return GetColorInCircle(Region)

        X = 0 : Y = 0 : Z = 0

        cq = New Vector(2)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            'Validate the give point
            If (Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0)) Then Return New CIEColor(0, 0, 0)
            If (Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1)) Then Return New CIEColor(0, 0, 0)

            ' Example: centre (100,100), scale 0.1 per pixel, point (110,90) becomes (1.0, 1.0)
            ' before T is applied.
            cq.C(0) = (Region.Left - mCenterCol) * mScaleFactorCol
            cq.C(1) = (mCenterRow - Region.Top) * mScaleFactorRow
            cq.Transform(T)
            ' Math.Round rounds halves to even, so a mapped position of 10.5 lands on column 10.
            ColIdx = CInt(Math.Round(mCenterCol + cq.C(0) / mScaleFactorCol))
            Rowidx = CInt(Math.Round(mCenterRow - cq.C(1) / mScaleFactorRow))
            'Check if pixel is out of bounds
            If (ColIdx >= 0) And (ColIdx <= mTrisY.GetUpperBound(0)) And (Rowidx >= 0) And (Rowidx <= mTrisY.GetUpperBound(1)) Then
                Y = mTrisY(ColIdx, Rowidx)
                If mContent = MeasurementContentType.TriStimulus Then
                    X = mTrisX(ColIdx, Rowidx)
                    Z = mTrisZ(ColIdx, Rowidx)
                End If
            End If
        Else
            count = 0 : centerIdx = New PointF : xsum = 0 : ysum = 0 : zsum = 0
            centerIdx.X = (Region.Left + Region.Right) / 2
            centerIdx.Y = (Region.Top + Region.Bottom) / 2
            ' Only Region.Width sets the radius, so the region is treated as a circle even when
            ' Height differs.
            rad = Region.Width / 2
            Dist = (rad * rad)

            ' The ±0.49999 keeps only rows whose index lies within the radius of the centre.
            ' Example: centre row 10, radius 3 scans rows 7 to 13.
            mint = Math.Round(centerIdx.Y - rad + 0.49999)
            maxt = Math.Round(centerIdx.Y + rad - 0.49999)

            For ii As Integer = mint To maxt
                ' Half-width of the circle on this row. It can be slightly negative under the root
                ' at the first and last row, which gives NaN and is caught below.
                xcoord = Math.Sqrt(Dist - CSng((ii - centerIdx.Y) ^ 2))
                ' A zero, tiny or NaN half-width samples only the centre column. For a fractional
                ' centre such as 10.5 that range (11 to 10) is empty.
                If (xcoord <= CType(0.5, Single)) Or (Double.IsNaN(xcoord)) Then
                    dy = Math.Round(Int(centerIdx.X + 0.999999))
                    xu = CInt(Int(centerIdx.X))
                Else
                    ' Columns run from the first whole column at or right of the left edge to the
                    ' last whole column at or left of the right edge. Example: centre 10,
                    ' half-width 2.5 gives columns 8 to 12.
                    dy = Math.Round(Int((centerIdx.X - xcoord) + 0.999999))
                    xu = CInt(Int((centerIdx.X + xcoord)))
                End If
                ' The physical row offset is the same for the whole row, so it is computed once
                ' outside the column loop.
                temp = (mCenterRow - ii) * mScaleFactorRow
                For jj As Integer = dy To xu
                    cq.C(0) = (jj - mCenterCol) * mScaleFactorCol
                    cq.C(1) = temp
                    cq.Transform(T)
                    ColIdx = CInt(Math.Round(mCenterCol + cq.C(0) / mScaleFactorCol))
                    Rowidx = CInt(Math.Round(mCenterRow - cq.C(1) / mScaleFactorRow))
                    'Check if pixel is out of bounds
                    If (((ColIdx >= 0) And (ColIdx <= mTrisY.GetUpperBound(0))) And ((Rowidx >= 0) And (Rowidx <= mTrisY.GetUpperBound(1)))) Then
                        ' Sums are Double so long runs of Single pixels do not lose precision
                        ' before dividing.
                        ysum += mTrisY(ColIdx, Rowidx)
                        count += 1
                        If mContent = MeasurementContentType.TriStimulus Then
                            xsum += mTrisX(ColIdx, Rowidx)
                            zsum += mTrisZ(ColIdx, Rowidx)
                        End If
                    End If
                Next
            Next
            ' When no mapped sample falls inside the image, all channels come back 0.
            If count <> 0 Then
                X = xsum / count
                Y = ysum / count
                Z = zsum / count
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Thresholded Average CIE color in the circle
    Friend Overrides Function GetThresholdedColorInCircle(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        ' The threshold is in raw array units. Absolute mode divides an output-unit Threshold by
        ' the conversion factor. Otherwise it is Threshold × the Y peak in the circle, for example
        ' 0.5 × 2000 = 1000. The same Y-based threshold selects pixels for X and Z.
        Dim Factor As Single
        Dim X, Y, Z As Single
        Dim ThreshValue As Single
        Dim NbrPts As Integer
        Dim MaxValueSavedROI As Single
        Dim MaxIdx As Single
        X = 0 : Y = 0 : Z = 0 : ThreshValue = 0

        'Calculate the scale factor
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            'Validate the give point
            If (Region.Left < 0) Or (Region.Left > mTrisY.GetUpperBound(0)) Then Return New CIEColor(0, 0, 0)
            If (Region.Top < 0) Or (Region.Top > mTrisY.GetUpperBound(1)) Then Return New CIEColor(0, 0, 0)

            Return Me.GetColor(Region.Left, Region.Top)
        End If

        'Provided the Region is not a single point, return the color in that region
        If Absolute = True Then
            ThreshValue = Threshold / Factor
        Else
            MaxValueSavedROI = 0
            MaxValueSavedROI = UnSafe.GetMaxValueInCircle(mTrisY, Region, MaxIdx)
            ThreshValue = MaxValueSavedROI * Threshold
        End If

        'Using the Threshold value calculate average
        If mContent = MeasurementContentType.TriStimulus Then
            Y = UnSafe.GetBlockAvgCircle(mTrisX, mTrisY, mTrisZ, Region, ThreshValue, NbrPts, X, Z)
        Else
            Y = UnSafe.GetBlockAvgCircle(mTrisY, Region, ThreshValue, NbrPts)
        End If

        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns cumulative CIE color in Ellipse
    Friend Overrides Function GetPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        Y = UnSafe.GetBlockSumEllipse(mTrisY, Region, PixelCount)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetBlockSumEllipse(mTrisX, Region, PixelCount)
            Z = UnSafe.GetBlockSumEllipse(mTrisZ, Region, PixelCount)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns absolute Pixel Sum in Ellipse
    Friend Overrides Function GetABSPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        Y = UnSafe.GetABSBlockSumEllipse(mTrisY, Region, PixelCount)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetABSBlockSumEllipse(mTrisX, Region, PixelCount)
            Z = UnSafe.GetABSBlockSumEllipse(mTrisZ, Region, PixelCount)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in Ellipse
    Friend Overrides Function GetColorInEllipse(ByVal Region As RectangleF) As CIEColor
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        Y = UnSafe.GetBlockAvgEllipse(mTrisY, Region)
        If mContent = MeasurementContentType.TriStimulus Then
            X = UnSafe.GetBlockAvgEllipse(mTrisX, Region)
            Z = UnSafe.GetBlockAvgEllipse(mTrisZ, Region)
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Thresholded Average CIE color in the Ellipse
    Friend Overrides Function GetThresholdedColorInEllipse(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        ' Unlike the circle version, a zero-size ellipse gets no single-point shortcut.
        Dim Factor As Single
        Dim X, Y, Z As Single
        Dim ThreshValue As Single
        Dim NbrPts As Integer
        Dim MaxValueSavedROI As Single
        Dim MaxIdx As Single
        X = 0 : Y = 0 : Z = 0 : ThreshValue = 0

        'Calculate the scale factor
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)

        'Provided the Region is not a single point, return the color in that region
        If Absolute = True Then
            ThreshValue = Threshold / Factor
        Else
            MaxValueSavedROI = 0
            MaxValueSavedROI = UnSafe.GetMaxValueEllipse(mTrisY, Region, MaxIdx)
            ThreshValue = MaxValueSavedROI * Threshold
        End If

        'Using the Threshold value calculate average
        If mContent = MeasurementContentType.TriStimulus Then
            Y = UnSafe.GetBlockAvgEllipse(mTrisX, mTrisY, mTrisZ, Region, ThreshValue, NbrPts, X, Z)
        Else
            Y = UnSafe.GetBlockAvgEllipse(mTrisY, Region, ThreshValue, NbrPts)
        End If

        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns cumulative CIE color in Rectangle
    Friend Overrides Function GetPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

        ' A Rectangle's Right is Left + Width, and both ends are inclusive here, so Width 0 and
        ' Height 0 means one pixel.
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0


        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            Y = mTrisY(Region.Left, Region.Top)
            If mContent = MeasurementContentType.TriStimulus Then
                X = mTrisX(Region.Left, Region.Top)
                Z = mTrisZ(Region.Left, Region.Top)
            End If
            PixelCount = 1
        Else
            'Following code is to set the x,Y values and corresponding Sizes to the Acceptable values
            Dim SampleLeft As Integer = Math.Max(Region.Left, 0)
            SampleLeft = Math.Min(SampleLeft, mTrisY.GetUpperBound(0))
            Dim SampleRight As Integer = Math.Max(Region.Right, 0)
            SampleRight = Math.Min(SampleRight, mTrisY.GetUpperBound(0))
            Dim SampleTop As Integer = Math.Max(Region.Top, 0)
            SampleTop = Math.Min(SampleTop, mTrisY.GetUpperBound(1))
            Dim SampleBottom As Integer = Math.Max(Region.Bottom, 0)
            SampleBottom = Math.Min(SampleBottom, mTrisY.GetUpperBound(1))

            Dim Ploc As New Point(SampleLeft, SampleTop)
            Region.Location = Ploc
            Dim PSize As New Size(SampleRight - SampleLeft, SampleBottom - SampleTop)
            Region.Size = PSize

            Y = UnSafe.GetBlockSum(mTrisY, Region, False)
            ' Counts inclusive ends: Width 15 and Height 3 give 16 × 4 = 64 pixels.
            PixelCount = (Region.Width + 1) * (Region.Height + 1)

            If mContent = MeasurementContentType.TriStimulus Then
                X = UnSafe.GetBlockSum(mTrisX, Region, False)
                Z = UnSafe.GetBlockSum(mTrisZ, Region, False)
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns cumulative CIE color in Rectangle treating all pixels as positive
    Friend Overrides Function GetABSPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0


        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            Y = mTrisY(Region.Left, Region.Top)
            If mContent = MeasurementContentType.TriStimulus Then
                X = mTrisX(Region.Left, Region.Top)
                Z = mTrisZ(Region.Left, Region.Top)
            End If
            PixelCount = 1
        Else
            'Following code is to set the x,Y values and corresponding Sizes to the Acceptable values
            Dim SampleLeft As Integer = Math.Max(Region.Left, 0)
            SampleLeft = Math.Min(SampleLeft, mTrisY.GetUpperBound(0))
            Dim SampleRight As Integer = Math.Max(Region.Right, 0)
            SampleRight = Math.Min(SampleRight, mTrisY.GetUpperBound(0))
            Dim SampleTop As Integer = Math.Max(Region.Top, 0)
            SampleTop = Math.Min(SampleTop, mTrisY.GetUpperBound(1))
            Dim SampleBottom As Integer = Math.Max(Region.Bottom, 0)
            SampleBottom = Math.Min(SampleBottom, mTrisY.GetUpperBound(1))

            Dim Ploc As New Point(SampleLeft, SampleTop)
            Region.Location = Ploc
            Dim PSize As New Size(SampleRight - SampleLeft, SampleBottom - SampleTop)
            Region.Size = PSize

            Y = UnSafe.GetABSBlockSum(mTrisY, Region, False)
            PixelCount = (Region.Width + 1) * (Region.Height + 1)

            If mContent = MeasurementContentType.TriStimulus Then
                X = UnSafe.GetABSBlockSum(mTrisX, Region, False)
                Z = UnSafe.GetABSBlockSum(mTrisZ, Region, False)
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in the rectangle
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle) As CIEColor

        ' Same inclusive clamping as GetPixelSumInRectangle; the result is the average instead of
        ' the sum.
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0

        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            Y = mTrisY(Region.Left, Region.Top)
            If mContent = MeasurementContentType.TriStimulus Then
                X = mTrisX(Region.Left, Region.Top)
                Z = mTrisZ(Region.Left, Region.Top)
            End If
        Else
            'Following code is to set the x,Y values and corresponding Sizes to the Acceptable values
            Dim SampleLeft As Integer = Math.Max(Region.Left, 0)
            SampleLeft = Math.Min(SampleLeft, mTrisY.GetUpperBound(0))
            Dim SampleRight As Integer = Math.Max(Region.Right, 0)
            SampleRight = Math.Min(SampleRight, mTrisY.GetUpperBound(0))
            Dim SampleTop As Integer = Math.Max(Region.Top, 0)
            SampleTop = Math.Min(SampleTop, mTrisY.GetUpperBound(1))
            Dim SampleBottom As Integer = Math.Max(Region.Bottom, 0)
            SampleBottom = Math.Min(SampleBottom, mTrisY.GetUpperBound(1))

            Dim Ploc As New Point(SampleLeft, SampleTop)
            Region.Location = Ploc
            Dim PSize As New Size(SampleRight - SampleLeft, SampleBottom - SampleTop)
            Region.Size = PSize

            Y = UnSafe.GetBlockAvg(mTrisY, Region, False)

            If mContent = MeasurementContentType.TriStimulus Then
                X = UnSafe.GetBlockAvg(mTrisX, Region, False)
                Z = UnSafe.GetBlockAvg(mTrisZ, Region, False)
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in the rectangle
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle, ByVal T As Transformation) As CIEColor
        ' Transformed rectangle average. Rows Top..Bottom and columns Left..Right are all
        ' inclusive, so Width w covers w+1 columns. Each pixel is moved through T about the
        ' measurement centre in physical units and rounded back to the nearest pixel; mapped
        ' samples outside the image are not counted.
        Dim Factor As Single
        Dim X, Y, Z As Single
        X = 0 : Y = 0 : Z = 0
        Dim rect As Boolean
        Dim cq As Vector   'Coordinate Quantity - displacement from center for quantity to be calculated

        ' Without a transformation this is the plain rectangle average.
        If T Is Nothing Then Return GetColorInRectangle(Region)

        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        Dim ColIdx, Rowidx, count As Integer
        X = 0 : Y = 0 : Z = 0 : count = 0

        cq = New Vector(2)

        'If the given region is a single pixel then Return the DUT point
        rect = Region.Width = 0 And Region.Height = 0
        If rect = True Then
            cq.C(0) = (Region.Left - mCenterCol) * mScaleFactorCol
            cq.C(1) = (mCenterRow - Region.Top) * mScaleFactorRow
            cq.Transform(T)
            ColIdx = CInt(Math.Round(mCenterCol + cq.C(0) / mScaleFactorCol))
            Rowidx = CInt(Math.Round(mCenterRow - cq.C(1) / mScaleFactorRow))
            'Check if pixel is out of bounds
            If (ColIdx >= 0) And (ColIdx <= mTrisY.GetUpperBound(0)) And (Rowidx >= 0) And (Rowidx <= mTrisY.GetUpperBound(1)) Then
                Y = mTrisY(ColIdx, Rowidx)

                If mContent = MeasurementContentType.TriStimulus Then
                    X = mTrisX(ColIdx, Rowidx)
                    Z = mTrisZ(ColIdx, Rowidx)
                End If
            End If
        Else
            Dim xsum, ysum, zsum As Double
            Dim temp As Single
            xsum = 0 : ysum = 0 : zsum = 0
            For iy As Integer = Region.Top To Region.Bottom
                temp = (mCenterRow - iy) * mScaleFactorRow
                For ix As Integer = Region.Left To Region.Right
                    cq.C(0) = (ix - mCenterCol) * mScaleFactorCol
                    cq.C(1) = temp
                    cq.Transform(T)
                    ColIdx = CInt(Math.Round(mCenterCol + cq.C(0) / mScaleFactorCol))
                    Rowidx = CInt(Math.Round(mCenterRow - cq.C(1) / mScaleFactorRow))
                    'Check if pixel is out of bounds
                    If (((ColIdx >= 0) And (ColIdx <= mTrisY.GetUpperBound(0))) And ((Rowidx >= 0) And (Rowidx <= mTrisY.GetUpperBound(1)))) Then
                        ysum += mTrisY(ColIdx, Rowidx)
                        count += 1
                        If mContent = MeasurementContentType.TriStimulus Then
                            xsum += mTrisX(ColIdx, Rowidx)
                            zsum += mTrisZ(ColIdx, Rowidx)
                        End If
                    End If
                Next
            Next

            If count <> 0 Then
                X = xsum / count
                Y = ysum / count
                Z = zsum / count
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Thresholded Average CIE color in the rectangle
    Friend Overrides Function GetThresholdedColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        ' The threshold is taken from the clamped region: Absolute mode divides by the conversion
        ' factor, otherwise it is the fraction × the Y peak.
        Dim Factor As Single
        Dim X, Y, Z As Single
        Dim ThreshValue As Single
        Dim NbrPts As Integer
        Dim MaxValueSavedROI As Single
        Dim MaxIdx As Single
        X = 0 : Y = 0 : Z = 0 : ThreshValue = 0

        'Calculate the scale factor
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)

        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        'If the given region is a single pixel then Return the DUT point
        If Region.Width = 0 And Region.Height = 0 Then
            Y = mTrisY(Region.Left, Region.Top)
            If mContent = MeasurementContentType.TriStimulus Then
                X = mTrisX(Region.Left, Region.Top)
                Z = mTrisZ(Region.Left, Region.Top)
            End If
        Else
            'Following code is to set the x,Y values and corresponding Sizes to the Acceptable values
            Dim SampleLeft As Integer = Math.Max(Region.Left, 0)
            SampleLeft = Math.Min(SampleLeft, mTrisY.GetUpperBound(0))
            Dim SampleRight As Integer = Math.Max(Region.Right, 0)
            SampleRight = Math.Min(SampleRight, mTrisY.GetUpperBound(0))
            Dim SampleTop As Integer = Math.Max(Region.Top, 0)
            SampleTop = Math.Min(SampleTop, mTrisY.GetUpperBound(1))
            Dim SampleBottom As Integer = Math.Max(Region.Bottom, 0)
            SampleBottom = Math.Min(SampleBottom, mTrisY.GetUpperBound(1))

            Dim Ploc As New Point(SampleLeft, SampleTop)
            Region.Location = Ploc
            Dim PSize As New Size(SampleRight - SampleLeft, SampleBottom - SampleTop)
            Region.Size = PSize

            'Provided the Region is not a single point, return the color in that region
            If Absolute = True Then
                ThreshValue = Threshold / Factor
            Else
                MaxValueSavedROI = 0
                MaxValueSavedROI = UnSafe.GetMaxValue(mTrisY, Region, MaxIdx)
                ThreshValue = MaxValueSavedROI * Threshold
            End If

            'Using the Threshold value calculate average
            If mContent = MeasurementContentType.TriStimulus Then
                Y = UnSafe.GetBlockAvg(mTrisX, mTrisY, mTrisZ, Region, ThreshValue, NbrPts, X, Z)
            Else
                Y = UnSafe.GetBlockAvg(mTrisY, Region, ThreshValue, NbrPts)
            End If
        End If


        Return New CIEColor(X * Factor, Y * Factor, Z * Factor)
    End Function

    'Returns Average CIE color in the rectangle using a threshold relative to the peak value
    Friend Overrides Function GetCharacterColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

        ' Each channel is thresholded against its own peak in the clamped rectangle. The passing
        ' pixels' sum (average × count) is then spread over the pixel count of AreaM2. When AreaM2
        ' gives no positive pixel count, the plain thresholded average is kept.
        Dim Factor As Single
        Dim X, Y, Z As Single
        Dim ThreshValue As Single
        Dim NbrPts As Integer
        Dim MaxValueSavedROI As Single
        Dim MaxIdx As Single
        X = 0 : Y = 0 : Z = 0 : ThreshValue = 0

        'Validate Regions
        If Region.Right < 0 Or Region.Left > mTrisY.GetUpperBound(0) Then Return New CIEColor(0, 0, 0)
        If Region.Bottom < 0 Or Region.Top > mTrisY.GetUpperBound(1) Then Return New CIEColor(0, 0, 0)

        'Following code is to set the x,Y values and corresponding Sizes to the Acceptable values
        Dim SampleLeft As Integer = Math.Max(Region.Left, 0)
        SampleLeft = Math.Min(SampleLeft, mTrisY.GetUpperBound(0))
        Dim SampleRight As Integer = Math.Max(Region.Right, 0)
        SampleRight = Math.Min(SampleRight, mTrisY.GetUpperBound(0))
        Dim SampleTop As Integer = Math.Max(Region.Top, 0)
        SampleTop = Math.Min(SampleTop, mTrisY.GetUpperBound(1))
        Dim SampleBottom As Integer = Math.Max(Region.Bottom, 0)
        SampleBottom = Math.Min(SampleBottom, mTrisY.GetUpperBound(1))

        Dim Ploc As New Point(SampleLeft, SampleTop)
        Region.Location = Ploc
        Dim PSize As New Size(SampleRight - SampleLeft, SampleBottom - SampleTop)
        Region.Size = PSize

        Dim MaxX, MaxY, MaxZ As Single
        Dim AvgX, AvgY, AvgZ As Single
        Dim ThreshX, ThreshY, ThreshZ As Single
        Dim MinPixels As Single

        'Provided the Region is not a single point, return the color in that region
        MinPixels = AreaM2 / (mScaleFactorCol * mScaleFactorRow)

        'Find Max Pixel in Region
        AvgY = 0
        MaxY = 0
        ThreshY = 0
        MaxY = UnSafe.GetMaxValue(mTrisY, Region, MaxIdx)
        ThreshY = MaxY * Threshold

        'Using the Threshold value calculate average
        AvgY = UnSafe.GetBlockAvg(mTrisY, Region, ThreshY, NbrPts)
        If MinPixels > 0 Then
            ' Example: 40 pixels pass with average 50, so the sum 2000 spread over 100 pixels
            ' gives 20. The result is lower than the plain average whenever fewer pixels pass than
            ' the area holds.
            AvgY = (AvgY * NbrPts) / MinPixels
        End If

        If mContent = MeasurementContentType.TriStimulus Then
            'Find Max Pixel in Region
            MaxX = 0 : AvgX = 0
            MaxX = UnSafe.GetMaxValue(mTrisX, Region, MaxIdx)
            ThreshX = MaxX * Threshold

            'Using the Threshold value calculate average
            AvgX = UnSafe.GetBlockAvg(mTrisX, Region, ThreshX, NbrPts)
            If MinPixels > 0 Then
                AvgX = (AvgX * NbrPts) / MinPixels
            End If

            'Find Max Pixel in Region
            MaxZ = 0 : AvgZ = 0
            MaxZ = UnSafe.GetMaxValue(mTrisZ, Region, MaxIdx)
            ThreshZ = MaxZ * Threshold

            'Using the Threshold value calculate average
            AvgZ = UnSafe.GetBlockAvg(mTrisZ, Region, ThreshZ, NbrPts)
            If MinPixels > 0 Then
                AvgZ = (AvgZ * NbrPts) / MinPixels
            End If
        End If

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(AvgX * Factor, AvgY * Factor, AvgZ * Factor)

    End Function

    'Returns the Min and Max within the region of interest
    Friend Overrides Sub GetMaxMinInCircle(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' Max and min luminance of the circle region centred across the region. Results are
        ' converted to output units. CorePercent takes an absolute threshold in output units,
        ' converted to raw units by dividing by the factor, and a factor of 0 gives threshold 0.
        Dim MaxLv, MinLv As Single
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                MaxLv = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), MinLv, False, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                MaxLv = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), MinLv, True, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValueInCircle(mTrisY, Region, tIdx)

                MaxLv = UnSafe.GetMaxMinInCircle(mTrisY, Region, VDSize(Me), MinLv, True, tMax * ThresholdValue)

        End Select

        'Convert Max Lv to the required format
        MaxValue = MaxLv * Factor
        MinValue = MinLv * Factor
    End Sub

    'Returns the StdDev within the region of interest
    Friend Overrides Sub GetStdDevInCircle(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' The circle deviation and per-sample values are scaled to output units. VDValuesList is
        ' only replaced when samples were returned; otherwise the caller's list is left as it was.
        Dim StdDev As Single
        Dim TempList As New List(Of Single)
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                StdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), TempList, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                StdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), TempList, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValueInCircle(mTrisY, Region, tIdx)

                StdDev = UnSafe.GetStdDevInCircle(mTrisY, Region, VDSize(Me), TempList, tMax * ThresholdValue)

        End Select


        'Convert Std Dev to the required format
        StdDevValue = StdDev * Factor

        'Covert VD values to the other measurement types if there are more than 1 elements in IListVD
        If Not (TempList Is Nothing) Then
            If TempList.Count > 0 Then
                VDValuesList = New List(Of Single)
                For Each Vd As Single In TempList
                    VDValuesList.Add(Vd * Factor)
                Next
            End If
        End If

    End Sub

    'Returns the Min and Max within the region of interest
    Friend Overrides Sub GetMaxMinInRectangle(ByVal Region As Rectangle, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' Rectangle counterpart of GetMaxMinInCircle with the same threshold handling.
        Dim MaxLv, MinLv As Single
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                MaxLv = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), MinLv, False, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                MaxLv = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), MinLv, True, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValue(mTrisY, Region, tIdx)

                MaxLv = UnSafe.GetMaxMinInRectangle(mTrisY, Region, VDSize(Me), MinLv, True, tMax * ThresholdValue)

        End Select

        'Convert Max Lv to the required format
        MaxValue = MaxLv * Factor
        MinValue = MinLv * Factor
    End Sub

    'Returns the StdDev within the region of interest
    Friend Overrides Sub GetStdDevInRectangle(ByVal Region As Rectangle, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' Rectangle counterpart of GetStdDevInCircle; VDValuesList is only replaced when samples
        ' were returned.
        Dim StdDev As Single
        Dim TempList As New List(Of Single)
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                StdDev = UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), TempList, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                StdDev = UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), TempList, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValue(mTrisY, Region, tIdx)

                StdDev = UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), TempList, tMax * ThresholdValue)

        End Select

        'Convert Std Dev to the required format
        StdDevValue = StdDev * Factor

        'Covert VD values to the other measurement types if there are more than 1 elements in IListVD
        If Not (TempList Is Nothing) Then
            If TempList.Count > 0 Then
                VDValuesList = New List(Of Single)
                For Each Vd As Single In TempList
                    VDValuesList.Add(Vd * Factor)
                Next
            End If
        End If

    End Sub

    'Returns the Min and Max within the region of interest
    Friend Overrides Sub GetMaxMinInEllipse(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' Ellipse counterpart of GetMaxMinInCircle with the same threshold handling.
        Dim MaxLv, MinLv As Single
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                MaxLv = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), MinLv, False, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                MaxLv = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), MinLv, True, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValueEllipse(mTrisY, Region, tIdx)

                MaxLv = UnSafe.GetMaxMinInEllipse(mTrisY, Region, VDSize(Me), MinLv, True, tMax * ThresholdValue)

        End Select

        'Convert Max Lv to the required format
        MaxValue = MaxLv * Factor
        MinValue = MinLv * Factor
    End Sub

    'Returns the StdDev within the region of interest
    Friend Overrides Sub GetStdDevInEllipse(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        ' Ellipse counterpart of GetStdDevInCircle; VDValuesList is only replaced when samples
        ' were returned.
        Dim StdDev As Single
        Dim TempList As New List(Of Single)
        Dim Factor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Dim Thresh As Single

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                StdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), TempList, 0)

            Case ROIThresholdTypeEnum.CorePercent
                'If the conversion factor is 0 then Return the threshold as 0
                If Factor = 0 Then
                    Thresh = 0
                Else
                    Thresh = ThresholdValue / Factor
                End If
                StdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), TempList, Thresh)

            Case ROIThresholdTypeEnum.MaxPercent
                Dim tMax As Single
                Dim tIdx As Single

                'Peak value is in Primaries; the percent applies to it in any unit
                tMax = UnSafe.GetMaxValueEllipse(mTrisY, Region, tIdx)

                StdDev = UnSafe.GetStdDevInEllipse(mTrisY, Region, VDSize(Me), TempList, tMax * ThresholdValue)

        End Select

        'Convert Std Dev to the required format
        StdDevValue = StdDev * Factor

        'Covert VD values to the other measurement types if there are more than 1 elements in IListVD
        If Not (TempList Is Nothing) Then
            If TempList.Count > 0 Then
                VDValuesList = New List(Of Single)
                For Each Vd As Single In TempList
                    VDValuesList.Add(Vd * Factor)
                Next
            End If
        End If

    End Sub

    'Returns Pixel Sum
    Friend Overrides Function GetPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        ' Average × count gives back the polygon sum, already in output units.
        Dim Color As CIEColor = GetColorInPolygon1(Region, PixelCount)
        Return Color * PixelCount
    End Function

    'Returns Absolute pixel sum
    Friend Overrides Function GetABSPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim Color As CIEColor = GetABSColorInPolygon1(Region, PixelCount)
        Return Color * PixelCount
    End Function

    'Returns Average color in the polygon 
    Friend Overrides Function GetColorInPolygon(ByVal Region() As Point) As CIEColor
        ' The pixel count is not needed for the plain average.
        Dim dummyPixelCounter As Integer = 0
        Return GetColorInPolygon1(Region, dummyPixelCounter)
    End Function

    ''' <summary>
    ''' Scan-line fill of a polygon, averaging each channel over the pixels inside. The polygon must
    ''' be closed: edges run from Region(i) to Region(i+1) for i up to UBound-1, so the closing edge
    ''' exists only when the last point repeats the first. PixelCount returns the number of pixels
    ''' summed, and stays 0 when no span lands in the image.
    ''' </summary>
    Private Function GetColorInPolygon1(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        'Counts pixels to average
        PixelCount = 0

        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting

        Dim tVoltage, SumY As Single
        Dim tVoltageX, SumX, tVoltageZ, SumZ As Single 'Calculate average of X, Y and Z channels
        tVoltageX = 0 : SumX = 0 : tVoltageZ = 0 : SumZ = 0
        tVoltage = 0 : SumY = 0

        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        tVoltage = 0
        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        ' The last point is left out of the extremes because in a closed polygon it equals the
        ' first point.
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, Me.mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, Me.mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, Me.mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, Me.mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                ' Each edge that reaches this scan line adds one node at its X crossing. An edge
                ' lying along the scan line (both ends on the same row) adds two nodes, one at
                ' each end X.
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ' An edge along the scan line adds a second node, so both arrays grow by
                        ' one to keep room for it.
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        ' At an edge endpoint the direction records where the edge's other end
                        ' lies. 1 means it lies at a smaller row index and 2 at a larger one. A
                        ' vertex where one edge goes up and the other down therefore sums to 3 and
                        ' is a single crossing. Sums of 2 or 4 mark a local top or bottom, where
                        ' both nodes are kept.
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            ' 0 marks a crossing strictly between the edge's endpoints.
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                ' Insertion sort of the nodes by X. NodeDir is moved with NodeX so each direction
                ' stays with its node; equal X values keep their original order.
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            ' From here on nCurrentPoint is reused as the count of nodes not yet consumed
            ' (NumNodes - Ll + 1), and the case chosen depends on that count.
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    ' An odd count of three can only come from a shared vertex, so the span runs
                    ' from the first node to the third and the middle node is consumed.
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        ' And binds tighter than Or, which binds tighter than Xor. With four nodes
                        ' left, the span reaches the fourth node when exactly one of these holds:
                        ' the first two nodes coincide as a pass-through vertex or a run end, or
                        ' the second node coincides with the third.
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        ' Two nodes at the same X whose directions sum to 3 are one pass-through
                        ' vertex, so the span continues to the next node instead of closing at
                        ' zero width.
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            ' The run along the scan line is walked to its far end. StartDir keeps
                            ' the direction of the non-run edge at the near end, so the far end
                            ' can tell whether the outline passes through or turns back.
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            ' Skips over consecutive run nodes (direction -1) to the last one.
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        ' When the end coincides with the next node and the two form a
                        ' pass-through vertex, the span is extended by one more node.
                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        ' When the next span starts on this span's end column and the two are not
                        ' merged, the end backs off one column so that column is counted only
                        ' once.
                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                ' Spans wholly left or right of the image are skipped; the rest are clipped to the
                ' image columns. The row is already inside the image because the scan range was
                ' clamped.
                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        tVoltage = tVoltage + Me.mTrisY(Ii, iScanLine)
                        PixelCount += 1

                        If mContent = MeasurementContentType.TriStimulus Then
                            tVoltageX = tVoltageX + mTrisX(Ii, iScanLine)
                            tVoltageZ = tVoltageZ + mTrisZ(Ii, iScanLine)
                        End If
                    Next
                End If
                ' Two nodes are consumed per span. Any extra nodes merged above were already added
                ' to Ll.
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y

        'Calculate the Average
        If PixelCount <> 0 Then
            SumX = tVoltageX / PixelCount
            SumY = tVoltage / PixelCount
            SumZ = tVoltageZ / PixelCount
        End If

        'Added code for Graylevel Conversion
        Dim PhotFactor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(SumX * PhotFactor, SumY * PhotFactor, SumZ * PhotFactor)

    End Function

    'Returns Average absolute color in the polygon 
    Private Function GetABSColorInPolygon1(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        'Counts pixels to average
        PixelCount = 0

        ' Same scan-line fill as GetColorInPolygon1, summing absolute pixel values.
        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting

        Dim tVoltage, SumY As Single
        Dim tVoltageX, SumX, tVoltageZ, SumZ As Single 'Calculate average of X, Y and Z channels
        tVoltageX = 0 : SumX = 0 : tVoltageZ = 0 : SumZ = 0
        tVoltage = 0 : SumY = 0

        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        tVoltage = 0
        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, Me.mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, Me.mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, Me.mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, Me.mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        tVoltage = tVoltage + Math.Abs(Me.mTrisY(Ii, iScanLine))
                        PixelCount += 1

                        If mContent = MeasurementContentType.TriStimulus Then
                            tVoltageX = tVoltageX + Math.Abs(mTrisX(Ii, iScanLine))
                            tVoltageZ = tVoltageZ + Math.Abs(mTrisZ(Ii, iScanLine))
                        End If
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y

        'Calculate the Average
        If PixelCount <> 0 Then
            SumX = tVoltageX / PixelCount
            SumY = tVoltage / PixelCount
            SumZ = tVoltageZ / PixelCount
        End If

        'Added code for Graylevel Conversion
        Dim PhotFactor As Single = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(SumX * PhotFactor, SumY * PhotFactor, SumZ * PhotFactor)

    End Function

    'Gets the max value of region
    Private Function GetMaxValueInPolygon(ByVal ImgArr(,) As Single, ByVal Region() As Point, ByRef Min As Single) As Single

        ' Peak and minimum of ImgArr over the polygon, using the same scan as GetColorInPolygon1.
        ' The peak starts at 0, so a region with only negative values reports 0. Min stays
        ' Single.MaxValue when no pixel is scanned.
        Dim Value As Single = 0
        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting
        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        Min = Single.MaxValue
        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, ImgArr.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, ImgArr.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, ImgArr.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, ImgArr.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= ImgArr.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > ImgArr.GetUpperBound(0) Then Endpt = ImgArr.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        'Find the Max and Min of pixels
                        If ImgArr(Ii, iScanLine) > Value Then Value = ImgArr(Ii, iScanLine)
                        If ImgArr(Ii, iScanLine) < Min Then Min = ImgArr(Ii, iScanLine)
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y
        Return Value

    End Function

    ''' <summary>
    ''' Max and min of the circle-region luminance centred on every pixel inside the polygon. The
    ''' polygon is scanned as in GetColorInPolygon1, and one circle evaluation is done per pixel.
    ''' With no pixel inside, MaxValue stays 0 and MinValue stays Single.MaxValue.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInPolygon(ByVal Region() As Point, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting
        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        'Create a copy of ROICircle and set it to pixel scale
        Dim RC As ROICircle = VDSize.Clone(True)
        RC.LocationDistanceScale = DistanceScaleType.Pixels

        MaxValue = 0
        MinValue = Single.MaxValue

        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        'Find the VD color for each pixel sample
                        Dim CCol As CIEColor
                        RC.Center(Me) = New PointF(Ii, iScanLine)

                        Select Case ThresholdType
                            Case ROIThresholdTypeEnum.None
                                CCol = RC.GetColor(Me)

                            Case ROIThresholdTypeEnum.CorePercent
                                If ThresholdValue = 0 Then
                                    CCol = RC.GetThresholdedColor(Me, 0, False)
                                Else
                                    Dim tMax, tMin, tThresh As Single
                                    ' For CorePercent the absolute threshold is turned into a
                                    ' fraction of this circle's peak. Example: threshold 300 with
                                    ' a peak of 1200 gives 0.25. A peak of 0 gives fraction 0.
                                    RC.GetMaxMinInRegion(Me, New ROICircle(DistanceScaleType.Pixels, 0), tMax, tMin, ROIThresholdTypeEnum.None, 0)
                                    'If the conversion factor is 0 then Return the threshold as 0
                                    If tMax = 0 Then
                                        tThresh = 0
                                    Else
                                        tThresh = ThresholdValue / tMax
                                    End If
                                    CCol = RC.GetThresholdedColor(Me, tThresh, False)
                                End If

                            Case ROIThresholdTypeEnum.MaxPercent
                                CCol = RC.GetThresholdedColor(Me, ThresholdValue, False)

                            Case Else
                                CCol = RC.GetColor(Me)
                        End Select

                        'CCol now has the Color for the desired Region
                        'If the Lv of the Ccol is Greater than the MaxValue
                        'then Change the Max Value to the new value
                        If CCol.Lv > MaxValue Then MaxValue = CCol.Lv
                        If CCol.Lv < MinValue Then MinValue = CCol.Lv
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y
    End Sub

    ''' <summary>
    ''' Deviation of the circle-region luminance centred on every pixel inside the polygon. The
    ''' polygon is scanned as in GetColorInPolygon1, and one circle evaluation is done per pixel.
    ''' </summary>
    Friend Overrides Sub GetStdDevInPolygon(ByVal Region() As Point, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting
        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        'Create a copy of ROICircle and set it to pixel scale
        Dim RC As ROICircle = VDSize.Clone(True)
        RC.LocationDistanceScale = DistanceScaleType.Pixels

        Dim jTotal As Integer = 0
        Dim MeanY, NewY, OldY As Double
        MeanY = 0 : NewY = 0 : OldY = 0

        Dim VDLv As New List(Of Single)

        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        'Find the VD color for each pixel sample
                        Dim CCol As CIEColor
                        RC.Center(Me) = New PointF(Ii, iScanLine)
                        Select Case ThresholdType
                            Case ROIThresholdTypeEnum.None
                                CCol = RC.GetColor(Me)

                            Case ROIThresholdTypeEnum.CorePercent
                                If ThresholdValue = 0 Then
                                    CCol = RC.GetThresholdedColor(Me, 0, False)
                                Else
                                    Dim tMax, tMin, tThresh As Single
                                    RC.GetMaxMinInRegion(Me, New ROICircle(DistanceScaleType.Pixels, 0), tMax, tMin, ROIThresholdTypeEnum.None, 0)
                                    'If the conversion factor is 0 then Return the threshold as 0
                                    If tMax = 0 Then
                                        tThresh = 0
                                    Else
                                        tThresh = ThresholdValue / tMax
                                    End If
                                    CCol = RC.GetThresholdedColor(Me, tThresh, False)
                                End If

                            Case ROIThresholdTypeEnum.MaxPercent
                                CCol = RC.GetThresholdedColor(Me, ThresholdValue, False)

                            Case Else
                                CCol = RC.GetColor(Me)
                        End Select

                        jTotal += 1
                        'Compute Std Dev using the new method as the older method may cause overflow
                        OldY = CCol.Lv - MeanY
                        MeanY += OldY / jTotal
                        NewY += OldY * (CCol.Lv - MeanY)
                        VDLv.Add(CCol.Lv)
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y

        ' A single sample reports 0. Otherwise this is the sample deviation with a divisor of
        ' count - 1.
        If jTotal = 1 Then
            'Enter 0, When only one pixel is present in the sample box.
            StdDevValue = 0
        Else
            StdDevValue = Convert.ToSingle(Math.Sqrt(NewY / (jTotal - 1)))
        End If
        ' The list is always replaced here, in output units, because CCol.Lv is already converted.
        VDValuesList = VDLv


    End Sub

    'Returns Thresholded Average CIE color in the polygon
    Friend Overrides Function GetThresholdedColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        ' Counts pixels whose Y reaches the threshold. When none do, the result is black.
        Dim CntPix As Integer = 0.0          'Counts pixels to average

        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting

        Dim tVoltage, SumY As Single
        Dim tVoltageX, SumX, tVoltageZ, SumZ As Single 'Calculate average of X, Y and Z channels
        tVoltageX = 0 : SumX = 0 : tVoltageZ = 0 : SumZ = 0
        tVoltage = 0 : SumY = 0

        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        ' The threshold is in raw array units. In Absolute mode Threshold is in output units and
        ' is divided by the conversion factor. Otherwise it is a fraction of the polygon's Y peak.
        Dim Thresh, MaxValueSavedROI, MaxIdx As Single
        Dim Factor As Single
        Thresh = 0 : MaxValueSavedROI = 0 : MaxIdx = 0 : Factor = 0

        'Calculate the scale factor
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)

        'Provided the Region is not a single point, return the color in that region
        If Absolute = True Then
            Thresh = Threshold / Factor
        Else
            MaxValueSavedROI = GetMaxValueInPolygon(Me.mTrisY, Region, MaxIdx)
            Thresh = MaxValueSavedROI * Threshold
        End If

        tVoltage = 0
        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, Me.mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, Me.mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, Me.mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, Me.mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        ' Only Y decides whether a pixel passes; X and Z of passing pixels are
                        ' summed with it.
                        If mTrisY(Ii, iScanLine) >= Thresh Then
                            SumY = SumY + mTrisY(Ii, iScanLine)  'Count this one
                            CntPix = CntPix + 1
                            If mContent = MeasurementContentType.TriStimulus Then
                                'Calculate the average of each channel
                                SumX = SumX + Me.mTrisX(Ii, iScanLine)
                                SumZ = SumZ + Me.mTrisZ(Ii, iScanLine)
                            End If
                        End If
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y

        'Calculate the Average
        If CntPix <> 0 Then
            tVoltageX = SumX / CntPix
            tVoltage = SumY / CntPix
            tVoltageZ = SumZ / CntPix
        End If

        Return New CIEColor(tVoltageX * Factor, tVoltage * Factor, tVoltageZ * Factor)

    End Function

    'Returns Average color in the polygon to calculate FOM4
    Friend Overrides Function GetCharacterColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

        'Counts pixels to average
        Dim CntPix_X As Integer = 0.0
        ' Polygon form of GetCharacterColorInRectangle. Each channel gets its own threshold,
        ' fraction × that channel's peak in the polygon, and its own passing count.
        Dim CntPix_Y As Integer = 0.0
        Dim CntPix_Z As Integer = 0.0

        Dim nNumPoints As Integer                           'Number of points passed
        Dim NodeX() As Integer                              'Intersect nodes left to right

        'Structure to hold nodes and direction
        Dim NodeDir() As Integer

        nNumPoints = Region.GetUpperBound(0)
        Dim iPoint1, iPoint2 As Point
        Dim NumNodes As Integer                             'Current number of intersect nodes
        Dim nCurrentPoint As Integer                        'Index into NodeX for curve-fit processing

        Dim iScanLine As Integer                            'Y value to scan image
        Dim iIntersect As Integer                           'Type of intersect with scanline
        Dim Node1 As Integer                                'Intermediate storage of node location
        Dim iNode As Integer                                'Index loop for node sorting

        Dim tVoltage, SumY As Single
        Dim tVoltageX, SumX, tVoltageZ, SumZ As Single 'Calculate average of X, Y and Z channels
        tVoltageX = 0 : SumX = 0 : tVoltageZ = 0 : SumZ = 0
        tVoltage = 0 : SumY = 0

        Dim iScanMin As Integer                             'Minimum scan line to bound polygon
        Dim iScanMax As Integer                             'Maximum scan line to bound polygon

        'Initialize the data array sizes
        ReDim NodeX(nNumPoints + 1)
        ReDim NodeDir(nNumPoints + 1)

        Dim Factor, MaxValueSavedROI, MaxIdx, Thresh As Single
        Dim tMaxVoltageX, tMaxVoltageZ, ThreshX, ThreshZ As Single
        MaxValueSavedROI = 0 : MaxIdx = 0 : Factor = 0 : Thresh = 0
        tMaxVoltageX = 0 : tMaxVoltageZ = 0

        MaxValueSavedROI = GetMaxValueInPolygon(Me.mTrisY, Region, MaxIdx)
        Thresh = MaxValueSavedROI * Threshold

        If mContent = MeasurementContentType.TriStimulus Then
            tMaxVoltageX = GetMaxValueInPolygon(Me.mTrisX, Region, MaxIdx)
            ThreshX = tMaxVoltageX * Threshold
            tMaxVoltageZ = GetMaxValueInPolygon(Me.mTrisZ, Region, MaxIdx)
            ThreshZ = tMaxVoltageZ * Threshold
        End If


        'Determine range of polygon to scan
        iScanMin = Integer.MaxValue : iScanMax = Integer.MinValue  'Return 0 if region is completely off of camera image
        Dim XMin As Integer = Integer.MaxValue : Dim XMax As Integer = Integer.MinValue
        For kk As Integer = 0 To Region.GetUpperBound(0) - 1                     'Locate extremes
            'Find the MinMax in Points
            If Region(kk).X > XMax Then
                XMax = Region(kk).X
            End If
            If Region(kk).X < XMin Then
                XMin = Region(kk).X
            End If
            If Region(kk).Y > iScanMax Then
                iScanMax = Region(kk).Y
            End If
            If Region(kk).Y < iScanMin Then
                iScanMin = Region(kk).Y
            End If
        Next
        'Clip loop.  Could do individual scans to make faster but isn't at present
        XMin = Math.Max(XMin, 0) : XMin = Math.Min(XMin, Me.mTrisY.GetUpperBound(0))
        XMax = Math.Max(XMax, 0) : XMax = Math.Min(XMax, Me.mTrisY.GetUpperBound(0))
        iScanMin = Math.Max(iScanMin, 0) : iScanMin = Math.Min(iScanMin, Me.mTrisY.GetUpperBound(1))
        iScanMax = Math.Max(iScanMax, 0) : iScanMax = Math.Min(iScanMax, Me.mTrisY.GetUpperBound(1))

        'Loop through the rows of the image.
        For iScanLine = iScanMin To iScanMax
            NumNodes = 0  'Start fresh for each line

            'Determine all crossing nodes scan line with polygon line segments
            For nCurrentPoint = 0 To nNumPoints - 1
                iPoint1 = Region(nCurrentPoint)   'Get the first point of the line segment
                iPoint2 = Region(nCurrentPoint + 1)  'Get the second point of the line segment
                iIntersect = IntersectScanLine(iScanLine, iPoint1, iPoint2, Node1)  'Find intersect node
                If iIntersect Then
                    If iIntersect = -1 Then  'If vertical line then add both points to nodes
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint1.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                        ReDim Preserve NodeX(UBound(NodeX) + 1)
                        ReDim Preserve NodeDir(UBound(NodeDir) + 1)
                        NumNodes += 1
                        NodeX(NumNodes) = iPoint2.X
                        NodeDir(NumNodes) = -1 'No direction for vertical lines
                    Else
                        NumNodes += 1
                        NodeX(NumNodes) = Node1
                        If iScanLine = iPoint1.Y Then 'Crossing at endpoint so must be zero or +/-2
                            If iPoint1.Y > iPoint2.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        ElseIf iScanLine = iPoint2.Y Then 'End point again
                            If iPoint2.Y > iPoint1.Y Then NodeDir(NumNodes) = 1 Else NodeDir(NumNodes) = 2 'Get direction if end point
                        Else
                            NodeDir(NumNodes) = 0 'Not an end point
                        End If
                    End If
                End If
            Next

            'Sort the nodes
            For iNode = 2 To NumNodes
                Dim nTempX As Integer = NodeX(iNode)
                Dim nTempDir As Integer = NodeDir(iNode)
                Dim Jj As Integer = iNode - 1
                Do While (Jj > 0)  'Bubble up
                    If NodeX(Jj) <= nTempX Then Exit Do
                    NodeX(Jj + 1) = NodeX(Jj)
                    NodeDir(Jj + 1) = NodeDir(Jj)
                    Jj = Jj - 1
                Loop
                NodeX(Jj + 1) = nTempX
                NodeDir(Jj + 1) = nTempDir
            Next

            'Fill in spans between X pairs if odd # > 1 then have endpoint overlap
            'Legend for discrimination of nodes
            '0 = vertical line
            '1 = a non-vertical pairs left node
            '2 = a non-vertica; pairs right node
            '3 = left node is also endpoint
            '4 = left node is also endpoint
            Dim Ll As Integer = 1 : Dim Startpt As Integer : Dim Endpt As Integer = -1
            nCurrentPoint = NumNodes
            Do While Ll < NumNodes
                Select Case nCurrentPoint
                    Case 2 'Standard paired node case
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                    Case 3
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 2)
                        Ll += 1
                    Case 4
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And (((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Or (NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Xor (Endpt = NodeX(Ll + 2)) Then
                            Ll += 2
                            Endpt = NodeX(Ll + 1)
                        End If
                    Case Else
                        Startpt = NodeX(Ll) : Endpt = NodeX(Ll + 1)
                        If (Startpt = Endpt) And ((NodeDir(Ll) + NodeDir(Ll + 1)) = 3) Then
                            Ll += 1 'Do only if end point overlap case
                            Endpt = NodeX(Ll + 1)
                        ElseIf (Startpt = Endpt) And ((NodeDir(Ll) = -1) Or (NodeDir(Ll + 1) = -1)) Then 'One or both are vertical lines so use direction from both ends of overlap
                            Dim StartDir As Integer = 0
                            If NodeDir(Ll) <> -1 Then StartDir = NodeDir(Ll)
                            If NodeDir(Ll + 1) <> -1 Then StartDir = NodeDir(Ll + 1)

                            Ll += 1
                            Do While NodeDir(Ll + 1) <> -1 : Ll += 1 : Loop 'Find the other end of the overlaped lines
                            Endpt = NodeX(Ll + 1)

                            If (Endpt = NodeX(Ll + 2)) And (NodeDir(Ll + 2) = StartDir) Then 'Have backup one
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end two more
                            If ((NodeDir(Ll + 1) + NodeDir(Ll + 2)) = 3) Then
                                Ll += 1
                                Endpt = NodeX(Ll + 1)
                            End If
                        End If

                        If Endpt = NodeX(Ll + 2) Then
                            'See if need to back up end one
                            If (NodeDir(Ll + 1) + NodeDir(Ll + 2)) <> 3 Then
                                Endpt -= 1
                            End If
                        End If

                End Select 'Select Case nCurrentPoint

                If (Endpt >= 0) And (Startpt <= mTrisY.GetUpperBound(0)) Then 'Check for off screen and clip if needed
                    If Startpt < 0 Then Startpt = 0
                    If Endpt > mTrisY.GetUpperBound(0) Then Endpt = mTrisY.GetUpperBound(0)
                    For Ii As Integer = Startpt To Endpt
                        If mTrisY(Ii, iScanLine) >= Thresh Then
                            SumY = SumY + mTrisY(Ii, iScanLine)  'Count this one
                            CntPix_Y = CntPix_Y + 1
                        End If
                        If mContent = MeasurementContentType.TriStimulus Then
                            If mTrisX(Ii, iScanLine) >= ThreshX Then
                                'Calculate the average of each channel
                                SumX = SumX + Me.mTrisX(Ii, iScanLine)
                                CntPix_X = CntPix_X + 1
                            End If
                            If mTrisZ(Ii, iScanLine) >= ThreshZ Then
                                SumZ = SumZ + Me.mTrisZ(Ii, iScanLine)
                                CntPix_Z = CntPix_Z + 1
                            End If
                        End If
                    Next
                End If
                Ll += 2
                nCurrentPoint = NumNodes - Ll + 1
            Loop 'Scan for next set of points on this scanline
        Next 'Scan for next valid scanline y

        'Calculate the Average
        Dim MinPixels As Single
        ' With a positive pixel count from AreaM2, each channel sum is divided by that count and
        ' the per-channel counts are not used. Otherwise each channel is divided by its own count
        ' and left 0 when nothing passed.
        MinPixels = AreaM2 / (mScaleFactorCol * mScaleFactorRow)
        If MinPixels > 0 Then
            tVoltageX = SumX / MinPixels
            tVoltage = SumY / MinPixels
            tVoltageZ = SumZ / MinPixels
        Else
            If CntPix_X > 0 Then tVoltageX = SumX / CntPix_X
            If CntPix_Y > 0 Then tVoltage = SumY / CntPix_Y
            If CntPix_Z > 0 Then tVoltageZ = SumZ / CntPix_Z
        End If
        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(tVoltageX * Factor, tVoltage * Factor, tVoltageZ * Factor)
    End Function

    ''' <summary>
    ''' Returns 0 when the scan line misses the edge and 1 for a single crossing written to
    ''' XIntercept. It returns -1 when both endpoints share the scan row, with XIntercept set to -1;
    ''' callers then use the two endpoint X values instead.
    ''' </summary>
    Private Function IntersectScanLine(ByVal YLocation As Integer, ByVal Point1 As Point, ByVal Point2 As Point, ByRef XIntercept As Integer) As Integer
        'Handles the intersection of a scanline and a polygon line segment.
        'If an intersection is found, the return values is location of node and is -1 if vertical or contains zero.
        'Returns 0 if no crossing, 1 if a standard node point and -1 if vertical line

        Dim m As Single                                              'Slope of line segment 

        ' Both endpoints are inclusive, so a scan line through a vertex is crossed by both edges
        ' that meet there.
        If ((YLocation < Point1.Y) And (YLocation < Point2.Y)) Or ((YLocation > Point1.Y) And (YLocation > Point2.Y)) Then
            'No crossing detected
            Return 0
        Else
            'Crossing in Y detected, determine if vertical
            If Point1.Y = Point2.Y Then
                ' Only reached when YLocation equals both endpoint rows, so the whole edge lies on
                ' this scan line.
                XIntercept = -1
                Return -1 'Vertical, return both locations
            Else
                ' A true vertical edge is handled here so the slope is never infinite. Otherwise X
                ' = (YLocation - Y1) / slope + X1, rounded by CInt. Example: edge (0,0)-(10,4) at
                ' row 2 gives slope 0.4 and X = 5.
                If Point1.X = Point2.X Then
                    XIntercept = Point1.X
                Else
                    'Not vertical, find slope of line
                    m = CSng(Point2.Y - Point1.Y) / CSng(Point2.X - Point1.X)

                    'Pass back the x value of the intersection
                    XIntercept = CInt((YLocation - Point1.Y) / m + Point1.X)
                End If
                Return 1
            End If
        End If

    End Function

    'Returns Average CIE color 
    Public Overrides Function GetAverageColor() As CIEColor
        'Check the size of the active region and create a sample region 
        'with that size and call the statistical functions
        Dim MinCol As Integer
        ' Averages the whole image. Width and Height are upper bounds, which with the inclusive
        ' rectangle convention used in this class covers every pixel. The elapsed time is written
        ' to the console on each call.
        Dim MinRow As Integer
        Dim MaxCol As Integer
        Dim MaxRow As Integer
        Dim Factor As Single

        MinCol = 0
        MaxCol = mTrisY.GetUpperBound(0)
        MinRow = 0
        MaxRow = mTrisY.GetUpperBound(1)

        Dim SamplerROI As New Rectangle(MinCol, MinRow, MaxCol - MinCol, MaxRow - MinRow)
        Dim Sample As New System.Diagnostics.Stopwatch
        Dim CentX, CentY, CentZ As Single
        CentY = 0 : CentX = 0 : CentZ = 0

        Sample.Start()

        CentY = UnSafe.GetBlockAvg(mTrisY, SamplerROI, False)
        If mContent = MeasurementContentType.TriStimulus Then
            CentX = UnSafe.GetBlockAvg(mTrisX, SamplerROI, False)
            CentZ = UnSafe.GetBlockAvg(mTrisZ, SamplerROI, False)
        End If

        Sample.Stop()
        Console.WriteLine("Elapsed Time: " + Sample.ElapsedMilliseconds.ToString)

        Factor = UOM.GetPhotometricConversionFactor(Me.mSpectralResponse, Me.mPhotometricTerm, Me.mPhotometricUnit)
        Return New CIEColor(CentX * Factor, CentY * Factor, CentZ * Factor)
    End Function

    ''' <summary>
    ''' Reorients every present channel and then updates the centre, scale factors and bin levels to
    ''' match.
    ''' </summary>
    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
        Dim TempScaleFactor As Single
        Dim tempValue As Integer

        mTrisY = FriendFunctions.ModifyArrayOrientation(mTrisY, Mirror, Flip, Transpose)
        If Me.Content = MeasurementContentType.TriStimulus Then
            mTrisX = FriendFunctions.ModifyArrayOrientation(mTrisX, Mirror, Flip, Transpose)
            mTrisZ = FriendFunctions.ModifyArrayOrientation(mTrisZ, Mirror, Flip, Transpose)
        End If

        ' The centre is updated after the arrays, so these bounds are those of the reoriented
        ' array. Example: 640 columns with centre column 100 mirror to 539.
        If Mirror = True Then
            mCenterCol = mTrisY.GetUpperBound(0) - mCenterCol
        End If

        If Flip = True Then
            mCenterRow = mTrisY.GetUpperBound(1) - mCenterRow
        End If

        ' A transpose swaps the column and row meaning of the scale factors, the centre and the
        ' bin levels.
        If Transpose = True Then
            TempScaleFactor = mScaleFactorCol
            mScaleFactorCol = mScaleFactorRow
            mScaleFactorRow = TempScaleFactor

            tempValue = CInt(mCenterCol)
            mCenterCol = mCenterRow
            mCenterRow = tempValue

            tempValue = mBinLevelCol
            mBinLevelCol = mBinLevelRow
            mBinLevelRow = CShort(tempValue)
        End If
    End Sub

    'Returns individual Tristimulus array
    Public Overridable Function GetTristimulusArray(ByVal TristimlusIndex As TristimlusType) As Single(,)

        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mTrisX
            Case TristimlusType.TrisY
                Return mTrisY
            Case TristimlusType.TrisZ
                Return mTrisZ
            Case Else
                Return Nothing
        End Select
    End Function

    'Returns the Single Array
    Public Overrides Function GetTristimulusArrayF(ByVal TristimlusIndex As TristimlusType) As System.Single(,)
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mTrisX
            Case TristimlusType.TrisY
                Return mTrisY
            Case TristimlusType.TrisZ
                Return mTrisZ
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Setting any channel recomputes the content type: all three present makes it TriStimulus,
    ''' anything else Monochromatic. Unlike SetTristimulusArrays, a lone X or Z is not moved into Y.
    ''' </summary>
    Default Public Property TristimulusArray(ByVal TristimlusIndex As TristimlusType) As Single(,)
        Get
            Select Case TristimlusIndex
                Case TristimlusType.TrisX
                    Return mTrisX
                Case TristimlusType.TrisY
                    Return mTrisY
                Case TristimlusType.TrisZ
                    Return mTrisZ
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal Value As Single(,))
            Select Case TristimlusIndex
                Case TristimlusType.TrisX
                    mTrisX = Value
                Case TristimlusType.TrisY
                    mTrisY = Value
                Case TristimlusType.TrisZ
                    mTrisZ = Value
            End Select

            If (Not (mTrisX Is Nothing)) And (Not (mTrisY Is Nothing)) And (Not (mTrisZ Is Nothing)) Then
                mContent = MeasurementContentType.TriStimulus
            Else
                mContent = MeasurementContentType.Monochromatic
            End If

        End Set
    End Property

    ''' <summary>
    ''' One pixel of one channel, Meas(TrisY, Col, Row). A channel that is not there reads 0 and
    ''' ignores writes.
    ''' </summary>
    Default Public Property TristimulusArray(ByVal TristimlusIndex As TristimlusType, ByVal Col As Integer, ByVal Row As Integer) As Single
        Get
            Dim Arr As Single(,) = TristimulusArray(TristimlusIndex)
            If Arr Is Nothing Then Return 0
            Return Arr(Col, Row)
        End Get
        Set(ByVal Value As Single)
            Dim Arr As Single(,) = TristimulusArray(TristimlusIndex)
            If Arr IsNot Nothing Then Arr(Col, Row) = Value
        End Set
    End Property

    'Returns the Compressed Bytes of One Tristimulus array
    Public Overrides Function GetCompressedTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
        ' Always reports ICSharpShort. A missing channel returns Nothing.
        Format = CompressedFormat.ICSharpShort
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                If Not (mTrisX Is Nothing) Then
                    Return CommonFunctions.CompressBytes(UnSafe.SingleToByte(mTrisX))
                Else
                    Return Nothing
                End If
            Case TristimlusType.TrisY
                If Not (mTrisY Is Nothing) Then
                    Return CommonFunctions.CompressBytes(UnSafe.SingleToByte(mTrisY))
                Else
                    Return Nothing
                End If
            Case TristimlusType.TrisZ
                If Not (mTrisZ Is Nothing) Then
                    Return CommonFunctions.CompressBytes(UnSafe.SingleToByte(mTrisZ))
                Else
                    Return Nothing
                End If
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Only ICSharpShort is decoded; any other format shows a message and leaves the arrays
    ''' unchanged. mContent is not changed here.
    ''' </summary>
    Public Overrides Sub SetTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByVal Format As CompressedFormat, ByVal CompressedBytes As Byte(), ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        Select Case Format
            Case CompressedFormat.ICSharpShort
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        mTrisX = UnSafe.ByteToSingle(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                    Case TristimlusType.TrisY
                        mTrisY = UnSafe.ByteToSingle(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                    Case TristimlusType.TrisZ
                        mTrisZ = UnSafe.ByteToSingle(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                End Select
            Case Else
                MsgBox("This decompress method is not Implemented yet")
        End Select

    End Sub

    'Returns the SingleImage Corresponding to the Tristimulus Index
    Public Function GetImageF(ByVal TristimlusIndex As TristimlusType) As RiImageF
        ' The image is sized from Y, so the chosen channel must have the same element count.
        ' Centre, scale, bin levels and distance are copied onto the image.
        Dim imageArray(,) As Single
        Dim img As New RiImageF(mTrisY.GetUpperBound(0) + 1, mTrisY.GetUpperBound(1) + 1)
        imageArray = img.GetImageArray()

        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Array.Copy(mTrisX, imageArray, mTrisX.Length)
            Case TristimlusType.TrisY
                Array.Copy(mTrisY, imageArray, mTrisY.Length)
            Case TristimlusType.TrisZ
                Array.Copy(mTrisZ, imageArray, mTrisZ.Length)
            Case Else
                Return Nothing
        End Select

        img.CenterCol = CInt(Me.mCenterCol)
        img.CenterRow = CInt(Me.mCenterRow)
        img.ScaleFactorCol = Me.mScaleFactorCol
        img.ScaleFactorRow = Me.mScaleFactorRow
        img.BinLevelCol = Me.mBinLevelCol
        img.BinLevelRow = Me.mBinLevelRow
        img.DUTDistance = Me.mDUTDistance


        Return img
    End Function

    'Returns the pixel value in the given tristimuls index.
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType) As Single

        ' No range check: indexes outside the array throw IndexOutOfRangeException.
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mTrisX(Col, Row)
            Case TristimlusType.TrisY
                Return mTrisY(Col, Row)
            Case TristimlusType.TrisZ
                Return mTrisZ(Col, Row)
            Case Else
                Return 0
        End Select
    End Function

    'Returns the pixel value in the given tristimuls index.
    Public Function GetPixel(ByVal Col As Single, ByVal Row As Single, ByVal TristimlusIndex As TristimlusType) As Single

        ' The position is interpolated between neighbouring pixels.
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return CommonFunctions.InterpolateArray(mTrisX, Col, Row)
            Case TristimlusType.TrisY
                Return CommonFunctions.InterpolateArray(mTrisY, Col, Row)
            Case TristimlusType.TrisZ
                Return CommonFunctions.InterpolateArray(mTrisZ, Col, Row)
            Case Else
                Return 0
        End Select
    End Function

    'Set Pixel Values based on the Tristimulus Index
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType, ByVal NewValue As Single)

        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                mTrisX(Col, Row) = NewValue
            Case TristimlusType.TrisY
                mTrisY(Col, Row) = NewValue
            Case TristimlusType.TrisZ
                mTrisZ(Col, Row) = NewValue
        End Select
    End Sub

    ' Set each color of the measurment at specified location.
    Public Sub SetColor(ByVal Col As Integer, ByVal Row As Integer, ByVal c As CIEColor)
        ' Positions outside the image are ignored. Monochromatic content stores only c.Y.
        If (Col < 0) Or (Col > Me.NbrCols - 1) Then Return
        If (Row < 0) Or (Row > Me.NbrRows - 1) Then Return
        If mContent = MeasurementContentType.TriStimulus Then
            mTrisX(Col, Row) = c.X
            mTrisY(Col, Row) = c.Y
            mTrisZ(Col, Row) = c.Z
        Else
            mTrisY(Col, Row) = c.Y
        End If
    End Sub


    ''' <summary>
    ''' Returns 0 when no Y array is present.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Try
                If Not (mTrisY Is Nothing) Then
                    Return mTrisY.GetUpperBound(1) + 1
                Else
                    Return 0
                End If
            Catch
                Return 0
            End Try
        End Get
    End Property

    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            Try
                If Not (mTrisY Is Nothing) Then
                    Return mTrisY.GetUpperBound(0) + 1
                Else
                    Return 0
                End If
            Catch
                Return 0
            End Try
        End Get
    End Property

    Public Overrides ReadOnly Property Resolution() As Size
        Get
            If Not (mTrisY Is Nothing) Then
                Return New Size(mTrisY.GetUpperBound(0) + 1, mTrisY.GetUpperBound(1) + 1)
            Else
                Return New Size(0, 0)
            End If
        End Get
    End Property
#Region "Overlaoded Operators"

    ''' <summary>
    ''' The result starts as a clone of the first operand. The second is aligned by the difference
    ''' of the two centres. When only the first is tristimulus, its own X and Z arrays are placed in
    ''' the result and shared with it, not copied.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Dim T_Measurement As MeasurementF = Measurement1.Clone

        T_Measurement.mTrisY = FriendFunctions.ArrayAddSingle(Measurement1.mTrisY, Measurement2.mTrisY, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                T_Measurement.mTrisX = FriendFunctions.ArrayAddSingle(Measurement1.mTrisX, Measurement2.mTrisX, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                T_Measurement.mTrisZ = FriendFunctions.ArrayAddSingle(Measurement1.mTrisZ, Measurement2.mTrisZ, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                T_Measurement.mTrisX = Measurement1.mTrisX
                T_Measurement.mTrisZ = Measurement1.mTrisZ
            End If
        End If
        Return T_Measurement
    End Operator

    ''' <summary>
    ''' The constant is added to every present channel. The result takes metadata from the operand.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement As MeasurementF, ByVal ConstantValue As Single) As MeasurementF
        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing
        Dim T_Measurement As MeasurementF

        TristimulusY = FriendFunctions.ArrayAddConstantSingle(Measurement.mTrisY, ConstantValue)

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.ArrayAddConstantSingle(Measurement.mTrisX, ConstantValue)
            TristimulusZ = FriendFunctions.ArrayAddConstantSingle(Measurement.mTrisZ, ConstantValue)
        End If
        T_Measurement = Measurement.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)

        Return T_Measurement
    End Operator

    Public Shared Operator +(ByVal ConstantValue As Single, ByVal Measurement As MeasurementF) As MeasurementF
        Return Measurement + ConstantValue
    End Operator

    Public Shared Operator -(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Dim T_Measurement As MeasurementF = Measurement1.Clone

        T_Measurement.mTrisY = FriendFunctions.ArraySubtractSingle(Measurement1.mTrisY, Measurement2.mTrisY, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)

        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                T_Measurement.mTrisX = FriendFunctions.ArraySubtractSingle(Measurement1.mTrisX, Measurement2.mTrisX, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                T_Measurement.mTrisZ = FriendFunctions.ArraySubtractSingle(Measurement1.mTrisZ, Measurement2.mTrisZ, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                T_Measurement.mTrisX = Measurement1.mTrisX
                T_Measurement.mTrisZ = Measurement1.mTrisZ
            End If
        End If
        Return T_Measurement
    End Operator

    Public Shared Operator -(ByVal Measurement As MeasurementF, ByVal ContantValue As Single) As MeasurementF
        Return Measurement + (-ContantValue)
    End Operator

    ''' <summary>
    ''' Evaluated as c + (-1 × M).
    ''' </summary>
    Public Shared Operator -(ByVal ContantValue As Single, ByVal Measurement As MeasurementF) As MeasurementF
        Return ContantValue + (-1 * Measurement)
    End Operator

    Public Shared Operator /(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Dim T_Measurement As MeasurementF = Measurement1.Clone

        T_Measurement.mTrisY = FriendFunctions.ArrayDivideSingle(Measurement1.mTrisY, Measurement2.mTrisY, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)

        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                T_Measurement.mTrisX = FriendFunctions.ArrayDivideSingle(Measurement1.mTrisX, Measurement2.mTrisX, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                T_Measurement.mTrisZ = FriendFunctions.ArrayDivideSingle(Measurement1.mTrisZ, Measurement2.mTrisZ, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                T_Measurement.mTrisX = Measurement1.mTrisX
                T_Measurement.mTrisZ = Measurement1.mTrisZ
            End If
        End If

        Return T_Measurement
    End Operator

    ''' <summary>
    ''' X and Z are combined only when both operands are tristimulus. Otherwise the result becomes
    ''' monochromatic with Y only.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Dim T_Measurement As MeasurementF
        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing

        TristimulusY = FriendFunctions.ArrayMultiplySingle(Measurement1.mTrisY, Measurement2.mTrisY, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
        If Measurement1.Content = MeasurementContentType.TriStimulus And Measurement2.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.ArrayMultiplySingle(Measurement1.mTrisX, Measurement2.mTrisX, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            TristimulusZ = FriendFunctions.ArrayMultiplySingle(Measurement1.mTrisZ, Measurement2.mTrisZ, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
        End If

        T_Measurement = Measurement1.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)

        Return T_Measurement
    End Operator

    Public Shared Operator *(ByVal Scalar As Single, ByVal Measurement As MeasurementF) As MeasurementF
        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing
        Dim T_Measurement As MeasurementF

        TristimulusY = FriendFunctions.ScaleArray(Measurement.mTrisY, Scalar)

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.ScaleArray(Measurement.mTrisX, Scalar)
            TristimulusZ = FriendFunctions.ScaleArray(Measurement.mTrisZ, Scalar)
        End If
        T_Measurement = Measurement.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)

        Return T_Measurement
    End Operator

    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Scalar As Single) As MeasurementF
        Return Scalar * Measurement
    End Operator

    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal CIEColor As CIEColor) As MeasurementF
        'Start with the Y channel, which is always present
        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing

        Dim tempArray(,) As Single

        tempArray = Measurement.GetTristimulusArrayF(TristimlusType.TrisY)
        TristimulusY = FriendFunctions.ScaleArray(tempArray, CIEColor.Y)

        'Children in the tristimulus test should create their own multiplication method
        If Measurement.Content = MeasurementContentType.TriStimulus Then
            'Only calculate X and Z if the content calls for that
            tempArray = Measurement.GetTristimulusArrayF(TristimlusType.TrisX)
            TristimulusX = FriendFunctions.ScaleArray(tempArray, CIEColor.X)

            tempArray = Measurement.GetTristimulusArrayF(TristimlusType.TrisZ)
            TristimulusZ = FriendFunctions.ScaleArray(tempArray, CIEColor.Z)
        End If

        ' Going through a temporary MeasurementF applies the same null handling as the constructor
        ' before the arrays are placed on a metadata copy of the operand.
        Dim MoutF As MeasurementF = New MeasurementF(TristimulusX, TristimulusY, TristimulusZ)

        Dim Mout As MeasurementF = Measurement.CloneBase

        Mout.SetTristimulusArrays(MoutF.GetTristimulusArray(TristimlusType.TrisX), MoutF.GetTristimulusArray(TristimlusType.TrisY), MoutF.GetTristimulusArray(TristimlusType.TrisZ))


        Return Mout
    End Operator

    Public Shared Operator /(ByVal Measurement As MeasurementF, ByVal Divisor As Single) As MeasurementF
        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing
        Dim T_Measurement As MeasurementF
        Dim Factor As Single

        ' Multiplies by the reciprocal. A divisor of 0 gives an infinite factor.
        Factor = 1.0 / Divisor

        TristimulusY = FriendFunctions.ScaleArray(Measurement.mTrisY, Factor)

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.ScaleArray(Measurement.mTrisX, Factor)
            TristimulusZ = FriendFunctions.ScaleArray(Measurement.mTrisZ, Factor)
        End If

        T_Measurement = Measurement.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)
        Return T_Measurement

    End Operator

    Public Shared Operator /(ByVal Measurement As MeasurementF, ByVal CIEColor As CIEColor) As MeasurementF

        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing
        Dim T_Measurement As MeasurementF

        ' Each channel is divided by its matching colour component.
        TristimulusY = FriendFunctions.ScaleArray(Measurement.mTrisY, 1.0 / CIEColor.Y)

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.ScaleArray(Measurement.mTrisX, 1.0 / CIEColor.X)
            TristimulusZ = FriendFunctions.ScaleArray(Measurement.mTrisZ, 1.0 / CIEColor.Z)
        End If

        T_Measurement = Measurement.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)

        Return T_Measurement

    End Operator

    Public Shared Operator ^(ByVal Measurement As MeasurementF, ByVal Exponent As Double) As MeasurementF

        Dim TristimulusX As Single(,) = Nothing
        Dim TristimulusY As Single(,) = Nothing
        Dim TristimulusZ As Single(,) = Nothing
        Dim T_Measurement As MeasurementF

        TristimulusY = FriendFunctions.RaiseArrayToPower(Measurement.mTrisY, Exponent)

        If Measurement.Content = MeasurementContentType.TriStimulus Then
            TristimulusX = FriendFunctions.RaiseArrayToPower(Measurement.mTrisX, Exponent)
            TristimulusZ = FriendFunctions.RaiseArrayToPower(Measurement.mTrisZ, Exponent)
        End If
        T_Measurement = Measurement.CloneBase
        T_Measurement.SetTristimulusArrays(TristimulusX, TristimulusY, TristimulusZ)

        Return T_Measurement

    End Operator

    Public Shared Operator ^(ByVal Measurement As MeasurementF, ByVal Exponent As Single) As MeasurementF
        Return Measurement ^ (CDbl(Exponent))
    End Operator
#End Region

    'Initializes the Measurement using the Single Array
    Public Sub CreateMeasurement(ByVal Images() As RiImageF, ByVal ColorMatrix(,) As Single)
        ' This routine should be used only to create measurements from the HS attachement.  
        Dim RefImageIndex As Integer
        Dim LastImageIndex As Integer
        Dim NbrMeas As Integer
        Dim img(,) As Single
        Dim TrisX(0, 0) As Single
        Dim TrisY(0, 0) As Single
        Dim TrisZ(0, 0) As Single

        ' Make copy of images for each tristimulus coordinate only if they exist


        NbrMeas = 0
        ' Images is read at indexes 1 to 6 (index 0 is ignored), so it needs at least seven slots.
        ' ColorMatrix is indexed by the same image index.
        For RefImageIndex = 1 To 6
            If Images(RefImageIndex) Is Nothing Then
                Me.mImageStats(RefImageIndex) = Nothing
            Else
                NbrMeas = NbrMeas + 1
                LastImageIndex = RefImageIndex
                Me.mImageStats(RefImageIndex) = Images(RefImageIndex).ImageStatistics.Clone()
            End If
        Next


        If NbrMeas > 0 Then
            ' Metadata comes from the last non-null image, and all channel arrays are sized from
            ' it. Every image used must have that size. With no images the measurement is left
            ' unchanged.
            Me.SetMembersFromImage(Images(LastImageIndex))
        Else
            Return ' Should Raise an exception here
        End If

        ' With one image only ColorMatrix row 0 is used as a Y gain, and X and Z are not built.
        ' Example: a pixel of 1000 with gain 0.02 gives Y = 20.
        If NbrMeas = 1 Then
            ' Only one element in Image matrix so create monochromatic measurement and ignore color matrix
            ReDim mTrisY(Images(LastImageIndex).NbrCols - 1, Images(LastImageIndex).NbrRows - 1)
            Array.Copy(Images(LastImageIndex).GetImageArray, mTrisY, Images(LastImageIndex).NbrCols * Images(LastImageIndex).NbrRows)
            ' Perform a dot product with the 3x1 matrix for Y and colormatrix

            Dim Yk As Single = ColorMatrix(0, LastImageIndex)
            For Jj As Integer = 0 To mTrisY.GetUpperBound(0)
                For Ii As Integer = 0 To mTrisY.GetUpperBound(1)
                    mTrisY(Jj, Ii) = mTrisY(Jj, Ii) * Yk
                Next Ii
            Next Jj
            mContent = MeasurementContentType.Monochromatic
        Else
            ' Create each tristimulus channel first
            ReDim mTrisX(Images(LastImageIndex).NbrCols - 1, Images(LastImageIndex).NbrRows - 1)
            ReDim mTrisY(Images(LastImageIndex).NbrCols - 1, Images(LastImageIndex).NbrRows - 1)
            ReDim mTrisZ(Images(LastImageIndex).NbrCols - 1, Images(LastImageIndex).NbrRows - 1)
            ' Perform a dot product with the 3x1 matrix for X, Y, Z and colormatrix
            For RefImageIndex = 1 To 6
                ' Rows 1 to 3 of ColorMatrix weight this image into X, Y and Z. An image is
                ' skipped when all three of its weights are zero.
                If Not (Images(RefImageIndex) Is Nothing) And (ColorMatrix(1, RefImageIndex) <> 0 Or ColorMatrix(2, RefImageIndex) <> 0 Or ColorMatrix(3, RefImageIndex) <> 0) Then
                    img = Images(RefImageIndex).GetImageArray()
                    For Jj As Integer = 0 To img.GetUpperBound(0)
                        For Ii As Integer = 0 To img.GetUpperBound(1)
                            mTrisX(Jj, Ii) = mTrisX(Jj, Ii) + img(Jj, Ii) * (ColorMatrix(1, RefImageIndex))
                            mTrisY(Jj, Ii) = mTrisY(Jj, Ii) + img(Jj, Ii) * (ColorMatrix(2, RefImageIndex))
                            mTrisZ(Jj, Ii) = mTrisZ(Jj, Ii) + img(Jj, Ii) * (ColorMatrix(3, RefImageIndex))
                        Next Ii
                    Next Jj
                End If
            Next
            mContent = MeasurementContentType.TriStimulus
        End If

        ' Set MeasurementDataTime 
        mMeasurementDateTime = CStr(Today) & " " & CStr(TimeOfDay)

    End Sub

    'Sets the Measurements member based on the image
    Public Sub CreateMeasurement(ByVal Image As RiImageF)

        'Single data element as origin for tristimulus Y channel measurement
        ReDim mTrisY(Image.NbrCols - 1, Image.NbrRows - 1)
        ' The Y array is a copy of the image, so later changes to the image do not affect the
        ' measurement. Only image statistics slot 1 is kept.
        Array.Copy(Image.GetImageArray, mTrisY, Image.NbrCols * Image.NbrRows)

        Me.SetMembersFromImage(Image)
        mContent = MeasurementContentType.Monochromatic

        'Set MeasurementDataTime 
        mMeasurementDateTime = CStr(Today) & " " & CStr(TimeOfDay)

        Dim RefImage As Integer
        'Empty all filters and set source image filter
        For RefImage = 1 To 6
            mImageStats(RefImage) = Nothing
        Next
        mImageStats(1) = Image.ImageStatistics.Clone()
    End Sub

    ''' <summary>
    ''' The longer side becomes Size and the other keeps the aspect ratio. Example: 1000 × 600 with
    ''' Size 200 gives 200 × 120 and bin 5 × 5. The bin size truncates to 0 when Size exceeds the
    ''' image side.
    ''' </summary>
    Public Overrides Function CreateThumbNail(ByVal Size As Integer, ByVal WhiteBackground As Boolean) As System.Drawing.Bitmap
        'Sets the right Bin Size Based on the image.
        Dim W As Integer
        Dim H As Integer
        If (NbrCols > NbrRows) Then
            W = Size
            H = CInt((W * NbrRows) / NbrCols)
        Else
            H = Size
            W = CInt((H * NbrCols) / NbrRows)
        End If

        Dim BinSize As New Size(Math.Truncate(Me.NbrCols / W), Math.Truncate(Me.NbrRows / H))
        'Create bin size of Measurement based on teh given Size
        Dim ImageY As Single(,) = ImageProcessUnSafe.BinImage(Me.GetTristimulusArrayF(TristimlusType.TrisY), BinSize)
        Dim ImageX As Single(,) = Nothing
        Dim ImageZ As Single(,) = Nothing
        If Me.mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
            ImageX = ImageProcessUnSafe.BinImage(Me.GetTristimulusArrayF(TristimlusType.TrisX), BinSize)
            ImageZ = ImageProcessUnSafe.BinImage(Me.GetTristimulusArrayF(TristimlusType.TrisZ), BinSize)
        End If

        'Create the measurement for the binned data
        Dim b_Measurement As MeasurementF = New MeasurementF(ImageX, ImageY, ImageZ)

        ' Unit factors for all three channels.
        Dim Sample As Single() = {1, 1, 1}
        Dim Factor As Single() = Sample
        Dim GrayLevelArray(,) As Byte = Nothing
        Return b_Measurement.CreateBitmapTrueColor(MeasurementBase.TransformMethod.sRGB_D65, Factor, WhiteBackground, 1, False, GrayLevelArray)

    End Function

    Public Function RegisterActiveDisplayArea(ByVal ClipThreshold As Single, _
                                              ByVal AdditionalClipping As AdditionalClipping, _
                                              ByVal Mode As RegisterActiveDisplayArea.ModeEnum, _
                                              ByRef CornerPoints() As RegionOfInterest) As MeasurementF

        ' Runs through a Measurement converted from this one and converts the result back.
        ' CornerPoints receives the corners found.
        Dim M_RADA As New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping, Mode)
        Dim M_withRAAreadefined As Measurement = M_RADA.Execute(New SybeRio.Measurement(Me, 0))
        CornerPoints = M_RADA.CornerPoints
        Return New MeasurementF(M_withRAAreadefined)

    End Function


    Public Function RegisterActiveDisplayArea(ByVal ClipThreshold As Single, _
                                                ByVal AdditionalClipping As AdditionalClipping, _
                                                ByVal PreFilterSize As Size, _
                                                ByVal CornerSearchAreaFactor As Single, _
                                                ByVal Mode As RegisterActiveDisplayArea.ModeEnum, _
                                                ByRef CornerPoints() As RegionOfInterest) As MeasurementF

        Dim M_RADA As New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping, Mode)
        M_RADA.FilterSize = PreFilterSize
        M_RADA.CornerSearchAreaFactor = CornerSearchAreaFactor
        Dim M_withRAAreadefined As Measurement = M_RADA.Execute(New SybeRio.Measurement(Me, 0))
        CornerPoints = M_RADA.CornerPoints
        Return New MeasurementF(M_withRAAreadefined)


    End Function

    ''' <summary>
    ''' The padding of the transforms moiré removal works on: the image mirrored at its ends, as
    ''' Measurement.RemoveMoire pads. Zeros would put the step at the image's edge into the
    ''' spectrum's axes, which the removal masks and rebuilds as noise, so a flat 256 x 192 image
    ''' (padded to 256 x 256) would come back rippled.
    ''' </summary>
    Private Const PadForMoireRemoval As Fourier.PaddingMethod = Fourier.PaddingMethod.EndAndMirror

    Public Overridable Function RemoveMoire() As FrequencyFilter
        'Use default Moire Parameters and return the the FilterMask
        Return RemoveMoire(New MoireParameters)
    End Function

    ''' <summary>
    ''' Replaces this measurement's arrays with the inverse transform after moiré removal and sets
    ''' mMoireRemoved. Nothing parameters return Nothing and change nothing.
    ''' </summary>
    Public Overridable Function RemoveMoire(ByVal MoireParameters As MoireParameters) As FrequencyFilter

        If MoireParameters Is Nothing Then
            Return Nothing
        End If

        'Fourier Transform the measurement, padded as PadForMoireRemoval says
        Dim Mcfft As MeasurementComplexF = Me.FourierTransform(PadForMoireRemoval)

        ' Attempt to identify then remove the Moire noise, creating a new Frequency bitmask to filter
        ' out the low frequency light falloff

        Dim FB As FrequencyFilter = Mcfft.RemoveMoirePoly(MoireParameters)

        'Convert back into image space after the moire was removed from the Power Spectrum
        Dim Mftm As MeasurementF = Mcfft.FourierTransform
        SetTristimulusArrays(Mftm.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX), Mftm.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), Mftm.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ))
        mMoireRemoved = True
        Return FB
    End Function

    Public Function RemoveMoire(ByRef FilterMask As FrequencyFilter) As MeasurementF
        'Use default Moire parameters
        Return RemoveMoire(FilterMask, New MoireParameters)
    End Function

    ''' <summary>
    ''' Leaves this measurement unchanged and returns a new one. FilterMask is only written when the
    ''' caller passed a non-Nothing mask.
    ''' </summary>
    Public Function RemoveMoire(ByRef FilterMask As FrequencyFilter, ByVal MoireParameters As MoireParameters) As MeasurementF

        If MoireParameters Is Nothing Then
            Return Nothing
        End If

        'Fourier Transform the measurement, padded as PadForMoireRemoval says
        Dim Mcfft As MeasurementComplexF = Me.FourierTransform(PadForMoireRemoval)

        'Attempt to identify then remove the Moire noise, creating a new Frequency bitmask to filter 
        ' out the low frequency light falloff
        Dim FB As FrequencyFilter = Mcfft.RemoveMoirePoly(MoireParameters)
        If Not (FilterMask Is Nothing) Then
            FilterMask = FB
        End If

        'Convert into image space after the moire was removed from the Power Spectrum
        Dim Mftm As MeasurementF = Mcfft.FourierTransform
        ' Adding the reset database ID causes the measurement to treat this as a new measurement when it
        ' is added to the database.
        Mftm.DatabaseID = 0
        Return Mftm

    End Function

    ''' <summary>
    ''' Shows a message and returns Nothing.
    ''' </summary>
    Public Overrides Function GetCompressedTristimulusArrays(ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
        'This is not implemented in this class
        MsgBox("GetCompressedTristimulusArrays is not implemented for MeasurementF")
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows a message and leaves the arrays unchanged.
    ''' </summary>
    Public Overrides Sub SetTristimulusArrayAll(ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        'This is not implemented in this class
        MsgBox("SetTristimulusArrayAll is not implemented in Measurement")
    End Sub

    'Applies Rotational Symmetry to Radar Image Plots.
    'Instead of applying rotational symmetry to the DUT (designated herein as a target array or measurement), 
    'the error caused by the illumination profile of the radar, carefully selected error sources occurring in 
    'the original Target array will be reduced systematically.
    'Rotational symmetry is the reflectional symmetry of two or more lines.

    'For radar plots, the Center of Rotation of the target array will be the center of the Dll plane.  
    'This ensures that the symmetry applied to the sector symmetry plot around the center of the dll axis.

    'The rotational symmetry function rotates the array by an azimuthal angle of arc around the Center of 
    'Rotation. Enter the azimuthal angle of arc. Use . instead of ,
    Public Sub ApplyRotationalSymmetryToRadarPlot(ByVal azimuthAngleOfArcInDegrees As Single)

        'Calculating the sin and cosine values based on the angles in radians

        Dim sinValue As Double = Math.Sin(azimuthAngleOfArcInDegrees * Math.PI / 180)
        ' The angle is measured counterclockwise from the positive column axis, with rows
        ' increasing downward, so the row offset is negated below.
        Dim cosVaule As Double = Math.Cos(azimuthAngleOfArcInDegrees * Math.PI / 180)

        'Center of the array
        Dim centerOfcol As Integer = (NbrCols - 1) / 2
        ' The centre uses VB rounding of (N - 1) / 2, half to even: 641 gives 320 and 640 gives
        ' 320 as well.
        Dim centerOfrow As Integer = (NbrRows - 1) / 2

        ' Every pixel takes the value found at its own radius along the ray at the given angle.
        ' After the pass the image depends only on the distance from the centre. Example: angle 0
        ' and pixel (cx, cy - 5) copy from (cx + 5, cy).
        For x As Integer = 0 To NbrCols - 1
            'X - CenterOfcol 
            Dim xMinusCenterCol As Integer = x - centerOfcol
            'BY PUTTING A SQUARE VALUE, WE ARE TAKING ONLY ONE QUADRANT TO THE POSITIVE X-AXIS AND BECOMES x >= 0 
            Dim squareOfXMinusCentercol As Integer = xMinusCenterCol * xMinusCenterCol

            For y As Integer = 0 To NbrRows - 1
                'Y - CenterOfrow
                Dim yMinusCenterRow As Integer = centerOfrow - y
                ' The implicit conversions to Integer below round halves to even.
                Dim hypo As Double = Math.Sqrt(squareOfXMinusCentercol + (yMinusCenterRow * yMinusCenterRow))
                'X value
                Dim newX As Integer = hypo * cosVaule
                'Y value
                Dim newY As Integer = hypo * sinValue

                Dim xSoruce As Integer = newX + centerOfcol
                Dim ySource As Integer = centerOfrow - newY

                'Check if the pixel is in the array
                If (xSoruce >= 0 AndAlso xSoruce < NbrCols) AndAlso (ySource >= 0 AndAlso ySource < NbrRows) Then
                    'Copy the value from the Source Array to the Destination Array
                    Me.mTrisY(x, y) = Me.mTrisY(xSoruce, ySource)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        Me.mTrisX(x, y) = Me.mTrisX(xSoruce, ySource)
                        Me.mTrisZ(x, y) = Me.mTrisZ(xSoruce, ySource)
                    End If
                End If
            Next 'Loop for y values ends
        Next 'Loop for x Values Ends

    End Sub

    ''' <summary>
    ''' Names the half that is kept and mirrored onto the other half.
    ''' </summary>
    Enum eSingleSymmetryHalfHemisphere
        SSHH_Northern
        SSHH_Southern
        SSHH_Eastern
        SSHH_Western
    End Enum

    'Applies Single Symmetry to Radar Image Plots. Creates a mirror in the opposite direction
    Public Sub ApplySingleSymmetryToRadarPlot(ByVal halfHemisphere As eSingleSymmetryHalfHemisphere)

        'Center Values
        Dim centerOfrow As Integer = (NbrRows - 1) / 2
        Dim centerOfcol As Integer = (NbrCols - 1) / 2

        ' Northern copies the top rows onto the bottom, Southern the bottom onto the top. Eastern
        ' copies the right columns onto the left, Western the left onto the right.
        If halfHemisphere = eSingleSymmetryHalfHemisphere.SSHH_Northern Then
            For y As Integer = 0 To centerOfrow
                'index vales are starting from 0, so differece between:
                ' centerOfRow and UpperBound is NbrRows - 1
                For x As Integer = 0 To NbrCols - 1
                    mTrisY(x, NbrRows - 1 - y) = mTrisY(x, y)
                    If Content = MeasurementContentType.TriStimulus Then
                        mTrisX(x, NbrRows - 1 - y) = mTrisX(x, y)
                        mTrisZ(x, NbrRows - 1 - y) = mTrisZ(x, y)
                    End If
                Next
            Next
        ElseIf halfHemisphere = eSingleSymmetryHalfHemisphere.SSHH_Southern Then
            For y As Integer = 0 To centerOfrow
                For x As Integer = 0 To NbrCols - 1
                    mTrisY(x, y) = mTrisY(x, NbrRows - 1 - y)
                    If Content = MeasurementContentType.TriStimulus Then
                        mTrisX(x, y) = mTrisX(x, NbrRows - 1 - y)
                        mTrisZ(x, y) = mTrisZ(x, NbrRows - 1 - y)
                    End If
                Next
            Next
        ElseIf halfHemisphere = eSingleSymmetryHalfHemisphere.SSHH_Eastern Then
            For x As Integer = 0 To centerOfcol
                For y As Integer = 0 To NbrRows - 1
                    mTrisY(x, y) = mTrisY(NbrCols - 1 - x, y)
                    If Content = MeasurementContentType.TriStimulus Then
                        mTrisX(x, y) = mTrisX(NbrCols - 1 - x, y)
                        mTrisZ(x, y) = mTrisZ(NbrCols - 1 - x, y)
                    End If
                Next
            Next
        ElseIf halfHemisphere = eSingleSymmetryHalfHemisphere.SSHH_Western Then
            For x As Integer = 0 To centerOfcol
                For y As Integer = 0 To NbrRows - 1
                    mTrisY(NbrCols - 1 - x, y) = mTrisY(x, y)
                    If Content = MeasurementContentType.TriStimulus Then
                        mTrisX(NbrCols - 1 - x, y) = mTrisX(x, y)
                        mTrisZ(NbrCols - 1 - x, y) = mTrisZ(x, y)
                    End If
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' Names the quadrant that is kept and mirrored into the other three.
    ''' </summary>
    Enum eDoubleSymmetryQuadrant
        DSQ_Quad1
        DSQ_Quad2
        DSQ_Quad3
        DSQ_Quad4
    End Enum

    'Applies Double Symmetry to Radar Image Plots. Creates mirrors in the opposite direction in both x and y-Directions.
    Public Sub ApplyDoubleSymmetryToRadarPlot(ByVal quadToCopy As eDoubleSymmetryQuadrant)

        Dim centerOfrow As Integer = (NbrRows - 1) \ 2
        Dim centerOfcol As Integer = (NbrCols - 1) \ 2


        ' Quad1 is right of and above the centre (larger column, smaller row). Quad2 is left and
        ' above, Quad3 is left and below, Quad4 is right and below.
        If quadToCopy = eDoubleSymmetryQuadrant.DSQ_Quad1 Then

            For y As Integer = 0 To centerOfrow
                For x As Integer = 0 To centerOfcol
                    mTrisY(centerOfcol + x, centerOfrow + y) = mTrisY(centerOfcol + x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow + y) = mTrisX(centerOfcol + x, centerOfrow - y)
                        mTrisZ(centerOfcol + x, centerOfrow + y) = mTrisZ(centerOfcol + x, centerOfrow - y)
                    End If

                    mTrisY(centerOfcol - x, centerOfrow - y) = mTrisY(centerOfcol + x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow - y) = mTrisX(centerOfcol + x, centerOfrow - y)
                        mTrisZ(centerOfcol - x, centerOfrow - y) = mTrisZ(centerOfcol + x, centerOfrow - y)
                    End If

                    mTrisY(centerOfcol - x, centerOfrow + y) = mTrisY(centerOfcol + x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow + y) = mTrisX(centerOfcol + x, centerOfrow - y)
                        mTrisZ(centerOfcol - x, centerOfrow + y) = mTrisZ(centerOfcol + x, centerOfrow - y)
                    End If

                Next
            Next

        ElseIf quadToCopy = eDoubleSymmetryQuadrant.DSQ_Quad2 Then

            For y As Integer = 0 To centerOfrow
                For x As Integer = 0 To centerOfcol
                    mTrisY(centerOfcol + x, centerOfrow - y) = mTrisY(centerOfcol - x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow - y) = mTrisX(centerOfcol - x, centerOfrow - y)
                        mTrisZ(centerOfcol + x, centerOfrow - y) = mTrisZ(centerOfcol - x, centerOfrow - y)
                    End If

                    mTrisY(centerOfcol - x, centerOfrow + y) = mTrisY(centerOfcol - x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow + y) = mTrisX(centerOfcol - x, centerOfrow - y)
                        mTrisZ(centerOfcol - x, centerOfrow + y) = mTrisZ(centerOfcol - x, centerOfrow - y)
                    End If

                    mTrisY(centerOfcol + x, centerOfrow + y) = mTrisY(centerOfcol - x, centerOfrow - y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow + y) = mTrisX(centerOfcol - x, centerOfrow - y)
                        mTrisZ(centerOfcol + x, centerOfrow + y) = mTrisZ(centerOfcol - x, centerOfrow - y)
                    End If

                Next
            Next

        ElseIf quadToCopy = eDoubleSymmetryQuadrant.DSQ_Quad3 Then

            For y As Integer = 0 To centerOfrow
                For x As Integer = 0 To centerOfcol

                    mTrisY(centerOfcol - x, centerOfrow - y) = mTrisY(centerOfcol - x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow - y) = mTrisX(centerOfcol - x, centerOfrow + y)
                        mTrisZ(centerOfcol - x, centerOfrow - y) = mTrisZ(centerOfcol - x, centerOfrow + y)
                    End If

                    mTrisY(centerOfcol + x, centerOfrow + y) = mTrisY(centerOfcol - x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow + y) = mTrisX(centerOfcol - x, centerOfrow + y)
                        mTrisZ(centerOfcol + x, centerOfrow + y) = mTrisZ(centerOfcol - x, centerOfrow + y)
                    End If

                    mTrisY(centerOfcol + x, centerOfrow - y) = mTrisY(centerOfcol - x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow - y) = mTrisX(centerOfcol - x, centerOfrow + y)
                        mTrisZ(centerOfcol + x, centerOfrow - y) = mTrisZ(centerOfcol - x, centerOfrow + y)
                    End If

                Next
            Next

        ElseIf quadToCopy = eDoubleSymmetryQuadrant.DSQ_Quad4 Then
            For y As Integer = 0 To centerOfrow
                For x As Integer = 0 To centerOfcol

                    mTrisY(centerOfcol + x, centerOfrow - y) = mTrisY(centerOfcol + x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol + x, centerOfrow - y) = mTrisX(centerOfcol + x, centerOfrow + y)
                        mTrisZ(centerOfcol + x, centerOfrow - y) = mTrisZ(centerOfcol + x, centerOfrow + y)
                    End If

                    mTrisY(centerOfcol - x, centerOfrow + y) = mTrisY(centerOfcol + x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow + y) = mTrisX(centerOfcol + x, centerOfrow + y)
                        mTrisZ(centerOfcol - x, centerOfrow + y) = mTrisZ(centerOfcol + x, centerOfrow + y)
                    End If

                    mTrisY(centerOfcol - x, centerOfrow - y) = mTrisY(centerOfcol + x, centerOfrow + y)
                    If Me.Content = MeasurementContentType.TriStimulus Then
                        mTrisX(centerOfcol - x, centerOfrow - y) = mTrisX(centerOfcol + x, centerOfrow + y)
                        mTrisZ(centerOfcol - x, centerOfrow - y) = mTrisZ(centerOfcol + x, centerOfrow + y)
                    End If

                Next
            Next
        End If
    End Sub

End Class
