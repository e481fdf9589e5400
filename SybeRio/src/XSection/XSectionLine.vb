Namespace XSection
''' <summary>
''' Line region for cross-section tools; both constructors pass their arguments straight to ROILine.
''' </summary>
Friend Class XSectionLine
	Inherits ROILine

	Friend Sub New(ByVal DistanceScale As DistanceScaleType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)
		MyBase.New(DistanceScale, BegPoint, EndPoint)
	End Sub

	Friend Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)
		MyBase.New(DistanceUnit, BegPoint, EndPoint)
	End Sub

	''' <summary>
	''' Graph X position of the line's start and the line's length in the same (physical) units: a
	''' point at fraction t along the line is drawn at BegGraphPositionX + t × LineLength.
	''' </summary>
	Friend Property BegGraphPositionX As Double
	Friend Property LineLength As Double

End Class
End Namespace
