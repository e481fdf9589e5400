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
                    ' Flux scaled by WavelengthScaleFactor.
                    WriteRay(sw, ray, WavelengthScaleFactor, .RaySetInfo.rayColorType)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                ' Closing the writer flushes buffered text before the Using block disposes fs.
                sw.Close()
            End Using
        End With

    End Sub

    ''' <summary>
    ''' Upper-case keyword lines, no comment mark.
    ''' </summary>
    Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As cRaySetInfo)
        WriteHeaderText(sw, "", "INTEGRA RAY FILE", raySetInfo, WavelengthScaleFactor,
                        "X Y Z DX DY DZ FLUX" & If(CarriesWavelength(raySetInfo.rayColorType), " WAVELENGTH", ""))
    End Sub

    ''' <summary>
    ''' Position, direction, flux times ScaleFactor and, where the colour type has one, the
    ''' wavelength in nm, separated by spaces.
    ''' </summary>
    Private Sub WriteRay(ByVal sw As StreamWriter, ByVal myray As Ray, ByVal ScaleFactor As Single, ByVal rayColorType As RayEngine.RayColorTypeEnum)
        WriteRayText(sw, myray, " ", ScaleFactor, CarriesWavelength(rayColorType))
    End Sub

End Class
