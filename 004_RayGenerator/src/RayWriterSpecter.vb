Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO

Public Class RayWriterSpecter
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
  End Sub

  Private Sub WriteHeader(ByVal sw As StreamWriter, ByVal raySetInfo As RayWriterBase.cRaySetInfo)
  End Sub

End Class
