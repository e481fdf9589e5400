' Writes a ray set as a little-endian integer ray file in two stages. protWriteRayFile copies the
' rays into a temporary file of 120-byte generic records ended by a NaN marker.
' CovertToIntegerFormat reads that file once for the position ranges, the peak flux and the
' usable-ray count, then sets the conversion-factor fields. It reads the file again to normalize
' directions and write integer records after the INTRAY2 header in BinaryWriter's native order,
' then deletes the temporary file.
Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports System.io
Imports SybeRio
Public Class RayWriterBinaryIntegerWindows
    Inherits RayWriterBase

    ''' <summary>
    ''' These are set between the two passes and used only by createIntegers in the second pass.
    ''' </summary>
    Private ConvFactorDir As Double
    Private ConvFactorPos As Double
    Private ConvFactorInt As Double

    ''' <summary>
    ''' Raised once per ray in each pass with the percentage of the temporary file read.
    ''' </summary>
    Public Event RayStatusEventConversion As RayStatusEventConversionEventHandler
    Public Delegate Sub RayStatusEventConversionEventHandler(ByVal PercentComplete As Integer)


    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
        Dim TempFileName As String
        ' The temporary file is the output's base name plus "_temp.tmp", in the output's folder.
        TempFileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(mOutputFileName), System.IO.Path.GetFileNameWithoutExtension(mOutputFileName) & "_temp.tmp")

        With raySetSource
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
                ' Success needs at least one ray read and no cancel. The marker and the conversion
                ' still follow a cancel, using the rays written so far.
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested
                ' The end marker the conversion's reader stops at.
                bw.Write(Double.NaN)
                bw.Flush()
                bw.Close()
            End Using
        End With

        'Perform the conversion to 16/32 bit integers (copy from temporary file)
        Me.CovertToIntegerFormat(TempFileName, raySetSource.RaySetInfo.rayColorType, raySetSource.RaySetInfo.sourceRSMFileName)

        'Temporary file may be deleted here
    End Sub

    Private Sub CovertToIntegerFormat(ByVal TempFileName As String, ByVal rayColorType As RayEngine.RayColorTypeEnum, ByVal sourceRSMFileName As String)
        Dim RayToWrite As Ray
        Dim RayInt As RayInteger
        ' These start at Decimal's range as Doubles, so the first ray replaces them. If the file
        ' is empty they stay there, and the RayCount test below falls back to a factor of 1.
        Dim MinXPos As Double = Decimal.MaxValue, MinYPos As Double = Decimal.MaxValue, MinZPos As Double = Decimal.MaxValue
        Dim MaxXPos As Double = Decimal.MinValue, MaxYPos As Double = Decimal.MinValue, MaxZPos As Double = Decimal.MinValue
        Dim MaxFlux As Double = 0

        ' Integer division by the 120-byte record, which drops the 8-byte end marker. Example: a
        ' 12008-byte temporary file gives 100.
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
                        ' pass, so the header count matches the records written.
                        If Math.Sqrt(.mCosX * .mCosX + .mCosY * .mCosY + .mCosZ * .mCosZ) = 0 Then RayCount -= 1

                    End With

                    ' At 3000 of 12008 bytes this reports 24.
                    RaiseEvent RayStatusEventConversion(fs.Position * 100 \ fs.Length)
                Loop
                br.Close()
            End Using
        End Using

        ' The largest coordinate (of X, Y and Z) maps to Int32.MaxValue, a direction cosine of 1
        ' to Int32.MaxValue and the largest flux to Int16.MaxValue.
        Dim MaxAbsPos As Double = Math.Max(Math.Max(Math.Max(Math.Abs(MinXPos), Math.Abs(MaxXPos)), Math.Max(Math.Abs(MinYPos), Math.Abs(MaxYPos))), Math.Max(Math.Abs(MinZPos), Math.Abs(MaxZPos)))
        ' A largest coordinate of 2 gives 1073741823.5, so a position of 2 maps to Int32.MaxValue.
        ConvFactorPos = If(MaxAbsPos > 0 AndAlso RayCount > 0, Integer.MaxValue / MaxAbsPos, 1.0)
        ConvFactorDir = Integer.MaxValue
        ' A peak flux of 0.25 gives 131068.
        ConvFactorInt = If(MaxFlux > 0, Short.MaxValue / MaxFlux, 1.0)

        'Use the second pass write values to a new binary file
        Using ioStream As New FileStream(mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.None, 8192)
            ' The ASCII encoding governs every string written through this writer.
            Dim bw As New BinaryWriter(ioStream, System.Text.Encoding.ASCII)

            'Write header info
            bw.Write("INTRAY2" & Chr(0))
            ' The tag written just above has a one-byte length prefix from
            ' BinaryWriter.Write(String) before its eight characters. The integers and Singles
            ' that follow go out little-endian.
            bw.Write(RayCount)
            bw.Write(My.Resources.ResourceManager.GetObject("NPInstr"))
            bw.Write(CSng(MinXPos))
            bw.Write(CSng(MaxXPos))
            bw.Write(0) 'FuncValid = 0
            bw.Write(CSng(MinYPos))
            bw.Write(CSng(MaxYPos))
            ' The name also gets BinaryWriter's length prefix rather than a terminator, and the
            ' next line adds one zero byte.
            bw.Write(sourceRSMFileName)
            bw.Write(New Byte) 'Padding after rsm file
            bw.Write(My.Resources.ResourceManager.GetObject("NPSur"))
            bw.Write(My.Resources.ResourceManager.GetObject("NPSur"))
            bw.Write(0) 'Padding
            ' 0.0 is a Double literal, so the time field takes eight bytes.
            bw.Write(0.0) 'Time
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
                            ' Skipping a zero direction keeps the record count equal to the
                            ' header's RayCount.
                            If (magnitude = 0) Then
                                Continue Do 'This ray is trash
                            End If
                            ' Directions off unit length by more than 1e-4 are divided by their
                            ' length, so (0, 0, 2) becomes (0, 0, 1).
                            If (System.Math.Abs(1.0 - magnitude) > 0.0001) Then
                                .mCosX /= magnitude
                                .mCosY /= magnitude
                                .mCosZ /= magnitude
                            End If

                        End With
#End Region

                        RayInt = RayToWrite.createIntegers(ConvFactorPos, ConvFactorDir, ConvFactorInt)

                        'Write the data
                        bw.Write(RayInt.XPos)
                        bw.Write(RayInt.YPos)
                        bw.Write(RayInt.ZPos)
                        bw.Write(RayInt.XDir)
                        bw.Write(RayInt.YDir)
                        bw.Write(RayInt.ZDir)
                        ' Each record is the scaled position and direction integers followed by
                        ' the scaled flux, all in BinaryWriter's little-endian order.
                        bw.Write(RayInt.Flux)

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
            ' A failed delete is swallowed and leaves the temporary file in the output folder.
            IO.File.Delete(TempFileName)

        Catch ex As Exception
            'Ignore this error for now
        End Try
    End Sub

End Class
