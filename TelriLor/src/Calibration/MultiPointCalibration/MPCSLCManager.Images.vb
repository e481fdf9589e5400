Imports SybeRio
Imports RadiantImaging.Camera

Namespace Calibration.MultiPointCalibration

    Partial Friend Class MPCSLCManager

        ''' <summary>
        ''' The sensitivity image of one calibration row (its image bytes in column 4), read at the
        ''' camera's full size as the single-row case of PerformInterpolation reads it.
        ''' </summary>
        Private Shared Function GetSlcImage(ByVal Row As DataRow, ByVal CameraObj As CameraBase) As RiImageF
            Dim data As Byte() = CType(Row.Item(4), Byte())
            Dim image As New RiImageF(CameraObj.NbrRows, CameraObj.NbrCols)
            image.ReadRows(0, CameraObj.NbrRows - 1, data)
            Return image
        End Function

    End Class

End Namespace
