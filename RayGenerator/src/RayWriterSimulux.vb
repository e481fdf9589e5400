Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterSimulux
  Inherits RayWriterBase

  ''' <summary>
  ''' Rays written and their summed flux, counted by WriteSimuluxRay for the header.
  ''' </summary>
  Private mRayCount As Integer
  Private mTotalFlux As Double

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The header goes first with no rays counted, and is written again over itself once the
  ''' rays are written.
  ''' </summary>
  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
    mRayCount = 0
    mTotalFlux = 0
    With raySetSource
      Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
        Dim bw As New BinaryWriter(fs)
        WriteHeaderSimuluxBinary(bw)

        WriteEachRay(raySetSource, Sub(ray As Ray) WriteSimuluxRay(bw, ray))

        bw.Seek(0, SeekOrigin.Begin)
        WriteHeaderSimuluxBinary(bw)
        bw.Close()
      End Using
    End With
  End Sub

  ''' <summary>
  ''' 20 bytes: "SIMULUX" and a NUL, the ray count (Int32) and their total flux (Double).
  ''' </summary>
  Private Sub WriteHeaderSimuluxBinary(ByVal bw As BinaryWriter)
    bw.Write(System.Text.Encoding.ASCII.GetBytes("SIMULUX" & ChrW(0)))
    bw.Write(mRayCount)
    bw.Write(mTotalFlux)
  End Sub

  ''' <summary>
  ''' Eight Singles: position, direction cosines, flux times WavelengthScaleFactor and the ray's
  ''' wavelength in nm as the ray set holds it (0 for monochrome rays).
  ''' </summary>
  Private Sub WriteSimuluxRay(ByVal bw As BinaryWriter, ByVal myRay As Ray)
    Dim flux As Double = myRay.mFlux * WavelengthScaleFactor
    bw.Write(CSng(myRay.mXPosition))
    bw.Write(CSng(myRay.mYPosition))
    bw.Write(CSng(myRay.mZPosition))
    bw.Write(CSng(myRay.mCosX))
    bw.Write(CSng(myRay.mCosY))
    bw.Write(CSng(myRay.mCosZ))
    bw.Write(CSng(flux))
    bw.Write(CSng(myRay.mWavelength_nm))
    mRayCount += 1
    mTotalFlux += flux
  End Sub

End Class
