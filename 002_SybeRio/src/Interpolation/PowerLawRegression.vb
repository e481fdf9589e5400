' Fits y = Scale · x^Exponent to a set of points by linear least squares on ln x and ln y, then
' evaluates the fitted curve at single points or over a stepped range. The constructor that takes
' data runs the regression at once. With the empty constructor, DataPoints must be set and
' PerformRegression called before evaluating, or Scale and Exponent stay zero. PerformRegression
' writes Scale, Exponent and the correlation R, and the evaluators only read them.
Option Strict On

Imports System.Math
Imports System.Drawing

Namespace Interpolation
Public Class PowerLawRegression

	Private mDataPoints() As PointF
	Private mScale As Double
	Private mExponent As Double
	Private mR As Double

	Public Sub New()
	End Sub

	Public Sub New(ByVal DataPoints() As PointF)
		mDataPoints = DataPoints
		PerformRegression()
	End Sub

	Public Function EvaluatePowerFunction(ByVal x As Double) As Double
		Return EvaluateSinglePoint(x)
	End Function

	Public Function EvaluatePowerFunction(ByVal x As Single) As Single
		Return CSng(EvaluateSinglePoint(x))
	End Function

	Public Function EvaluatePowerFunction(ByVal xBeg As Double, ByVal xEnd As Double, ByVal xStep As Double) As PointF()
		If xStep <= 0 Then
			Throw New ArgumentException("Step value must be > 0")
		End If
		If xBeg > xEnd Then Throw New ArgumentException("Beginning value must be smaller")
		' Allocates one more slot than the rounded step count. For example, xBeg 1, xEnd 2 and
		' xStep 0.25 give CInt(4) = 4, so 5 slots for x = 1, 1.25, 1.5, 1.75, 2. Because CInt
		' rounds, the loop may fill fewer slots than allocated, and the ReDim Preserve after it
		' trims the unused ones.
		Dim outPts() As PointF = New PointF(CInt((xEnd - xBeg) / xStep)) {}
		Dim index As Integer
		For x As Double = xBeg To xEnd Step xStep
			Dim outPt As PointF
			outPt.X = CSng(x)
			outPt.Y = CSng(EvaluateSinglePoint(x))
			outPts(index) = outPt
			index += 1
		Next
		ReDim Preserve outPts(index - 1)
		Return outPts
	End Function

	Public Function EvaluatePowerFunction(ByVal xBeg As Single, ByVal xEnd As Single, ByVal xStep As Single) As PointF()
		If xStep <= 0 Then
			Throw New ArgumentException("Step value must be > 0")
		End If
		If xBeg > xEnd Then Throw New ArgumentException("Beginning value must be smaller")
		Dim outPts() As PointF = New PointF(CInt((xEnd - xBeg) / xStep)) {}
		Dim index As Integer
		' The loop counts in Double with the widened step, so the X values accumulate in Double
		' precision rather than Single.
		For x As Double = xBeg To xEnd Step CDbl(xStep)
			Dim outPt As PointF
			outPt.X = CSng(x)
			outPt.Y = CSng(EvaluateSinglePoint(x))
			outPts(index) = outPt
			index += 1
		Next
		ReDim Preserve outPts(index - 1)
		Return outPts
	End Function

	Private Function EvaluateSinglePoint(ByVal x As Double) As Double
		' Computes x ^ Exponent as Exp(Exponent · Log(x)); for negative x, Log returns NaN, so the
		' result is NaN.
		Return mScale * Exp(mExponent * Log(x))
	End Function

	Private Sub PerformRegression()
		PerformRegression(False)
	End Sub

	Public Sub PerformRegression(ByVal IgnoreZeros As Boolean)
		Dim sumX As Double
		Dim sumY As Double
		Dim sumXY As Double
		Dim sumX2s As Double
		Dim sumY2s As Double
		Dim Index As Integer
		Dim nbrPoints As Integer
		Dim firstX As Double
		Dim sameX As Boolean = True
		For Index = 0 To mDataPoints.Length - 1
			' Log of a zero X or Y is negative infinity, which would swamp every sum. IgnoreZeros
			' drops such points, and they are not counted in nbrPoints.
			If IgnoreZeros AndAlso (mDataPoints(Index).X = 0 OrElse mDataPoints(Index).Y = 0) Then Continue For
			Dim x As Double = Log(CDbl(mDataPoints(Index).X))
			Dim y As Double = Log(CDbl(mDataPoints(Index).Y))
			sumX += x
			sumY += y
			sumX2s += x * x
			sumY2s += y * y
			sumXY += x * y
			' Records whether every log X equals the first one, because then the slope denominator
			' is zero and no exponent can be fitted.
			If nbrPoints = 0 Then
				firstX = x
			ElseIf x <> firstX Then
				sameX = False
			End If
			nbrPoints += 1
		Next
		Dim pow As Double = CDbl(nbrPoints)
		' Example: points (1, 2) and (2, 8) give Exponent 2 and Scale 2. When every X is the same,
		' Exponent keeps its previous value.
		If Not sameX Then mExponent = (pow * sumXY - (sumX * sumY)) / (pow * sumX2s - (sumX * sumX))

		mScale = Exp((sumY - mExponent * sumX) / pow)
		If sameX Then
			mR = Double.NaN
		Else
			' R is the Pearson correlation of the log values, so 1 or -1 means the points lie
			' exactly on one power curve.
			mR = (pow * sumXY - (sumX * sumY)) / (Sqrt(pow * sumX2s - sumX * sumX) * Sqrt(pow * sumY2s - sumY * sumY))
		End If
	End Sub

	Public Property DataPoints() As PointF()
		Get
			Return mDataPoints
		End Get
		Set(ByVal Value As PointF())
			mDataPoints = Value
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
