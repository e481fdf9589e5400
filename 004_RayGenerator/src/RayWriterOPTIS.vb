Option Explicit On '12/2/2013 added requires variable declaration for all code
Imports SybeRio
Imports System.io

Public Class RayWriterOPTIS
    Inherits RayWriterBase

    Private RandomNumber As Random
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
                MyBase.mRayGenSuccessful = (ProgressLoc > 0) 'If progress has been made then we will consider this successful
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


    Private Sub WriteOPTISRay(ByVal bw As BinaryWriter, ByVal myRay As Ray, ByVal rayColorType As RayEngine.RayColorTypeEnum)

    End Sub

    Private Sub WriteHeaderOPTISBinary(ByVal sw As FileStream, ByVal raySetInfo As cRaySetInfo)

    End Sub

End Class
