''' <summary>
''' One queued ray direction, pulled by RayEngine.GetNextRay from mRayQueue. Nothing reads its
''' contents yet.
''' </summary>
Friend Class RayDirection
End Class
