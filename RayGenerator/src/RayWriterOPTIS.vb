Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterOPTIS
    Inherits RayWriterBase

    Private RandomNumber As Random
    ''' <summary>
    ''' Set by the header from the ray set's distance unit: positions are written in mm.
    ''' </summary>
    Private ConvFactorPos As Double
    Protected Overrides Sub protWriteRayFile(ByVal raySetSource As cGenericBinaryRaySetIO)

        With raySetSource
            Using fs As New FileStream(MyBase.mOutputFileName, FileMode.Create, FileAccess.Write, FileShare.Read, 8192)
                Dim bw As New BinaryWriter(fs)

                'Write the header information
                WriteHeaderOPTISBinary(fs, .RaySetInfo)

                Dim ray As Ray
                Dim ProgressLoc As Integer
                Do
                    ray = .GetNextRay
                    If (ray Is Nothing) Then
                        Exit Do
                    End If
                    WriteOPTISRay(bw, ray, .RaySetInfo.rayColorType)
                    If (MyBase.mCancelRequested) Then
                        MyBase.mRayGenSuccessful = False
                        Exit Do
                    End If
                    ProgressLoc = raySetSource.ProgressLocation

                Loop
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) AndAlso Not MyBase.mCancelRequested 'If progress has been made then we will consider this successful
                bw.Close()
            End Using
        End With

    End Sub

    Public Sub shuffelArray(ByRef arrLong() As Long)
        Return
    End Sub

    ''' <summary>
    ''' RandomNumber must be assigned before calling. Arrays of 0 or 1 elements are returned
    ''' unchanged, and Nothing throws.
    ''' </summary>
    Public Sub FisherYatesShuffle(ByRef arrLong() As Long)
        If (arrLong.Length < 2) Then
            Return
        End If

        Dim arrEntries As Integer = arrLong.Length


        ' The last position has only itself to pick from, so the loop stops one early.
        For entryi As Integer = 0 To arrEntries - 2
            ' The upper bound of Random.Next is exclusive, so entryi itself can be picked.
            ' Drawing from entryi onward gives every order the same chance.
            Dim PickedIndex As Integer = RandomNumber.Next(entryi, arrEntries)

            'swap values
            If Not PickedIndex = entryi Then

                Dim tempLong As Long = arrLong(entryi)

                arrLong(entryi) = arrLong(PickedIndex)
                arrLong(PickedIndex) = tempLong

            End If

        Next
    End Sub

    'Not assuming the array starts at zero
    Public Sub reverseOrder(ByRef arrLong() As Long, Optional Begin As Integer = -1, Optional EndVal As Integer = -1)

    End Sub

    Public Function shuffelList(ByVal inputList As List(Of Long)) As List(Of Long)

        Return Nothing
    End Function


    ''' <summary>
    ''' Singles: position in mm, direction cosines, flux times WavelengthScaleFactor and, where the
    ''' colour type has one, the wavelength in nm (28 or 32 bytes).
    ''' </summary>
    Private Sub WriteOPTISRay(ByVal bw As BinaryWriter, ByVal myRay As Ray, ByVal rayColorType As RayEngine.RayColorTypeEnum)
        With myRay
            bw.Write(CSng(.mXPosition * ConvFactorPos))
            bw.Write(CSng(.mYPosition * ConvFactorPos))
            bw.Write(CSng(.mZPosition * ConvFactorPos))
            bw.Write(CSng(.mCosX))
            bw.Write(CSng(.mCosY))
            bw.Write(CSng(.mCosZ))
            bw.Write(CSng(.mFlux * WavelengthScaleFactor))
            If (CarriesWavelength(rayColorType)) Then
                bw.Write(CSng(.mWavelength_nm))
            End If
        End With
    End Sub

    ''' <summary>
    ''' 16 bytes: ray count and colour type (Int32), flux of the set and of the source (Singles,
    ''' times WavelengthScaleFactor).
    ''' </summary>
    Private Sub WriteHeaderOPTISBinary(ByVal sw As FileStream, ByVal raySetInfo As cRaySetInfo)
        Select Case raySetInfo.distanceUnit
            Case DistanceUnitType.Meters
                ConvFactorPos = 1000.0
            Case DistanceUnitType.Millimeters
                ConvFactorPos = 1.0
            Case DistanceUnitType.Inches
                ConvFactorPos = 25.4
            Case Else
                'error: other units are written as they are
                ConvFactorPos = 1.0
        End Select

        ' Written straight to the stream, so the ray records' BinaryWriter follows on.
        Dim hw As New BinaryWriter(sw)
        hw.Write(raySetInfo.actualRayCount)
        hw.Write(CInt(raySetInfo.rayColorType))
        hw.Write(raySetInfo.raySetFlux * WavelengthScaleFactor)
        hw.Write(raySetInfo.sourceFlux * WavelengthScaleFactor)
        hw.Flush()
    End Sub

End Class
