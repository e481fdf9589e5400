' Fits an ordinary least-squares line y = Slope * x + Intercept and the correlation coefficient R,
' recomputing them whenever points arrive through a constructor or the DataPoints setter. Slope,
' Intercept and R can also be set directly, which overwrites the results without refitting.
Imports System.Math

Public Class LinearRegression
    Private mDataPoints As List(Of PointF) = Nothing
    Private mSlope As Double = 0.0
    Private mIntercept As Double = 0.0
    Private mR As Double = 0.0 ' correlation coefficient

    Sub New()

    End Sub
    ''' <summary>
    ''' Keeps the caller's list itself rather than a copy, and later edits to that list are not
    ''' refitted until DataPoints is assigned again.
    ''' </summary>
    Sub New(ByVal DataPoints As List(Of PointF))
        mDataPoints = DataPoints

        ' Perform linear regression on data

        PerformRegression()
    End Sub
    ''' <summary>
    ''' Copies the array into a new list before fitting.
    ''' </summary>
    Sub New(ByVal DataPoints() As PointF)
        mDataPoints = New List(Of PointF)
        mDataPoints.AddRange(DataPoints)

        ' Perform linear regression on data

        PerformRegression()
    End Sub

    Public Property DataPoints() As List(Of PointF)
        Get
            Return mDataPoints
        End Get
        Set(ByVal value As List(Of PointF))
            mDataPoints = value

            ' Perform linear regression on data

            PerformRegression()
        End Set
    End Property

    Public Property Slope() As Double
        Get
            Return mSlope
        End Get
        Set(ByVal value As Double)
            mSlope = value
        End Set
    End Property

    Public Property Intercept() As Double
        Get
            Return mIntercept
        End Get
        Set(ByVal value As Double)
            mIntercept = value
        End Set
    End Property

    Public Property R() As Double
        Get
            Return mR
        End Get
        Set(ByVal value As Double)
            mR = value
        End Set
    End Property

    Private Sub PerformRegression()
        ' Results are zeroed first, so a missing list or fewer than two points leaves all three at
        ' 0.
        mSlope = 0.0
        mIntercept = 0.0
        mR = 0.0

        If mDataPoints Is Nothing Then
            Return
        End If

        If mDataPoints.Count < 2 Then
            Return
        End If

        'first compute the means
        Dim Xsum As Double = 0
        Dim Ysum As Double = 0
        For Each pt As PointF In DataPoints
            Xsum += pt.X
            Ysum += pt.Y
        Next
        Dim XMean As Double = Xsum / DataPoints.Count
        Dim YMean As Double = Ysum / DataPoints.Count

        'Return deviates
        Dim SS As Double = 0 'sum of x * y
        Dim SSX As Double = 0 'sum of x * x
        Dim SSY As Double = 0 'sum of y * y
        For Each pt As PointF In DataPoints
            Dim xt As Double = pt.X - XMean
            Dim yt As Double = pt.Y - YMean
            Dim x2 As Double = xt * xt
            Dim y2 As Double = yt * yt
            SS += xt * yt
            SSX += x2
            SSY += y2
        Next

        ' SSX is nonzero only when the data contain at least two distinct X values.
        mSlope = SS / SSX
        mIntercept = YMean - (mSlope * XMean)
        mR = SS / Math.Sqrt(SSX * SSY)
    End Sub
End Class
