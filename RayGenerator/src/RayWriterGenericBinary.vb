Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports System.io

Imports SybeRio

Public Class RayWriterGenericBinary
    Inherits RayWriterBase

    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        ' 17 goes into the header's format-code field and equals RayFormatEnum.GenericBinary.
        WriteRayFileGenericBinary(17, raySetSource)
    End Sub

End Class
