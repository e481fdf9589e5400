' Builds a pair of shared lookup tables: one maps the 256 byte codes to short values spread from 0
' to 32767, the other maps every short from 0 to 32767 back to the nearest byte code. Together
' they let 15-bit values be stored in one byte and expanded again.
Imports System

''' <summary>
''' Class for handling the compression
''' </summary>
''' <remarks></remarks>
Public Class Compression8Bit

#Region "FIELDS"

    ''' <summary>
    ''' Shared initializers run in declaration order, so the decompression table must be declared
    ''' first: getCompress8BitShortToByte reads mDecompress8BitByteToShort directly.
    ''' </summary>
    Private Shared mDecompress8BitByteToShort() As Short = getDecompress8BitByteToShort()
    Private Shared mCompress8BitShortToByte() As Byte = getCompress8BitShortToByte()

#End Region

#Region "PARAMETERS"

    Public Shared ReadOnly Property decompress8BitByteToShort() As Short()
        Get
            Return mDecompress8BitByteToShort
        End Get
    End Property

    Public Shared ReadOnly Property compress8BitShortToByte() As Byte()
        Get
            Return mCompress8BitShortToByte
        End Get
    End Property

#End Region

#Region "METHODES"

    ''' <summary>
    ''' make the decompression table (byte -> short)
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function getDecompress8BitByteToShort() As Short()
        Dim factor As Double
        Dim X As Double

        Dim decompress8BitByteToShort(255) As Short
        Dim logBase As Double = Math.Sqrt(2)
        Dim Y As Double = 0.98
        Dim decompressBelowMaxGray As Double = 0
        Dim norm As Boolean = False
        For N As Integer = 0 To 255
            If N = 0 Then
                decompress8BitByteToShort(N) = 0
                decompressBelowMaxGray = 1
            Else
                X = decompressBelowMaxGray
                If Not norm Then
                    decompressBelowMaxGray = logBase ^ (N * Y ^ N)
                    ' Entries follow sqrt(2)^(N*0.98^N) until that curve's step ratio falls below
                    ' factor, the fixed ratio that carries X to 32767 in the remaining 256-N
                    ' steps. From then on each entry is X*factor, so entry 255 ends at 32767. For
                    ' N=1 and X=1, the curve gives about 1.40 against a factor near 1.04, so the
                    ' curve continues.
                    factor = 10 ^ (Math.Log10(32767 / X) / (255 - N + 1))
                    If decompressBelowMaxGray / X < factor Then
                        norm = True
                    End If
                End If
                If norm Then
                    decompressBelowMaxGray = X * factor
                End If
                decompress8BitByteToShort(N) = decompressBelowMaxGray
            End If
        Next
        Return decompress8BitByteToShort
    End Function

    ''' <summary>
    ''' Make the compression table (short -> byte)
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function getCompress8BitShortToByte() As Byte()
        Dim i As Integer
        Dim compress8BitShortToByte(32767) As Byte
        i = 0
        For S As Integer = 0 To 32767
            ' The loop walks i upward together with S, so the table must not decrease. S goes to
            ' the nearer of entries i and i+1, and a tie goes to i: with entries 100 and 110,
            ' S=105 gives i and S=106 gives i+1.
            If CShort(S) = mDecompress8BitByteToShort(i) Then
                compress8BitShortToByte(S) = i
            ElseIf CShort(S) = mDecompress8BitByteToShort(i + 1) Then
                i += 1
                compress8BitShortToByte(S) = i
            ElseIf CShort(S) <= mDecompress8BitByteToShort(i) + (mDecompress8BitByteToShort(i + 1) - mDecompress8BitByteToShort(i)) / 2 Then
                compress8BitShortToByte(S) = i
            Else
                compress8BitShortToByte(S) = i + 1
            End If
        Next
        Return compress8BitShortToByte
    End Function

#End Region

End Class
