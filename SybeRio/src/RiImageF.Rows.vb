''' <summary>
''' Pixels read from the bytes a database keeps an image in.
''' </summary>
Partial Public Class RiImageF

    ''' <summary>
    ''' Fills rows FirstRow to LastRow from Data, which holds them one after the other, each pixel
    ''' a 4-byte Single.
    ''' </summary>
    Public Sub ReadRows(ByVal FirstRow As Integer, ByVal LastRow As Integer, ByVal Data As Byte())
        Dim cols As Integer = mImageArray.GetLength(0)
        For row As Integer = FirstRow To LastRow
            For col As Integer = 0 To cols - 1
                mImageArray(col, row) = BitConverter.ToSingle(Data, ((row - FirstRow) * cols + col) * 4)
            Next
        Next
    End Sub

End Class
