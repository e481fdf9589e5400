Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterPhotopia

    Inherits RayWriterBase


    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        ' 18 goes into the header's format-code field. Records use the generic 120-byte
        ' layout.
        WriteRayFileGenericBinary(18, raySetSource)
    End Sub

End Class
