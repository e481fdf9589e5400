Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterTraceProBinary
  Inherits RayWriterBase

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
  End Sub

  Private Sub writeSpectralRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
  End Sub

  Private Class tempfileInfo
    Private mFileName As String
    Private mFS As FileStream
    Private mBR As BinaryReader
    Private mBW As BinaryWriter
    Private mWavelengthScaleFactor As Single

    Public Sub New(ByVal fileName As String, ByVal WavelengthScaleFactor As Single)
    End Sub

    Public ReadOnly Property ShortestWavelength() As Single
      Get
        Return 0
      End Get
    End Property

    Public Sub WriteRayToTempfile(ByVal aRay As Ray)
    End Sub

    Public Sub GetFirstRay()
    End Sub

    Public Sub WriteAndReplaceShortestWavelengthRay(ByVal bw As BinaryWriter)
    End Sub

    Public Sub WriteAndReplaceShortestWavelengthRayASCIIDebug(ByVal sw As StreamWriter)
    End Sub

  End Class

End Class
