' Holds one measurement as three Single planes for the X, Y and Z tristimulus values, each indexed
' (row, column), and offers pixel, region, whole-image and arithmetic operations on them. Data
' comes in through CreateMeasurement, SetTristimulusArrays, the default property or decompression,
' and only the first two write the per-channel maxima and minima into the header. Rotate, Crop,
' Bin and ModifyOrientation replace the planes and then copy the X plane's size into the header,
' while the NbrRows and NbrCols properties read the planes directly. Region statistics make
' matching calls on each plane and pack the three results into a CIEColor, and every operator
' builds a new measurement through the three-array constructor.
Imports System.Drawing
Imports System.Math
Imports SybeRioCS

''' <summary>
''' The header and content type belong to the base class, and the pixel data lives in the three
''' planes here. Each geometric method in this class follows a change of plane size by writing the
''' new counts into mMeasurementHeader. A new method that resizes the planes needs the same step to
''' keep the header and the arrays in agreement.
''' </summary>
Public Class MeasurementF
    Inherits MeasurementBase

#Region " Class Variables"
    ''' <summary>
    ''' GetLength(0) is read as the row count and GetLength(1) as the column count throughout the
    ''' class. Crop, Bin, Rotate and ModifyOrientation use this plane with no null test, and the
    ''' NbrRows and NbrCols properties fall back to it.
    ''' </summary>
    Protected mTrisX(,) As Single
    ''' <summary>
    ''' May be Nothing: the geometric methods test for that before using it, but the region
    ''' statistics, SetColor and GetColor(Single, Single) index it directly. NbrRows and NbrCols
    ''' take their size from mTrisY.NotNull(mTrisX).
    ''' </summary>
    Protected mTrisY(,) As Single
    ''' <summary>
    ''' Follows the same null rules as the Y plane. In every accessor below, any TristimlusType
    ''' value other than X or Y selects this plane.
    ''' </summary>
    Protected mTrisZ(,) As Single
#End Region

#Region " Constructors"
    Public Sub New()
        ' Leaves all three planes as Nothing. They get values only from CreateMeasurement,
        ' SetTristimulusArrays, the default property or SetTristimulusArray.
        MyBase.New()
    End Sub

    Public Sub New(ByVal M As Measurement)
        ' Only the base constructor runs, so this class's code assigns none of the new object's
        ' planes. Clone and CloneBase build on this and must set the planes themselves if they are
        ' wanted.
        MyBase.New(M)
    End Sub

    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Type As MeasurementContentType)
        ' The sizes and content type go to the base constructor, and no plane is allocated here.
        ' Until data is supplied, NbrRows and NbrCols have no array to read.
        MyBase.New(NbrCols, NbrRows, Type)
    End Sub

    Public Sub New(ByVal TrisX(,) As Single, ByVal TrisY(,) As Single, ByVal TrisZ(,) As Single)
        ' With no explicit MyBase call, the base class's parameterless constructor runs first, so
        ' CreateMeasurement sees whatever header and content type that leaves. Every operator at
        ' the end of the class builds its result through this constructor.
        CreateMeasurement(TrisX, TrisY, TrisZ)
    End Sub

    Public Sub New(ByRef TrisX As Single, ByRef TrisY As Single, ByRef TrisZ As Single)
    End Sub
#End Region


#Region " Measurement Methods"


    ''' <summary>
    ''' Adopts the three arrays as the planes and records each plane's maximum and minimum in the
    ''' header. The search variant is chosen by content type, and the measurement is then marked as
    ''' holding data.
    ''' </summary>
    Public Sub CreateMeasurement(ByVal TrisX(,) As Single, ByVal TrisY(,) As Single, ByVal TrisZ(,) As Single)
        Dim NbrRows As Integer
        Dim NbrCols As Integer

        Dim MinValue As Single


        'If the Tristimulus Arrays are the same size as this mesaurement 
        'record, no need to reallocate.

        mTrisX = TrisX
        ' The arrays are stored by reference, not copied. Later writes by the caller therefore
        ' change this measurement's pixels, while the header extremes keep the values found below.
        mTrisY = TrisY
        mTrisZ = TrisZ

        NbrRows = mMeasurementHeader.mNbrRows
        NbrCols = mMeasurementHeader.mNbrCols

        ' For Character content the X, Y and Z maxima and minima all go to the header.
        If mContentType = MeasurementContentType.Character Then
            mTrisX.GetMaxMinInRect(mMeasurementHeader.mMaxTrisX, mMeasurementHeader.mMinTrisX)
            mTrisY.GetMaxMinInRect(mMeasurementHeader.mMaxTrisY, mMeasurementHeader.mMinTrisY)
            mTrisZ.GetMaxMinInRect(mMeasurementHeader.mMaxTrisZ, mMeasurementHeader.mMinTrisZ)
        Else
            ' Any content type other than Character uses the whole-plane GetMaxMin search, which
            ' fills the same six header fields as the Character branch.
            mTrisX.GetMaxMin(mMeasurementHeader.mMaxTrisX, mMeasurementHeader.mMinTrisX)
            mTrisY.GetMaxMin(mMeasurementHeader.mMaxTrisY, mMeasurementHeader.mMinTrisY)
            mTrisZ.GetMaxMin(mMeasurementHeader.mMaxTrisZ, mMeasurementHeader.mMinTrisZ)
        End If
        ' The header row and column counts are not touched here. The NbrRows and NbrCols
        ' properties, which GetAverageColor uses, read the array sizes directly.
        mIsEmpty = False

    End Sub

    Public Sub CreateMeasurement(ByVal Images() As RiImageF, ByVal ColorMatrix(,) As Single)
    End Sub

    Public Sub CreateMeasurement(ByVal Image As RiImageF)
    End Sub

    ''' <summary>
    ''' Replaces all three planes at once, by reference, like CreateMeasurement. Unlike the default
    ''' property and SetTristimulusArray, it also writes header extremes from the new data.
    ''' </summary>
    Public Sub SetTristimulusArrays(ByVal TrisX(,) As Single, ByVal TrisY(,) As Single, ByVal TrisZ(,) As Single)
        Dim MinValue As Single


        mTrisX = TrisX
        mTrisY = TrisY
        mTrisZ = TrisZ

        If mContentType = MeasurementContentType.Character Then
            mTrisX.GetMaxMinInRect(MinValue, mMeasurementHeader.mMinTrisX)
            mTrisY.GetMaxMinInRect(mMeasurementHeader.mMaxTrisY, mMeasurementHeader.mMinTrisY)
            mTrisZ.GetMaxMinInRect(MinValue, mMeasurementHeader.mMinTrisZ)
        Else
            ' In the general branch all six header extremes are recalculated from the new planes,
            ' just as CreateMeasurement does.
            mTrisX.GetMaxMin(mMeasurementHeader.mMaxTrisX, mMeasurementHeader.mMinTrisX)
            mTrisY.GetMaxMin(mMeasurementHeader.mMaxTrisY, mMeasurementHeader.mMinTrisY)
            mTrisZ.GetMaxMin(mMeasurementHeader.mMaxTrisZ, mMeasurementHeader.mMinTrisZ)
        End If

        ' Marks the measurement as holding data, as CreateMeasurement does, so code that tests
        ' mIsEmpty sees the new planes.
        mIsEmpty = False

    End Sub

    ''' <summary>
    ''' Creates a 3 color image map (Red, Green or Blue) as a function of the input QuantityEnum defined below.  
    ''' Image map is returned.  MinValue, and MaxValue will be defined for this image.
    ''' MinValue and MaxValue should be the range of values displayed in an image using any 3 color scale (e.g. True Color, Color Scales, etc)
    ''' </summary>
    ''' <param name="Quantity"></param>
    ''' <param name="MinValue"></param>
    ''' <param name="MaxValue"></param>
    ''' <returns></returns>
    ''' <remarks>This class is very useful for creating an Image for display</remarks>
    Public Overrides Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)

        Dim Arr(,) As Single
        Dim UpVpArr(,) As Single
        Dim Denomenator(,) As Single
        Dim x() As Single

        ' Each case derives one full-size plane from the stored planes. Any quantity not listed
        ' throws an ArgumentException and returns nothing.
        Select Case Quantity

            Case MeasurementBase.QuantityEnum.Luminance
                ' Luminance is the stored Y plane itself, not a copy, so writing into the returned
                ' array changes the measurement.
                Arr = GetTristimulusArrayF(MeasurementBase.TristimlusType.Y)

            Case MeasurementBase.QuantityEnum.u_prime
                ' u' uses the CIE 1976 denominator X + 15Y + 3Z, built element by element from the
                ' three planes. For a pixel with X = Y = Z = 1, it is 1 + 15 + 3 = 19.
                Denomenator = GetTristimulusArrayF(MeasurementBase.TristimlusType.X).Add( _
                                    CSng(15).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Y))).Add( _
                                         CSng(3).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Z)))

                ' ReduceMin is given a floor of 1.0E-30 and fills UpVpArr. That array, not the raw
                ' denominator, is what the next line divides by.
                x = Denomenator.ReduceMin(UpVpArr, 1.0E-30)   'Want to limit to 
                ' u' = 4X / (X + 15Y + 3Z). With X = Y = Z = 1 this is 4 / 19, about 0.2105.
                Arr = CSng(4).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.X)).Divide(UpVpArr)

            Case MeasurementBase.QuantityEnum.v_prime
                ' v' builds the same denominator and passes it through the same 1.0E-30 floor as
                ' u'.
                Denomenator = GetTristimulusArrayF(MeasurementBase.TristimlusType.X).Add( _
                                    CSng(15).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Y))).Add( _
                                         CSng(3).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Z)))

                x = Denomenator.ReduceMin(UpVpArr, 1.0E-30)
                ' v' = 9Y / (X + 15Y + 3Z). With X = Y = Z = 1 this is 9 / 19, about 0.4737.
                Arr = CSng(9).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Y)).Divide(UpVpArr)

            Case MeasurementBase.QuantityEnum.Blue_Scale

                ' UpVpArr first receives the u'v' denominator. Below, Denominator is switched to
                ' the Y plane and ReduceMin is called again with UpVpArr as its output.
                UpVpArr = GetTristimulusArrayF(MeasurementBase.TristimlusType.X).Add( _
                                    CSng(15).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Y))).Add( _
                                         CSng(3).Multiply(GetTristimulusArrayF(MeasurementBase.TristimlusType.Z)))
                Denomenator = GetTristimulusArrayF(MeasurementBase.TristimlusType.Y)
                ' The floor here is far smaller than the 1.0E-30 used for u' and v'. The divisor
                ' for the blue scale is whatever this call leaves in UpVpArr, with the Y plane as
                ' its source.
                x = Denomenator.ReduceMin(UpVpArr, 0.00000000000000000000000000000000010!)

                ' The blue-scale value is the Z plane divided element by element by that floored
                ' array.
                Arr = GetTristimulusArrayF(MeasurementBase.TristimlusType.Z).Divide(UpVpArr)

            Case Else
                Throw New ArgumentException("Cannot support this Measurement type")

        End Select

        ' The range of the derived quantity is returned through MinValue and MaxValue; the
        ' header's Y range is left as it is.
        MinValue = Arr.GetMin()
        MaxValue = Arr.GetMax()
        Return Arr

    End Function




    ''' <summary>
    ''' Searches one plane inside SearchArea at the given integration block size. It then converts
    ''' the reported extreme positions back into pixel coordinates.
    ''' </summary>
    Public Overrides Sub FindMinMax(ByVal TristimlusIndex As TristimlusType, ByVal IntegrationBlockSize As Size, ByVal SearchArea As Rectangle, _
    ByRef MaxValue As Single, ByRef MaxLocation As Point, ByRef MinValue As Single, ByRef MinLocation As Point)
        Dim TempFloatArray(,) As Single

        ' The plane handed to the search is the stored array itself, not a copy.
        TempFloatArray = GetTristimulusArrayF(TristimlusIndex)

        TempFloatArray.FindMinMax(SearchArea, IntegrationBlockSize, MaxValue, MaxLocation, MinValue, MinLocation)
        ' The positions come back in block units and are scaled by the block size. With a 4×4
        ' block, block (3, 2) becomes pixel (12, 8). A 1×1 block leaves the positions unchanged.
        MinLocation = New Point(MinLocation.X * IntegrationBlockSize.Width, MinLocation.Y * IntegrationBlockSize.Height)
        MaxLocation = New Point(MaxLocation.X * IntegrationBlockSize.Width, MaxLocation.Y * IntegrationBlockSize.Height)

    End Sub

    ''' <summary>
    ''' Rotates all present planes together by loading them into an RiImageF and rotating that
    ''' image. It then reads back the rotated planes and the image's rotation centre and updates the
    ''' header counts.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
        Dim AvgValue As Single
        Dim TempArray(,) As Single
        Dim SearchArea As Rectangle
        Dim TempImg As RiImageF


        TempArray = mThfGraphics.MatrixFactory.BuildConstantArray(NbrRows, NbrCols, AvgValue)
        For ii As Integer = 0 To NbrRows - 1
            For jj As Integer = 0 To NbrCols - 1
                TempArray(ii, jj) = AvgValue
            Next
        Next

        ' Still have a problem where the new center of rotation is not handled correctly
        TempImg = New RiImageF(mTrisX)
        ' The image is created from the X plane and then given X, Y and Z in turn. Y and Z are
        ' skipped when they are Nothing.
        TempImg.SetImage(RiImage.TristimlusType.X, mTrisX)
        If mTrisY IsNot Nothing Then TempImg.SetImage(RiImage.TristimlusType.Y, mTrisY)
        If mTrisZ IsNot Nothing Then TempImg.SetImage(RiImage.TristimlusType.Z, mTrisZ)

        ' The rotation itself, including any change in plane size, happens inside RiImageF.
        TempImg.Rotate(RotationAngleDeg, CenterOfRotation)

        ' Appends a new CR-LF line such as "Ro15" for a 15-degree rotation to the filter history.
        FilterHistory &= vbCrLf & "Ro" & RotationAngleDeg
        ' The first rotation sets mHasCenterOfRotation. In both branches the stored centre is
        ' taken from the rotated image.
        If mHasCenterOfRotation Then
            CenterOfRotation = mCenterOfRotation
            mCenterOfRotation = TempImg.CenterOfRotation
            'Need to update ROI here
        Else
            mHasCenterOfRotation = True
            mCenterOfRotation = TempImg.CenterOfRotation
        End If

        ' The planes are read back from the image after the rotation, replacing the references
        ' held before.
        mTrisX = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.X)
        mTrisY = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.Y)
        mTrisZ = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.Z)

        ' The header row and column counts are copied from the rotated X plane, so they agree with
        ' the arrays.
        mMeasurementHeader.mNbrRows = mTrisX.GetLength(0)
        mMeasurementHeader.mNbrCols = mTrisX.GetLength(1)

    End Sub

    ''' <summary>
    ''' Crops each present plane to Rect, copies the new size into the header and records the crop
    ''' in the filter history.
    ''' </summary>
    Public Overrides Sub Crop(ByVal Rect As Rectangle)
        mTrisX = mTrisX.Crop(Rect)
        If mTrisY IsNot Nothing Then mTrisY = mTrisY.Crop(Rect)
        If mTrisZ IsNot Nothing Then mTrisZ = mTrisZ.Crop(Rect)
        ' The header counts are copied from the cropped X plane, so they match the arrays whatever
        ' size Crop produced.
        mMeasurementHeader.mNbrRows = mTrisX.GetLength(0)
        mMeasurementHeader.mNbrCols = mTrisX.GetLength(1)
        ' Logs the rectangle on a new line as "Ct,x,y,w,h". For example, Rect(10, 20, 100, 50) is
        ' logged as "Ct,10,20,100,50".
        FilterHistory &= vbCrLf & "Ct," & Rect.X & "," & Rect.Y & "," & Rect.Width & "," & Rect.Height

    End Sub

    ''' <summary>
    ''' Produces a cropped measurement. Crop runs on the newly built object, not on this instance.
    ''' </summary>
    Overloads Function CropOut(ByVal Rect As Rectangle) As MeasurementF
        Dim CopyIm As MeasurementF

        CopyIm = New MeasurementF(Clone)
        ' Crop reassigns only CopyIm's fields, so this instance's plane references are not
        ' replaced.
        CopyIm.Crop(Rect)
        Return CopyIm

    End Function

    ''' <summary>
    ''' Bins each present plane by BinSize and copies the X plane's new size into the header. Unlike
    ''' Crop, it adds no entry to the filter history.
    ''' </summary>
    Public Overrides Sub Bin(ByVal BinSize As Size)
        mTrisX = mTrisX.Bin(BinSize)
        If mTrisY IsNot Nothing Then mTrisY = mTrisY.Bin(BinSize)
        If mTrisZ IsNot Nothing Then mTrisZ = mTrisZ.Bin(BinSize)
        mMeasurementHeader.mNbrRows = mTrisX.GetLength(0)
        mMeasurementHeader.mNbrCols = mTrisX.GetLength(1)

    End Sub


    ''' <summary>
    ''' Builds a new measurement from the base-class clone and then gives it its own copies of the
    ''' planes.
    ''' </summary>
    Overloads Overridable Function Clone() As MeasurementF
        'This function creates a clone(This operation clones the Transformation mark)

        Dim CloneMsmt As MeasurementF

        ' The base state comes from the base class's CloneBase. The planes are assigned separately
        ' below because the single-measurement constructor does not assign them.
        CloneMsmt = New MeasurementF(MyBase.CloneBase)

        ' Character content is copied with Mth.DeepCopy and any other content with Array.Clone.
        ' For a Single array, Array.Clone copies every element, so non-Character clones hold
        ' planes independent of these.
        If ContentType = MeasurementContentType.Character Then
            CloneMsmt.mTrisX = Mth.DeepCopy(mTrisX)
        Else
            CloneMsmt.mTrisX = mTrisX.Clone
        End If

        ' A Y or Z plane that is Nothing stays Nothing in the clone.
        If mTrisY IsNot Nothing Then
            If ContentType = MeasurementContentType.Character Then
                CloneMsmt.mTrisY = Mth.DeepCopy(mTrisY)
            Else
                CloneMsmt.mTrisY = mTrisY.Clone
            End If
        End If

        If mTrisZ IsNot Nothing Then
            If ContentType = MeasurementContentType.Character Then
                CloneMsmt.mTrisZ = Mth.DeepCopy(mTrisZ)
            Else
                CloneMsmt.mTrisZ = mTrisZ.Clone
            End If
        End If

        Return CloneMsmt

    End Function

    ''' <summary>
    ''' Goes through the single-measurement constructor, which runs only the base constructor. This
    ''' class's code therefore assigns none of the result's planes.
    ''' </summary>
    Public Function CloneBase() As MeasurementF
        'This function clones just the Measurement class, if the output needs to be transformed by a
        'Transformation object then the object needs the SetValueBase method rather than the SetValue method

        Return New MeasurementF(Me)
    End Function

    ''' <summary>
    ''' Transforms the Y plane only. By default it uses Zero_Fill padding and UseIpp = True.
    ''' </summary>
    Public Function FourierTransform(Optional ByVal PaddingMethod As Fourier.PaddingMethod = Fourier.PaddingMethod.Zero_Fill, _
                                    Optional ByVal UseIpp As Boolean = True) As MeasurementComplexF
        Dim RiComplexImage As RiComplexImageF

        ' GetImageF hands RiImageF a clone of the Y plane, so the transform cannot alter the
        ' stored plane. The complex result is wrapped in a new MeasurementComplexF.
        RiComplexImage = GetImageF(TristimlusType.Y).FourierTransform(PaddingMethod, UseIpp)
        Return New MeasurementComplexF(RiComplexImage.GetTristimulusArraysComplexF)

    End Function

    Public Overrides Function CreateThumbNail(ByVal Size As Integer, ByVal WhiteBackground As Boolean) As Bitmap
        Return Nothing
    End Function

    Public Function RegisterActiveDisplayArea(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping, _
                                              ByVal Mode As RegisterBase.ModeEnum, ByRef CornerPoints() As RegionOfInterest) As MeasurementF
        Return Nothing
    End Function

    Public Function RegisterActiveDisplayArea(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping, _
                                              ByVal PreFilterSize As Size, ByVal CornerSearchAreaFactor As Single, _
                                              ByVal Mode As RegisterBase.ModeEnum, ByRef CornerPoints() As RegionOfInterest) As MeasurementF
        Return Nothing
    End Function

    Public Overridable Function RemoveMoire() As FrequencyFilter
        Return Nothing
    End Function

    Public Overridable Function RemoveMoire(ByVal MoireParameters As MoireParameters) As FrequencyFilter
        Return Nothing
    End Function

    Public Function RemoveMoire(ByRef FilterMask As FrequencyFilter) As MeasurementF
        Return Nothing
    End Function

    Public Function RemoveMoire(ByRef FilterMask As FrequencyFilter, ByVal MoireParameters As MoireParameters) As MeasurementF
        Return Nothing
    End Function

#End Region

#Region " Region Methods"


#Region " Image Access"


    ''' <summary>
    ''' Integer positions need no interpolation and go straight to GetColorAt.
    ''' </summary>
    Public Overrides Function GetColor(ByVal Col As Integer, ByVal Row As Integer) As CIEColor
        Return GetColorAt(Col, Row)
    End Function


    ''' <summary>
    ''' Returns an inverse-distance weighted average of the 3×3 block of pixels around a fractional
    ''' position. The same weights are used for X, Y and Z.
    ''' </summary>
    Public Overrides Function GetColor(ByVal Col As Single, ByVal Row As Single) As CIEColor
        'This function does not use ImageProcessing.GetColor so that it does not load the entire array
        'Very inefficient, use of Circles should be avoided

        Dim Arr(2, 2) As Single
        Dim Val(2) As Single
        Dim ii, jj As Integer
        Dim DistancesFromPt As Single(,)
        Dim SumX As Single
        Dim SumY As Single
        Dim SumZ As Single
        Dim Dist As Single
        Dim Units As Single = 1 'pixel center spacing

        ' Clamps the position into [0.5, size - 2.5] on each axis before the window is chosen.
        If Col < 0.5 Then
            ' The clamp keeps the three-column window from StartCol inside the plane. For 640
            ' columns the upper limit is 637.5, which gives StartCol 637 and columns 637 to 639.
            Col = 0.5
        ElseIf Col >= mTrisX.GetLength(1) - 2.5 Then
            Col = mTrisX.GetLength(1) - 2.5
        End If

        ' Rows get the same clamp against the row count, so rows StartRow to StartRow + 2 always
        ' exist.
        If Row < 0.5 Then
            Row = 0.5
        ElseIf Row >= mTrisX.GetLength(0) - 2.5 Then
            Row = mTrisX.GetLength(0) - 2.5
        End If

        ' CInt rounds to the nearest integer, with halves going to even. Col 3.7 gives CInt(3.2) =
        ' 3 and columns 3 to 5. Col 3.0 gives CInt(2.5) = 2 and columns 2 to 4.
        Dim StartCol As Integer = CInt(Col - 0.5)
        Dim StartRow As Integer = CInt(Row - 0.5)

        For ii = 0 To 2
            For jj = 0 To 2
                ' The window is stored as Arr(row offset, column offset), matching the (row,
                ' column) order of the planes.
                Arr(jj, ii) = mTrisX(StartRow + jj, StartCol + ii)
            Next
        Next

        ' One weight array from Mth.BuildRDistArray serves all three planes. Each pixel's weight
        ' is the reciprocal of its entry.
        DistancesFromPt = Mth.BuildRDistArray(Col, Row, 2)
        For ii = 0 To 2
            For jj = 0 To 2
                SumX += Arr(jj, ii) / DistancesFromPt(jj, ii)
                ' Dist collects the sum of the weights once, during the X pass only, because the Y
                ' and Z passes reuse the same weights. Dividing by it at the end turns each
                ' weighted sum into a weighted average.
                Dist += 1.0! / DistancesFromPt(jj, ii)
            Next
        Next

        For ii = 0 To 2
            For jj = 0 To 2
                ' The window is refilled from the Y plane, reusing the same row and column offsets
                ' as the X pass.
                Arr(jj, ii) = mTrisY(StartRow + jj, StartCol + ii)
            Next
        Next

        'Distance is not a constant
        For ii = 0 To 2
            For jj = 0 To 2
                SumY += Arr(jj, ii) / DistancesFromPt(jj, ii)
            Next
        Next

        For ii = 0 To 2
            For jj = 0 To 2
                ' The window is refilled once more, this time from the Z plane.
                Arr(jj, ii) = mTrisZ(StartRow + jj, StartCol + ii)
            Next
        Next

        'Distance is not a constant
        For ii = 0 To 2
            For jj = 0 To 2
                SumZ += Arr(jj, ii) / DistancesFromPt(jj, ii)
            Next
        Next


        ' Dividing by the total weight makes the result a true average. If all nine pixels hold 5,
        ' each channel returns 5 whatever the weights are.
        Return New CIEColor(SumX / Dist, SumY / Dist, SumZ / Dist)

    End Function


    Public Overrides Function GetColor(ByVal Region As RegionOfInterest) As CIEColor
        Return GetColorInROI(Region)
    End Function


    Public Overrides Function GetSEMU(ByVal Region As RegionOfInterest) As Single
        'This function uses the GUI method for determining the 3,2 radius
        'The result is the  maximum pixel from 3 and the 2 radius is constant
        'Should really use the max of each quadrant
        Dim Pt32 As New Point
        Dim Max32 As Single = 0
        Dim P3Value As Single

        P3Value = GetColor(Region).Y

        ' Four luminance samples are taken at one radius along +X, −X, +Y and −Y from the region
        ' centre. They use the fractional GetColor, so each sample is a weighted 3×3 average.
        Pt32 = Mth.GetIsoLuminousPoint(P3Value, _
                                       GetColor(Region.mCenterOfRotation.X + Region.VDSize.Radius, Region.mCenterOfRotation.Y).Y, _
                                       GetColor(Region.mCenterOfRotation.X - Region.VDSize.Radius, Region.mCenterOfRotation.Y).Y, _
                                       GetColor(Region.mCenterOfRotation.X, Region.mCenterOfRotation.Y + Region.VDSize.Radius).Y, _
                                       GetColor(Region.mCenterOfRotation.X, Region.mCenterOfRotation.Y - Region.VDSize.Radius).Y)

        Return Region.mCenterOfRotation.X
    End Function

    ''' <summary>
    ''' The same PixelCount variable goes to the X, Y and Z sums in that order, so the caller gets
    ''' whatever the Z call leaves in it.
    ''' </summary>
    Friend Overrides Function GetPixelSumInCircle(ByVal Region As System.Drawing.RectangleF, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.SumInCircle(Region, PixelCount), _
                                       mTrisY.SumInCircle(Region, PixelCount), _
                                       mTrisZ.SumInCircle(Region, PixelCount))
    End Function

    ''' <summary>
    ''' Follows the same pattern with absolute-value sums, and PixelCount again ends with what the Z
    ''' call leaves.
    ''' </summary>
    Friend Overrides Function GetABSPixelSumInCircle(ByVal Region As System.Drawing.RectangleF, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.ABSSumInCircle(Region, PixelCount), _
                                       mTrisY.ABSSumInCircle(Region, PixelCount), _
                                       mTrisZ.ABSSumInCircle(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Averages each plane over the circle inside Region. The local PixelCount is discarded after
    ''' the three calls.
    ''' </summary>
    Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF) As CIEColor
        Dim PixelCount As Integer

        Return New CIEColor(mTrisX.AvgInCircle(Region, PixelCount), _
                            mTrisY.AvgInCircle(Region, PixelCount), _
                            mTrisZ.AvgInCircle(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Grows the bounding rectangle by one pixel on each side before averaging. For example, Region
    ''' (10, 10, 20, 20) becomes (9, 9, 22, 22), so width and height each grow by 2.
    ''' </summary>
    Friend Overrides Function GetColorInCircle(ByVal Region As RectangleF, ByVal T As Transformation) As CIEColor

        Dim Region2 As RectangleF

        Region2 = New RectangleF(Region.X - 1, Region.Y - 1, Region.Width + 2, Region.Height + 2)
        Return GetColorInCircle(Region2)

    End Function

    ''' <summary>
    ''' One Denominator variable is shared by the three thresholded averages, and Absolute is passed
    ''' unchanged to each plane's call.
    ''' </summary>
    Friend Overrides Function GetThresholdedColorInCircle(ByVal Region As RectangleF, ByVal Threshold As Single, ByVal Optional Absolute As Boolean = False) As CIEColor
        Dim Denominator As Integer = 0

        Dim SumX As Single = mTrisX.AvgAboveInCircle(Region, Threshold, Denominator, Absolute)
        Dim SumY As Single = mTrisY.AvgAboveInCircle(Region, Threshold, Denominator, Absolute)
        Dim SumZ As Single = mTrisZ.AvgAboveInCircle(Region, Threshold, Denominator, Absolute)

        Return New CIEColor(SumX, SumY, SumZ)
    End Function


    ''' <summary>
    ''' Sums each plane over the ellipse inside Region. PixelCount is shared across the calls, as in
    ''' the circle version.
    ''' </summary>
    Friend Overrides Function GetPixelSumInEllipse(ByVal Region As System.Drawing.RectangleF, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.SumInEllipse(Region, PixelCount), _
                                      mTrisY.SumInEllipse(Region, PixelCount), _
                                      mTrisZ.SumInEllipse(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Absolute-value ellipse sums, with the same shared PixelCount as GetPixelSumInEllipse.
    ''' </summary>
    Friend Overrides Function GetABSPixelSumInEllipse(ByVal Region As System.Drawing.RectangleF, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.ABSSumInEllipse(Region, PixelCount), _
                                      mTrisY.ABSSumInEllipse(Region, PixelCount), _
                                      mTrisZ.ABSSumInEllipse(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Averages each plane over the ellipse inside Region and discards the count.
    ''' </summary>
    Friend Overrides Function GetColorInEllipse(ByVal Region As RectangleF) As CIEColor
        Dim PixelCount As Integer

        Return New CIEColor(mTrisX.AvgInEllipse(Region, PixelCount), _
                            mTrisY.AvgInEllipse(Region, PixelCount), _
                            mTrisZ.AvgInEllipse(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Averages each plane above Threshold inside the ellipse, sharing Denominator across the three
    ''' planes.
    ''' </summary>
    Friend Overrides Function GetThresholdedColorInEllipse(ByVal Region As RectangleF, ByVal Threshold As Single, ByVal Optional Absolute As Boolean = False) As CIEColor
        Dim Denominator As Integer = 0

        Dim SumX As Single = mTrisX.AvgAboveInEllipse(Region, Threshold, Denominator, Absolute)
        Dim SumY As Single = mTrisY.AvgAboveInEllipse(Region, Threshold, Denominator, Absolute)
        Dim SumZ As Single = mTrisZ.AvgAboveInEllipse(Region, Threshold, Denominator, Absolute)

        Return New CIEColor(SumX, SumY, SumZ)
    End Function


    ''' <summary>
    ''' Integer rectangle sums for each plane, sharing one PixelCount variable in X, Y, Z order.
    ''' </summary>
    Friend Overrides Function GetPixelSumInRectangle(ByVal Region As System.Drawing.Rectangle, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.SumInRect(Region, PixelCount), _
                                      mTrisY.SumInRect(Region, PixelCount), _
                                      mTrisZ.SumInRect(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Absolute-value rectangle sums, with the same shared count as GetPixelSumInRectangle.
    ''' </summary>
    Friend Overrides Function GetABSPixelSumInRectangle(ByVal Region As System.Drawing.Rectangle, ByRef PixelCount As Integer) As CIEColor

        Return New CIEColor(mTrisX.ABSSumInRect(Region, PixelCount), _
                                      mTrisY.ABSSumInRect(Region, PixelCount), _
                                      mTrisZ.ABSSumInRect(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Averages each plane over the rectangle. This is the method GetAverageColor and the
    ''' transformed overload below call.
    ''' </summary>
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle) As CIEColor
        Dim PixelCount As Integer

        Return New CIEColor(mTrisX.AvgInRect(Region, PixelCount), _
                            mTrisY.AvgInRect(Region, PixelCount), _
                            mTrisZ.AvgInRect(Region, PixelCount))

    End Function

    ''' <summary>
    ''' Uses the same one-pixel growth as the circle version. Rectangle(10, 10, 20, 20) becomes (9,
    ''' 9, 22, 22) before GetColorInRectangle averages it.
    ''' </summary>
    Friend Overrides Function GetColorInRectangle(ByVal Region As Rectangle, ByVal T As Transformation) As CIEColor
        Dim PixelCount As Integer
        Dim RectNew As Rectangle

        RectNew = New Rectangle(Region.X - 1, Region.Y - 1, Region.Width + 2, Region.Height + 2)
        Return GetColorInRectangle(RectNew)

    End Function

    ''' <summary>
    ''' Averages each plane above Threshold within the rectangle, with Absolute passed unchanged and
    ''' Denominator shared.
    ''' </summary>
    Friend Overrides Function GetThresholdedColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, ByVal Optional Absolute As Boolean = False) As CIEColor
        Dim Denominator As Integer = 0

        Dim SumX As Single = mTrisX.AvgAboveInRect(Region, Threshold, Denominator, Absolute)
        Dim SumY As Single = mTrisY.AvgAboveInRect(Region, Threshold, Denominator, Absolute)
        Dim SumZ As Single = mTrisZ.AvgAboveInRect(Region, Threshold, Denominator, Absolute)

        Return New CIEColor(SumX, SumY, SumZ)
    End Function

    ''' <summary>
    ''' Applies MeanAboveInRect with the same Threshold to each plane and shares Denominator across
    ''' the three calls.
    ''' </summary>
    Friend Overrides Function GetCharacterColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
        Dim Denominator As Integer = 0
        Dim SumX As Single = mTrisX.MeanAboveInRect(Region, Threshold, Denominator)
        Dim SumY As Single = mTrisY.MeanAboveInRect(Region, Threshold, Denominator)
        Dim SumZ As Single = mTrisZ.MeanAboveInRect(Region, Threshold, Denominator)

        Return New CIEColor(SumX, SumY, SumZ)
    End Function

    ''' <summary>
    ''' Derives a threshold for each plane from ThresholdType, searches each plane inside the circle
    ''' with its threshold, and reports the Y plane's extremes.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInCircle(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, _
                                                ByRef MaxValue As Single, ByRef MinValue As Single, _
                                                Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                                Optional ByVal ThresholdValue As Single = 0)
        Dim MaxMinY As SearchAndStatisticsOutput
        Dim MaxMinX As SearchAndStatisticsOutput
        Dim MaxMinZ As SearchAndStatisticsOutput
        Dim YThreshold As Single
        Dim XThreshold As Single
        Dim ZThreshold As Single


        'Need to also adjust to locations
        Select Case ThresholdType

            ' Absolute applies ThresholdValue as given to all three planes. With ThresholdType
            ' None, no case matches and all three thresholds stay at 0.
            Case ROIThresholdTypeEnum.Aboslute
                YThreshold = ThresholdValue
                XThreshold = ThresholdValue
                ZThreshold = ThresholdValue
            Case ROIThresholdTypeEnum.PercentMax
                ' A first search with threshold 1.0 supplies the maximum and minimum that the
                ' threshold is scaled from.
                MaxMinY = SearchAndStatistics.GetMaxMinInCircle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInCircle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInCircle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                ' ThresholdValue multiplies the maximum directly. A Y maximum of 200 with
                ' ThresholdValue 0.1 gives a Y threshold of 20.
                YThreshold = MaxMinY.Maximum * ThresholdValue
                XThreshold = MaxMinX.Maximum * ThresholdValue
                ZThreshold = MaxMinZ.Maximum * ThresholdValue

            Case ROIThresholdTypeEnum.PercentPeakToPeak
                MaxMinY = SearchAndStatistics.GetMaxMinInCircle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInCircle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInCircle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                ' PercentPeakToPeak scales the range instead. A maximum of 200 and a minimum of 50
                ' with ThresholdValue 0.1 give (200 − 50) × 0.1 = 15.
                YThreshold = (MaxMinY.Maximum - MaxMinY.Minimum) * ThresholdValue
                XThreshold = (MaxMinX.Maximum - MaxMinX.Minimum) * ThresholdValue
                ZThreshold = (MaxMinZ.Maximum - MaxMinZ.Minimum) * ThresholdValue

        End Select

        ' The final search on each plane uses that plane's own threshold.
        MaxMinY = SearchAndStatistics.GetMaxMinInCircle(mTrisY, Region, DistanceMethod.Pixel, YThreshold)

        MaxMinX = SearchAndStatistics.GetMaxMinInCircle(mTrisX, Region, DistanceMethod.Pixel, XThreshold)

        MaxMinZ = SearchAndStatistics.GetMaxMinInCircle(mTrisZ, Region, DistanceMethod.Pixel, ZThreshold)

        ' MaxValue and MinValue are taken from the Y search alone.
        MaxValue = MaxMinY.Maximum
        MinValue = MaxMinY.Minimum

    End Sub

    ''' <summary>
    ''' Combines the three planes' standard deviations within the circle as the square root of their
    ''' sum of squares.
    ''' </summary>
    Friend Overrides Sub GetStdDevInCircle(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, _
                                           ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), _
                                           Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                           Optional ByVal ThresholdValue As Single = 0)


        Dim Denominator As Integer = 0
        ' Radius and centering come from VDSize. Denominator is shared by the three calls.
        Dim X As Single = mTrisX.StdDevInCircle(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel, Denominator)
        Dim Y As Single = mTrisY.StdDevInCircle(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel, Denominator)
        Dim Z As Single = mTrisZ.StdDevInCircle(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel, Denominator)

        ' For example, plane deviations of 3, 4 and 0 give sqrt(9 + 16 + 0) = 5.
        StdDevValue = Sqrt(X * X + Y * Y + Z * Z)

    End Sub


    ''' <summary>
    ''' Uses the same threshold scheme as GetMaxMinInCircle, with rectangle searches for both the
    ''' preliminary pass and the final pass.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRectangle(ByVal Region As System.Drawing.Rectangle, ByVal VDSize As ROICircle, _
                                                ByRef MaxValue As Single, ByRef MinValue As Single, _
                                                Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                                Optional ByVal ThresholdValue As Single = 0)
        Dim MaxMinY As SearchAndStatisticsOutput
        Dim MaxMinX As SearchAndStatisticsOutput
        Dim MaxMinZ As SearchAndStatisticsOutput
        Dim YThreshold As Single
        Dim XThreshold As Single
        Dim ZThreshold As Single

        'Need to also adjust to locations
        Select Case ThresholdType

            ' Absolute uses ThresholdValue unchanged for every plane. With None, all thresholds
            ' stay at 0.
            Case ROIThresholdTypeEnum.Aboslute
                YThreshold = ThresholdValue
                XThreshold = ThresholdValue
                ZThreshold = ThresholdValue
            Case ROIThresholdTypeEnum.PercentMax
                MaxMinY = SearchAndStatistics.GetMaxMinInRectangle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInRectangle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInRectangle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                ' PercentMax: a maximum of 200 with ThresholdValue 0.1 gives a threshold of 20.
                YThreshold = MaxMinY.Maximum * ThresholdValue
                XThreshold = MaxMinX.Maximum * ThresholdValue
                ZThreshold = MaxMinZ.Maximum * ThresholdValue

            Case ROIThresholdTypeEnum.PercentPeakToPeak
                MaxMinY = SearchAndStatistics.GetMaxMinInRectangle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInRectangle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInRectangle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                ' PercentPeakToPeak: a maximum of 200 and a minimum of 50 with ThresholdValue 0.1
                ' give 15.
                YThreshold = (MaxMinY.Maximum - MaxMinY.Minimum) * ThresholdValue
                XThreshold = (MaxMinX.Maximum - MaxMinX.Minimum) * ThresholdValue
                ZThreshold = (MaxMinZ.Maximum - MaxMinZ.Minimum) * ThresholdValue

        End Select

        MaxMinY = SearchAndStatistics.GetMaxMinInRectangle(mTrisY, Region, DistanceMethod.Pixel, YThreshold)

        MaxMinX = SearchAndStatistics.GetMaxMinInRectangle(mTrisX, Region, DistanceMethod.Pixel, XThreshold)

        MaxMinZ = SearchAndStatistics.GetMaxMinInRectangle(mTrisZ, Region, DistanceMethod.Pixel, ZThreshold)

        ' As in the circle version, only the Y plane's thresholded search sets MaxValue and
        ' MinValue.
        MaxValue = MaxMinY.Maximum
        MinValue = MaxMinY.Minimum


    End Sub

    ''' <summary>
    ''' Root-sum-square of the three rectangle deviations, with VDSize passed whole to StdDevInRect.
    ''' </summary>
    Friend Overrides Sub GetStdDevInRectangle(ByVal Region As System.Drawing.Rectangle, ByVal VDSize As ROICircle, _
                                              ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), _
                                              Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                              Optional ByVal ThresholdValue As Single = 0)

        Dim Denominator As Integer = 0

        Dim X As Single = mTrisX.StdDevInRect(Region, VDSize, Denominator)
        Dim Y As Single = mTrisY.StdDevInRect(Region, VDSize, Denominator)
        Dim Z As Single = mTrisZ.StdDevInRect(Region, VDSize, Denominator)

        ' For example, deviations of 1, 2 and 2 combine to sqrt(1 + 4 + 4) = 3.
        StdDevValue = Sqrt(X * X + Y * Y + Z * Z)

    End Sub

    'Could be sped up significantly using integration after area is greater than a pixel 
    Friend Overrides Sub GetMaxMinInEllipse(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle, _
                                                 ByRef MaxValue As Single, ByRef MinValue As Single, _
                                                 Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                                 Optional ByVal ThresholdValue As Single = 0)

        ' The percent thresholds come from a circle search over the same RectangleF. Only the
        ' final pass searches the ellipse.
        Dim MaxMinY As SearchAndStatisticsOutput
        Dim MaxMinX As SearchAndStatisticsOutput
        Dim MaxMinZ As SearchAndStatisticsOutput
        Dim YThreshold As Single
        Dim XThreshold As Single
        Dim ZThreshold As Single

        'Need to also adjust to locations
        Select Case ThresholdType

            ' Absolute again applies ThresholdValue unchanged to every plane.
            Case ROIThresholdTypeEnum.Aboslute
                YThreshold = ThresholdValue
                XThreshold = ThresholdValue
                ZThreshold = ThresholdValue
            Case ROIThresholdTypeEnum.PercentMax
                MaxMinY = SearchAndStatistics.GetMaxMinInCircle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInCircle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInCircle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                YThreshold = MaxMinY.Maximum * ThresholdValue
                XThreshold = MaxMinX.Maximum * ThresholdValue
                ZThreshold = MaxMinZ.Maximum * ThresholdValue

            Case ROIThresholdTypeEnum.PercentPeakToPeak
                MaxMinY = SearchAndStatistics.GetMaxMinInCircle(mTrisY, Region, DistanceMethod.Pixel, 1.0)
                MaxMinX = SearchAndStatistics.GetMaxMinInCircle(mTrisX, Region, DistanceMethod.Pixel, 1.0)
                MaxMinZ = SearchAndStatistics.GetMaxMinInCircle(mTrisZ, Region, DistanceMethod.Pixel, 1.0)

                YThreshold = (MaxMinY.Maximum - MaxMinY.Minimum) * ThresholdValue
                XThreshold = (MaxMinX.Maximum - MaxMinX.Minimum) * ThresholdValue
                ZThreshold = (MaxMinZ.Maximum - MaxMinZ.Minimum) * ThresholdValue

        End Select

        ' The final ellipse searches use the per-plane thresholds worked out above.
        MaxMinY = SearchAndStatistics.GetMaxMinInEllipse(mTrisY, Region, DistanceMethod.Pixel, YThreshold)

        MaxMinX = SearchAndStatistics.GetMaxMinInEllipse(mTrisX, Region, DistanceMethod.Pixel, XThreshold)

        MaxMinZ = SearchAndStatistics.GetMaxMinInEllipse(mTrisZ, Region, DistanceMethod.Pixel, ZThreshold)

        ' As for the other shapes, MaxValue and MinValue are the Y plane's extremes.
        MaxValue = MaxMinY.Maximum
        MinValue = MaxMinY.Minimum

    End Sub

    ''' <summary>
    ''' Root-sum-square of the three ellipse deviations, with radius and centering taken from
    ''' VDSize.
    ''' </summary>
    Friend Overrides Sub GetStdDevInEllipse(ByVal Region As System.Drawing.RectangleF, ByVal VDSize As ROICircle,
                                                ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), _
                                                Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                                Optional ByVal ThresholdValue As Single = 0)
        Dim Denominator As Integer = 0
        Dim X As Single = mTrisX.StdDevInEllipse(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel)
        Dim Y As Single = mTrisY.StdDevInEllipse(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel)
        Dim Z As Single = mTrisZ.StdDevInEllipse(Region, VDSize.Radius, VDSize.Centering, DistanceMethod.Pixel)

        'Need to bring center methods into this class
        StdDevValue = Sqrt(X * X + Y * Y + Z * Z)

    End Sub

    Friend Overrides Function GetPixelSumInPolygon(ByVal Region() As System.Drawing.Point, ByRef PixelCount As Integer) As CIEColor

    End Function

    Friend Overrides Function GetABSPixelSumInPolygon(ByVal Region() As System.Drawing.Point, ByRef PixelCount As Integer) As CIEColor

    End Function

    Friend Overrides Function GetColorInPolygon(ByVal Region() As Point) As CIEColor
        Dim PixelCount As Integer

        Return Nothing

    End Function

    ''' <summary>
    ''' Averages each plane over the polygon by dividing the first element of each sum array by
    ''' PixelCount. By the end, PixelCount holds the count from the Z call.
    ''' </summary>
    Private Function GetColorInPolygon1(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim XArr() As Single = mTrisX.SumInPolygon(Region, PixelCount)
        Dim YArr() As Single = mTrisY.SumInPolygon(Region, PixelCount)
        Dim ZArr() As Single = mTrisZ.SumInPolygon(Region, PixelCount)

        ' The division is done in Single, so a PixelCount of zero yields infinity or NaN rather
        ' than an exception.
        Return New CIEColor(XArr(0) / PixelCount, YArr(0) / PixelCount, ZArr(0) / PixelCount)

    End Function

    ''' <summary>
    ''' Does the same as GetColorInPolygon1, but with the absolute-value polygon sums.
    ''' </summary>
    Private Function GetABSColorInPolygon1(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim XArr() As Single = mTrisX.ABSSumInPolygon(Region, PixelCount)
        Dim YArr() As Single = mTrisY.ABSSumInPolygon(Region, PixelCount)
        Dim ZArr() As Single = mTrisZ.ABSSumInPolygon(Region, PixelCount)

        Return New CIEColor(XArr(0) / PixelCount, YArr(0) / PixelCount, ZArr(0) / PixelCount)

    End Function

    Private Function GetMaxValueInPolygon(ByVal ImgArr(,) As Single, ByVal Region() As Point, ByRef Min As Single) As Single
        Dim Col As Integer
        Dim ColMin As Integer
        Dim ColMax As Integer
        Dim Row As Integer
        Dim RowMin As Integer
        Dim RowMax As Integer
        Dim MaskArr() As List(Of Integer)
        Dim NbrCols As Integer
        Dim NbrRows As Integer
        Dim Max As Single


        ' Mth.GetMinMax reports the polygon's bounding box as row and column limits.
        Mth.GetMinMax(Region, RowMin, RowMax, ColMin, ColMax)
        NbrCols = ImgArr.GetLength(1)
        NbrRows = ImgArr.GetLength(0)

        ' The bounding box is clipped to the plane. For 640 columns, limits of −5 and 700 become 0
        ' and 639.
        If ColMin < 0 Then ColMin = 0
        If ColMax > NbrCols - 1 Then ColMax = NbrCols - 1
        If RowMin < 0 Then RowMin = 0
        If RowMax > NbrRows - 1 Then RowMax = NbrRows - 1


        Max = 0
        Min = ImgArr(0, 0)
        For Row = RowMin To RowMax Step 1

            For Col = ColMin To MaskArr(Row).Count - 1 Step 2

                If Col >= 0 Then
                    If ImgArr(Row, MaskArr(Row).Item(Col)) > Max Then Max = ImgArr(Row, MaskArr(Row).Item(Col))
                    If ImgArr(Row, MaskArr(Row).Item(Col)) < Min Then Min = ImgArr(Row, MaskArr(Row).Item(Col))
                End If
            Next    'Col
        Next    'Row
        Return Max

    End Function


    Public Overrides Sub GetMaxMinInPolygon(ByVal Region() As System.Drawing.Point, ByVal VDSize As ROICircle, _
                                            ByRef MaxValue As Single, ByRef MinValue As Single, _
                                            Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                            Optional ByVal ThresholdValue As Single = 0)
    End Sub

    Friend Overrides Sub GetStdDevInPolygon(ByVal Region() As System.Drawing.Point, ByVal VDSize As ROICircle, _
                                            ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), _
                                            Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, _
                                            Optional ByVal ThresholdValue As Single = 0)
    End Sub

    Friend Overrides Function GetThresholdedColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, _
    ByVal Optional Absolute As Boolean = False) As CIEColor
    End Function


    Friend Overrides Function GetCharacterColorInPolygon(ByVal Region() As System.Drawing.Point, ByVal Threshold As Single, _
                                                         ByVal AreaM2 As Single) As CIEColor
    End Function

    Private Function IntersectScanLine(ByVal YLocation As Integer, ByVal Point1 As Point, ByVal Point2 As Point, _
                                       ByRef XIntercept As Integer) As Integer

    End Function

    ''' <summary>
    ''' For a plane with 640 columns and 480 rows, the rectangle is (0, 0, 640, 480), averaged by
    ''' the GetColorInRectangle overload that takes no transformation.
    ''' </summary>
    Public Overrides Function GetAverageColor() As CIEColor

        ' Uses the array sizes through NbrCols and NbrRows, not the header counts.
        GetAverageColor = GetColorInRectangle(New Rectangle(0, 0, NbrCols, NbrRows))

    End Function

#End Region

    ''' <summary>
    ''' Mirrors, flips or transposes all present planes together through a temporary RiImageF. It
    ''' then reads the planes back and updates the header counts.
    ''' </summary>
    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
        ' The image is seeded with the X plane, and Y and Z are added only when they exist.
        Dim TempImg As New RiImageF(mTrisX)
        If mTrisY IsNot Nothing Then TempImg.SetImage(RiImage.TristimlusType.Y, mTrisY)
        If mTrisZ IsNot Nothing Then TempImg.SetImage(RiImage.TristimlusType.Z, mTrisZ)


        TempImg.ModifyOrientation(Mirror, Flip, Transpose)


        mTrisX = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.X)
        mTrisY = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.Y)
        mTrisZ = TempImg.GetTristimulusArrayF(RiImage.TristimlusType.Z)
        ' The header counts are copied from the X plane after the change, so any change of axes
        ' from a transpose is reflected in them.
        mMeasurementHeader.mNbrRows = mTrisX.GetLength(0)
        mMeasurementHeader.mNbrCols = mTrisX.GetLength(1)

    End Sub

#Region " Tristimulus Methods"

    ''' <summary>
    ''' Any index other than X or Y returns the Z plane. The stored array itself is returned, so
    ''' writes to it change the measurement.
    ''' </summary>
    Overridable Function GetTristimulusArray(ByVal TristimlusIndex As TristimlusType) As Single(,)
        If TristimlusIndex = TristimlusType.X Then
            GetTristimulusArray = mTrisX
        ElseIf TristimlusIndex = TristimlusType.Y Then
            GetTristimulusArray = mTrisY
        Else
            GetTristimulusArray = mTrisZ
        End If
    End Function

    ''' <summary>
    ''' Uses the same mapping as GetTristimulusArray and returns the live array. BuildQuantityArray
    ''' and FindMinMax in this class read the planes through it.
    ''' </summary>
    Overrides Function GetTristimulusArrayF(ByVal TristimlusIndex As TristimlusType) As Single(,)

        If TristimlusIndex = TristimlusType.X Then
            Return mTrisX
        ElseIf TristimlusIndex = TristimlusType.Y Then
            Return mTrisY
        Else
            Return mTrisZ
        End If
    End Function
    ''' <summary>
    ''' Default property, so measurement(TristimlusType.Y) reads or writes the Y plane. Setting a
    ''' plane replaces it by reference and leaves the header's counts and extremes unchanged.
    ''' </summary>
    Default Public Property TristimulusArray(ByVal TristimlusIndex As TristimlusType) As Single(,)
        Get
            If TristimlusIndex = TristimlusType.X Then
                Return mTrisX
            ElseIf TristimlusIndex = TristimlusType.Y Then
                Return mTrisY
            Else
                Return mTrisZ
            End If
        End Get

        Set(ByVal value As Single(,))

            If TristimlusIndex = TristimlusType.X Then
                mTrisX = value
            ElseIf TristimlusIndex = TristimlusType.Y Then
                mTrisY = value
            Else
                mTrisZ = value
            End If
        End Set

    End Property

    ''' <summary>
    ''' Format is set to CF_GzippedTIFF whatever the caller passes, and the caller receives that
    ''' value through the ByRef argument.
    ''' </summary>
    Overrides Function GetCompressedTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()

        ' Default Format For Floating Point Measurements is CF_GzippedTIFF 
        Format = CompressedFormat.CF_GzippedTIFF

        ' An index outside X, Y and Z matches no case, so the function returns Nothing.
        Select Case TristimlusIndex

            Case TristimlusType.X
                Return mTrisX.Compress(Format, CompressionLevel)
            Case TristimlusType.Y
                Return mTrisY.Compress(Format, CompressionLevel)
            Case TristimlusType.Z
                Return mTrisZ.Compress(Format, CompressionLevel)

        End Select

    End Function


    ''' <summary>
    ''' Decompresses one plane from bytes using the given format and size. No header field is
    ''' updated, and an index outside X, Y and Z leaves every plane unchanged.
    ''' </summary>
    Overrides Sub SetTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, _
                                      ByVal NbrCols As Integer, _
                                      ByVal NbrRows As Integer)


        Select Case TristimlusIndex

            Case TristimlusType.X
                mTrisX = CompressedBytes.DecompressTo1DArray(Format, NbrCols, NbrRows)
            Case TristimlusType.Y
                mTrisY = CompressedBytes.DecompressTo1DArray(Format, NbrCols, NbrRows)
            Case TristimlusType.Z
                mTrisZ = CompressedBytes.DecompressTo1DArray(Format, NbrCols, NbrRows)

        End Select

    End Sub

    Public Overrides Function GetCompressedTristimulusArrays(ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
        Return Nothing
    End Function

    Public Overrides Sub SetTristimulusArrayAll(ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, _
                                                ByVal NbrCols As Integer, ByVal NbrRows As Integer)
    End Sub

#End Region    'Tristimulus Methods

#Region " Image Methods"

    ''' <summary>
    ''' Wraps a copy of the chosen plane, made with Array.Clone, in an RiImageF, so image operations
    ''' do not change the measurement. Any index other than X or Y selects Z, and the filter history
    ''' string is carried over.
    ''' </summary>
    Public Function GetImageF(ByVal TristimlusIndex As TristimlusType) As RiImageF
        Dim Image As RiImageF
        If TristimlusIndex = TristimlusType.X Then
            Image = New RiImageF(mTrisX.Clone)
        ElseIf TristimlusIndex = TristimlusType.Y Then
            Image = New RiImageF(mTrisY.Clone)
        Else
            Image = New RiImageF(mTrisZ.Clone)
        End If
        Image.FilterHistory = mFilterHistory

        Return Image


    End Function
    ''' <summary>
    ''' The arguments are (Col, Row), but the planes are indexed (Row, Col). Any index other than X
    ''' or Y reads the Z plane.
    ''' </summary>
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType) As Single

        If TristimlusIndex = TristimlusType.X Then
            Return mTrisX(Row, Col)
        ElseIf TristimlusIndex = TristimlusType.Y Then
            Return mTrisY(Row, Col)
        Else
            Return mTrisZ(Row, Col)
        End If
    End Function

    ''' <summary>
    ''' CInt rounds halves to even, so (Col 2.5, Row 3.5) reads column 2, row 4.
    ''' </summary>
    Public Function GetPixel(ByVal Col As Single, ByVal Row As Single, ByVal TristimlusIndex As TristimlusType) As Single

        If TristimlusIndex = TristimlusType.X Then
            Return mTrisX(CInt(Row), CInt(Col))
        ElseIf TristimlusIndex = TristimlusType.Y Then
            Return mTrisY(CInt(Row), CInt(Col))
        Else
            Return mTrisZ(CInt(Row), CInt(Col))
        End If
    End Function


    ''' <summary>
    ''' Writes one pixel of one plane in place. The header extremes are not updated.
    ''' </summary>
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType, ByVal NewValue As Single)

        If TristimlusIndex = TristimlusType.X Then
            mTrisX(Row, Col) = NewValue
        ElseIf TristimlusIndex = TristimlusType.Y Then
            mTrisY(Row, Col) = NewValue
        Else
            mTrisZ(Row, Col) = NewValue
        End If

    End Sub

    ''' <summary>
    ''' Writes the pixel into all three planes and leaves the header extremes unchanged.
    ''' </summary>
    Public Sub SetColor(ByVal Col As Integer, ByVal Row As Integer, ByVal c As CIEColor)

        mTrisX(Row, Col) = c.X
        mTrisY(Row, Col) = c.Y
        mTrisZ(Row, Col) = c.Z

    End Sub

#End Region

#End Region

#Region " Properties"
    ''' <summary>
    ''' The count comes from the array that mTrisY.NotNull(mTrisX) yields rather than from the
    ''' header, so it follows the planes even when the header has not been updated.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Return mTrisY.NotNull(mTrisX).GetLength(0)
        End Get
    End Property

    ''' <summary>
    ''' Like NbrRows, this reads dimension 1 of the same array instead of the header.
    ''' </summary>
    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            Return mTrisY.NotNull(mTrisX).GetLength(1)
        End Get
    End Property

    ''' <summary>
    ''' Width is the column count and height the row count. For example, 640 columns by 480 rows
    ''' gives Size(640, 480).
    ''' </summary>
    Public Overrides ReadOnly Property Resolution() As Size
        Get
            Return New Size(NbrCols, NbrRows)
        End Get
    End Property


#End Region

#Region " Operators"
    ''' <summary>
    ''' Adds matching planes element by element. The result is a new measurement whose header
    ''' extremes are computed by CreateMeasurement through the three-array constructor.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Return New MeasurementF(Measurement1.mTrisX.Add(Measurement2.mTrisX), _
                                Measurement1.mTrisY.Add(Measurement2.mTrisY), _
                                Measurement1.mTrisZ.Add(Measurement2.mTrisZ))
    End Operator

    ''' <summary>
    ''' Adds the constant to every element of each plane.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement As MeasurementF, ByVal ConstantValue As Single) As MeasurementF
        ' Need the constructor to take the array for performance
        Return New MeasurementF(Measurement.mTrisX.Add(ConstantValue), _
                                Measurement.mTrisY.Add(ConstantValue), _
                                Measurement.mTrisZ.Add(ConstantValue))
    End Operator

    ''' <summary>
    ''' Gives the same result as the Measurement + constant order, because both call Add with the
    ''' constant as its argument.
    ''' </summary>
    Public Shared Operator +(ByVal ConstantValue As Single, ByVal Measurement As MeasurementF) As MeasurementF
        ' Need the constructor to take the array for performance
        Return New MeasurementF(Measurement.mTrisX.Add(ConstantValue), _
                                Measurement.mTrisY.Add(ConstantValue), _
                                Measurement.mTrisZ.Add(ConstantValue))
    End Operator

    ''' <summary>
    ''' Subtracts the second measurement's planes from the first's, plane by plane.
    ''' </summary>
    Public Shared Operator -(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Return New MeasurementF(Measurement1.mTrisX.Subtract(Measurement2.mTrisX), _
                                Measurement1.mTrisY.Subtract(Measurement2.mTrisY), _
                                Measurement1.mTrisZ.Subtract(Measurement2.mTrisZ))
    End Operator

    Public Shared Operator -(ByVal Measurement As MeasurementF, ByVal ContantValue As Single) As MeasurementF
        ' The plane is the receiver of SubtractScalar here. The constant − Measurement operator
        ' below reverses that order.
        Return New MeasurementF(Measurement.mTrisX.SubtractScalar(ContantValue), _
                                Measurement.mTrisY.SubtractScalar(ContantValue), _
                                Measurement.mTrisZ.SubtractScalar(ContantValue))
    End Operator

    Public Shared Operator -(ByVal ContantValue As Single, ByVal Measurement As MeasurementF) As MeasurementF

        ' Here the constant is the receiver of SubtractScalar, and that order is the only
        ' difference from the Measurement − constant operator.
        Return New MeasurementF(ContantValue.SubtractScalar(Measurement.mTrisX), _
                                ContantValue.SubtractScalar(Measurement.mTrisY), _
                                ContantValue.SubtractScalar(Measurement.mTrisZ))
    End Operator

    Public Shared Operator /(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Return New MeasurementF(Measurement1.mTrisX.Divide(3, Measurement2.mTrisX), _
                                Measurement1.mTrisY.Divide(3, Measurement2.mTrisY), _
                                Measurement1.mTrisZ.Divide(3, Measurement2.mTrisZ))
    End Operator
    ''' <summary>
    ''' Multiplies matching planes element by element.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement1 As MeasurementF, ByVal Measurement2 As MeasurementF) As MeasurementF
        Return New MeasurementF(Measurement1.mTrisX.Multiply(Measurement2.mTrisX), _
                       Measurement1.mTrisY.Multiply(Measurement2.mTrisY), _
                       Measurement1.mTrisZ.Multiply(Measurement2.mTrisZ))
    End Operator


    ''' <summary>
    ''' Both operand orders call the same Scalar.Multiply form, so scalar multiplication gives the
    ''' same result either way.
    ''' </summary>
    Public Shared Operator *(ByVal Scalar As Single, ByVal Measurement As MeasurementF) As MeasurementF

        ' Fix this Multiplication in the FMath Class
        Return New MeasurementF(Scalar.Multiply(Measurement.mTrisX), _
                   Scalar.Multiply(Measurement.mTrisY), _
                   Scalar.Multiply(Measurement.mTrisZ))
    End Operator

    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal Scalar As Single) As MeasurementF
        Return New MeasurementF(Scalar.Multiply(Measurement.mTrisX), _
                   Scalar.Multiply(Measurement.mTrisY), _
                   Scalar.Multiply(Measurement.mTrisZ))
    End Operator

    ''' <summary>
    ''' Each plane is paired with its own colour component: X with CIEColor.X, Y with CIEColor.Y and
    ''' Z with CIEColor.Z.
    ''' </summary>
    Public Shared Operator *(ByVal Measurement As MeasurementF, ByVal CIEColor As CIEColor) As MeasurementF
        Return New MeasurementF(Measurement.mTrisX.Multiply(CIEColor.X), _
                   Measurement.mTrisY.Multiply(CIEColor.Y), _
                   Measurement.mTrisZ.Multiply(CIEColor.Z))
    End Operator

    ''' <summary>
    ''' Divides every element of each plane by the same divisor.
    ''' </summary>
    Public Shared Operator /(ByVal Measurement As MeasurementF, ByVal Divisor As Single) As MeasurementF
        ' Need to enhance FMath Class to support this
        Return New MeasurementF(Measurement.mTrisX.Divide(Divisor), _
                               Measurement.mTrisY.Divide(Divisor), _
                               Measurement.mTrisZ.Divide(Divisor))
    End Operator

    Public Shared Operator /(ByVal Measurement As MeasurementF, ByVal CIEColor As CIEColor) As MeasurementF
        ' Divides each plane by its own colour component, pairing planes with components just as
        ' the CIEColor product does.
        Return New MeasurementF(Measurement.mTrisX.Divide(CIEColor.X), _
                              Measurement.mTrisY.Divide(CIEColor.Y), _
                              Measurement.mTrisZ.Divide(CIEColor.Z))
    End Operator


    ' You cannot Divide a Scalar by a MeasurementF, be defined as Multiplying by the 1/MeasurementF

    Public Shared Operator ^(ByVal Measurement As MeasurementF, ByVal Exponent As Double) As MeasurementF
        ' With a Double exponent, the planes are converted to Double, raised to the power, and
        ' converted back to Single.
        Return New MeasurementF(Measurement.mTrisX.ToDouble.Exponent(Exponent).ToSingle, _
                            Measurement.mTrisY.ToDouble.Exponent(Exponent).ToSingle, _
                            Measurement.mTrisZ.ToDouble.Exponent(Exponent).ToSingle)
    End Operator

    Public Shared Operator ^(ByVal Measurement As MeasurementF, ByVal Exponent As Single) As MeasurementF
        ' With a Single exponent, the whole computation stays in Single.
        Return New MeasurementF(Measurement.mTrisX.Exponent(Exponent), _
                       Measurement.mTrisY.Exponent(Exponent), _
                       Measurement.mTrisZ.Exponent(Exponent))
    End Operator


#End Region

#Region " Enums"

    ''' <summary>
    ''' Note: Need to Record the Relation to Degrees (And Radians)
    ''' </summary>
    Public Enum eSingleSymmetryHalfHemisphere
        ''' <summary>
        ''' No member has an explicit value, so the members take 0 to 3 in declaration order.
        ''' Reordering them would change any stored values.
        ''' </summary>
        SSHH_Northern
        SSHH_Southern
        SSHH_Eastern
        SSHH_Western
    End Enum

    ''' <summary>
    ''' Note: Need to Record the Relation to Degrees (And Radians)
    ''' </summary>
    Public Enum eDoubleSymmetryQuadrant
        ''' <summary>
        ''' The values run from 0 for Quad1 to 3 for Quad4, in declaration order.
        ''' </summary>
        DSQ_Quad1 ' between 0 and 90 degrees     _
        DSQ_Quad2 ' between 90 and 180 degrees   | Quad2  | Quad1     _
        DSQ_Quad3 ' between 180 and 270 degrees  | --------------     > Arc
        DSQ_Quad4 ' between 270 and 360 degrees  | Quad3  | Quad4     _
    End Enum

#End Region

#Region " Radar Plot Symmetry"

    Public Sub ApplyRotationalSymmetryToRadarPlot(ByVal azimuthAngleOfArcInDegrees As Single)
    End Sub

    Public Sub ApplySingleSymmetryToRadarPlot(ByVal halfHemisphere As eSingleSymmetryHalfHemisphere)
    End Sub

    Public Sub ApplyDoubleSymmetryToRadarPlot(ByVal quadToCopy As eDoubleSymmetryQuadrant)
    End Sub

#End Region

End Class

''' <summary>
''' A Friend module, so its members are visible only within this assembly, and BezInt can be called
''' only from inside the module.
''' </summary>
Friend Module CurveFitNew

    Public Sub InterpolateBezInteger(ByRef xa() As Integer, ByRef ya() As Single, ByRef yaInt() As Single, _
                                     ByVal SmoothFactor As Single, ByVal NbrPoints As Short)
    End Sub

    ''' <summary>
    ''' Searches along a curve for the point whose X lies within Accuracy of the target X, and
    ''' returns that point's Y through the ByRef argument.
    ''' </summary>
    Private Sub BezInt(
                            ByRef a As PointF,
                            ByRef v1 As PointF,
                            ByRef v2 As PointF,
                            ByRef d As PointF,
                            ByVal Accuracy As Single,
                            ByVal X As Single,
                            ByRef Y As Single)

        Dim Pt As System.Drawing.PointF
        Dim I As Single

        I = 10.0!

        Do

            ' Pt is the curve point at parameter I, using the weights (1 − I²), 2I(1 − I) and I²
            ' on v1, v2 and d.
            Pt.X = (1.0! - I * I) * v1.X + 2.0! * I * (1.0! - I) * v2.X + I * I * d.X
            Pt.Y = (1.0! - I * I) * v1.Y + 2.0! * I * (1.0! - I) * v2.Y + I * I * d.Y


            ' Stops once Pt.X is within Accuracy of X, and returns Pt.Y.
            If Abs(X - Pt.X) < Accuracy Then
                Y = Pt.Y
                Exit Do
            End If

            ' With Accuracy of zero the test above can never pass, so this exact match is then the
            ' only reachable Exit Do.
            If X = Pt.X Then
                Y = Pt.Y
                Exit Do
            End If

            If X > Pt.X Then
                If a.X < Pt.X Then
                    I = I + 1.0! / 1024.0!
                Else
                    If a.X < v1.X Then
                        ' Recurses with a, an empty point, v1 and Pt as the new a, v1, v2 and d.
                        ' The recursive call writes Y through the shared ByRef argument.
                        BezInt(a, PointF.Empty, v1, Pt, Accuracy, X, Y)
                    Else
                        I = I + 1.0! / 1024.0!
                    End If
                End If
            Else
                If d.X < Pt.X Then
                    ' When Pt lies to the right of X and d lies left of Pt, the search recurses on
                    ' Pt, v2 and d.
                    BezInt(Pt, v2, d, PointF.Empty, Accuracy, X, Y)
                Else
                    I = I - 1.0! / 1024.0!
                End If
            End If

        Loop

    End Sub

End Module
