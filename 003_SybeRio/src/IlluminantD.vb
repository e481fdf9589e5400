Imports SybeRio.Interpolation

Public Class IlluminantD
    ''' <summary>
    ''' Each table holds 95 points, indices 0 to 94.
    ''' </summary>
    Private Shared S0(94) As PointF
    Private Shared S1(94) As PointF
    Private Shared S2(94) As PointF

    Private Shared S1Interpolated As New Linear
    Private Shared S2Interpolated As New Linear
    Private Shared S3Interpolated As Linear
End Class
