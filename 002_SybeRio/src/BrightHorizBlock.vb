''' <summary>
''' Defect class which represents pixels which are brighter horizontally than they should be.
''' </summary>
Public Class BrightHorizBlock
    Inherits DefectEnumBase

    Private mMinExtent As Single

    ''' <summary>
    ''' Stored as given, with no range check on the Single.
    ''' </summary>
    Public Property MinExtent() As Single
        Get
            Return mMinExtent
        End Get
        Set(ByVal value As Single)
            mMinExtent = value
        End Set
    End Property

#Region "Defect Criteria"

    ''' <summary>
    ''' Returns True for every call, even when either argument is Nothing, because neither
    ''' argument is read.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

#End Region

End Class
