Option Strict On
Option Explicit On

Imports RawMemory = System.Runtime.CompilerServices.Unsafe

''' <summary>
''' Raw image handles: an image block of 16-bit pixels with its ImageType header, known to callers
''' only by an Integer handle. Handles count from 1, so 0 and below never name an image. The pixels
''' are copied to and from the caller's 2-D array starting at the element passed by reference (its
''' first element), PelCols times PelRows words in the array's own memory order; the signed ("New")
''' and unsigned entry points copy the same 16-bit words unchanged. Every function returns 0 on
''' success and a negative code otherwise.
''' </summary>
Public NotInheritable Class RiImage20NoLead

    ''' <summary>The header kept with each image.</summary>
    Public Structure ImageType
        Public PelCols As Integer
        Public PelRows As Integer
        Public BinHoriz As Short
        Public BinVert As Short
        Public CenterCol As Single
        Public CenterRow As Single
        ''' <summary>Exposure; a negative value is in thousandths (-250 for 0.25).</summary>
        Public Exposure As Integer
        Public LuxPerGray As Single
        Public PelsPerMeterX As Single
        Public PelsPerMeterY As Single
        Public SourceDistance As Single
        Public MaxPelValue As Single
        Public CenterPelValue As Single
        Public TotalPelValue As Double
    End Structure

    Public Const RI_OK As Integer = 0
    Public Const RI_INVALID_HANDLE As Integer = -1
    Public Const RI_INVALID_SIZE As Integer = -2

    Private Class ImageBlock
        Public Info As ImageType
        Public Pixels() As UShort
    End Class

    Private Shared ReadOnly mImages As New Dictionary(Of Integer, ImageBlock)
    Private Shared mLastHandle As Integer

    Private Sub New()
    End Sub

    ''' <summary>Copies the header of image hImage into ImageInfo.</summary>
    Public Shared Function riGetImageInfo(ByRef ImageInfo As ImageType, ByVal hImage As Integer) As Integer
        Dim block As ImageBlock = Nothing
        If Not TryGetBlock(hImage, block) Then Return RI_INVALID_HANDLE
        ImageInfo = block.Info
        Return RI_OK
    End Function

    ''' <summary>Copies the pixels of hImage into the unsigned array whose first element is passed.</summary>
    Public Shared Function riHandleToShortSafeArray(ByVal hImage As Integer, ByRef FirstElement As UShort) As Integer
        Dim block As ImageBlock = Nothing
        If Not TryGetBlock(hImage, block) Then Return RI_INVALID_HANDLE
        If block.Pixels.Length > 0 Then
            RawMemory.CopyBlockUnaligned(RawMemory.As(Of UShort, Byte)(FirstElement), RawMemory.As(Of UShort, Byte)(block.Pixels(0)), CUInt(block.Pixels.Length * 2))
        End If
        Return RI_OK
    End Function

    ''' <summary>Copies the pixels of hImage into the signed array whose first element is passed.</summary>
    Public Shared Function riHandleToShortSafeArrayNew(ByVal hImage As Integer, ByRef FirstElement As Short) As Integer
        Return riHandleToShortSafeArray(hImage, RawMemory.As(Of Short, UShort)(FirstElement))
    End Function

    ''' <summary>
    ''' Makes a new image from ImageInfo and ImageInfo.PelCols times PelRows unsigned pixels starting
    ''' at FirstElement, and returns its handle in hImage.
    ''' </summary>
    Public Shared Function riShortSafeArrayToHandle2(ByRef hImage As Integer, ByVal ImageInfo As ImageType, ByRef FirstElement As UShort) As Integer
        If ImageInfo.PelCols < 0 OrElse ImageInfo.PelRows < 0 Then Return RI_INVALID_SIZE
        Dim block As New ImageBlock
        block.Info = ImageInfo
        ReDim block.Pixels(ImageInfo.PelCols * ImageInfo.PelRows - 1)
        If block.Pixels.Length > 0 Then
            RawMemory.CopyBlockUnaligned(RawMemory.As(Of UShort, Byte)(block.Pixels(0)), RawMemory.As(Of UShort, Byte)(FirstElement), CUInt(block.Pixels.Length * 2))
        End If
        SyncLock mImages
            mLastHandle += 1
            hImage = mLastHandle
            mImages.Add(hImage, block)
        End SyncLock
        Return RI_OK
    End Function

    ''' <summary>As riShortSafeArrayToHandle2, from a signed array.</summary>
    Public Shared Function riShortSafeArrayToHandleNew(ByRef hImage As Integer, ByVal ImageInfo As ImageType, ByRef FirstElement As Short) As Integer
        Return riShortSafeArrayToHandle2(hImage, ImageInfo, RawMemory.As(Of Short, UShort)(FirstElement))
    End Function

    ''' <summary>Frees the image; its handle names nothing afterwards.</summary>
    Public Shared Function riImageFree(ByVal hImage As Integer) As Integer
        SyncLock mImages
            Return If(mImages.Remove(hImage), RI_OK, RI_INVALID_HANDLE)
        End SyncLock
    End Function

    Private Shared Function TryGetBlock(ByVal hImage As Integer, ByRef block As ImageBlock) As Boolean
        SyncLock mImages
            Return mImages.TryGetValue(hImage, block)
        End SyncLock
    End Function
End Class
