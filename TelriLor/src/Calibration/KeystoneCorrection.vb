Imports System.Drawing
Imports SybeRio


Namespace Calibration

    Class KeystoneCorrection


        Private mKeystoneCorrection As PointF(,)
        Private mFFCalibrationID As Integer

        Public Sub New()

            mFFCalibrationID = -1

        End Sub

        ''' <summary>
        ''' Records which flat-field calibration was requested. The returned array is Nothing, so
        ''' callers must handle a missing correction.
        ''' </summary>
        Friend Function GetKeystoneCorrectionArray(ByVal FFCal As FlatFieldCalibrationClass) As PointF(,)

            ' Built once for each flat field calibration.
            If mKeystoneCorrection Is Nothing OrElse mFFCalibrationID <> FFCal.CalibrationID Then
                mKeystoneCorrection = BuildKeystoneCorrectionArray(FFCal)
                mFFCalibrationID = FFCal.CalibrationID
            End If

            Return mKeystoneCorrection

        End Function
        Friend Function BuildKeystoneCorrectionArray(ByVal FlatFieldCal As FlatFieldCalibrationClass) As PointF(,)

            ' For each pixel of the corrected image (a point of the screen, the image's half width
            ' spanning the screen radius), where the camera sees that point: the camera stands
            ' CameraDist from the screen, CamOffsetHoriz and CamOffsetVert beside its normal, and
            ' looks at the screen's centre; its focal length makes the half width see the screen
            ' radius from the screen's normal.
            Dim camera As RadiantImaging.Camera.CameraBase = RadiantImaging.Camera.CameraBase.GetDefaultCamera
            Dim cols As Integer = camera.NbrCols \ Math.Max(1, FlatFieldCal.HorzBinLevel)
            Dim rows As Integer = camera.NbrRows \ Math.Max(1, FlatFieldCal.VertBinLevel)
            Dim scale As Double = FlatFieldCal.ScreenRadius / (cols / 2)
            Dim focal As Double = FlatFieldCal.CameraDist / scale
            Dim position() As Double = {FlatFieldCal.CamOffsetHoriz, FlatFieldCal.CamOffsetVert, -FlatFieldCal.CameraDist}
            Dim forward() As Double = Unit({-position(0), -position(1), -position(2)})
            Dim right() As Double = Unit(Cross({0, 1, 0}, forward))
            Dim up() As Double = Cross(forward, right)
            Dim result(cols - 1, rows - 1) As PointF
            For c As Integer = 0 To cols - 1
                For r As Integer = 0 To rows - 1
                    Dim d() As Double = {(c - cols / 2) * scale - position(0), (r - rows / 2) * scale - position(1), -position(2)}
                    Dim depth As Double = Dot(d, forward)
                    result(c, r) = New PointF(CSng(focal * Dot(d, right) / depth + cols / 2), CSng(focal * Dot(d, up) / depth + rows / 2))
                Next
            Next
            Return result

        End Function


        Private Shared Function Dot(ByVal A() As Double, ByVal B() As Double) As Double
            Return A(0) * B(0) + A(1) * B(1) + A(2) * B(2)
        End Function

        Private Shared Function Cross(ByVal A() As Double, ByVal B() As Double) As Double()
            Return New Double() {A(1) * B(2) - A(2) * B(1), A(2) * B(0) - A(0) * B(2), A(0) * B(1) - A(1) * B(0)}
        End Function

        Private Shared Function Unit(ByVal A() As Double) As Double()
            Dim length As Double = Math.Sqrt(Dot(A, A))
            Return New Double() {A(0) / length, A(1) / length, A(2) / length}
        End Function

    End Class

End Namespace
