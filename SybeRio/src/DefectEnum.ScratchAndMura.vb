''' <summary>
''' Sorts each ROIDefect into a category: every class overrides Test from DefectEnumBase and returns
''' True when the defect fits. The two scratch classes apply the same rules and differ only in which
''' LocalContrast sign they reject. A scratch must be elongated, may have a width cap, and must be
''' no longer than a set share of the MeasurementBase's PhysicalWidth. The two mura classes look
''' only at the contrast sign and ignore the measurement. A LocalContrast of exactly zero passes the
''' sign check in all four classes.
''' </summary>
Public Class BrightScratch
    Inherits DefectEnumBase
    Private mMinEccentricity As Single = 0.9F
    Private mMaxPercentLength As Single = 20.0F
    ''' <summary>
    ''' A value of zero or below turns the width limit off, because Test applies that check only
    ''' when this is positive.
    ''' </summary>
    Private mMaxMinorAxis As Single = 0.0F

    Public Property MaxPercentLength As Single
        Get
            Return mMaxPercentLength
        End Get
        Set(ByVal value As Single)
            mMaxPercentLength = value
        End Set
    End Property

    Public Property MinEccentricity As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal value As Single)
            mMinEccentricity = value
        End Set
    End Property

    Public Property MaxMinorAxis As Single
        Get
            Return mMaxMinorAxis
        End Get
        Set(ByVal value As Single)
            mMaxMinorAxis = value
        End Set
    End Property


    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean

        Dim PercentLength As Single

        If m Is Nothing Then Return False
        If Defect.LocalContrast < 0 Then Return False
        If Defect.Eccentricity < mMinEccentricity Then Return False
        ' Doubling the semi-minor axis gives the full width that is compared with the limit.
        If mMaxMinorAxis > 0 AndAlso 2.0F * Defect.SemiMinorAxis > mMaxMinorAxis Then Return False

        ' This is the full length as a percent of the measurement's width. A semi-major axis of 5
        ' on a width of 100 gives 100 * 10 / 100 = 10, which passes the default limit of 20.
        PercentLength = 100.0F * (2.0F * Defect.SemiMajorAxis) / m.PhysicalWidth
        If PercentLength > mMaxPercentLength Then Return False

        Return True

    End Function

End Class

Public Class DarkScratch
    Inherits DefectEnumBase
    Private mMinEccentricity As Single = 0.9F
    Private mMaxPercentLength As Single = 20.0F
    Private mMaxMinorAxis As Single = 0.0F

    Public Property MaxPercentLength As Single
        Get
            Return mMaxPercentLength
        End Get
        Set(ByVal value As Single)
            mMaxPercentLength = value
        End Set
    End Property

    Public Property MinEccentricity As Single
        Get
            Return mMinEccentricity
        End Get
        Set(ByVal value As Single)
            mMinEccentricity = value
        End Set
    End Property

    Public Property MaxMinorAxis As Single
        Get
            Return mMaxMinorAxis
        End Get
        Set(ByVal value As Single)
            mMaxMinorAxis = value
        End Set
    End Property

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean

        Dim PercentLength As Single

        If m Is Nothing Then Return False
        ' Only positive contrast is rejected, so zero-contrast defects reach the shape checks, as
        ' in BrightScratch.
        If Defect.LocalContrast > 0 Then Return False
        If Defect.Eccentricity < mMinEccentricity Then Return False
        If mMaxMinorAxis > 0 AndAlso 2.0F * Defect.SemiMinorAxis > mMaxMinorAxis Then Return False

        PercentLength = 100.0F * (2.0F * Defect.SemiMajorAxis) / m.PhysicalWidth
        If PercentLength > mMaxPercentLength Then Return False

        Return True

    End Function
End Class

Public Class BrightMura
    Inherits DefectEnumBase

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        If Defect.LocalContrast < 0 Then Return False Else Return True
    End Function

End Class

Public Class DarkMura
    Inherits DefectEnumBase

    Public Overrides Function Test(ByVal Defect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        ' The measurement is not consulted, so the result does not depend on m, even when it is
        ' Nothing.
        If Defect.LocalContrast > 0 Then Return False Else Return True
    End Function

End Class
