' Holds a frequency-domain measurement as row-major complex arrays for one channel (Y) or three
' (X, Y, Z), and shows one real view of them through the inherited 2D tristimulus arrays.
' ComplexPart chooses the view: modulus, argument, real part or imaginary part. The view is a
' derived cache. SetTristimulusArrays rebuilds it at once and GetTristimulusArrayF fills it only
' when empty, while the part and pixel setters change only the complex data. Frequency and moire
' removal edit the data in place and then refresh the view. FourierTransform inverse-transforms
' back to a real MeasurementF using the stored original size, centre, term and padding.
Imports SybeRioCS
Imports SybeRioCS.Fourier
Imports SybeRioCS.ImageProcess

#Region " MeasurementComplexF "
''' <summary>
''' The inherited arrays mTrisX, mTrisY and mTrisZ are 2D Single arrays indexed (Col, Row). Here
''' they hold only the real view of the complex data selected by mComplexPart, not independent data.
''' </summary>
Public Class MeasurementComplexF
    Inherits MeasurementF

    ''' <summary>
    ''' Complex channel data, stored row-major: element (Col, Row) is at Row * NbrCols + Col, so
    ''' with 4 columns, Col 1 and Row 2 is index 9. X and Z are Nothing for monochromatic content.
    ''' </summary>
    Protected mDataX() As ComplexF
    Protected mDataY() As ComplexF
    Protected mDataZ() As ComplexF
    ''' <summary>
    ''' Width and height of the complex arrays as given to SetDataArrays. The whole-array
    ''' conversions (GetModulus, GetPhase, TakeRealPart, TakeImaginaryPart) size their output from
    ''' this value. The pixel accessors use the base NbrCols instead.
    ''' </summary>
    Protected mDataSize As New Size

    ''' <summary>
    ''' The term, size and centre of the spatial measurement before it was transformed.
    ''' FourierTransform copies them back onto the measurement it produces and compares the current
    ''' size with mOriginalSize to correct the scale factors.
    ''' </summary>
    Private mOriginalPhotometricTerm As PhotometricTermType
    Private mOriginalSize As Size
    Private mOriginalCenter As Point

    ''' <summary>
    ''' Passed to every InverseFourierTransform. FourierTransform also reads it to decide whether
    ''' the scale factors need the size-ratio correction.
    ''' </summary>
    Private mPaddingMethod As PaddingMethod

    ''' <summary>
    ''' Chooses which real view GetTristimulusArrayF and SetTristimulusArrays build into the
    ''' tristimulus arrays. It defaults to Modulus, and RemoveFrequency also uses it to convert
    ''' replacement values.
    ''' </summary>
    Private mComplexPart As ComplexPart = ComplexPart.Modulus

    ''' <summary>
    ''' Optional spatial filter. When it is set, FourierTransform passes the filter's Kernel to
    ''' ImageProcess.AdjustMeasurement after the inverse transform; when it is Nothing, the
    ''' transform result is returned unfiltered.
    ''' </summary>
    Private mFilter As SpatialFilter = Nothing

    ''' <summary>
    ''' Leaves every array unset. Clone and CloneBase use this constructor and then fill the fields
    ''' themselves, and the operators call SetDataArrays on the result of CloneBase.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' The requested part is stored before SetDataArrays runs, because SetDataArrays builds the
    ''' real view for whatever mComplexPart holds at that moment.
    ''' </summary>
    Sub New(ByVal DataX() As ComplexF, ByVal DataY() As ComplexF, ByVal DataZ() As ComplexF, ByVal NbrCols As Integer, ByVal NbrRows As Integer, Optional ByVal ComplexPart As ComplexPart = Fourier.ComplexPart.Modulus)
        MyBase.New()
        Initialize()
        ' RealandImaginary names no single real view, so the modulus view stays for it.
        If ComplexPart <> Fourier.ComplexPart.RealandImaginary Then mComplexPart = ComplexPart
        SetDataArrays(DataX, DataY, DataZ, NbrCols, NbrRows)
    End Sub

    ''' <summary>
    ''' Changing the part throws away the cached real view and rebuilds it from the complex data,
    ''' then sets the base PhotometricTerm to match.
    ''' </summary>
    Property ComplexPart() As ComplexPart
        Get
            Return mComplexPart
        End Get
        Set(value As ComplexPart)
            ' Setting the complex part loads the tristimulus arrays for selected part only - this saves memory
            mComplexPart = value

            'Copy the selected part array to the tristimulus arrays and set the correct photometric terms
            mTrisX = Nothing
            mTrisY = Nothing
            mTrisZ = Nothing

            ' The arrays must be cleared first. GetTristimulusArrayF only builds a view when the
            ' cached array is Nothing, so without clearing it would hand back the view of the
            ' previous part.
            mTrisX = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
            mTrisY = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
            mTrisZ = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)

            ' The photometric terms must also be updated
            Select Case mComplexPart
                ' RealandImaginary matches no case here, so the photometric term is left as it
                ' was. GetTristimulusArrayF has no case for it either, so the tristimulus arrays
                ' stay Nothing.
                Case ComplexPart.Modulus
                    mPhotometricTerm = PhotometricTermType.Magnitude
                Case ComplexPart.Argument
                    mPhotometricTerm = PhotometricTermType.Phase
                Case ComplexPart.Re
                    mPhotometricTerm = PhotometricTermType.RealPart
                Case ComplexPart.Im
                    mPhotometricTerm = PhotometricTermType.ImaginaryPart
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Read only by FourierTransform. Nothing means the inverse transform result is returned
    ''' without filtering or rescaling.
    ''' </summary>
    Property Filter() As SpatialFilter
        Get
            Return mFilter
        End Get
        Set(value As SpatialFilter)
            mFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike GetTristimulusArrayF, this rebuilds the views even when cached arrays exist, so it is
    ''' the call to make after editing the complex data. A channel whose data is Nothing gets a
    ''' Nothing view. A part with no case, such as RealandImaginary, leaves both the arrays and the
    ''' term unchanged.
    ''' </summary>
    Overloads Sub SetTristimulusArrays(ByVal ComplexPart As ComplexPart)
        ' Sets the tristimulus arrays from the selected complex part of the data arrays
        Select Case ComplexPart
            Case ComplexPart.Re
                mTrisX = TakeRealPart(mDataX)
                mTrisY = TakeRealPart(mDataY)
                mTrisZ = TakeRealPart(mDataZ)
                mPhotometricTerm = PhotometricTermType.RealPart
            Case ComplexPart.Im
                mTrisX = TakeImaginaryPart(mDataX)
                mTrisY = TakeImaginaryPart(mDataY)
                mTrisZ = TakeImaginaryPart(mDataZ)
                mPhotometricTerm = PhotometricTermType.ImaginaryPart
            Case ComplexPart.Modulus
                mTrisX = GetModulus(mDataX)
                mTrisY = GetModulus(mDataY)
                mTrisZ = GetModulus(mDataZ)
                mPhotometricTerm = PhotometricTermType.Magnitude
            Case ComplexPart.Argument
                mTrisX = GetPhase(mDataX)
                mTrisY = GetPhase(mDataY)
                mTrisZ = GetPhase(mDataZ)
                mPhotometricTerm = PhotometricTermType.Phase
        End Select
    End Sub
    ''' <summary>
    ''' Takes new complex data of NbrCols × NbrRows (row-major); X and Z may be Nothing for
    ''' monochromatic data. The real view of the selected complex part is rebuilt.
    ''' </summary>
    Public Sub SetDataArrays(ByVal DataX() As ComplexF, ByVal DataY() As ComplexF, ByVal DataZ() As ComplexF, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        ' The arrays are stored by reference and not copied, so the caller and this measurement
        ' share them, and later edits through either one are seen by both.
        mDataX = DataX
        mDataY = DataY
        mDataZ = DataZ
        mDataSize = New Size(NbrCols, NbrRows)
        ' Content becomes TriStimulus only when both X and Z are present; Y is not checked. With X
        ' present but Z Nothing the content is Monochromatic, yet X is still kept.
        If DataX IsNot Nothing AndAlso DataZ IsNot Nothing Then
            mContent = MeasurementContentType.TriStimulus
        Else
            mContent = MeasurementContentType.Monochromatic
        End If
        ' Rebuilds the real view straight away so the tristimulus arrays match the new data and
        ' size.
        SetTristimulusArrays(mComplexPart)
    End Sub

    ''' <summary>
    ''' Converts one complex value to the real quantity of the selected part. A value equal to
    ''' Nothing, which the interpolators return for a channel with no data, and any unlisted part
    ''' both give 0.
    ''' </summary>
    Private Function GetTristimulusValue(ByVal ComplexValue As ComplexF, ByVal ComplexPart As ComplexPart) As Single

        If ComplexValue = Nothing Then
            Return 0
        Else
            Select Case ComplexPart
                Case ComplexPart.Modulus
                    Return ComplexValue.GetModulus()
                Case ComplexPart.Re
                    Return ComplexValue.Re
                Case ComplexPart.Im
                    Return ComplexValue.Im
                Case ComplexPart.Argument
                    Return ComplexValue.GetArgument()
                Case Else
                    Return 0
            End Select
        End If
    End Function
    ''' <summary>
    ''' Averages the left and right neighbours in the same row. At the first or last column there is
    ''' only one neighbour, so its value is returned as is. For example, with 8 columns, Col 0 in
    ''' Row 2 returns index 17 and Col 7 returns index 22.
    ''' </summary>
    Private Function InterpolateHorizontal(ByVal Data() As ComplexF, ByVal Col As Integer, ByVal Row As Integer) As ComplexF
        'Returns the interpolated horizontal value
        Dim Index1 As Integer, Index2 As Integer
        If Data Is Nothing Then Return Nothing
        If Col = 0 Then Return Data(Row * NbrCols + 1)
        If Col = NbrCols - 1 Then Return Data(Row * NbrCols + NbrCols - 2)
        Index1 = Row * NbrCols + Col - 1
        Index2 = Row * NbrCols + Col + 1
        Return (Data(Index1) + Data(Index2)) / 2.0F
    End Function
    ''' <summary>
    ''' The column-wise counterpart of InterpolateHorizontal. It averages the pixels above and
    ''' below, and at the top or bottom row it returns the single inner neighbour: row 1 for Row 0,
    ''' and row NbrRows - 2 for the last row.
    ''' </summary>
    Private Function InterpolateVertical(ByVal Data() As ComplexF, ByVal Col As Integer, ByVal Row As Integer) As ComplexF
        'Returns the interpolated vertical value
        Dim Index1 As Integer, Index2 As Integer
        If Data Is Nothing Then Return Nothing
        If Row = 0 Then Return Data(1 * NbrCols + Col)
        If Row = NbrRows - 1 Then Return Data((NbrRows - 2) * NbrCols + Col)
        Index1 = (Row - 1) * NbrCols + Col
        Index2 = (Row + 1) * NbrCols + Col
        Return (Data(Index1) + Data(Index2)) / 2.0F
    End Function
    ''' <summary>
    ''' The centre point is its own mirror, so only that single frequency is zeroed in every channel
    ''' and in the real view.
    ''' </summary>
    Sub RemoveZeroFrequency()
        RemoveFrequency(CenterCol, CenterRow, ReplacementMethod.ReplaceWithZero)
    End Sub
    ''' <summary>
    ''' Each channel gets its own replacement. The same replacement is written at Col, Row and at
    ''' the point mirrored through the centre, and the real view is patched at both points, so no
    ''' rebuild is needed afterwards. A Col or Row outside the grid changes nothing.
    ''' </summary>
    Sub RemoveFrequency(ByVal Col As Integer, ByVal Row As Integer, Optional ByVal ReplacementMethod As ReplacementMethod = ReplacementMethod.ReplaceWithZero)
        ' Replaces the frequency at Col, Row and its mirror point about the center
        Dim Index As Integer, MirrorCol As Integer, MirrorRow As Integer, MirrorIndex As Integer
        Dim ReplacementX As ComplexF
        Dim ReplacementY As ComplexF
        Dim ReplacementZ As ComplexF
        Dim ReplacementXT As Single 'TristimulusX replacement value
        Dim ReplacementYT As Single 'TristimulusY replacement value
        Dim ReplacementZT As Single 'TristimulusZ replacement value
        'Remove the selected frequency point
        If Col < 0 Or Col > NbrCols - 1 Then Exit Sub
        If Row < 0 Or Row > NbrRows - 1 Then Exit Sub
        ReplacementX = Nothing
        ReplacementY = Nothing
        ReplacementZ = Nothing
        ReplacementXT = 0
        ReplacementYT = 0
        ReplacementZT = 0
        ' Replacements for channels whose data is Nothing stay Nothing. That is harmless, because
        ' every later write is guarded by the same Nothing checks.
        Select Case ReplacementMethod
            Case ReplacementMethod.ReplaceWithZero
                ReplacementX = New ComplexF(0, 0)
                ReplacementY = New ComplexF(0, 0)
                ReplacementZ = New ComplexF(0, 0)
            Case ReplacementMethod.InterpolateHorizontal
                ReplacementX = InterpolateHorizontal(mDataX, Col, Row)
                ReplacementY = InterpolateHorizontal(mDataY, Col, Row)
                ReplacementZ = InterpolateHorizontal(mDataZ, Col, Row)
            Case ReplacementMethod.InterpolateVertical
                ReplacementX = InterpolateVertical(mDataX, Col, Row)
                ReplacementY = InterpolateVertical(mDataY, Col, Row)
                ReplacementZ = InterpolateVertical(mDataZ, Col, Row)
            Case ReplacementMethod.InterpolateBoth
                ' Averages the horizontal and vertical estimates. For example, if the horizontal
                ' estimate is (2, 0) and the vertical one is (4, 2), the replacement is (3, 1).
                If mDataX IsNot Nothing Then ReplacementX = (InterpolateHorizontal(mDataX, Col, Row) + InterpolateVertical(mDataX, Col, Row)) / 2.0F
                If mDataY IsNot Nothing Then ReplacementY = (InterpolateHorizontal(mDataY, Col, Row) + InterpolateVertical(mDataY, Col, Row)) / 2.0F
                If mDataZ IsNot Nothing Then ReplacementZ = (InterpolateHorizontal(mDataZ, Col, Row) + InterpolateVertical(mDataZ, Col, Row)) / 2.0F
        End Select
        'Set the replacement according to the complex part selection
        If ReplacementMethod <> ReplacementMethod.ReplaceWithZero Then
            ' Zero replacement keeps the real view values at 0. Interpolated replacements are
            ' converted to the current part so that the view stays consistent with the complex
            ' data.
            ReplacementXT = GetTristimulusValue(ReplacementX, mComplexPart)
            ReplacementYT = GetTristimulusValue(ReplacementY, mComplexPart)
            ReplacementZT = GetTristimulusValue(ReplacementZ, mComplexPart)
        End If
        ' Row-major index of the target point, the same layout used for every 1D data array in
        ' this class.
        Index = Row * NbrCols + Col
        If mDataX IsNot Nothing Then
            mDataX(Index).Re = ReplacementX.Re
            mDataX(Index).Im = ReplacementX.Im
        End If
        If mDataY IsNot Nothing Then
            mDataY(Index).Re = ReplacementY.Re
            mDataY(Index).Im = ReplacementY.Im
        End If
        If mDataZ IsNot Nothing Then
            mDataZ(Index).Re = ReplacementZ.Re
            mDataZ(Index).Im = ReplacementZ.Im
        End If
        ' The real view is indexed (Col, Row), not by the 1D index.
        If mTrisX IsNot Nothing Then mTrisX(Col, Row) = ReplacementXT
        If mTrisY IsNot Nothing Then mTrisY(Col, Row) = ReplacementYT
        If mTrisZ IsNot Nothing Then mTrisZ(Col, Row) = ReplacementZT
        'Set the mirror index
        MirrorCol = CInt(mCenterCol) + (CInt(mCenterCol) - Col)
        ' The mirror point is 2 * centre - position on each axis. With a centre of (128, 128), the
        ' point (130, 125) mirrors to (126, 131). CInt rounds a fractional centre to the nearest
        ' integer.
        MirrorRow = CInt(mCenterRow) + (CInt(mCenterRow) - Row)
        'Check limits of mirror index
        If MirrorCol < 0 Or MirrorCol > NbrCols - 1 Then Exit Sub
        ' If the mirror point falls outside the grid, only the original point has been replaced
        ' when the method returns.
        If MirrorRow < 0 Or MirrorRow > NbrRows - 1 Then Exit Sub
        MirrorIndex = MirrorRow * NbrCols + MirrorCol
        'Mirror points are replaced by the same values
        If mDataX IsNot Nothing Then
            mDataX(MirrorIndex).Re = ReplacementX.Re
            mDataX(MirrorIndex).Im = ReplacementX.Im
        End If
        If mDataY IsNot Nothing Then
            mDataY(MirrorIndex).Re = ReplacementY.Re
            mDataY(MirrorIndex).Im = ReplacementY.Im
        End If
        If mDataZ IsNot Nothing Then
            mDataZ(MirrorIndex).Re = ReplacementZ.Re
            mDataZ(MirrorIndex).Im = ReplacementZ.Im
        End If
        If mTrisX IsNot Nothing Then mTrisX(MirrorCol, MirrorRow) = ReplacementXT
        If mTrisY IsNot Nothing Then mTrisY(MirrorCol, MirrorRow) = ReplacementYT
        If mTrisZ IsNot Nothing Then mTrisZ(MirrorCol, MirrorRow) = ReplacementZT
    End Sub
    ''' <summary>
    ''' Restored onto the output of FourierTransform as its PhotometricTerm. It is copied by Clone
    ''' and CloneBase.
    ''' </summary>
    Property OriginalPhotometricTerm() As PhotometricTermType
        Get
            Return mOriginalPhotometricTerm
        End Get
        Set(ByVal Value As PhotometricTermType)
            mOriginalPhotometricTerm = Value
        End Set
    End Property
    ''' <summary>
    ''' The spatial size before transformation. FourierTransform passes it to the inverse transform,
    ''' and when it differs from NbrCols × NbrRows the scale factors get a size-ratio correction.
    ''' </summary>
    Property OriginalSize() As Size
        Get
            Return mOriginalSize
        End Get
        Set(ByVal Value As Size)
            mOriginalSize = Value
        End Set
    End Property
    ''' <summary>
    ''' X and Y become CenterCol and CenterRow of the measurement produced by FourierTransform.
    ''' </summary>
    Property OriginalCenter() As Point
        Get
            Return mOriginalCenter
        End Get
        Set(ByVal Value As Point)
            mOriginalCenter = Value
        End Set
    End Property

    ''' <summary>
    ''' Only NoPad and Zoom trigger the size-ratio scale correction in FourierTransform.
    ''' </summary>
    Property PaddingMethod() As PaddingMethod
        Get
            Return mPaddingMethod
        End Get
        Set(ByVal Value As PaddingMethod)
            mPaddingMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored array itself, not a copy, so edits through it change this measurement.
    ''' The cached real view is not refreshed by such edits. An unlisted channel returns Nothing.
    ''' </summary>
    Function GetData(ByVal TristimlusIndex As TristimlusType) As ComplexF()
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mDataX
            Case TristimlusType.TrisY
                Return mDataY
            Case TristimlusType.TrisZ
                Return mDataZ
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds new arrays with the same bounds and fills them with Array.Copy. mComplexPart and
    ''' mFilter are private to this class and are not assigned here, so the clone has Modulus as its
    ''' part and no filter.
    ''' </summary>
    Overloads Function Clone(Optional ByVal CloneTristimulusArrays As Boolean = True) As MeasurementComplexF
        ' Returns a MeasurementComplexF object
        Dim NewClone As New MeasurementComplexF
        Me.CloneBaseMembers(NewClone, Me)

        NewClone.OriginalPhotometricTerm = Me.mOriginalPhotometricTerm
        NewClone.OriginalSize = New Size(Me.mOriginalSize.Width, Me.mOriginalSize.Height)
        NewClone.OriginalCenter = New Point(Me.mOriginalCenter.X, Me.mOriginalCenter.Y)

        NewClone.PaddingMethod = Me.mPaddingMethod

        NewClone.mDataSize = Me.mDataSize

        ' Everything else depends on Y being present. If mDataY is Nothing, the clone carries no
        ' data arrays at all, only the base members, the original values and the size.
        If Me.mDataY IsNot Nothing Then
            ReDim NewClone.mDataY(Me.mDataY.GetUpperBound(0))
            Array.Copy(Me.mDataY, NewClone.mDataY, Me.mDataY.Length)
            If CloneTristimulusArrays Then
                ' When CloneTristimulusArrays is True, the real view must already exist.
                ' GetUpperBound is read from mTrisY without a Nothing check.
                ReDim NewClone.mTrisY(Me.mTrisY.GetUpperBound(0), Me.mTrisY.GetUpperBound(1))
                Array.Copy(Me.mTrisY, NewClone.mTrisY, Me.mTrisY.Length)
            End If
            ' X and Z are copied only for TriStimulus content, so a monochromatic source never
            ' touches mDataX or mDataZ here.
            If Me.mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
                ReDim NewClone.mDataX(Me.mDataX.GetUpperBound(0))
                ReDim NewClone.mDataZ(Me.mDataZ.GetUpperBound(0))
                Array.Copy(Me.mDataX, NewClone.mDataX, Me.mDataX.Length)
                Array.Copy(Me.mDataZ, NewClone.mDataZ, Me.mDataZ.Length)
                If CloneTristimulusArrays Then
                    ReDim NewClone.mTrisX(Me.mTrisX.GetUpperBound(0), Me.mTrisX.GetUpperBound(1))
                    ReDim NewClone.mTrisZ(Me.mTrisZ.GetUpperBound(0), Me.mTrisZ.GetUpperBound(1))
                    Array.Copy(Me.mTrisX, NewClone.mTrisX, Me.mTrisX.Length)
                    Array.Copy(Me.mTrisZ, NewClone.mTrisZ, Me.mTrisZ.Length)
                End If
            End If
        End If

        Return NewClone
    End Function
    ''' <summary>
    ''' Copies the base members and the original term, size, centre and padding, but no data arrays.
    ''' The operators rely on this: they create the result with CloneBase and then supply new arrays
    ''' through SetDataArrays.
    ''' </summary>
    Function CloneBase() As MeasurementComplexF
        ' Returns a MeasurementComplexF object without arrays set
        Dim NewCloneBase As New MeasurementComplexF
        Me.CloneBaseMembers(NewCloneBase, Me)

        NewCloneBase.OriginalPhotometricTerm = Me.mOriginalPhotometricTerm
        NewCloneBase.OriginalSize = New Size(Me.mOriginalSize.Width, Me.mOriginalSize.Height)
        NewCloneBase.OriginalCenter = New Point(Me.mOriginalCenter.X, Me.mOriginalCenter.Y)

        NewCloneBase.PaddingMethod = Me.mPaddingMethod

        Return NewCloneBase
    End Function
    ''' <summary>
    ''' Converts a row-major complex array to a new (Width, Height) array of moduli, using
    ''' mDataSize. Data must hold at least Width × Height elements. A Nothing input gives Nothing,
    ''' which is how a missing channel yields a missing view.
    ''' </summary>
    Private Function GetModulus(ByVal Data() As ComplexF) As Single(,)
        Dim Width As Integer
        Dim Height As Integer
        Dim NewData(,) As Single
        Dim Index As Integer
        Dim X As Integer
        Dim Y As Integer
        If Data Is Nothing Then Return Nothing
        With mDataSize
            Width = .Width
            Height = .Height
        End With

        ' Bounds are inclusive in VB, so a 256 × 128 grid gives bounds (255, 127).
        ReDim NewData(Width - 1, Height - 1)
        Index = 0
        For Y = 0 To Height - 1
            For X = 0 To Width - 1
                NewData(X, Y) = Data(Index).GetModulus
                Index += 1
            Next
        Next
        Return NewData
    End Function
    ''' <summary>
    ''' Reads one modulus straight from the complex data, bypassing the cached view. A type with no
    ''' case falls through and returns 0, the default Single.
    ''' </summary>
    Friend Function GetModulus(ByVal Col As Integer, ByVal Row As Integer, _
    ByVal type As TristimlusType) As Single
        ' Returns the requested Tristimulus value

        Select Case type
            Case TristimlusType.TrisX
                Return mDataX(NbrCols * Row + Col).GetModulus()
            Case TristimlusType.TrisY
                Return mDataY(NbrCols * Row + Col).GetModulus()
            Case TristimlusType.TrisZ
                Return mDataZ(NbrCols * Row + Col).GetModulus()
        End Select
    End Function
    ''' <summary>
    ''' Same traversal as GetModulus, but it stores each element's argument, as returned by
    ''' GetArgument.
    ''' </summary>
    Private Function GetPhase(ByVal Data() As ComplexF) As Single(,)
        Dim Width As Integer
        Dim Height As Integer
        Dim NewData(,) As Single
        Dim Index As Integer
        Dim X As Integer
        Dim Y As Integer
        If Data Is Nothing Then Return Nothing
        With mDataSize
            Width = .Width
            Height = .Height
        End With

        ReDim NewData(Width - 1, Height - 1)
        Index = 0
        For Y = 0 To Height - 1
            For X = 0 To Width - 1
                NewData(X, Y) = Data(Index).GetArgument
                Index += 1
            Next
        Next
        Return NewData
    End Function
    ''' <summary>
    ''' Reads one argument directly from the complex data. A type with no case returns 0.
    ''' </summary>
    Friend Function GetPhase(ByVal Col As Integer, ByVal Row As Integer, _
    ByVal type As TristimlusType) As Single
        ' Returns the requested Tristimulus value

        Select Case type
            Case TristimlusType.TrisX
                Return mDataX(NbrCols * Row + Col).GetArgument()
            Case TristimlusType.TrisY
                Return mDataY(NbrCols * Row + Col).GetArgument()
            Case TristimlusType.TrisZ
                Return mDataZ(NbrCols * Row + Col).GetArgument()
        End Select
    End Function
    ''' <summary>
    ''' Data is passed ByRef but only read. The output follows the same (W, H) layout and mDataSize
    ''' sizing as GetModulus.
    ''' </summary>
    Private Function TakeRealPart(ByRef Data() As ComplexF) As Single(,)
        ' 2D image array for selection
        Dim NewData(,) As Single
        Dim Width As Integer
        Dim Height As Integer
        ' Counters
        Dim Index As Integer
        Dim W As Integer
        Dim H As Integer
        If Data Is Nothing Then Return Nothing
        With mDataSize
            Width = .Width
            Height = .Height
        End With
        ' Create a new 2D array
        ReDim NewData(Width - 1, Height - 1)

        ' Convert 1D image array to 2D image array
        ' Returns a 2D array containing the real parts of the 1D complex array Data
        Index = 0
        For H = 0 To Height - 1
            For W = 0 To Width - 1
                NewData(W, H) = Data(Index).Re
                Index += 1
            Next
        Next
        Return NewData
    End Function
    ''' <summary>
    ''' Reads one real part directly from the complex data. A type with no case returns 0.
    ''' </summary>
    Friend Function GetReal(ByVal Col As Integer, ByVal Row As Integer, _
        ByVal type As TristimlusType) As Single
        ' Returns the requested Tristimulus value

        Select Case type
            Case TristimlusType.TrisX
                Return mDataX(NbrCols * Row + Col).Re
            Case TristimlusType.TrisY
                Return mDataY(NbrCols * Row + Col).Re
            Case TristimlusType.TrisZ
                Return mDataZ(NbrCols * Row + Col).Re
        End Select
    End Function
    ''' <summary>
    ''' Writes only the real parts and leaves the imaginary parts alone. Data(C, R) goes to index R
    ''' * (MaxCol + 1) + C, so Data must be exactly NbrCols wide for pixels to land in place. The
    ''' cached real view is not refreshed. A Nothing Data does nothing.
    ''' </summary>
    Sub SetRealPart(ByVal Data(,) As Single, ByVal type As TristimlusType)
        ' Moves data element by element from 2D array Data to the real part of the 1D complex array mData
        Dim MaxCol As Integer, MaxRow As Integer
        Dim Index As Integer
        Dim C As Integer
        Dim R As Integer
        If Data Is Nothing Then Exit Sub
        MaxCol = Data.GetUpperBound(0)
        MaxRow = Data.GetUpperBound(1)
        Index = 0
        ' Row-major walk. Index advances once per element and so follows the 1D layout without
        ' recomputing it.
        For R = 0 To MaxRow
            For C = 0 To MaxCol
                Select Case type
                    Case TristimlusType.TrisX
                        mDataX(Index).Re = Data(C, R)
                    Case TristimlusType.TrisY
                        mDataY(Index).Re = Data(C, R)
                    Case TristimlusType.TrisZ
                        mDataZ(Index).Re = Data(C, R)
                End Select
                Index += 1
            Next
        Next
    End Sub
    ''' <summary>
    ''' Single-pixel form of SetRealPart. It leaves the cached real view unchanged, and a type with
    ''' no case writes nothing.
    ''' </summary>
    Sub SetRealPartPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Single, ByVal type As TristimlusType)
        ' Sets the real part of a single element of the 1D complex array mData
        Dim Index As Integer = NbrCols * Row + Col

        Select Case type
            Case TristimlusType.TrisX
                mDataX(Index).Re = Data
            Case TristimlusType.TrisY
                mDataY(Index).Re = Data
            Case TristimlusType.TrisZ
                mDataZ(Index).Re = Data
        End Select
    End Sub
    ''' <summary>
    ''' Imaginary counterpart of TakeRealPart, with the same sizing from mDataSize and the same
    ''' Nothing handling.
    ''' </summary>
    Private Function TakeImaginaryPart(ByRef Data() As ComplexF) As Single(,)
        ' 2D image array for selection
        Dim NewData(,) As Single
        ' Image size
        Dim Width As Integer
        Dim Height As Integer
        ' Counters
        Dim Index As Integer
        Dim W As Integer
        Dim H As Integer
        If Data Is Nothing Then Return Nothing

        With mDataSize
            Width = .Width
            Height = .Height
        End With
        ' Create a new 2D array
        ReDim NewData(Width - 1, Height - 1)

        ' Convert 1D image array to 2D image array
        ' Returns a 2D array containing the imaginary parts of the 1D complex array Data
        Index = 0
        For H = 0 To Height - 1
            For W = 0 To Width - 1
                NewData(W, H) = Data(Index).Im
                Index += 1
            Next
        Next
        Return NewData
    End Function
    ''' <summary>
    ''' Reads one imaginary part directly from the complex data. A type with no case returns 0.
    ''' </summary>
    Friend Function GetImaginary(ByVal Col As Integer, ByVal Row As Integer, _
        ByVal type As TristimlusType) As Single
        ' Returns the requested Tristimulus value

        Select Case type
            Case TristimlusType.TrisX
                Return mDataX(NbrCols * Row + Col).Im
            Case TristimlusType.TrisY
                Return mDataY(NbrCols * Row + Col).Im
            Case TristimlusType.TrisZ
                Return mDataZ(NbrCols * Row + Col).Im
        End Select
    End Function
    ''' <summary>
    ''' Imaginary counterpart of SetRealPart. It leaves the real parts in place and follows the same
    ''' width rule. The cached view is not refreshed.
    ''' </summary>
    Sub SetImaginaryPart(ByVal Data(,) As Single, ByVal type As TristimlusType)
        ' Moves data element by element from 2D array Data to the imaginary part of the 1D complex array mData
        Dim MaxCol As Integer, MaxRow As Integer
        Dim Index As Integer
        Dim C As Integer
        Dim R As Integer
        If Data Is Nothing Then Exit Sub
        MaxCol = Data.GetUpperBound(0)
        MaxRow = Data.GetUpperBound(1)
        Index = 0
        For R = 0 To MaxRow
            For C = 0 To MaxCol
                Select Case type
                    Case TristimlusType.TrisX
                        mDataX(Index).Im = Data(C, R)
                    Case TristimlusType.TrisY
                        mDataY(Index).Im = Data(C, R)
                    Case TristimlusType.TrisZ
                        mDataZ(Index).Im = Data(C, R)
                End Select
                Index += 1
            Next
        Next
    End Sub
    ''' <summary>
    ''' Single-pixel form of SetImaginaryPart. The cached real view is not refreshed.
    ''' </summary>
    Sub SetImaginaryPartPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Single, ByVal type As TristimlusType)
        ' Sets the imaginary part of a single element of the 1D complex array mData
        Dim Index As Integer = NbrCols * Row + Col

        Select Case type
            Case TristimlusType.TrisX
                mDataX(Index).Im = Data
            Case TristimlusType.TrisY
                mDataY(Index).Im = Data
            Case TristimlusType.TrisZ
                mDataZ(Index).Im = Data
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds complex values from polar form, in place, in the chosen channel. The method returns
    ''' without change when Magnitude or Phase is Nothing, or when either array or the Mask differs
    ''' in size from mDataSize. The cached real view is not refreshed.
    ''' </summary>
    Sub SetMagnitudeAndPhase(ByVal Magnitude(,) As Single, ByVal Phase(,) As Single, ByVal type As TristimlusType, Optional ByVal Mask(,) As Single = Nothing)
        ' Sets the real and imaginary parts from the magnitude and phase, optionally
        ' receiving a mask to apply to the 2D data arrays.
        Dim NewComplexArr() As ComplexF
        Dim MaxCol As Integer, MaxRow As Integer, Col As Integer, Row As Integer
        Dim Index As Integer
        Dim RealVal As Single, ImagVal As Single
        If Magnitude Is Nothing OrElse Phase Is Nothing Then Exit Sub
        MaxCol = Magnitude.GetUpperBound(0)
        MaxRow = Magnitude.GetUpperBound(1)
        ' Size checks compare inclusive upper bounds, so a 256-wide grid needs GetUpperBound(0) =
        ' 255.
        If MaxCol <> mDataSize.Width - 1 Then Exit Sub
        If MaxRow <> mDataSize.Height - 1 Then Exit Sub
        If Phase.GetUpperBound(0) <> MaxCol OrElse Phase.GetUpperBound(1) <> MaxRow Then Exit Sub
        'Check Mask size
        If Mask IsNot Nothing Then
            If Mask.GetUpperBound(0) <> MaxCol Then
                Exit Sub
            ElseIf Mask.GetUpperBound(1) <> MaxRow Then
                Exit Sub
            End If
        End If

        Index = 0
        ' A type with no case writes into Y, the channel every measurement has.
        Select Case type
            Case TristimlusType.TrisX
                NewComplexArr = mDataX
            Case TristimlusType.TrisY
                NewComplexArr = mDataY
            Case TristimlusType.TrisZ
                NewComplexArr = mDataZ
            Case Else
                NewComplexArr = mDataY
        End Select

        For Row = 0 To NbrRows - 1
            For Col = 0 To NbrCols - 1
                ' Mask(Col, Row) is converted to Boolean. Any nonzero mask value keeps the
                ' existing element, and zero marks it for replacement. Index still advances on
                ' skipped elements so positions stay aligned.
                If Mask IsNot Nothing AndAlso Mask(Col, Row) Then
                    Index += 1
                Else
                    ' Polar to Cartesian form. For example, magnitude 2 with phase π/2 gives Re ≈
                    ' 0 and Im = 2, and magnitude 2 with phase 0 gives (2, 0).
                    RealVal = CType(Magnitude(Col, Row) * Math.Cos(Phase(Col, Row)), Single)
                    ImagVal = CType(Magnitude(Col, Row) * Math.Sin(Phase(Col, Row)), Single)
                    NewComplexArr(Index).Re = RealVal
                    NewComplexArr(Index).Im = ImagVal
                    Index += 1
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes one element from polar form. A type with no case writes into Y. No size or Nothing
    ''' checks are made, and the cached view is not refreshed.
    ''' </summary>
    Sub SetMagnitudeAndPhasePixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Mag As Single, ByVal Phase As Single, ByVal type As TristimlusType)
        ' Sets the real and imaginary parts from the magnitude and phase
        Dim NewComplexArr() As ComplexF
        Dim Index As Integer = NbrCols * Row + Col

        Select Case type
            Case TristimlusType.TrisX
                NewComplexArr = mDataX
            Case TristimlusType.TrisY
                NewComplexArr = mDataY
            Case TristimlusType.TrisZ
                NewComplexArr = mDataZ
            Case Else
                NewComplexArr = mDataY
        End Select

        Dim RealVal As Single = CType(Mag * Math.Cos(Phase), Single)
        Dim ImagVal As Single = CType(Mag * Math.Sin(Phase), Single)
        NewComplexArr(Index).Re = RealVal
        NewComplexArr(Index).Im = ImagVal
    End Sub
    ''' <summary>
    ''' Like SetMagnitudeAndPhase, but each replaced element gets a fresh random phase. Elements
    ''' with a nonzero mask value keep their data. The same size checks apply, with no Phase array
    ''' to check.
    ''' </summary>
    Sub SetMagnitudeRandomPhase(ByVal Magnitude(,) As Single, ByVal type As TristimlusType, Optional ByVal Mask(,) As Single = Nothing)
        ' Chooses a random phase and sets real and imaginary parts from the magnitude and random phase,
        ' optionally receiving a Mask to apply to the 2D data arrays.
        Dim NewComplexArr() As ComplexF
        Dim MaxCol As Integer, MaxRow As Integer, Col As Integer, Row As Integer
        Dim Index As Integer
        Dim RealVal As Single, ImagVal As Single, Phase As Single
        Dim RandomGenerator As Random
        If Magnitude Is Nothing Then Exit Sub
        MaxCol = Magnitude.GetUpperBound(0)
        MaxRow = Magnitude.GetUpperBound(1)
        If MaxCol <> mDataSize.Width - 1 Then Exit Sub
        If MaxRow <> mDataSize.Height - 1 Then Exit Sub
        'Check Mask size
        If Mask IsNot Nothing Then
            If Mask.GetUpperBound(0) <> MaxCol Then
                Exit Sub
            ElseIf Mask.GetUpperBound(1) <> MaxRow Then
                Exit Sub
            End If
        End If

        Index = 0
        Select Case type
            Case TristimlusType.TrisX
                NewComplexArr = mDataX
            Case TristimlusType.TrisY
                NewComplexArr = mDataY
            Case TristimlusType.TrisZ
                NewComplexArr = mDataZ
            Case Else
                NewComplexArr = mDataY
        End Select
        ' Set random phase value
        Phase = 0.0
        ' One generator serves the whole array, so each replaced element draws a different phase.
        RandomGenerator = New Random()
        For Row = 0 To NbrRows - 1
            For Col = 0 To NbrCols - 1
                If Mask IsNot Nothing AndAlso Mask(Col, Row) Then
                    Index += 1
                Else
                    ' NextDouble lies in [0, 1), so the phase lies in (-π, π]. For example, a draw
                    ' of 0.25 gives π/2, and a draw of 0 gives π.
                    Phase = CType((Math.PI - 2 * Math.PI * RandomGenerator.NextDouble()), Single)
                    RealVal = CType(Magnitude(Col, Row) * Math.Cos(Phase), Single)
                    ImagVal = CType(Magnitude(Col, Row) * Math.Sin(Phase), Single)
                    NewComplexArr(Index).Re = RealVal
                    NewComplexArr(Index).Im = ImagVal
                    Index += 1
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Single-pixel form with a random phase. It creates a new Random on every call, and the cached
    ''' view is not refreshed.
    ''' </summary>
    Sub SetMagnitudeRandomPhasePixel(ByVal Col As Integer, ByVal Row As Integer, ByVal Mag As Single, ByVal type As TristimlusType)
        ' Sets the real and imaginary parts from the magnitude and random phase
        Dim NewComplexArr() As ComplexF
        Dim Index As Integer = NbrCols * Row + Col

        Select Case type
            Case TristimlusType.TrisX
                NewComplexArr = mDataX
            Case TristimlusType.TrisY
                NewComplexArr = mDataY
            Case TristimlusType.TrisZ
                NewComplexArr = mDataZ
            Case Else
                NewComplexArr = mDataY
        End Select

        Dim Phase As Single = 0.0
        Dim RandomGenerator As New Random()
        Phase = CType((Math.PI - 2 * Math.PI * RandomGenerator.NextDouble()), Single)
        Dim RealVal As Single = CType(Mag * Math.Cos(Phase), Single)
        Dim ImagVal As Single = CType(Mag * Math.Sin(Phase), Single)
        NewComplexArr(Index).Re = RealVal
        NewComplexArr(Index).Im = ImagVal
    End Sub

    ''' <summary>
    ''' Inverse-transforms the complex data into a real MeasurementF. It converts the frequency
    ''' scale back to a spatial scale, restores the original term and centre, and applies the
    ''' spatial filter when one is set.
    ''' </summary>
    Function FourierTransform() As MeasurementF
        Dim Data(,) As Single = Nothing
        Dim DataY(,) As Single = Nothing
        Dim DataZ(,) As Single = Nothing
        Dim Size As Size
        Dim NewMeasurement As MeasurementF

        ' The three-channel path is taken only when all three arrays exist. Otherwise only Y is
        ' transformed, and Data and DataZ stay Nothing.
        If mDataX IsNot Nothing AndAlso mDataY IsNot Nothing AndAlso mDataZ IsNot Nothing Then
            ' Make InverseFourierTransform ImageProcess of each tristimulus array
            Dim process1 As New InverseFourierTransform(mDataX, NbrCols, NbrRows, mOriginalSize, mPaddingMethod)
            Dim process2 As New InverseFourierTransform(mDataY, NbrCols, NbrRows, mOriginalSize, mPaddingMethod)
            Dim process3 As New InverseFourierTransform(mDataZ, NbrCols, NbrRows, mOriginalSize, mPaddingMethod)
            ' The three channel transforms are passed to ImageProcess.Execute together. ImgArr is
            ' read from each process only after that call has returned.
            ImageProcess.Execute(process1, process2, process3)
            Data = process1.ImgArr
            DataY = process2.ImgArr
            DataZ = process3.ImgArr
        Else
            Dim process2 As New InverseFourierTransform(mDataY, NbrCols, NbrRows, mOriginalSize, mPaddingMethod)
            process2.Execute()
            DataY = process2.ImgArr
        End If

        ' Passing Nothing for X and Z gives a Y-only MeasurementF in the monochromatic case.
        NewMeasurement = New MeasurementF(Data, DataY, DataZ)

        'Copy base members physical dimensions
        Me.CloneBaseMembers(NewMeasurement, Me)
        'Adjust Scalefactor for the normalization factor if FFT
        NewMeasurement.ScaleFactorCol = 1 / (NewMeasurement.ScaleFactorCol * NbrCols)
        ' Each spatial scale factor is the reciprocal of the frequency step times the point count.
        ' For example, a column step of 0.01 over 256 columns gives 1 / 2.56 = 0.390625 per pixel.
        NewMeasurement.ScaleFactorRow = 1 / (NewMeasurement.ScaleFactorRow * NbrRows)

        'Adjust ScaleFactors
        Size = New Size(NbrCols, NbrRows)
        ' When the grid differs from the original size under NoPad or Zoom, the scale grows by the
        ' size ratio. For example, 256 columns over an original 200 gives 0.390625 × 1.28 = 0.5.
        ' Other padding methods keep the reciprocal as is.
        If Size <> mOriginalSize Then
            'ScaleFactor = Range / Number Of pixels
            Select Case mPaddingMethod
                Case PaddingMethod.NoPad, PaddingMethod.Zoom
                    NewMeasurement.ScaleFactorCol *= CSng(Size.Width / mOriginalSize.Width)
                    NewMeasurement.ScaleFactorRow *= CSng(Size.Height / mOriginalSize.Height)
            End Select
        End If

        'Set Photopic term
        NewMeasurement.PhotometricTerm = Me.mOriginalPhotometricTerm
        ' The spatial centre comes from the stored original centre, not from the frequency-domain
        ' centre.
        NewMeasurement.CenterCol = Me.mOriginalCenter.X
        NewMeasurement.CenterRow = Me.mOriginalCenter.Y
        'Set physical units as positive
        NewMeasurement.DistanceUnit = Math.Abs(NewMeasurement.DistanceUnit)

        'Apply filter
        If mFilter Is Nothing Then
            Return NewMeasurement
        End If
        ' Before filtering, the arrays are multiplied by √(NbrCols × NbrRows); for a 256 × 256
        ' grid that is 256.
        Dim Norm As Double = Math.Sqrt(NbrCols * NbrRows)
        Data = NewMeasurement.GetTristimulusArrayF(TristimlusType.TrisX)
        DataY = NewMeasurement.GetTristimulusArrayF(TristimlusType.TrisY)
        DataZ = NewMeasurement.GetTristimulusArrayF(TristimlusType.TrisZ)
        UnSafe.ScaleArray(DataY, Norm)
        ' X and Z are scaled only for TriStimulus content. For a monochromatic measurement they
        ' are Nothing.
        If NewMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            UnSafe.ScaleArray(Data, Norm)
            UnSafe.ScaleArray(DataZ, Norm)
        End If
        NewMeasurement.SetTristimulusArrays(Data, DataY, DataZ)
        ' The filter's Kernel is applied through ImageProcess.AdjustMeasurement, and the result of
        ' that call, not NewMeasurement, is returned.
        Return ImageProcess.AdjustMeasurement(Filter.Kernel, NewMeasurement)
    End Function

    ''' <summary>
    ''' Multiplies element by element. Y is always Y1 × Y2. X and Z are produced only when
    ''' Measurement2 is TriStimulus. A TriStimulus Measurement1 with a monochromatic Measurement2
    ''' therefore gives a monochromatic result.
    ''' </summary>
    Public Shared Operator *(Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF
        Dim NewDataX() As ComplexF = Nothing
        Dim NewDataY() As ComplexF = Nothing
        Dim NewDataZ() As ComplexF = Nothing

        NewDataY = ArrayMultiplyComplexF(Measurement1.mDataY, Measurement2.mDataY)
        ' When Measurement1 is monochromatic, its Y multiplies Measurement2's X and Z, like a
        ' filter applied to all three channels.
        If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                NewDataX = ArrayMultiplyComplexF(Measurement1.mDataX, Measurement2.mDataX)
                NewDataZ = ArrayMultiplyComplexF(Measurement1.mDataZ, Measurement2.mDataZ)
            Else
                'If NewMeasurement is monochrome Y then multiply X and Z by Y
                NewDataX = ArrayMultiplyComplexF(Measurement1.mDataY, Measurement2.mDataX)
                NewDataZ = ArrayMultiplyComplexF(Measurement1.mDataY, Measurement2.mDataZ)
            End If
        End If
        ' Base members come from Measurement2 and the grid size from Measurement1. Arrays of
        ' different lengths make the helper return Nothing, which leaves the result without Y
        ' data.
        Dim NewMeasurement As MeasurementComplexF = Measurement2.CloneBase()
        NewMeasurement.SetDataArrays(NewDataX, NewDataY, NewDataZ, Measurement1.NbrCols, Measurement1.NbrRows)
        Return NewMeasurement
    End Operator

    ''' <summary>
    ''' Multiplies each element of every present channel by the complex constant into new arrays.
    ''' For example, ScaleFactor (0, 1) turns (2, 3) into (-3, 2).
    ''' </summary>
    Public Shared Operator *(ByVal ScaleFactor As ComplexF, Measurement As MeasurementComplexF) As MeasurementComplexF
        Dim NewDataX() As ComplexF = Nothing
        Dim NewDataY() As ComplexF = Nothing
        Dim NewDataZ() As ComplexF = Nothing

        NewDataY = ArrayMultiplyComplexF(ScaleFactor, Measurement.mDataY)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewDataX = ArrayMultiplyComplexF(ScaleFactor, Measurement.mDataX)
            NewDataZ = ArrayMultiplyComplexF(ScaleFactor, Measurement.mDataZ)
        End If
        Dim NewMeasurement As MeasurementComplexF = Measurement.CloneBase()
        NewMeasurement.SetDataArrays(NewDataX, NewDataY, NewDataZ, Measurement.NbrCols, Measurement.NbrRows)
        Return NewMeasurement
    End Operator

    ''' <summary>
    ''' Adds element by element. X and Z are produced only when Measurement1 is TriStimulus, so the
    ''' operator is not symmetric: a monochromatic Measurement1 gives a monochromatic sum even when
    ''' Measurement2 has X and Z.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF
        Dim NewDataX() As ComplexF = Nothing
        Dim NewDataY() As ComplexF = Nothing
        Dim NewDataZ() As ComplexF = Nothing

        ' If either (not both) measurement is in TriStimulus the sum of the Y tristimulus values
        NewDataY = ArrayAddComplexF(Measurement1.mDataY, Measurement2.mDataY)
        ' With both measurements TriStimulus, all three channels are summed. With only
        ' Measurement1 TriStimulus, its X and Z pass through unchanged.
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                NewDataX = ArrayAddComplexF(Measurement1.mDataX, Measurement2.mDataX)
                NewDataZ = ArrayAddComplexF(Measurement1.mDataZ, Measurement2.mDataZ)
            Else
                'If NewMeasurement is monochrome Y then keep X and Z
                NewDataX = Measurement1.mDataX
                ' These are the same array objects as Measurement1's, not copies. The result and
                ' Measurement1 share X and Z, so in-place edits on one, such as RemoveFrequency,
                ' change the other.
                NewDataZ = Measurement1.mDataZ
            End If
        End If
        ' Base members and grid size come from Measurement1.
        Dim NewMeasurement As MeasurementComplexF = Measurement1.CloneBase()
        NewMeasurement.SetDataArrays(NewDataX, NewDataY, NewDataZ, Measurement1.NbrCols, Measurement1.NbrRows)
        Return NewMeasurement
    End Operator

    ''' <summary>
    ''' Subtracts Measurement2 from Measurement1 with the same channel rules as the + operator,
    ''' including passing Measurement1's own X and Z arrays through when Measurement2 is
    ''' monochromatic.
    ''' </summary>
    Public Shared Operator -(ByVal Measurement1 As MeasurementComplexF, ByVal Measurement2 As MeasurementComplexF) As MeasurementComplexF
        Dim NewDataX() As ComplexF = Nothing
        Dim NewDataY() As ComplexF = Nothing
        Dim NewDataZ() As ComplexF = Nothing

        ' If either (not both) measurement is in TriStimulus the difference of the Y tristimulus values
        NewDataY = ArraySubtractComplexF(Measurement1.mDataY, Measurement2.mDataY)
        If Measurement1.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If Measurement2.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                NewDataX = ArraySubtractComplexF(Measurement1.mDataX, Measurement2.mDataX)
                NewDataZ = ArraySubtractComplexF(Measurement1.mDataZ, Measurement2.mDataZ)
            Else
                'If NewMeasurement is monochrome Y then keep X and Z
                NewDataX = Measurement1.mDataX
                NewDataZ = Measurement1.mDataZ
            End If
        End If
        Dim NewMeasurement As MeasurementComplexF = Measurement1.CloneBase()
        NewMeasurement.SetDataArrays(NewDataX, NewDataY, NewDataZ, Measurement1.NbrCols, Measurement1.NbrRows)
        Return NewMeasurement
    End Operator
    ''' <summary>
    ''' Returns a new array of element-wise sums, or Nothing when the lengths differ. For example,
    ''' lengths 65536 and 16384 give Nothing rather than a partial result.
    ''' </summary>
    Private Shared Function ArrayAddComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()
        Dim Col As Integer
        If DataArr1.GetUpperBound(0) <> DataArr2.GetUpperBound(0) Then Return Nothing
        ' the 2 arrays are merged pixel by pixel in a new array
        Dim NewDataArr(DataArr1.GetUpperBound(0)) As ComplexF
        For Col = 0 To DataArr1.GetUpperBound(0)
            NewDataArr(Col) = DataArr1(Col) + DataArr2(Col)
        Next
        Return NewDataArr
    End Function
    ''' <summary>
    ''' Element-wise difference into a new array. Lengths that differ give Nothing.
    ''' </summary>
    Private Shared Function ArraySubtractComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()
        Dim Col As Integer
        If DataArr1.GetUpperBound(0) <> DataArr2.GetUpperBound(0) Then Return Nothing
        ' the 2 arrays are merged pixel by pixel in a new array
        Dim NewDataArr(DataArr1.GetUpperBound(0)) As ComplexF
        For Col = 0 To DataArr1.GetUpperBound(0)
            NewDataArr(Col) = DataArr1(Col) - DataArr2(Col)
        Next
        Return NewDataArr
    End Function
    ''' <summary>
    ''' Element-wise complex product into a new array. Lengths that differ give Nothing.
    ''' </summary>
    Private Shared Function ArrayMultiplyComplexF(ByRef DataArr1() As ComplexF, ByRef DataArr2() As ComplexF) As ComplexF()
        Dim Col As Integer
        If DataArr1.GetUpperBound(0) <> DataArr2.GetUpperBound(0) Then Return Nothing
        ' the 2 arrays are merged pixel by pixel in a new array
        Dim NewDataArr(DataArr1.GetUpperBound(0)) As ComplexF
        For Col = 0 To DataArr1.GetUpperBound(0)
            NewDataArr(Col) = DataArr1(Col) * DataArr2(Col)
        Next
        Return NewDataArr
    End Function
    ''' <summary>
    ''' Scalar overload used by the ComplexF-times-measurement operator. It has no length check,
    ''' since there is only one array.
    ''' </summary>
    Private Shared Function ArrayMultiplyComplexF(ByVal ScaleFactor As ComplexF, ByRef DataArr() As ComplexF) As ComplexF()
        Dim Col As Integer
        ' each pixel is multiplied by the scale factor in a new array
        Dim NewDataArr(DataArr.GetUpperBound(0)) As ComplexF
        For Col = 0 To DataArr.GetUpperBound(0)
            NewDataArr(Col) = DataArr(Col) * ScaleFactor
        Next
        Return NewDataArr
    End Function
#Region " MeasurementBase Overrides "
    ''' <summary>
    ''' Any exception from the base getter is turned into 0, so callers get an empty count instead
    ''' of an exception.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows As Integer
        Get
            Try
                Return MyBase.NbrRows
            Catch
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same exception-to-zero rule as NbrRows. Every pixel index in this class uses this value as
    ''' the row stride.
    ''' </summary>
    Public Overrides ReadOnly Property NbrCols As Integer
        Get
            Try
                Return MyBase.NbrCols
            Catch
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Routes the base accessor through the lazy builder, so callers of the base API also get the
    ''' view of the selected part.
    ''' </summary>
    Public Overrides Function GetTristimulusArray(ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Single(,)
        ' Get the selected tristimulus array
        Return GetTristimulusArrayF(TristimlusIndex)
    End Function
    ''' <summary>
    ''' Builds a channel's view only if its cache is empty and its complex data exists, and then
    ''' keeps it. Only the selected part is built, never all four. An unlisted channel returns
    ''' Nothing.
    ''' </summary>
    Public Overrides Function GetTristimulusArrayF(ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Single(,)
        ' Get the selected tristimulus array
        ' We must only set the tristimulus array selected for the ComplexMember or
        ' else it will consume a lot of memory
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                ' And evaluates both operands. That is harmless here because neither side has side
                ' effects.
                If mTrisX Is Nothing And mDataX IsNot Nothing Then
                    Select Case mComplexPart
                        Case ComplexPart.Modulus
                            mTrisX = GetModulus(mDataX)
                        Case ComplexPart.Argument
                            mTrisX = GetPhase(mDataX)
                        Case ComplexPart.Re
                            mTrisX = TakeRealPart(mDataX)
                        Case ComplexPart.Im
                            mTrisX = TakeImaginaryPart(mDataX)
                    End Select
                End If
                Return mTrisX
            Case TristimlusType.TrisY
                If mTrisY Is Nothing And mDataY IsNot Nothing Then
                    Select Case mComplexPart
                        Case ComplexPart.Modulus
                            mTrisY = GetModulus(mDataY)
                        Case ComplexPart.Argument
                            mTrisY = GetPhase(mDataY)
                        Case ComplexPart.Re
                            mTrisY = TakeRealPart(mDataY)
                        Case ComplexPart.Im
                            mTrisY = TakeImaginaryPart(mDataY)
                    End Select
                End If
                Return mTrisY
            Case TristimlusType.TrisZ
                If mTrisZ Is Nothing And mDataZ IsNot Nothing Then
                    Select Case mComplexPart
                        Case ComplexPart.Modulus
                            mTrisZ = GetModulus(mDataZ)
                        Case ComplexPart.Argument
                            mTrisZ = GetPhase(mDataZ)
                        Case ComplexPart.Re
                            mTrisZ = TakeRealPart(mDataZ)
                        Case ComplexPart.Im
                            mTrisZ = TakeImaginaryPart(mDataZ)
                    End Select
                End If
                Return mTrisZ
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns a new copy of the X, Y or Z view and reports its extremes through MinValue and
    ''' MaxValue. Every quantity other than X and Z is served from Y. The view is built on demand
    ''' through GetTristimulusArrayF.
    ''' </summary>
    Public Overrides Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)
        ' Considers X as TristimulusX, Z as TristimulusZ
        ' and all other quantities as TristimulusY

        Dim F(,) As Single '2D array where the quantity is calculated from the available arrays
        Dim Row As Integer 'current row index in the data
        Dim Col As Integer 'current column index in the data
        Dim Value As Single
        Dim NbrColTristimulusArrF As Integer
        Dim NbrRowTristimulusArrF As Integer
        'Set the size for the arrays
        Select Case Quantity
            Case QuantityEnum.Y
                mTrisY = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
                NbrColTristimulusArrF = mTrisY.GetUpperBound(0) + 1
                NbrRowTristimulusArrF = mTrisY.GetUpperBound(1) + 1
            Case QuantityEnum.X
                mTrisX = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
                NbrColTristimulusArrF = mTrisX.GetUpperBound(0) + 1
                NbrRowTristimulusArrF = mTrisX.GetUpperBound(1) + 1
            Case QuantityEnum.Z
                mTrisZ = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
                NbrColTristimulusArrF = mTrisZ.GetUpperBound(0) + 1
                NbrRowTristimulusArrF = mTrisZ.GetUpperBound(1) + 1
            Case Else
                mTrisY = GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
                NbrColTristimulusArrF = mTrisY.GetUpperBound(0) + 1
                NbrRowTristimulusArrF = mTrisY.GetUpperBound(1) + 1
        End Select

        ' F is a separate array, so a caller may change it without touching the cached view.
        ReDim F(NbrColTristimulusArrF - 1, NbrRowTristimulusArrF - 1)
        ' MaxValue starts at 0, not at Single.MinValue, so it never goes below 0. For example,
        ' real parts of -5 and -2 report MinValue -5 and MaxValue 0.
        MinValue = Single.MaxValue
        MaxValue = 0

        For Row = 0 To F.GetUpperBound(1)
            For Col = 0 To F.GetUpperBound(0)
                Select Case Quantity
                    Case QuantityEnum.Y
                        Value = mTrisY(Col, Row)
                    Case QuantityEnum.X
                        Value = mTrisX(Col, Row)
                    Case QuantityEnum.Z
                        Value = mTrisZ(Col, Row)
                    Case Else
                        Value = mTrisY(Col, Row)
                End Select

                F(Col, Row) = Value
                MinValue = Math.Min(Value, MinValue)
                MaxValue = Math.Max(Value, MaxValue)
            Next
        Next

        Return F
    End Function
#End Region

    ''' <summary>
    ''' Runs moire removal with default parameters on this measurement in place and returns the mask
    ''' that was used.
    ''' </summary>
    Public Overrides Function RemoveMoire() As FrequencyFilter
        Return RemoveMoirePoly(New MoireParameters())
    End Function
    Public Overrides Function RemoveMoire(ByVal MoireParameters As MoireParameters) As FrequencyFilter
        Return RemoveMoirePoly(MoireParameters)
    End Function
    ''' <summary>
    ''' Edits this measurement in place. It fits a polynomial to each channel's magnitude, builds a
    ''' moire mask from the fit, and sets masked-out frequencies to the fitted magnitude with random
    ''' phase. Then it repairs the frequency axes, rebuilds the real view and returns the mask as a
    ''' FrequencyFilter.
    ''' </summary>
    Function RemoveMoirePoly(ByVal MoireParameters As MoireParameters) As FrequencyFilter
        Dim FilterCenterCol As Integer
        Dim FilterCenterRow As Integer
        Dim IncludedFilter As FrequencyFilter
        Dim MagnitudeX As Single(,)
        Dim MagnitudeY As Single(,)
        Dim MagnitudeZ As Single(,)
        Dim PolyMagnitudeY As Single(,)
        Dim PolyMagnitudeX As Single(,)
        Dim PolyMagnitudeZ As Single(,)
        Dim MoireMaskY As Single(,)
        Dim MoireMaskX As Single(,)
        Dim MoireMaskZ As Single(,)
        Dim CombinedMask As Single(,)
        Dim MeasurementMagPhase As MeasurementF
        If MoireParameters Is Nothing Then MoireParameters = New MoireParameters()

        MagnitudeX = Nothing
        MagnitudeZ = Nothing
        PolyMagnitudeX = Nothing
        PolyMagnitudeZ = Nothing

        ' Get the magnitude only for the MeasurementF object
        MeasurementMagPhase = Magnitude()
        ' Magnitude() builds new arrays through GetModulus, so the centre edit below changes only
        ' this copy and not the complex data.
        MagnitudeY = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisY)

        ' For now only making the center max value to 1 avoid signs of
        ' very visible wavy lines that do not represent the original image
        'in this case luminance values are not distorted (no banding)
        FilterCenterCol = (MagnitudeY.GetUpperBound(0) + 1) \ 2
        FilterCenterRow = (MagnitudeY.GetUpperBound(1) + 1) \ 2
        ' The centre sits at half the width and height, rounded down. For example, 256 columns
        ' gives index 128, and 255 columns gives 127. Setting it to 1 keeps the dominant
        ' zero-frequency value out of the fit.
        MagnitudeY(FilterCenterCol, FilterCenterRow) = 1

        'Get the polynomial fit array for the Y image
        PolyMagnitudeY = MoireFunctions.CreatePolynomialFit(MagnitudeY, MoireParameters)
        'Replace the mask with data from the polynomial fit
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Repeat for X and Z

            'Set Magnitude values to 1 to exclude from the polynomial fit
            MagnitudeX = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisX)
            MagnitudeX(FilterCenterCol, FilterCenterRow) = 1
            ' X and Z get their own fits from the same centre indices. This assumes all channels
            ' share Y's dimensions.
            PolyMagnitudeX = MoireFunctions.CreatePolynomialFit(MagnitudeX, MoireParameters)
            'Repeat the process for the Z image
            MagnitudeZ = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisZ)
            'Set center values to 1 to exclude from the polynomial fit
            MagnitudeZ(FilterCenterCol, FilterCenterRow) = 1
            PolyMagnitudeZ = MoireFunctions.CreatePolynomialFit(MagnitudeZ, MoireParameters)
        End If

        ' Get a 2D spatial filter of the moire mask horizontal and vertical axes using the polynomial fit
        MoireMaskY = MoireFunctions.GetMoireMaskImgArrPolynomialFit(MoireParameters, MagnitudeY, PolyMagnitudeY, TristimlusType.TrisY, ScaleFactorCol / ScaleFactorRow)

        ' Each mask receives the column-to-row scale ratio. In the TriStimulus case the three
        ' masks are merged by MergeMin into one, so all channels are treated at the same
        ' frequencies.
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Repeat for X and Z
            ' Get a 2D spatial filter of the moire mask horizontal and vertical axes using the polynomial fit
            MoireMaskX = MoireFunctions.GetMoireMaskImgArrPolynomialFit(MoireParameters, MagnitudeX, PolyMagnitudeX, TristimlusType.TrisX, ScaleFactorCol / ScaleFactorRow)
            ' Get a 2D spatial filter of the moire mask horizontal and vertical axes using the polynomial fit
            MoireMaskZ = MoireFunctions.GetMoireMaskImgArrPolynomialFit(MoireParameters, MagnitudeZ, PolyMagnitudeZ, TristimlusType.TrisZ, ScaleFactorCol / ScaleFactorRow)
            'Merge the three moire masks
            CombinedMask = ImageProcessUnSafe.MergeMin(MoireMaskX, MoireMaskY, MoireMaskZ)
            'Here we have our Combined moire filter mask
        Else
            CombinedMask = MoireMaskY
        End If

        'Remove the moire lines from the original data
        'And replace with the polynomial data
        If MoireParameters.ReplaceAxesOnly Then ImageProcessUnSafe.InitializeImage(PolyMagnitudeY, 0)
        ' Where the mask is zero, Y is overwritten with the fitted magnitude at a random phase.
        ' With ReplaceAxesOnly the fit is zeroed first, so those frequencies are cleared instead.
        SetMagnitudeRandomPhase(PolyMagnitudeY, TristimlusType.TrisY, CombinedMask)

        ' Repeat the process for the derived quantities X and Z
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Repeat for X and Z
            If MoireParameters.ReplaceAxesOnly Then ImageProcessUnSafe.InitializeImage(PolyMagnitudeX, 0)
            'Remove the moire lines from the original data
            'And replace with the polynomial data
            SetMagnitudeRandomPhase(PolyMagnitudeX, TristimlusType.TrisX, CombinedMask)

            If MoireParameters.ReplaceAxesOnly Then ImageProcessUnSafe.InitializeImage(PolyMagnitudeZ, 0)
            'Remove the moire lines from the original data
            'And replace with the polynomial data
            SetMagnitudeRandomPhase(PolyMagnitudeZ, TristimlusType.TrisZ, CombinedMask)
        End If


        'Repair All four axis because they are not coded in Rt Td Rp Tg form
        IncludedFilter = New FrequencyFilter(CombinedMask)
        ' Each channel's axes are repaired after the magnitudes are replaced, using the same
        ' filter built from the combined mask.
        MoireFunctions.RepairFrequencyAxis(IncludedFilter, Me, TristimlusType.TrisY)
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            MoireFunctions.RepairFrequencyAxis(IncludedFilter, Me, TristimlusType.TrisX)
            MoireFunctions.RepairFrequencyAxis(IncludedFilter, Me, TristimlusType.TrisZ)
        End If

        'Update the member arrays that were repaired or redefined
        SetTristimulusArrays(mComplexPart)
        ' The SetTristimulusArrays call just above is needed because SetMagnitudeRandomPhase only
        ' changes the complex data. The flag records that moire removal has been applied.
        mMoireRemoved = True

        Return IncludedFilter
    End Function
    ''' <summary>
    ''' Uses the given filter's Data as the mask instead of computing one, and returns Me after
    ''' editing it in place. With ReplaceAxesOnly no fit is made: zero-filled arrays sized to the
    ''' mask are used, so masked-out frequencies become 0.
    ''' </summary>
    Function RemoveMoirePoly(ByVal MoireParameters As MoireParameters, ByVal FreqFilter As FrequencyFilter) As MeasurementComplexF
        Dim FilterMask(,) As Single

        Dim MagnitudeX As Single(,)
        Dim MagnitudeY As Single(,)
        Dim MagnitudeZ As Single(,)
        Dim PolyMagnitudeY As Single(,)
        Dim PolyMagnitudeX As Single(,)
        Dim PolyMagnitudeZ As Single(,)
        Dim MeasurementMagPhase As MeasurementF
        Dim FilterCenterCol As Integer
        Dim FilterCenterRow As Integer
        If MoireParameters Is Nothing Then MoireParameters = New MoireParameters()

        ' The filter's data must match the grid size, or SetMagnitudeRandomPhase returns without
        ' changing anything.
        FilterMask = FreqFilter.Data

        PolyMagnitudeY = Nothing
        PolyMagnitudeX = Nothing
        PolyMagnitudeZ = Nothing

        If Not MoireParameters.ReplaceAxesOnly Then
            ' Get the magnitude only for the MeasurementF object
            MeasurementMagPhase = Magnitude()
            MagnitudeY = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisY)

            ' For now only making the center max value to 1 avoid signs of
            ' very visible wavy lines that do not represent the original image
            'in this case luminance values are not distorted (no banding)
            FilterCenterCol = (MagnitudeY.GetUpperBound(0) + 1) \ 2
            FilterCenterRow = (MagnitudeY.GetUpperBound(1) + 1) \ 2
            MagnitudeY(FilterCenterCol, FilterCenterRow) = 1

            'Get the polynomial fit array for the Y image
            PolyMagnitudeY = MoireFunctions.CreatePolynomialFit(MagnitudeY, MoireParameters)
            'Replace the mask with data from the polynomial fit
            If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                'Repeat for X and Z

                'Set Magnitude values to 1 to exclude from the polynomial fit
                MagnitudeX = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisX)
                MagnitudeX(FilterCenterCol, FilterCenterRow) = 1
                PolyMagnitudeX = MoireFunctions.CreatePolynomialFit(MagnitudeX, MoireParameters)
                'Repeat the process for the Z image
                MagnitudeZ = MeasurementMagPhase.GetTristimulusArrayF(TristimlusType.TrisZ)
                'Set center values to 1 to exclude from the polynomial fit
                MagnitudeZ(FilterCenterCol, FilterCenterRow) = 1
                PolyMagnitudeZ = MoireFunctions.CreatePolynomialFit(MagnitudeZ, MoireParameters)
            End If
        Else
            ' A New Single array is zero-filled, which gives the same effect as the first
            ' overload's zeroing of the fit under ReplaceAxesOnly.
            PolyMagnitudeY = New Single(FilterMask.GetUpperBound(0), FilterMask.GetUpperBound(1)) {}
            If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                PolyMagnitudeX = New Single(FilterMask.GetUpperBound(0), FilterMask.GetUpperBound(1)) {}
                PolyMagnitudeZ = New Single(FilterMask.GetUpperBound(0), FilterMask.GetUpperBound(1)) {}
            End If
        End If

        'Remove the moire lines from the original data
        'And replace with the polynomial data
        SetMagnitudeRandomPhase(PolyMagnitudeY, TristimlusType.TrisY, FilterMask)

        ' Repeat the process for the derived quantities X and Z
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Repeat for X and Z
            'Remove the moire lines from the original data
            'And replace with the polynomial data
            SetMagnitudeRandomPhase(PolyMagnitudeX, TristimlusType.TrisX, FilterMask)
            'Remove the moire lines from the original data
            'And replace with the polynomial data
            SetMagnitudeRandomPhase(PolyMagnitudeZ, TristimlusType.TrisZ, FilterMask)
        End If

        'Repair All four axis because they are not coded in Rt Td Rp Tg form
        MoireFunctions.RepairFrequencyAxis(FreqFilter, Me, TristimlusType.TrisY)
        If Me.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            MoireFunctions.RepairFrequencyAxis(FreqFilter, Me, TristimlusType.TrisX)
            MoireFunctions.RepairFrequencyAxis(FreqFilter, Me, TristimlusType.TrisZ)
        End If

        'Update the member arrays that were repaired or redefined
        SetTristimulusArrays(mComplexPart)
        mMoireRemoved = True

        ' Returns the same instance that was edited, not a copy.
        Return Me
    End Function
    ''' <summary>
    ''' Despite ByRef, FilterMask is not reassigned here. This measurement is changed in place using
    ''' the supplied mask.
    ''' </summary>
    Overloads Function RemoveMoire(ByRef FilterMask As FrequencyFilter) As MeasurementComplexF
        Return RemoveMoirePoly(New MoireParameters(), FilterMask)
    End Function
    ''' <summary>
    ''' Works on a clone that includes its tristimulus arrays, so this measurement is left
    ''' untouched. Nothing parameters give Nothing.
    ''' </summary>
    Overloads Function RemoveMoire(ByRef FilterMask As FrequencyFilter, ByVal MoireParameters As MoireParameters) As MeasurementComplexF
        If MoireParameters Is Nothing Then Return Nothing

        Dim NewMeasurement As MeasurementComplexF = Me.Clone(True)
        Dim Filter As FrequencyFilter = NewMeasurement.RemoveMoire(MoireParameters)

        ' The mask is handed back only when the caller passed a non-Nothing FilterMask. The
        ' clone's DatabaseID is then reset to 0.
        If FilterMask IsNot Nothing Then FilterMask = Filter
        NewMeasurement.DatabaseID = 0

        Return NewMeasurement
    End Function
    ''' <summary>
    ''' Builds the moire mask without changing any data. Nothing parameters are replaced with
    ''' defaults.
    ''' </summary>
    Function MakeMoireFilterMask(ByVal MoireParameters As MoireParameters) As FrequencyFilter
        If MoireParameters Is Nothing Then MoireParameters = New MoireParameters()

        Return MoireFunctions.GetMoireMaskFilter(MoireParameters, Me)

    End Function
    ''' <summary>
    ''' Binarises the Y modulus into a Y-only MeasurementF that shares this measurement's centre and
    ''' scale factors. X and Z are ignored.
    ''' </summary>
    Function MakeBinaryFilterMask() As MeasurementF
        Dim MagData(,) As Single = GetModulus(mDataY)
        Dim BinaryImage As MeasurementF

        MagData = ImageProcessUnSafe.MakeBinary(MagData)
        BinaryImage = New MeasurementF(Nothing, MagData, Nothing)

        BinaryImage.CenterCol = Me.CenterCol
        BinaryImage.CenterRow = Me.CenterRow

        BinaryImage.ScaleFactorCol = Me.ScaleFactorCol
        BinaryImage.ScaleFactorRow = Me.ScaleFactorRow

        Return BinaryImage
    End Function

    ''' <summary>
    ''' New MeasurementF of the moduli. Its arrays are freshly built and do not touch this
    ''' measurement's data.
    ''' </summary>
    Function Magnitude() As MeasurementF
        Return GetMeasurementF(ComplexPart.Modulus)
    End Function
    Function Phase() As MeasurementF
        Return GetMeasurementF(ComplexPart.Argument)
    End Function
    Function RealPart() As MeasurementF
        Return GetMeasurementF(ComplexPart.Re)
    End Function
    Function ImaginaryPart() As MeasurementF
        Return GetMeasurementF(ComplexPart.Im)
    End Function

    ''' <summary>
    ''' Builds a standalone real MeasurementF of the chosen part from new arrays. RealandImaginary
    ''' matches no case, so it yields no arrays and a default term.
    ''' </summary>
    Function GetMeasurementF(Optional ByVal ComplexPart As ComplexPart = Fourier.ComplexPart.Modulus) As MeasurementF
        Dim DataX(,) As Single = Nothing
        Dim DataY(,) As Single = Nothing
        Dim DataZ(,) As Single = Nothing
        Dim NewPhotometricTerm As PhotometricTermType

        Select Case ComplexPart
            Case ComplexPart.Re
                DataX = TakeRealPart(mDataX)
                DataY = TakeRealPart(mDataY)
                DataZ = TakeRealPart(mDataZ)
                NewPhotometricTerm = PhotometricTermType.RealPart
            Case ComplexPart.Im
                DataX = TakeImaginaryPart(mDataX)
                DataY = TakeImaginaryPart(mDataY)
                DataZ = TakeImaginaryPart(mDataZ)
                NewPhotometricTerm = PhotometricTermType.ImaginaryPart
            Case ComplexPart.Modulus
                DataX = GetModulus(mDataX)
                DataY = GetModulus(mDataY)
                DataZ = GetModulus(mDataZ)
                NewPhotometricTerm = PhotometricTermType.Magnitude
            Case ComplexPart.Argument
                DataX = GetPhase(mDataX)
                DataY = GetPhase(mDataY)
                DataZ = GetPhase(mDataZ)
                NewPhotometricTerm = PhotometricTermType.Phase
        End Select

        Dim NewMeasurement As New MeasurementF
        NewMeasurement.Description = Me.Description
        NewMeasurement.PhotometricTerm = NewPhotometricTerm
        ' Gray units and the negative DistanceUnit set next mark this view as non-physical.
        ' FourierTransform later restores a positive unit with Math.Abs.
        NewMeasurement.PhotometricUnit = PhotometricUnitType.Gray

        'When not in complex form distance properties are not physical
        NewMeasurement.DistanceUnit = -1 * System.Math.Abs(DistanceUnit)

        NewMeasurement.CenterCol = Me.CenterCol
        NewMeasurement.CenterRow = Me.CenterRow

        NewMeasurement.ScaleFactorCol = Me.ScaleFactorCol
        NewMeasurement.ScaleFactorRow = Me.ScaleFactorRow

        ' Missing X and Z arrays pass through as Nothing, so a monochromatic source gives a Y-only
        ' MeasurementF.
        NewMeasurement.SetTristimulusArrays(DataX, DataY, DataZ)

        Return NewMeasurement
    End Function

    ''' <summary>
    ''' How RemoveFrequency fills a removed point: with zero, with the mean of its row neighbours,
    ''' with the mean of its column neighbours, or with the mean of those two estimates.
    ''' </summary>
    Enum ReplacementMethod
        ReplaceWithZero
        InterpolateHorizontal
        InterpolateVertical
        InterpolateBoth
    End Enum

End Class
#End Region
