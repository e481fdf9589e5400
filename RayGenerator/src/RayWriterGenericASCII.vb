Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports System.io

Imports SybeRio

Public Class RayWriterGenericASCII
    Inherits RayWriterBase

    ''' <summary>
    ''' No header is written: one text line per ray comes from WriteGenericRayASCII.
    ''' </summary>
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                ' Characters outside ASCII are written as '?'.
                Dim sw As New StreamWriter(fs, System.Text.ASCIIEncoding.ASCII)

                'This writer does not create a header, users should "know" what the file contains before reading it

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteGenericRayASCII(sw, ray, .RaySetInfo.rayColorType)


                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made without a cancel then we will consider this successful
                ' Closing the writer flushes buffered text; disposing only fs would lose the
                ' last lines.
                sw.Close()
            End Using
        End With

    End Sub

End Class
