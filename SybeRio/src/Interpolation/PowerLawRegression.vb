Imports System.Drawing

Namespace Interpolation

''' <summary>
''' The fit is a straight line in log space: ln y = ln A + k ln x.
''' </summary>
Public Class PowerLawRegression
    'used to perform a least-squares power-law regression, allows conversion between two values
    'outside of the actual data range (good for light loss calculations)
    '   Scale * X^Exponent -  Y
    'Where Range R is between 0 -> 1 showing closeness of data to fit

    Private mDataPoints() As PointF 'Data Points to fit
    Private mScale As Double   'For y = A * x ^k
    Private mExponent As Double 'For y = A * x ^k
    Private mR As Double        'Range 0->1 showing correlation

    'Constructors
    Public Sub New()
        mDataPoints = Nothing
        mScale = 0
        mExponent = 0
        mR = 0
    End Sub

    Public Sub New(ByVal DataPoints() As PointF)
        mDataPoints = Nothing
        mScale = 0
        mExponent = 0
        mR = 0
        ' The array is kept, not copied, and the fit runs at once.
        mDataPoints = DataPoints
        Call PerformRegression()
    End Sub

    'Functions
    Public Overloads Function EvaluatePowerFunction(ByVal x As Double) As Double
        'evaluates the Polynomial function for x value passed
        Return EvaluateSinglePoint(x)
    End Function
    Public Overloads Function EvaluatePowerFunction(ByVal x As Single) As Single
        Return CSng(EvaluateSinglePoint(x))
    End Function
    Public Overloads Function EvaluatePowerFunction(ByVal xBeg As Double, ByVal xEnd As Double, ByVal xStep As Double) As PointF()
        'This function returns a PointF array of the evaluated polynomial
        Dim NumPts As Integer
        Dim Crv() As PointF
        Dim x As Double
        Dim y As Double
        Dim Temp As Double
        Dim Tol As Double = 0.00001 * xStep

        ' The count includes both ends. Tol keeps rounding from dropping the last point, and
        ' Math.Floor drops any partial step. From 0 to 1 with step 0.25 this gives 5 points. xStep must be
        ' positive.
        NumPts = CType(Math.Floor((Math.Abs(xEnd - xBeg) + Tol) / xStep), Integer) + 1
        ReDim Crv(NumPts - 1)
        ' The swap comes after counting, which used the absolute span, so the curve always
        ' ascends.
        If xBeg > xEnd Then
            Temp = xBeg
            xBeg = xEnd
            xEnd = Temp
        End If

        For i As Integer = 0 To Crv.GetUpperBound(0)
            x = xBeg + i * xStep
            y = EvaluateSinglePoint(x)
            Crv(i).X = CSng(x)
            Crv(i).Y = CSng(y)
        Next

        EvaluatePowerFunction = Crv
    End Function
    Public Overloads Function EvaluatePowerFunction(ByVal xBeg As Single, ByVal xEnd As Single, ByVal xStep As Single) As PointF()
        Return EvaluatePowerFunction(CDbl(xBeg), CDbl(xEnd), CDbl(xStep))

    End Function


    'Private functions
    Private Function EvaluateSinglePoint(ByVal x As Double) As Double
        ' An exponent of 0 marks "no fit", so a fit whose exponent is exactly 0 also returns 0.
        If mExponent = 0 Then Return 0
        ' A negative x with a fractional exponent gives NaN.
        Return mScale * x ^ mExponent
    End Function
    ''' <summary>
    ''' Every X and Y must be positive so their logarithms are finite.
    ''' </summary>
    Private Overloads Sub PerformRegression()
        '====================================================================
        'performs the least squares regression for y = A * p^k
        'this is done in two steps, for the first we find the 
        'scale and exponent in the least squares routine
        'In step two we find R for this value. This is the long hand version
        '====================================================================
        '
        mScale = 0
        mExponent = 0
        mR = 0

        ' R is reset too, so an early exit leaves R at 0.
        If mDataPoints Is Nothing Then Exit Sub
        If mDataPoints.Length < 2 Then Exit Sub
        'Temporarily Translate the coordinates by subtracking the avg values from all points
        'This is done so that the magnitude of the data isnt so high when we begin to compute
        'the squares.  This translation is negated during the final calculations of scaleFactor
        'and exponent

        Dim xDiff As Double
        Dim yDiff As Double
        Dim XSQR As Double
        Dim YSQR As Double

        Dim Xsum As Double = 0
        Dim Ysum As Double = 0
        For Each Pt As PointF In mDataPoints
            Xsum += Math.Log(Pt.X)
            Ysum += Math.Log(Pt.Y)
        Next
        Dim Xavg As Double = Xsum / mDataPoints.Length
        Dim Yavg As Double = Ysum / mDataPoints.Length
        Dim SumXY As Double = 0
        Dim SumXSQR As Double = 0
        Dim SumYSQR As Double = 0

        For Each Pt As PointF In mDataPoints
            xDiff = Math.Log(Pt.X) - Xavg
            yDiff = Math.Log(Pt.Y) - Yavg
            XSQR = xDiff * xDiff
            YSQR = yDiff * yDiff
            SumXY += xDiff * yDiff
            SumXSQR += XSQR
            SumYSQR += YSQR
        Next

        'If all the datapoints x coord are the same, then this will result in a
        'division by 0. Exit since we cannot compute a exponent
        If SumXSQR = 0 Then Exit Sub

        'Now add back the translation that we subtracted earlier
        mExponent = SumXY / SumXSQR
        mScale = Math.E ^ (Yavg - mExponent * Xavg)

        'Now compute R
        Dim RDiff As Double
        Dim RSQR As Double
        Dim SumRSQR As Double = 0
        For Each Pt As PointF In mDataPoints
            RDiff = Math.Log(Pt.Y) - Math.Log(mScale) - mExponent * Math.Log(Pt.X)
            RSQR = RDiff * RDiff
            SumRSQR += RSQR
        Next
        If SumYSQR = 0 Then Exit Sub
        ' If SumRSQR exceeds SumYSQR, Sqrt of a negative number gives NaN.
        mR = Math.Sqrt(1 - SumRSQR / SumYSQR)

    End Sub
    ''' <summary>
    ''' Only points with Y = 0 are skipped. X must still be positive. The DataPoints setter does not
    ''' call this overload.
    ''' </summary>
    Public Overloads Sub PerformRegression(ByVal IgnoreZeros As Boolean)
        '====================================================================
        'performs the least squares regression for y = A * p^k
        'this is done in two steps, for the first we find the 
        'scale and exponent in the least squares routine
        'In step two we find R for this value. This is the long hand version
        'Handles the case where datapoints may have a 0 point that needs
        'to be ignored when performing the regression
        '====================================================================
        '
        mScale = 0
        mExponent = 0

        If mDataPoints Is Nothing Then Exit Sub
        ' This counts all points. If only one point has nonzero Y, SumXSQR is 0 and the exit below
        ' is taken.
        If mDataPoints.Length < 2 Then Exit Sub
        'Temporarily Translate the coordinates by subtracking the avg values from all points
        'This is done so that the magnitude of the data isnt so high when we begin to compute
        'the squares.  This translation is negated during the final calculations of scaleFactor
        'and exponent

        Dim xDiff As Double
        Dim yDiff As Double
        Dim XSQR As Double
        Dim YSQR As Double

        Dim Xsum As Double = 0
        Dim Ysum As Double = 0
        Dim Cnt As Long = 0
        For Each Pt As PointF In mDataPoints
            ' ln 0 is -Infinity, which would swamp the sums.
            If IgnoreZeros AndAlso Pt.Y = 0 Then Continue For
            Xsum += Math.Log(Pt.X)
            Ysum += Math.Log(Pt.Y)
            Cnt += 1
        Next
        If Cnt = 0 Then Exit Sub
        Dim Xavg As Double = Xsum / Cnt
        Dim Yavg As Double = Ysum / Cnt
        Dim SumXY As Double = 0
        Dim SumXSQR As Double = 0
        Dim SumYSQR As Double = 0

        For Each Pt As PointF In mDataPoints
            If IgnoreZeros AndAlso Pt.Y = 0 Then Continue For
            xDiff = Math.Log(Pt.X) - Xavg
            yDiff = Math.Log(Pt.Y) - Yavg
            XSQR = xDiff * xDiff
            YSQR = yDiff * yDiff
            SumXY += xDiff * yDiff
            SumXSQR += XSQR
            SumYSQR += YSQR
        Next

        'If all the datapoints x coord are the same, then this will result in a
        'division by 0. Exit since we cannot compute a exponent
        If SumXSQR = 0 Then Exit Sub

        'Now add back the translation that we subtracted earlier
        mExponent = SumXY / SumXSQR
        mScale = Math.E ^ (Yavg - mExponent * Xavg)

        'Now compute R
        Dim RDiff As Double
        Dim RSQR As Double
        Dim SumRSQR As Double = 0
        For Each Pt As PointF In mDataPoints
            If IgnoreZeros AndAlso Pt.Y = 0 Then Continue For
            RDiff = Math.Log(Pt.Y) - Math.Log(mScale) - mExponent * Math.Log(Pt.X)
            RSQR = RDiff * RDiff
            SumRSQR += RSQR
        Next
        If SumYSQR = 0 Then Exit Sub
        ' Abs keeps Sqrt defined when the residuals exceed the spread.
        mR = Math.Sqrt(Math.Abs(1 - SumRSQR / SumYSQR))

    End Sub


    'Properties
    Public Property DataPoints() As PointF()
        Get
            Return mDataPoints
        End Get
        Set(ByVal Value As PointF())
            ' Always reruns the overload that keeps zero points.
            mDataPoints = Value
            Call PerformRegression()
        End Set
    End Property

    Public ReadOnly Property Scale() As Double
        Get
            Return mScale
        End Get
    End Property
    Public ReadOnly Property Exponent() As Double
        Get
            Return mExponent
        End Get
    End Property
    Public ReadOnly Property R() As Double
        Get
            Return mR
        End Get
    End Property

End Class

End Namespace
