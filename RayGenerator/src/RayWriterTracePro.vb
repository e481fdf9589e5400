Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterTracePro
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
    With raySetSource
      Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
        Dim sw As New StreamWriter(fs, System.Text.Encoding.ASCII)

        'Write the header information
        WriteHeader(sw, .RaySetInfo)

        WriteEachRay(raySetSource, Sub(ray As Ray) WriteRayText(sw, ray, " ", WavelengthScaleFactor, CarriesWavelength(.RaySetInfo.rayColorType)))
        sw.Close()
      End Using
    End With
  End Sub

  ''' <summary>
  ''' Comment lines begun by "! "; the rays follow as position, direction, flux and, where the
  ''' colour type has one, the wavelength in nm.
  ''' </summary>
  Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As RayWriterBase.cRaySetInfo)
    WriteHeaderText(sw, "! ", "TracePro ray file", raySetInfo, WavelengthScaleFactor,
                    "X Y Z DirX DirY DirZ Flux" & If(CarriesWavelength(raySetInfo.rayColorType), " Wavelength", ""))
  End Sub

End Class
