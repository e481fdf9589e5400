' Holds one test point: its angular position, a short label, and lux minima and maxima for class A
' and class B lamps. Any limit a constructor does not set stays 0.
Imports System.Drawing

Public Class ECETestPoint
    Private _locPoint As PointF
    Private _description As String
    Private _classAMaximumLux As Single
    Private _classBMaximumLux As Single
    Private _classAMinimumLux As Single
    Private _classBMinimumLux As Single
    Private _hasDependency As Boolean
    Private _dependencies As List(Of ECETestPoint)

    ''' <summary>
    ''' PointF is a structure, so the getter returns a copy; to move the point, assign a whole new
    ''' PointF.
    ''' </summary>
    Property locPoint As PointF
        Get
            Return _locPoint
        End Get
        Set(ByVal value As PointF)
            _locPoint = value
        End Set
    End Property

    Property description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Property classAMaximumLux As Single
        Get
            Return _classAMaximumLux
        End Get
        Set(ByVal Value As Single)
            _classAMaximumLux = Value
        End Set
    End Property
    Property classBMaximumLux As Single
        Get
            Return _classBMaximumLux
        End Get
        Set(ByVal Value As Single)
            _classBMaximumLux = Value
        End Set
    End Property

    Property classAMinimumLux As Single
        Get
            Return _classAMinimumLux
        End Get
        Set(ByVal Value As Single)
            _classAMinimumLux = Value
        End Set
    End Property
    Property classBMinimumLux As Single
        Get
            Return _classBMinimumLux
        End Get
        Set(ByVal Value As Single)
            _classBMinimumLux = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the constructors set hasDependency; neither constructor sets dependencies, which stays
    ''' Nothing until assigned.
    ''' </summary>
    Property hasDependency As Boolean
        Get
            Return _hasDependency
        End Get
        Set(ByVal Value As Boolean)
            _hasDependency = Value
        End Set
    End Property
    Property dependencies As List(Of ECETestPoint)
        Get
            Return _dependencies
        End Get
        Set(ByVal value As List(Of ECETestPoint))
            _dependencies = value
        End Set
    End Property

    ''' <summary>
    ''' bMax decides whether the two values are maxima or minima: (1.15, -0.57, 6, 12, False, "75R")
    ''' sets minima of 6 and 12 and leaves both maxima 0.
    ''' </summary>
    Public Sub New(locX As Single, locY As Single, classAMaxOrMin As Single, classBMaxOrMin As Single, bMax As Boolean, descript As String, Optional bHasDependency As Boolean = False)
        _locPoint = New PointF(locX, locY)
        If bMax Then
            classAMaximumLux = classAMaxOrMin
            classBMaximumLux = classBMaxOrMin
        Else
            classAMinimumLux = classAMaxOrMin
            classBMinimumLux = classBMaxOrMin
        End If

        _description = descript
        _hasDependency = bHasDependency
    End Sub
    ''' <summary>
    ''' Sets only the class A pair, Min first then Max; both class B limits stay 0.
    ''' </summary>
    Public Sub New(locX As Single, locY As Single, Min As Single, Max As Single, descript As String)
        _locPoint = New PointF(locX, locY)
        classAMaximumLux = Max
        classAMinimumLux = Min
        _description = descript
        _hasDependency = False
    End Sub
End Class
