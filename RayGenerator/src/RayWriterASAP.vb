Option Explicit On

Imports SybeRio
Imports System.io

Public Class RayWriterASAP
    Inherits RayWriterBase

    ''' <summary>
    ''' The ray set's distance unit in metres, set by the header: positions are written in mm.
    ''' </summary>
    Private mSourceUnitScaleFactor As Double = 1.0
    ''' <summary>
    ''' Bytes of the header; the ray count sits at byte 80.
    ''' </summary>
    Private Const HeaderLength As Integer = 100
    Private Const RecordLength As Integer = 52


    ''' <summary>
    ''' The header goes first, then one record per ray the source yields. Rays rejected by the
    ''' filter in WriteASAPRay leave no record.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                'Write the header information
                WriteHeaderASAPBinary(fs, .RaySetInfo)

                Dim ray As Ray
                ' Stays 0 when the source yields no rays, which makes the export report
                ' failure.
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteASAPRay(bw, ray, .RaySetInfo.rayColorType)
                    ' Checked after the current ray is written, so a cancelled file still
                    ' holds that ray.
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                ' The header's ray count becomes the number of records written.
                bw.Flush()
                Dim written As Integer = CInt((fs.Length - HeaderLength) \ RecordLength)
                fs.Position = 80
                bw.Write(written)
                bw.Close()
            End Using
        End With

    End Sub

    Private Sub WriteASAPRay(ByVal bw As BinaryWriter, ByVal myRay As Ray, ByVal rayColorType As RayEngine.RayColorTypeEnum)
        ' Only active rays with positive flux and a direction length between 0.96 and 1.04 are
        ' written. Example: (0.6, 0.8, 0) has length 1 and is kept; (0.5, 0.5, 0) has length
        ' about 0.71 and is dropped.
        If (myRay.mActive AndAlso myRay.mFlux > 0 AndAlso _
            Math.Sqrt(myRay.mCosX ^ 2 + myRay.mCosY ^ 2 + myRay.mCosZ ^ 2) > 0.96 AndAlso _
            Math.Sqrt(myRay.mCosX ^ 2 + myRay.mCosY ^ 2 + myRay.mCosZ ^ 2) < 1.04) Then

            'Position in mm
            'copy all the source ray information into the ASAP ray

            bw.Write(CSng(myRay.mXPosition * mSourceUnitScaleFactor * 1000.0)) 'x position in mm
            bw.Write(CSng(myRay.mYPosition * mSourceUnitScaleFactor * 1000.0)) 'y position in mm
            bw.Write(CSng(myRay.mZPosition * mSourceUnitScaleFactor * 1000.0)) 'z position in mm

            bw.Write(CSng(myRay.mCosX)) 'X direction
            bw.Write(CSng(myRay.mCosY)) 'Y direction
            bw.Write(CSng(myRay.mCosZ)) 'Z direction

            bw.Write(CSng(myRay.mFlux * WavelengthScaleFactor))

            ' The ray's own wavelength where its colour type has one, else the fixed 590 nm.
            If (CarriesWavelength(rayColorType)) Then
                bw.Write(CSng(myRay.mWavelength_nm))
            Else
                bw.Write(CSng(590)) 'wavelength
            End If

            ' Five zero Singles complete the record: 13 Singles, 52 bytes per ray.
            bw.Write(0.0!)
            bw.Write(0.0!)
            bw.Write(0.0!)

            bw.Write(0.0!)
            bw.Write(0.0!)

        End If
    End Sub

    'Writes a string to the disk stream.  This routine covers any special conditions, or overrides.
    Private Sub WriteStringToDis(ByVal fs As FileStream, ByVal StringObj As String, ByVal length As Integer)
        Dim count As Integer
        Dim char_A As Byte

        ' ASCII maps each character to one byte, so the byte count matches the character
        ' count. Text is cut at length, then padded with spaces. Example: "AB" with length 4
        ' writes "AB  ".
        fs.Write(System.Text.ASCIIEncoding.ASCII.GetBytes(StringObj), 0, Math.Min(StringObj.Length, length))

        If (StringObj.Length < length) Then
            char_A = Asc(" ")
            For count = StringObj.Length + 1 To length
                fs.WriteByte(char_A)
            Next
        End If
    End Sub

    Private Sub WriteHeaderASAPBinary(ByVal fs As FileStream, ByVal raySetInfo As cRaySetInfo)

        'Make sure the rays position units are in meters (assume already in meters)
        Dim SourceUnitScaleFactor As Double = 1.0
        ' Millimetres scale by 0.001 and inches by 0.0254; any other unit keeps 1.0.
        Select Case raySetInfo.distanceUnit
            Case DistanceUnitType.Meters
                SourceUnitScaleFactor = 1.0
            Case DistanceUnitType.Millimeters
                SourceUnitScaleFactor = 0.001
            Case DistanceUnitType.Inches
                SourceUnitScaleFactor = 0.0254
            Case Else
                'error
        End Select
        mSourceUnitScaleFactor = SourceUnitScaleFactor

        ' 100 bytes: the source file name in 80 characters, the ray count (Int32, rewritten once
        ' the rays are written), the Singles per ray (13), the position unit in 8 characters and
        ' the flux of the set (Single).
        WriteStringToDis(fs, If(raySetInfo.sourceRSMFileName, String.Empty), 80)
        fs.Write(BitConverter.GetBytes(raySetInfo.actualRayCount), 0, 4)
        fs.Write(BitConverter.GetBytes(13), 0, 4)
        WriteStringToDis(fs, "MM", 8)
        fs.Write(BitConverter.GetBytes(raySetInfo.raySetFlux * WavelengthScaleFactor), 0, 4)
    End Sub
End Class
