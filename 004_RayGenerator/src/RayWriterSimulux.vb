Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterSimulux
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
  End Sub

  Private Sub WriteHeaderSimuluxBinary(ByVal bw As BinaryWriter)
  End Sub

  Private Sub WriteSimuluxRay(ByVal bw As BinaryWriter, ByVal myRay As Ray)
  End Sub

End Class
