Imports System.Drawing.PointF
Imports System.Drawing.Point

''' <summary>
''' Represent a point with is X and Y expressed in double type.
''' Compare to Point or PointF structure a point double is obviously the next step for
''' precision! double > float ... decimal? :) 
''' </summary>
''' <remarks></remarks>
Public Class PointDComparable
    Implements IComparable(Of PointDComparable)

    Private _X As Double
    ''' <summary>
    ''' Get or set the current Double value of the X component.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property X() As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property

    Private _Y As Double
    ''' <summary>
    ''' Get or set the current Double value of the Y component.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Y() As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
        End Set
    End Property

    ''' <summary>
    ''' Create a new Pointd with all zero value.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        _X = 0
        _Y = 0
    End Sub

    ''' <summary>
    ''' Create a new PointD with the x and y value.
    ''' </summary>
    ''' <param name="_X"></param>
    ''' <param name="_Y"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _X As Double, ByVal _Y As Double)
        Me._X = _X
        Me._Y = _Y
    End Sub

    ''' <summary>
    ''' Construct a new PointD from a PointF by convertion
    ''' the true PointD constructor! :)
    ''' </summary>
    ''' <param name="_Point"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _Point As System.Drawing.Point)
        Me._X = _Point.X
        Me._Y = _Point.Y
    End Sub

    ''' <summary>
    ''' Deprecated construtor! Consider as a big mistake
    ''' </summary>
    ''' <param name="_PointF"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _PointF As System.Drawing.PointF)
        Me._X = _PointF.X
        Me._Y = _PointF.Y
    End Sub

    ''' <summary>
    ''' Create a new PointD from a actual pointd
    ''' </summary>
    ''' <param name="_PointD"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _PointD As PointD)
        Me._X = _PointD.X
        Me._Y = _PointD.Y
    End Sub

    ''' <summary>
    ''' Implement a simple addition
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator +(ByVal point1 As PointDComparable, ByVal point2 As PointDComparable) As PointDComparable
        Return New PointDComparable(point1.X + point2.X, point1.Y + point2.Y)
    End Operator

    ''' <summary>
    ''' Implement a simple substraction
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator -(ByVal point1 As PointDComparable, ByVal point2 As PointDComparable) As PointDComparable
        Return New PointDComparable(point1.X - point2.X, point1.Y - point2.Y)
    End Operator

    ''' <summary>
    ''' Implement a simple multification
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator *(ByVal point1 As PointDComparable, ByVal point2 As PointDComparable) As PointDComparable
        Return New PointDComparable(point1.X * point2.X, point1.Y * point2.Y)
    End Operator

    ''' <summary>
    ''' implemetn a simple division  (unsafe operation!)
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator /(ByVal point1 As PointDComparable, ByVal point2 As PointDComparable) As PointDComparable
        Return New PointDComparable(point1.X / point2.X, point1.Y / point2.Y)
    End Operator

    ''' <summary>
    ''' Implement the compare function to
    ''' </summary>
    ''' <param name="other"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CompareTo(ByVal other As PointDComparable) As Integer Implements IComparable(Of PointDComparable).CompareTo
        Dim result As Integer = Me.X.CompareTo(other.X)

        If result = 0 Then
            Return Me.Y.CompareTo(other.Y)
        Else
            Return result
        End If
    End Function

End Class

''' <summary>
''' Represent a point with is X and Y expressed in double type.
''' Compare to Point or PointF structure a point double is obviously the next step for
''' precision! double > float ... decimal? :) 
''' </summary>
''' <remarks></remarks>
Public Structure PointD

    Private _X As Double
    ''' <summary>
    ''' Get or set the current Double value of the X component.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property X() As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property

    Private _Y As Double
    ''' <summary>
    ''' Get or set the current Double value of the Y component.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Y() As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
        End Set
    End Property

    ''' <summary>
    ''' Create a new PointD with the x and y value.
    ''' </summary>
    ''' <param name="_X"></param>
    ''' <param name="_Y"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _X As Double, ByVal _Y As Double)
        Me._X = _X
        Me._Y = _Y
    End Sub

    ''' <summary>
    ''' Construct a new PointD from a PointF by convertion
    ''' the true PointD constructor! :)
    ''' </summary>
    ''' <param name="_Point"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _Point As System.Drawing.Point)
        Me._X = _Point.X
        Me._Y = _Point.Y
    End Sub

    ''' <summary>
    ''' Deprecated construtor! Consider as a big mistake
    ''' </summary>
    ''' <param name="_PointF"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _PointF As System.Drawing.PointF)
        Me._X = _PointF.X
        Me._Y = _PointF.Y
    End Sub

    ''' <summary>
    ''' Implement a simple addition
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator +(ByVal point1 As PointD, ByVal point2 As PointD) As PointD
        Return New PointD(point1.X + point2.X, point1.Y + point2.Y)
    End Operator

    ''' <summary>
    ''' Implement a simple substraction
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator -(ByVal point1 As PointD, ByVal point2 As PointD) As PointD
        Return New PointD(point1.X - point2.X, point1.Y - point2.Y)
    End Operator

    ''' <summary>
    ''' Implement a simple multification
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator *(ByVal point1 As PointD, ByVal point2 As PointD) As PointD
        Return New PointD(point1.X * point2.X, point1.Y * point2.Y)
    End Operator

    ''' <summary>
    ''' implemetn a simple division  (unsafe operation!)
    ''' </summary>
    ''' <param name="point1"></param>
    ''' <param name="point2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator /(ByVal point1 As PointD, ByVal point2 As PointD) As PointD
        Return New PointD(point1.X / point2.X, point1.Y / point2.Y)
    End Operator

End Structure
