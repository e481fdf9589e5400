Imports System.Drawing


Namespace Calibration

    Class KeystoneCorrection


        Private mKeystoneCorrection As PointF(,)
        Private mFFCalibrationID As Integer

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Records which flat-field calibration was requested. The returned array is Nothing, so
        ''' callers must handle a missing correction.
        ''' </summary>
        Friend Function GetKeystoneCorrectionArray(ByVal FFCal As FlatFieldCalibrationClass) As PointF(,)

            mKeystoneCorrection = Nothing
            mFFCalibrationID = FFCal.CalibrationID

            Return mKeystoneCorrection

        End Function
        Friend Function BuildKeystoneCorrectionArray(ByVal FlatFieldCal As FlatFieldCalibrationClass) As PointF(,)

            SQL_DBClass.RaiseError("Need to write code to build the keystone correction array")

        End Function


    End Class

End Namespace
