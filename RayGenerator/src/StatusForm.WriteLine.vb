Imports SybeRio

Partial Public Class StatusForm

    ''' <summary>
    ''' Called by cGenericBinaryRaySetIO while a ray file is written: shows the position of the
    ''' current ray and the percentage done on a 0 to 100 bar.
    ''' </summary>
    Public Sub WriteLine(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal CurrentRay As Ray, ByVal PercentDone As Integer)
        UpdateStatusLabel(String.Format("X {0}  Y {1}  Z {2}", X, Y, Z))
        UpdateStatusProgress(0, 100, PercentDone)
    End Sub

End Class
