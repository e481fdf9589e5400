Option Strict On
Option Explicit On
Option Infer Off

Public Class RayWriterALVANOR
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
  End Sub

End Class
