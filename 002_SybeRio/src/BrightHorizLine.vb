''' <summary>
''' Defect class holding the thresholds for a bright horizontal line: a minimum eccentricity, an
''' orientation range and a minimum percent width. Callers set them through properties that store
''' any Single as given, with no range check. Test then decides whether a region is this defect.
''' </summary>
Public Class BrightHorizLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single
    Private mMinOrientation As Single
    Private mMaxOrientation As Single
    Private mMinPercentWidth As Single
    Public Property MinPercentWidth() As Single
        Get
            Return mMinPercentWidth
        End Get
        Set(ByVal value As Single)
            mMinPercentWidth = value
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

    Public Property MinOrientation() As Single
        Get
            Return mMinOrientation
        End Get
        Set(ByVal value As Single)
            mMinOrientation = value
        End Set
    End Property

    Public Property MaxOrientation() As Single
        Get
            Return mMaxOrientation
        End Get
        Set(ByVal value As Single)
            mMaxOrientation = value
        End Set
    End Property


#Region "Defect Criteria"

    ''' <summary>
    ''' Returns True for any input, even Nothing for either argument, since neither argument is
    ''' read.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

#End Region

End Class
