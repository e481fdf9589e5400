Imports SybeRioCS.Fourier

''' <summary>
''' Forward 2-D FFT of an image plane. Execute first brings the plane to a power-of-two size from
''' CalculateFFTSize, by padding or by resampling as PaddingMethod chooses. It then keeps the
''' complex spectrum in Data and the transformed size in NewSize, which InverseFourierTransform
''' needs to undo the padding.
''' </summary>
Public Class FourierTransform
    Inherits ImageProcessBase
    Private mData() As ComplexF
    Private mPaddingMethod As PaddingMethod = PaddingMethod.None
    Private mNewSize As Size
    Public Sub New(ByVal ImgArr(,) As Single, Optional ByVal PaddingMethod As PaddingMethod = PaddingMethod.None)
        Me.mImgArr = ImgArr
        Me.mPaddingMethod = PaddingMethod
        ' With no plane there is nothing to transform, so the object counts as already complete
        ' and Execute leaves Data empty.
        Me.mIsComplete = (ImgArr Is Nothing)
    End Sub

    Public Overrides Sub Execute()
        Me.mIsComplete = False
        If Me.mImgArr Is Nothing Then
            Me.mIsComplete = True
            Me.mData = Nothing
        Else
            Try
                'make sure values are Power of 2 sizes
                Dim ImageSize As Size
                Dim w As Integer, h As Integer
                ImageSize = New Size(Me.mImgArr.GetUpperBound(0) + 1, Me.mImgArr.GetUpperBound(1) + 1)

                ' A 100 × 60 plane gives 128 × 64, so 28 columns and 4 rows must be added.
                Me.mNewSize = CalculateFFTSize(ImageSize)

                If Me.mNewSize <> ImageSize Then
                    w = Me.mNewSize.Width - ImageSize.Width
                    h = Me.mNewSize.Height - ImageSize.Height
                    ' The centred methods split the extra width with the odd pixel on the right:
                    ' 28 gives 14 and 14, 3 gives 1 on the left and 2 on the right. None and
                    ' EndAndMirror put all of it after the last column and row.
                    Select Case Me.mPaddingMethod
                        Case PaddingMethod.None
                            FriendFunctions.PadArray(Me.mImgArr, 0, w, 0, h)
                        Case PaddingMethod.Replication
                            CommonFunctions.PadArrayAndCopy(Me.mImgArr, w \ 2, w - w \ 2, h \ 2, h - h \ 2)
                        Case PaddingMethod.Mirror
                            CommonFunctions.PadArrayAndMirror(Me.mImgArr, w \ 2, w - w \ 2, h \ 2, h - h \ 2)
                        Case PaddingMethod.EndAndMirror
                            CommonFunctions.PadArrayAndMirror(Me.mImgArr, 0, w, 0, h)
                        ' These methods resample the whole plane to the new size instead of adding
                        ' a border, so the inverse must resample it back.
                        Case PaddingMethod.LinearInterpolation, PaddingMethod.Zoom
                            Dim Interp As New Interpolation.Linear
                            Me.mImgArr = Interp.Interpolate(Me.mImgArr, New Size(Me.mNewSize.Width - 1, Me.mNewSize.Height - 1))
                        Case PaddingMethod.CubicSpline
                            Dim Interp As New Interpolation.CubicSpline
                            Me.mImgArr = Interp.Interpolate(Me.mImgArr, New Size(Me.mNewSize.Width - 1, Me.mNewSize.Height - 1))
                    End Select
                End If
                ' The width and height are read again from the plane after padding, so the FFT
                ' gets the padded size.
                w = Me.mImgArr.GetUpperBound(0) + 1
                h = Me.mImgArr.GetUpperBound(1) + 1
                Me.mData = Fourier.ForwardFFT(ImgArr, w, h)
                Me.mIsComplete = True
            Catch ex As Exception
                Me.mData = Nothing
                Me.mIsComplete = True
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each side becomes the next power of two at or above it: log2 of 100 is about 6.64, rounded
    ''' up to 7, giving 128. A side that is already a power of two stays the same.
    ''' </summary>
    Public Shared Function CalculateFFTSize(ByVal OriginalSize As Size) As Size
        Dim NewSize As New Size(2 ^ Math.Ceiling(Math.Log(OriginalSize.Width, 2)), 2 ^ Math.Ceiling(Math.Log(OriginalSize.Height, 2)))
        ' Guards the result so it is never smaller than the original on either side.
        If NewSize.Width < OriginalSize.Width Or NewSize.Height < OriginalSize.Height Then
            NewSize = New Size(Math.Max(NewSize.Width, OriginalSize.Width), Math.Max(NewSize.Height, OriginalSize.Height))
        End If
        Return NewSize
    End Function

    Public ReadOnly Property Data() As ComplexF()
        Get
            Return Me.mData
        End Get
    End Property

    Public Property PaddingMethod() As PaddingMethod
        Get
            Return Me.mPaddingMethod
        End Get
        Set(ByVal value As PaddingMethod)
            Me.mPaddingMethod = value
        End Set
    End Property

    Public ReadOnly Property NewSize() As Size
        Get
            Return Me.mNewSize
        End Get
    End Property
End Class

''' <summary>
''' Runs the backward 2-D FFT and turns the result back into an image plane. The plane is cut or
''' resampled back to OriginalSize only when PaddingMethod and OriginalSize are the ones
''' FourierTransform used. NbrCols and NbrRows give the transformed size, as
''' FourierTransform.NewSize reports it.
''' </summary>
Public Class InverseFourierTransform
    Inherits ImageProcessBase
    Private mData() As ComplexF
    Private mNbrCols As Integer
    Private mNbrRows As Integer
    Private mOriginalSize As Size
    Private mPaddingMethod As PaddingMethod
    Public Sub New(ByVal Data() As ComplexF, ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal OriginalSize As Size, ByVal PaddingMethod As PaddingMethod)
        Me.mData = Data
        Me.mNbrCols = NbrCols
        Me.mNbrRows = NbrRows
        Me.mOriginalSize = OriginalSize
        Me.mPaddingMethod = PaddingMethod
        Me.mIsComplete = (Data Is Nothing)
    End Sub

    Public Overrides Sub Execute()
        Me.mIsComplete = False
        If Me.mData Is Nothing Then
            Me.mIsComplete = True
            Me.mImgArr = Nothing
        Else
            Try
                ' The spectrum comes back in the transformed size, NbrCols × NbrRows; only its
                ' real part is kept.
                Me.mImgArr = Me.TakeRealPart(Fourier.BackwardFFT(Me.mData, Me.mNbrCols, Me.mNbrRows))
                Dim CurSize As New Size(Me.mNbrCols, Me.mNbrRows)
                If CurSize <> Me.mOriginalSize Then
                    Select Case Me.mPaddingMethod
                        Case PaddingMethod.None, PaddingMethod.EndAndMirror
                            ' The padding sat after the image, so the crop starts at the origin.
                            ' The rectangle is one smaller than OriginalSize because CropOut keeps
                            ' columns up to and including Right, so exactly OriginalSize pixels
                            ' remain.
                            FriendFunctions.CropArraySingle(Me.mImgArr, New Rectangle(0, 0, Me.mOriginalSize.Width - 1, Me.mOriginalSize.Height - 1))
                        Case PaddingMethod.Replication, PaddingMethod.Mirror
                            ' The offset (NbrCols − original width) \ 2 equals the forward left
                            ' padding w \ 2: 100 columns inside 128 gives an offset of 14.
                            FriendFunctions.CropArraySingle(Me.mImgArr, New Rectangle((Me.mNbrCols - Me.mOriginalSize.Width) \ 2, (Me.mNbrRows - Me.mOriginalSize.Height) \ 2, Me.mOriginalSize.Width - 1, Me.mOriginalSize.Height - 1))
                        Case PaddingMethod.LinearInterpolation, PaddingMethod.Zoom
                            Dim Interp As New Interpolation.Linear
                            Me.mImgArr = Interp.Interpolate(Me.mImgArr, New Size(Me.mOriginalSize.Width - 1, Me.mOriginalSize.Height - 1))
                        Case PaddingMethod.CubicSpline
                            Dim Interp As New Interpolation.CubicSpline
                            Me.mImgArr = Interp.Interpolate(Me.mImgArr, New Size(Me.mOriginalSize.Width - 1, Me.mOriginalSize.Height - 1))
                    End Select
                End If

                Me.mIsComplete = True
            Catch ex As Exception
                Me.mImgArr = Nothing
                Me.mIsComplete = True
                Throw
            End Try
        End If
    End Sub

    Public Property Data() As ComplexF()
        Get
            Return Me.mData
        End Get
        Set(ByVal value As ComplexF())
            Me.mData = value
        End Set
    End Property

    ''' <summary>
    ''' Data is row after row: element k is row k \ NbrCols, column k Mod NbrCols. With 4 columns, k
    ''' = 9 goes to column 1 of row 2. The imaginary parts are dropped.
    ''' </summary>
    Private Function TakeRealPart(ByRef Data() As ComplexF) As Single(,)
        If Data Is Nothing Then Return Nothing
        Dim arr(Me.mNbrCols - 1, Me.mNbrRows - 1) As Single
        Dim k As Integer = 0
        For i As Integer = 0 To Me.mNbrRows - 1
            For j As Integer = 0 To Me.mNbrCols - 1
                arr(j, i) = Data(k).Re
                k += 1
            Next
        Next
        Return arr
    End Function
End Class
