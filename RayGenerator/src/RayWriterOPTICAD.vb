Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterOptiCad
    Inherits RayWriterBase


    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)
        ' 21 goes into the header's format-code field; no RayFormatEnum member has this value.
        WriteRayFileGenericBinary(21, raySetSource)
    End Sub

End Class
