''' <summary>
''' One queued ray direction, pulled by RayEngine.GetNextRay from mRayQueue: the view whose image the
''' ray leaves from and the direction drawn inside that view's cell.
''' </summary>
Friend Class RayDirection
    Friend MeasurementID As UShort
    Friend InclinationDeg As Single
    Friend AzimuthXDeg As Single

    ''' <summary>
    ''' The unit vector of the direction: inclination from +Z, azimuth from +X toward +Y.
    ''' </summary>
    Friend ReadOnly Property Direction() As Double()
        Get
            Return RayEngine.UnitDirection(InclinationDeg, AzimuthXDeg)
        End Get
    End Property
End Class
