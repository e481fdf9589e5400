Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterALVANOR
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
    With raySetSource
      Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
        Dim sw As New StreamWriter(fs, System.Text.Encoding.ASCII)

        ' The header is one line, the ray count; a line per ray follows (position, direction,
        ' flux).
        sw.WriteLine(.RaySetInfo.actualRayCount.ToString(Globalization.CultureInfo.InvariantCulture))

        ' False leaves out the wavelength whatever the colour type, unlike the Specter and
        ' TracePro text writers; each ray's flux is written times WavelengthScaleFactor.
        WriteEachRay(raySetSource, Sub(ray As Ray) WriteRayText(sw, ray, " ", WavelengthScaleFactor, False))
        ' Closing the writer flushes its buffered ASCII text into the file before the Using
        ' disposes the stream; without it the last lines could stay unwritten.
        sw.Close()
      End Using
    End With
  End Sub

End Class
