''' <summary>
''' Defect class which represents pixels which are brighter than they should be.
''' </summary>
Public Class BrightMura
    Inherits DefectEnumBase

#Region "Defect Criteria"

    ''' <summary>
    ''' This class has no shape limits, and it returns True for any input, including Nothing.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

#End Region

End Class
