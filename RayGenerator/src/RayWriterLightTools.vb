Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterLightTools
    Inherits RayWriterBase


    ''' <summary>
    ''' FileMode.Create empties any existing file of this name. Rays are still read from the
    ''' source, so progress and cancellation follow the other writers.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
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
                    WriteRayText(sw, ray, " ", WavelengthScaleFactor, False)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                ' Closing the writer flushes buffered text before fs is disposed.
                sw.Close()
            End Using
        End With

    End Sub


    ''' <summary>
    ''' Comment lines begun by "# "; the rays follow as position, direction and flux, no
    ''' wavelength.
    ''' </summary>
    Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As cRaySetInfo)
        WriteHeaderText(sw, "# ", "LightTools ray data", raySetInfo, WavelengthScaleFactor, "X Y Z L M N Flux")
    End Sub


End Class
