''' <summary>
''' Handles the measurements RayEngine works on (mMeasurementHandler). Nothing reads its contents
''' yet.
''' </summary>
Friend Class MeasurementHandler
End Class
