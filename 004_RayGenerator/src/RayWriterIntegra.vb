Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterIntegra
    Inherits RayWriterBase


    ''' <summary>
    ''' The header goes out before any ray. Cancellation is checked after each ray has been
    ''' passed to WriteRay.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                ' Characters outside ASCII are written as '?'.
                Dim sw As New StreamWriter(fs, System.Text.ASCIIEncoding.ASCII)

                'Write the header information
                WriteHeader(sw, .RaySetInfo)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    ' Flux scaling uses WavelengthScaleFactor, which must be set before the
                    ' export.
                    WriteRay(sw, ray, WavelengthScaleFactor, .RaySetInfo.rayColorType)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) 'If progress has been made then we will consider this successful
                ' Closing the writer flushes buffered text before the Using block disposes fs.
                sw.Close()
            End Using
        End With

    End Sub

    Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As cRaySetInfo)


    End Sub

    Private Sub WriteRay(ByVal sw As StreamWriter, ByVal myray As Ray, ByVal ScaleFactor As Single, ByVal rayColorType As RayEngine.RayColorTypeEnum)

    End Sub

End Class
