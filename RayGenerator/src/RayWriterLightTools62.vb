Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterLightTools62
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
                    WriteRayText(sw, ray, " ", WavelengthScaleFactor, CarriesWavelength(.RaySetInfo.rayColorType))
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
    ''' As the LightTools header, for version 6.2, whose rays carry their wavelength (nm) where the
    ''' colour type has one.
    ''' </summary>
    Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As cRaySetInfo)
        WriteHeaderText(sw, "# ", "LightTools 6.2 ray data", raySetInfo, WavelengthScaleFactor,
                        "X Y Z L M N Flux" & If(CarriesWavelength(raySetInfo.rayColorType), " Wavelength", ""))
    End Sub

End Class
