' Writes a ray set as a big-endian integer ray file in two stages. protWriteRayFile copies each
' ray into a temporary file of 120-byte generic records ended by a NaN marker.
' CovertToIntegerFormat then reads that file twice. The first pass finds the position ranges, the
' peak flux and the usable-ray count, and the conversion-factor fields are set from them. The
' second pass normalizes directions, scales each ray to integers and writes it after an INTRAY2
' header, with multi-byte values byte-reversed through FlipIntBytes and FlipShortBytes, before the
' temporary file is deleted.
Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports System.io
Imports System.Runtime.InteropServices
Imports SybeRio

Friend Class RayWriterBinaryIntegerUnix
    Inherits RayWriterBase

    ''' <summary>
    ''' These scale Doubles to the integer fields. They are set after the first pass, read by
    ''' createIntegers in the second, and hold only for the current conversion.
    ''' </summary>
    Private ConvFactorDir As Double
    Private ConvFactorPos As Double
    Private ConvFactorInt As Double

    ''' <summary>
    ''' Raised once per ray in both conversion passes with the percentage of the temporary file
    ''' read, so listeners see 0 to 100 twice.
    ''' </summary>
    Public Event RayStatusEventConversion As RayStatusEventConversionEventHandler
    Public Delegate Sub RayStatusEventConversionEventHandler(ByVal PercentComplete As Integer)


    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)

        Dim TempFileName As String
        ' The temporary file sits beside the output: for rays.bin it is rays_temp.tmp in the same
        ' folder.
        TempFileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(mOutputFileName), System.IO.Path.GetFileNameWithoutExtension(mOutputFileName) & "_temp.tmp")

        With raySetSource
            ' FileMode.Create truncates any temporary file left by an earlier run.
            Using fs As New FileStream(TempFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteGenericRayBinary(bw, ray, .RaySetInfo.rayColorType)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation


                Loop
                ' Success needs at least one ray read and no cancel. A cancel still leaves the end
                ' marker, and the conversion below still runs on the rays written so far.
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested
                ' The end marker the conversion's reader stops at.
                bw.Write(Double.NaN)
                bw.Flush()
                bw.Close()
            End Using  'fs
        End With

        'Perform the conversion to 16/32 bit integers (copy from temporary file)
        Me.CovertToIntegerFormat(TempFileName, raySetSource.RaySetInfo.rayColorType, raySetSource.RaySetInfo.sourceRSMFileName)

        'Temporary file may be deleted here
    End Sub

    Private Sub CovertToIntegerFormat(ByVal TempFileName As String, ByVal rayColorType As RayEngine.RayColorTypeEnum, ByVal sourceRSMFileName As String)
        Dim RayToWrite As Ray
        Dim RayInt As RayInteger
        ' These start at Decimal's range converted to Double, so the first ray's positions replace
        ' them. An empty file leaves them unchanged, which the RayCount test in the position
        ' factor handles.
        Dim MinXPos As Double = Decimal.MaxValue, MinYPos As Double = Decimal.MaxValue, MinZPos As Double = Decimal.MaxValue
        Dim MaxXPos As Double = Decimal.MinValue, MaxYPos As Double = Decimal.MinValue, MaxZPos As Double = Decimal.MinValue
        ' Peak flux is taken by absolute value, so negative fluxes also set the scale.
        Dim MaxFlux As Double = 0

        ' Taken from the file size before conversion; the first pass takes off the rays later
        ' skipped for a zero direction. Each record is 120 bytes; the integer division drops the
        ' 8-byte end marker.
        Dim RayCount As Integer = Convert.ToInt32((New FileInfo(TempFileName).Length) \ 120)

        'First pass to get the min/max positions
        Using fs As New FileStream(TempFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            Using br As New BinaryReader(fs)
                Do
                    RayToWrite = RayWriterBase.ReadGenericRayBinary(br, rayColorType)
                    If (RayToWrite Is Nothing) Then
                        Exit Do
                    End If
                    With RayToWrite
                        MinXPos = Math.Min(MinXPos, .mXPosition)
                        MinYPos = Math.Min(MinYPos, .mYPosition)
                        MinZPos = Math.Min(MinZPos, .mZPosition)

                        MaxXPos = Math.Max(MaxXPos, .mXPosition)
                        MaxYPos = Math.Max(MaxYPos, .mYPosition)
                        MaxZPos = Math.Max(MaxZPos, .mZPosition)
                        MaxFlux = Math.Max(MaxFlux, Math.Abs(.mFlux))
                        ' Zero-length directions are counted out here and skipped in the second
                        ' pass, so the header count matches the records actually written.
                        If Math.Sqrt(.mCosX * .mCosX + .mCosY * .mCosY + .mCosZ * .mCosZ) = 0 Then RayCount -= 1

                    End With

                    ' This uses Long arithmetic: at 6000 of 12008 bytes it reports 49.
                    RaiseEvent RayStatusEventConversion(fs.Position * 100 \ fs.Length)
                Loop
                br.Close()
            End Using
        End Using

        ' The largest coordinate (of X, Y and Z) maps to Int32.MaxValue, a direction cosine of 1
        ' to Int32.MaxValue and the largest flux to Int16.MaxValue.
        Dim MaxAbsPos As Double = Math.Max(Math.Max(Math.Max(Math.Abs(MinXPos), Math.Abs(MaxXPos)), Math.Max(Math.Abs(MinYPos), Math.Abs(MaxYPos))), Math.Max(Math.Abs(MinZPos), Math.Abs(MaxZPos)))
        ' A largest coordinate of 0.5 gives 4294967294, so 0.5 maps to Int32.MaxValue. With no
        ' usable rays, or every position at zero, the factor is 1.
        ConvFactorPos = If(MaxAbsPos > 0 AndAlso RayCount > 0, Integer.MaxValue / MaxAbsPos, 1.0)
        ConvFactorDir = Integer.MaxValue
        ' A peak flux of 2 gives 16383.5, so that ray's flux maps to Short.MaxValue.
        ConvFactorInt = If(MaxFlux > 0, Short.MaxValue / MaxFlux, 1.0)

        'Use the second pass write values to a new binary file
        Using ioStream As New FileStream(mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.None, 8192)
            Dim bw As New BinaryWriter(ioStream)

            'Write header info
            Me.WriteCStringNoTerm(bw, "INTRAY2" & Chr(0), 8)
            ' This follows the eight raw tag bytes, which carry no length prefix. The count is
            ' byte-reversed, so 100 goes out as bytes 00 00 00 64.
            bw.Write(FlipIntBytes(RayCount))
            bw.Write(FlipShortBytes(My.Resources.ResourceManager.GetObject("NPInstr")))

            Dim tMinXPos As Single = CSng(MinXPos)
            ' A Single is written by reinterpreting its bits as an Int32 and reversing those four
            ' bytes, which gives the big-endian float.
            bw.Write(FlipIntBytes(BitConverter.ToInt32(BitConverter.GetBytes(tMinXPos), 0)))
            Dim tMaxXPos As Single = CSng(MaxXPos)
            bw.Write(FlipIntBytes(BitConverter.ToInt32(BitConverter.GetBytes(tMaxXPos), 0)))
            bw.Write(FlipIntBytes(0)) 'FuncValid = 0
            Dim tMinYPos As Single = CSng(MinYPos)
            bw.Write(FlipIntBytes(BitConverter.ToInt32(BitConverter.GetBytes(tMinYPos), 0)))
            Dim tMaxYPos As Single = CSng(MaxYPos)
            bw.Write(FlipIntBytes(BitConverter.ToInt32(BitConverter.GetBytes(tMaxYPos), 0)))
            ' The name goes out as one byte per character plus a zero terminator, and the next
            ' line adds one more zero byte.
            Me.WriteCString(bw, sourceRSMFileName)
            ioStream.WriteByte(0) 'Padding after rsm file
            bw.Write(FlipShortBytes(My.Resources.ResourceManager.GetObject("NPSur")))
            bw.Write(FlipShortBytes(My.Resources.ResourceManager.GetObject("NPSur")))
            bw.Write(0) 'Padding
            bw.Write(0.0!) 'Time
            bw.Write(0) 'Pad at end of header
            'Done with header.

            Using fs As New FileStream(TempFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                Using br As New BinaryReader(fs)
                    Do
                        RayToWrite = RayWriterBase.ReadGenericRayBinary(br, rayColorType)
                        If (RayToWrite Is Nothing) Then
                            Exit Do
                        End If

#Region "Stuff to move when creating binary"
                        With RayToWrite
                            'Make sure ray direction is normalized.
                            Dim magnitude As Double = Math.Sqrt(.mCosX * .mCosX + .mCosY * .mCosY + .mCosZ * .mCosZ)
                            ' A zero direction cannot be normalized. Skipping it keeps the record
                            ' count equal to the RayCount written in the header.
                            If (magnitude = 0) Then
                                Continue Do 'This ray is trash
                            End If
                            ' Only directions off unit length by more than 1e-4 are rescaled:
                            ' (0.6, 0.8, 0.1) has length about 1.005 and becomes about (0.597,
                            ' 0.796, 0.0995).
                            If (System.Math.Abs(1.0 - magnitude) > 0.0001) Then
                                .mCosX /= magnitude
                                .mCosY /= magnitude
                                .mCosZ /= magnitude
                            End If

                        End With
#End Region

                        ' Positions, directions and flux are scaled with the factors set after the
                        ' first pass.
                        RayInt = RayToWrite.createIntegers(ConvFactorPos, ConvFactorDir, ConvFactorInt)

                        'Write the data
                        bw.Write(FlipIntBytes(RayInt.XPos))
                        bw.Write(FlipIntBytes(RayInt.YPos))
                        bw.Write(FlipIntBytes(RayInt.ZPos))
                        bw.Write(FlipIntBytes(RayInt.XDir))
                        bw.Write(FlipIntBytes(RayInt.YDir))
                        bw.Write(FlipIntBytes(RayInt.ZDir))
                        ' Each record is six byte-reversed Int32 values followed by the two bytes
                        ' from FlipShortBytes, 26 bytes in all.
                        bw.Write(FlipShortBytes(RayInt.Flux))

                        RaiseEvent RayStatusEventConversion(fs.Position * 100 \ fs.Length)
                    Loop
                    br.Close()
                End Using
            End Using

            bw.Flush()
            ioStream.Close()
        End Using


        'Delete the temporary file
        Try
            ' A failed delete is swallowed and leaves the temporary file beside the output.
            IO.File.Delete(TempFileName)

        Catch ex As Exception
            'Ignore this error for now
        End Try
    End Sub

    ''' <summary>
    ''' Writes one byte per character with no terminator.
    ''' </summary>
    Private Sub WriteCStringNoTerm(ByRef bw As BinaryWriter, ByVal myString As String, Optional ByVal length As Integer = -1)
        Dim charByte As Byte
        Dim sI As Integer

        For sI = 1 To myString.Length
            charByte = CType(Asc(myString.Substring(sI - 1, 1)), Byte)
            bw.Write(charByte)
        Next sI

    End Sub

    Private Sub WriteCString(ByRef bw As BinaryWriter, ByVal myString As String)
        Dim charByte As Byte
        Dim sI As Integer

        For sI = 1 To myString.Length
            charByte = CType(Asc(myString.Substring(sI - 1, 1)), Byte)
            bw.Write(charByte)
        Next sI
        ' Writes the zero terminator.
        bw.Write(CType(0, Byte))
    End Sub

    ''' <summary>
    ''' Swaps the two bytes, so 0x0102 becomes 0x0201.
    ''' </summary>
    Private Function FlipShortBytes(ByVal ShortValue As Short) As Short
        Dim tByteArr() As Byte
        tByteArr = BitConverter.GetBytes(ShortValue)
        Return BitConverter.ToInt16(New Byte() {tByteArr(1), tByteArr(0)}, 0)
    End Function

    ''' <summary>
    ''' Reverses BitConverter's machine byte order. On a little-endian machine the BinaryWriter then
    ''' stores the value big-endian; for example, 1 becomes 16777216.
    ''' </summary>
    Private Function FlipIntBytes(ByVal IntValue As Integer) As Integer
        Dim tByteArr() As Byte
        tByteArr = BitConverter.GetBytes(IntValue)
        Return BitConverter.ToInt32(New Byte() {tByteArr(3), tByteArr(2), tByteArr(1), tByteArr(0)}, 0)
    End Function
End Class
