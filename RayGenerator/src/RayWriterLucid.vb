Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterLucid
    Inherits RayWriterBase


    ''' <summary>
    ''' FileMode.Create empties any existing file of this name. The header is written before the
    ''' ray loop starts.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                'Write the header information
                WriteHeaderLucidBinary(bw, .RaySetInfo)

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
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                ' Closing bw also closes fs before the Using block disposes it.
                bw.Close()
            End Using
        End With

    End Sub

    'Writes the binary header used in LucidImage software
    'extends the standard binary header information (and code) with extra data
    Private Sub WriteHeaderLucidBinary(ByVal bw As BinaryWriter, ByVal raySetInfo As cRaySetInfo)

        'Make sure the rays position units are in meters (assume already in meters)
        Dim SourceUnitScaleFactor As Double = 1.0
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

        ' Code 11 with specialRayType 1, written as an Int32 after the file name. The shared
        ' method converts the maximum positions to metres itself from distanceUnit.
        RayWriterBase.SharedWriteHeaderGenericBinary(bw, 11, WavelengthScaleFactor, raySetInfo, 1)

    End Sub


End Class
