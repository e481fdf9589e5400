''' <summary>
''' Defect class holding the thresholds for a dark scratch: a minimum eccentricity, a maximum
''' percent length and a maximum minor axis, with each setter storing its value unchecked.
''' </summary>
Public Class DarkScratch
    Inherits DefectEnumBase

    Private mMinEccentricity As Single
    Private mMaxPercentLength As Single
    Private mMaxMinorAxis As Single
    Public Property MaxPercentLength() As Single
        Get
            Return mMaxPercentLength
        End Get
        Set(ByVal value As Single)
            mMaxPercentLength = value
        End Set
    End Property

    Public Property MinEccentricity() As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal value As Single)
            mMinEccentricity = value
        End Set
    End Property


    Public Property MaxMinorAxis() As Single
        Get
            Return mMaxMinorAxis
        End Get
        Set(ByVal value As Single)
            mMaxMinorAxis = value
        End Set
    End Property


#Region "Defect Criteria"

    ''' <summary>
    ''' Every call returns True regardless of the defect or measurement passed, including Nothing.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

#End Region

End Class
