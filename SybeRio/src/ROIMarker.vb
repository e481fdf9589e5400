' Models a cross-shaped marker region at mLocation whose extent, mCrossSize, is in the region's
' distance scale and is turned into image pixels by GetDistanceToPixelsScaleFactor. Center,
' DefiningRectangle and the circle branch of Draw all treat mLocation as the corner of a square of
' side mCrossSize, so the center sits half a cross size away. Color, hit-test and
' bounding-rectangle queries all go through DefiningRectangle. Draw paints either a plain cross
' sized by MarkerSize or, when mT is set, a transformed 50-segment circle, then stacks the labels.
' ChangeRegionDistanceScaleType rescales mCrossSize whenever the scale type changes.
Imports System.Drawing

#Region " ROICircleDegenerated "

Public Class ROIMarker
	Inherits RegionOfInterest

	''' <summary>
	''' Side of the defining square, in units of mRegionDistanceScale; parameterless construction
	''' leaves it 0.
	''' </summary>
	Private mCrossSize As Single
	''' <summary>
	''' In this class only Draw (plain cross) and Clone read this; geometry queries ignore it.
	''' </summary>
	Private mMarkerSize As Single

#Disable Warning BC42104
	''' <summary>
	''' Shifts mLocation by half the cross size, converted from region units into location units
	''' through the ratio of the two scale factors. Example: location (10,20), cross 4, both factors
	''' 1 gives (12,22) in pixel location scale, or (12,18) in physical scale, where Y is subtracted
	''' to match the flipped row axis used in Draw.
	''' </summary>
	Public Overrides Property [Center](ByVal m As MeasurementBase) As PointF
		Get
			Dim VDScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
			Dim LocationScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)

			If mLocationDistanceScale = DistanceScaleType.Physical Then
				Return New PointF(mLocation.X + mCrossSize * VDScaleFactor.X / (2 * LocationScaleFactor.X), _
													mLocation.Y - mCrossSize * VDScaleFactor.Y / (2 * LocationScaleFactor.Y))
			Else
				Return New PointF(mLocation.X + mCrossSize * VDScaleFactor.X / (2 * LocationScaleFactor.X), _
													mLocation.Y + mCrossSize * VDScaleFactor.Y / (2 * LocationScaleFactor.Y))
			End If
		End Get

		Set(ByVal value As PointF)
			Dim VDScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
			Dim LocationScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)

			' Exact inverse of the getter, so setting then reading Center returns the same point
			' for the same m.
			mLocation.X = value.X - mCrossSize * VDScaleFactor.X / (2 * LocationScaleFactor.X)
			If mLocationDistanceScale = DistanceScaleType.Physical Then
				mLocation.Y = value.Y + mCrossSize * VDScaleFactor.Y / (2 * LocationScaleFactor.Y)
			Else
				mLocation.Y = value.Y - mCrossSize * VDScaleFactor.Y / (2 * LocationScaleFactor.Y)
			End If
		End Set
	End Property
#Enable Warning BC42104

	Public Sub New()
		MyBase.New(DistanceScaleType.Pixels)

	End Sub

	Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal CrossSize As Single)
		MyBase.New(DistanceScale)

		mCrossSize = CrossSize
	End Sub

	Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal CrossSize As Single)
		MyBase.New(DistanceUnit)

		mCrossSize = CrossSize
	End Sub

#Disable Warning BC42105
	Public Property CrossSize() As Single
		Get
			Return mCrossSize
		End Get

		Set(value As Single)
			mCrossSize = value
		End Set
	End Property
#Enable Warning BC42105

#Disable Warning BC42105
	Public Property MarkerSize() As Single
		Get
			Return mMarkerSize
		End Get

		Set(value As Single)
			mMarkerSize = value
		End Set
	End Property
#Enable Warning BC42105

	Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
		' The parameterless constructor gives Pixels scale; CloneBaseMembers then copies the base
		' state over it.
		Dim AReturn As New ROIMarker
		If includeLabels Then
			CloneBaseMembers(AReturn, Me)
		Else
			CloneBaseMembersWithoutLables(AReturn, Me)	'used when region is part of a XSection control, which controls the labels
		End If

		AReturn.CrossSize = mCrossSize
		AReturn.MarkerSize = mMarkerSize

		Return AReturn
	End Function

	Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, _
	 ByVal Pen As System.Drawing.Pen, _
	 ByVal ViewRect As System.Drawing.Rectangle, _
	 ByVal Scale As System.Drawing.PointF, _
	 ByVal m As MeasurementBase)
		Dim VDScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
		Dim PY As Point

		' Without mT a screen-aligned cross is drawn; with mT the marker is drawn as a circle
		' passed through mT.
		If mT Is Nothing Then
			Dim P As PointF = GetCCDLocationF(m, mLocation)
			Dim CrossHPixels As Point

			If mRegionDistanceScale = DistanceScaleType.Pixels Then
				PY = ImagePixelToDisplayPixelF(P, ViewRect, Scale)
				' Arm length is MarkerSize in display pixels, floored at 1. Example: Scale 2,
				' MarkerSize 5, factor 1 gives 10, so each arm runs 5 pixels either side of PY.
				CrossHPixels = New Point(Math.Max(CInt(Scale.X * MarkerSize * VDScaleFactor.X), 1), _
																			Math.Max(CInt(Scale.Y * MarkerSize * VDScaleFactor.Y), 1))

			ElseIf mRegionDistanceScale = DistanceScaleType.Relative Then
				PY = ImagePixelToDisplayPixelF(P, ViewRect, Scale)
				' Uses the X factor for both axes so a Relative marker stays square on screen.
				CrossHPixels = New Point(Math.Max(CInt(Scale.X * MarkerSize * VDScaleFactor.X), 1), _
																			Math.Max(CInt(Scale.Y * MarkerSize * VDScaleFactor.X), 1))
			Else
				PY = ImagePixelToDisplayPixelF(P, ViewRect, Scale)
				CrossHPixels = New Point(Math.Max(CInt(Scale.X * MarkerSize * VDScaleFactor.X), 1), _
																			Math.Max(CInt(Scale.Y * MarkerSize * VDScaleFactor.Y), 1))
			End If

			' Integer division means a 1-pixel minimum yields zero-length arms.
			Dim CrossSizeSection As New Point(CrossHPixels.X \ 2, CrossHPixels.Y \ 2)
			g.DrawLine(Pen, _
				PY.X - CrossSizeSection.X, _
				PY.Y, _
				PY.X + CrossSizeSection.X, _
				PY.Y)

			g.DrawLine(Pen, _
				PY.X, _
				PY.Y - CrossSizeSection.Y, _
				PY.X, _
				PY.Y + CrossSizeSection.Y)

		Else
			Dim NbrPts As Integer = 50
			Dim LocCCD As PointF = GetCCDLocationF(m, mLocation)

			Dim RadX As Single = mCrossSize * VDScaleFactor.X / 2
			' Adding the radius to both coordinates moves from the square's corner to its center,
			' as in DefiningRectangle.
			Dim CenterV As New Vector(LocCCD.X + RadX, LocCCD.Y + RadX)

			CenterV.C(0) = (CenterV.C(0) - m.CenterCol) * m.ScaleFactorCol
			CenterV.C(1) = (m.CenterRow - CenterV.C(1)) * m.ScaleFactorRow
			RadX = RadX * m.ScaleFactorCol

			Dim PV As Vector = CenterV + New Vector(RadX, 0)
			PV.Transform(mT)
			PV.C(0) = m.CenterCol + PV.C(0) / m.ScaleFactorCol
			PV.C(1) = m.CenterRow - PV.C(1) / m.ScaleFactorRow
			Dim P1 As PointF = ImagePixelToDisplayPixelF(New PointF(PV.C(0), PV.C(1)), ViewRect, Scale)
			' PY becomes the angle-0 point of the circle, which anchors the labels below.
			PY = New Point(P1.X, P1.Y)

			For I As Integer = 1 To NbrPts
				Dim A As Double = CDbl(I * 2) * Math.PI / CDbl(NbrPts)

				PV = CenterV + New Vector(RadX * Math.Cos(A), RadX * Math.Sin(A))
				PV.Transform(mT)
				PV.C(0) = m.CenterCol + PV.C(0) / m.ScaleFactorCol
				PV.C(1) = m.CenterRow - PV.C(1) / m.ScaleFactorRow
				Dim P2 As PointF = ImagePixelToDisplayPixelF(New PointF(PV.C(0), PV.C(1)), ViewRect, Scale)

				g.DrawLine(Pen, P1, P2)
				P1 = P2
			Next
		End If

		' Default label position is 5 pixels right of and below PY.
		Dim YLab As Single = PY.X + 5
		Dim XLab As Single = PY.Y + 5

		If Not mLabel Is Nothing Then
			Dim LabelSection As Point

			' A set LabelLocation overrides the default; otherwise fonts of size 16 or more move
			' up-right by 20 so they clear the marker.
			If mLabel.LabelLocation <> Nothing Then
				LabelSection = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
				YLab = LabelSection.X
				XLab = LabelSection.Y
			ElseIf mLabel.LabelFont.Size >= 16 Then
				YLab = PY.X + 20
				XLab = PY.Y - 20
			End If
			Using LabelBrush As New SolidBrush(mLabel.LabelColor)
				g.DrawString(mLabel.Label, mLabel.LabelFont, LabelBrush, YLab, XLab)
			End Using
			' Each text line advances 11 pixels, so list labels stack under the main label, or
			' start at PY.Y+5 when there is none.
			XLab = XLab + 11
		End If
		' Skips the list when it is Nothing, empty, or its first entry is Nothing.
		If Not (mLabelList Is Nothing OrElse _
						mLabelList.GetUpperBound(0) < 0 OrElse _
						mLabelList(0) Is Nothing) Then
			For Each Lab As ROILabel In mLabelList
				Using LabBrush As New SolidBrush(Lab.LabelColor)
					g.DrawString(Lab.Label, Lab.LabelFont, LabBrush, PY.X, XLab)
				End Using
				XLab = XLab + 11
			Next
		End If
	End Sub

	Public Overrides Function GetColor(m As MeasurementBase) As CIEColor
		' Passes mT along so the color comes from the same transformed circle that Draw shows.
		Return m.GetColorInCircle(DefiningRectangle(m), mT)
	End Function

	Friend Overrides Sub GetMaxMinInRegion(m As MeasurementBase, VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ThresholdValue As Single = 0)
	End Sub

	Friend Overrides Sub GetStdDevInRegion(m As MeasurementBase, VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ThresholdValue As Single = 0)
	End Sub

	Public Overrides Function GetThresholdedColor(m As MeasurementBase, Threshold As Single, Optional Absolute As Boolean = False) As CIEColor
		Return Nothing
	End Function

	Public Overrides Function IsPointInside(Point As Point, m As MeasurementBase) As Boolean
		' Points with X below 0, or at or past NbrCols, are outside before any circle test.
		If Point.X >= 0 And Point.X < m.NbrCols Then
			Return m.IsPointInCircle(DefiningRectangle(m), Point)
		End If
		Return False
	End Function

	Public Overrides ReadOnly Property Rectangle(m As MeasurementBase) As Rectangle
		Get
			Dim R As RectangleF = DefiningRectangle(m)
			' Fix truncates the left and top edges, while adding 0.99 rounds the right and bottom
			' edges up. Example: left 2.3, right 7.1 gives L=2, Ri=8, width 6.
			Dim L As Integer = Fix(R.Left)
			Dim T As Integer = Fix(R.Top)
			Dim Ri As Integer = Fix(R.Right + 0.99)
			Dim B As Integer = Fix(R.Bottom + 0.99)

			Return New Rectangle(L, T, Ri - L, B - T)
		End Get
	End Property

	Public Overrides ReadOnly Property Sizemm(m As MeasurementBase) As Single
		Get
			Return 0
		End Get
	End Property

	Public Overrides ReadOnly Property SizePixels(m As MeasurementBase) As Integer
		Get
			Dim VDScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
			' The Single product is rounded to Integer by the implicit conversion, with halves
			' going to the even value.
			Return mCrossSize * VDScaleFactor.X
		End Get
	End Property

	Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
		Dim AbsDistance As SizeF

		' Converts mCrossSize from the current scale to the target through the physical, pixel or
		' relative helpers on m. When scales match, the size is kept. Physical steps also apply
		' the ratio between mRegionDistanceUnit and m.DistanceUnit.
		Select Case mRegionDistanceScale
			Case DistanceScaleType.Physical
				Dim ConversionFactor As Single = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
				Dim PhysicalDistance As New SizeF(mCrossSize * ConversionFactor, mCrossSize * ConversionFactor)

				Select Case DistanceScale
					Case DistanceScaleType.Physical
						AbsDistance = New SizeF(mCrossSize, mCrossSize)
					Case DistanceScaleType.Pixels
						AbsDistance = m.PhysicalToPixelF(PhysicalDistance)
					Case DistanceScaleType.Relative
						AbsDistance = m.PhysicalToRelative(PhysicalDistance)
				End Select

			Case DistanceScaleType.Pixels
				Select Case DistanceScale
					Case DistanceScaleType.Pixels
						AbsDistance = New SizeF(mCrossSize, mCrossSize)
					Case DistanceScaleType.Physical
						Dim ConversionFactor As Single = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
						Dim PhysicalDistance As SizeF = m.PixelFToPhysical(New SizeF(mCrossSize, mCrossSize))
						AbsDistance = New SizeF(PhysicalDistance.Width * ConversionFactor, PhysicalDistance.Height * ConversionFactor)
					Case DistanceScaleType.Relative
						AbsDistance = m.PixelFToRelative(New SizeF(mCrossSize, mCrossSize))
				End Select

			Case DistanceScaleType.Relative
				Select Case DistanceScale
					Case DistanceScaleType.Pixels
						AbsDistance = m.RelativeToPixelF(New SizeF(mCrossSize, mCrossSize))
					Case DistanceScaleType.Physical
						Dim ConversionFactor As Single = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
						Dim PhysicalDistance As SizeF = m.RelativeToPhysical(New SizeF(mCrossSize, mCrossSize))
						AbsDistance = New SizeF(PhysicalDistance.Width * ConversionFactor, PhysicalDistance.Height * ConversionFactor)
					Case DistanceScaleType.Relative
						AbsDistance = New SizeF(mCrossSize, mCrossSize)
				End Select
		End Select
		' Only the width is kept, since the marker is square. mLocation and MarkerSize are left as
		' they are.
		mCrossSize = AbsDistance.Width
		mRegionDistanceScale = DistanceScale
	End Sub

	Private Function DefiningRectangle(m As MeasurementBase) As RectangleF
		Dim VDScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
		' Both sides use the X factor, so the region is always a square.
		Dim PhysicalSize As New SizeF(mCrossSize * VDScaleFactor.X, mCrossSize * VDScaleFactor.X)

		'convert to ccd coordinate
		Dim PF As PointF = GetCCDLocationF(m, mLocation)

		Return New RectangleF(PF, PhysicalSize)
	End Function
End Class
#End Region
