''' <summary>
''' Defect class holding the thresholds for a bright vertical line: a minimum eccentricity, an
''' orientation range and a minimum percent height. The properties store these fields without
''' checks. Test has two overloads, one for ROIDefect and one for ROILineDefect.
''' </summary>
Public Class BrightVertLine
    Inherits DefectEnumBase

    Private mMinEccentricity As Single
    Private mMinOrientation As Single
    Private mMaxOrientation As Single
    Private mMinPercentHeight As Single
    Public Property MinPercentHeight() As Single
        Get
            Return mMinPercentHeight
        End Get
        Set(ByVal value As Single)
            mMinPercentHeight = value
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
    ''' Returns True for any input, Nothing included, since neither argument is read.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Overload resolution picks this overload when the argument's compile-time type is
    ''' ROILineDefect. It also returns True, so the choice of overload never changes the result.
    ''' </summary>
    Public Overrides Function Test(ByVal Defect As ROILineDefect, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

#End Region

End Class
