Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports SybeRio

Public Class RayWriterTraceProBinary
  Inherits RayWriterBase

  ''' <summary>
  ''' Spectral rays are sorted by wavelength through temporary files of this many rays each.
  ''' </summary>
  Private Const RaysPerTempfile As Integer = 16384

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' No header: one 32-byte record per ray (WriteTraceProRay); spectral ray sets are written in
  ''' order of rising wavelength.
  ''' </summary>
  Protected Overrides Sub protWriteRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
    If (raySetSource.RaySetInfo.rayColorType = RayEngine.RayColorTypeEnum.Spectral) Then
      writeSpectralRayFile(raySetSource)
      Return
    End If
    With raySetSource
      Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
        Dim bw As New BinaryWriter(fs)
        WriteEachRay(raySetSource, Sub(ray As Ray) WriteTraceProRay(bw, ray, WavelengthScaleFactor))
        bw.Close()
      End Using
    End With
  End Sub

  ''' <summary>
  ''' Eight Singles: position, direction cosines, flux times scaleFactor, wavelength in nm.
  ''' </summary>
  Private Shared Sub WriteTraceProRay(ByVal bw As BinaryWriter, ByVal myRay As Ray, ByVal scaleFactor As Single)
    bw.Write(CSng(myRay.mXPosition))
    bw.Write(CSng(myRay.mYPosition))
    bw.Write(CSng(myRay.mZPosition))
    bw.Write(CSng(myRay.mCosX))
    bw.Write(CSng(myRay.mCosY))
    bw.Write(CSng(myRay.mCosZ))
    bw.Write(CSng(myRay.mFlux * scaleFactor))
    bw.Write(CSng(myRay.mWavelength_nm))
  End Sub

  ''' <summary>
  ''' Each run of RaysPerTempfile rays goes sorted by wavelength to a temporary file beside the
  ''' output; the files are then merged, the ray of the shortest wavelength among them written
  ''' first.
  ''' </summary>
  Private Sub writeSpectralRayFile(ByVal raySetSource As RayWriterBase.cGenericBinaryRaySetIO)
    Dim tempfiles As New List(Of tempfileInfo)
    Dim run As New List(Of Ray)
    Dim baseName As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(mOutputFileName)), Path.GetFileNameWithoutExtension(mOutputFileName))
    Try
      With raySetSource
        Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
          Dim bw As New BinaryWriter(fs)
          Dim ray As Ray
          Dim ProgressLoc As Integer
          Do
            ray = .GetNextRay
            If (ray IsNot Nothing) Then
              run.Add(ray)
            End If
            If (run.Count > 0 AndAlso (ray Is Nothing OrElse run.Count = RaysPerTempfile)) Then
              Dim tempfile As New tempfileInfo(baseName & "_" & tempfiles.Count & "_temp.tmp", WavelengthScaleFactor)
              For Each sortedRay As Ray In run.OrderBy(Function(r As Ray) r.mWavelength_nm)
                tempfile.WriteRayToTempfile(sortedRay)
              Next
              tempfile.GetFirstRay()
              tempfiles.Add(tempfile)
              run.Clear()
            End If
            If (ray Is Nothing) Then
              Exit Do
            End If
            If (MyBase.mCancelRequested) Then
              MyBase.mRayGenSuccessful = False
              Exit Do
            End If
            ProgressLoc = raySetSource.ProgressLocation
          Loop
          MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful

          Do
            Dim shortest As tempfileInfo = Nothing
            For Each tempfile As tempfileInfo In tempfiles
              If (shortest Is Nothing OrElse tempfile.ShortestWavelength < shortest.ShortestWavelength) Then
                shortest = tempfile
              End If
            Next
            If (shortest Is Nothing OrElse shortest.ShortestWavelength = Single.MaxValue) Then
              Exit Do
            End If
            shortest.WriteAndReplaceShortestWavelengthRay(bw)
          Loop
          bw.Close()
        End Using
      End With
    Finally
      For Each tempfile As tempfileInfo In tempfiles
        tempfile.Close()
      Next
    End Try
  End Sub

  ''' <summary>
  ''' One temporary file of generic ray records, read back one ray at a time: the ray read last is
  ''' the one of the shortest wavelength not yet written.
  ''' </summary>
  Private Class tempfileInfo
    Private mFileName As String
    Private mFS As FileStream
    Private mBR As BinaryReader
    Private mBW As BinaryWriter
    Private mWavelengthScaleFactor As Single
    Private mCurrentRay As Ray

    Public Sub New(ByVal fileName As String, ByVal WavelengthScaleFactor As Single)
      mFileName = fileName
      mWavelengthScaleFactor = WavelengthScaleFactor
      mFS = New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite, FileShare.None, 8192)
      mBW = New BinaryWriter(mFS)
      mBR = New BinaryReader(mFS)
    End Sub

    ''' <summary>
    ''' The wavelength of the ray to write next; Single.MaxValue once every ray is written.
    ''' </summary>
    Public ReadOnly Property ShortestWavelength() As Single
      Get
        If (mCurrentRay Is Nothing) Then
          Return Single.MaxValue
        End If
        Return CSng(mCurrentRay.mWavelength_nm)
      End Get
    End Property

    Public Sub WriteRayToTempfile(ByVal aRay As Ray)
      RayWriterBase.SharedWriteGenericRayBinary(mBW, aRay, RayEngine.RayColorTypeEnum.Spectral, 1)
    End Sub

    ''' <summary>
    ''' Ends the file with the NaN marker and reads its first ray.
    ''' </summary>
    Public Sub GetFirstRay()
      mBW.Write(Double.NaN)
      mBW.Flush()
      mFS.Position = 0
      mCurrentRay = RayWriterBase.ReadGenericRayBinary(mBR, RayEngine.RayColorTypeEnum.Spectral)
    End Sub

    ''' <summary>
    ''' Writes the current ray to the ray file and reads the next one.
    ''' </summary>
    Public Sub WriteAndReplaceShortestWavelengthRay(ByVal bw As BinaryWriter)
      WriteTraceProRay(bw, mCurrentRay, mWavelengthScaleFactor)
      mCurrentRay = RayWriterBase.ReadGenericRayBinary(mBR, RayEngine.RayColorTypeEnum.Spectral)
    End Sub

    Public Sub WriteAndReplaceShortestWavelengthRayASCIIDebug(ByVal sw As StreamWriter)
    End Sub

    ''' <summary>
    ''' Closes and deletes the temporary file.
    ''' </summary>
    Public Sub Close()
      mFS.Close()
      File.Delete(mFileName)
    End Sub

  End Class

End Class
