Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterFRED
    Inherits RayWriterBase


    ''' <summary>
    ''' FileMode.Create empties any existing file with this name before the loop starts.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim sw As New StreamWriter(fs, System.Text.ASCIIEncoding.ASCII)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    ' No header: one tab-separated line per ray, the wavelength (nm) last where the
                    ' colour type has one.
                    WriteRayText(sw, ray, vbTab, WavelengthScaleFactor, CarriesWavelength(.RaySetInfo.rayColorType))
                    ' Tested before the progress update, so a cancelled run keeps the last
                    ' position reached.
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                ' True only when the last ProgressLocation seen is above zero.
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                sw.Close()
            End Using
        End With

    End Sub

End Class
