''' <summary>
''' Defect kind with no ROI shape, so it has no region, label or icon position. Clone copies only
''' the shared base fields.
''' </summary>
Public Class GlobalDefect
    Inherits DefectBase

    Public Sub New()

    End Sub

    Public Sub New(UserDefectName As String)
        mUserDefectName = UserDefectName
    End Sub

    Public Overrides Function Clone() As DefectBase
        Dim c As New GlobalDefect
        CloneBaseMembers(DirectCast(c, DefectBase), Me)
        Return c
    End Function

End Class
