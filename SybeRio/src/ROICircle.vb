Imports System.Drawing
Imports System.Runtime.InteropServices
Imports SybeRio.COM

Public Class ROICircle
  Inherits RegionOfInterest

  Private mDiameter As Single
  Private mDrawCircleCrosshairs As Boolean

  ''' <summary>
  ''' Pixel scale; the diameter keeps the Single default of 0 until it is set.
  ''' </summary>
  Public Sub New()
    MyBase.New(DistanceScaleType.Pixels)
  End Sub
  Public Sub New(DistanceScale As DistanceScaleType, Diameter As Single)
    MyBase.New(DistanceScale)
    mDiameter = Diameter
  End Sub
    Public Sub New(DistanceUnit As DistanceUnitType, Diameter As Single) 'v3.0.5706.30094
        MyBase.New(DistanceUnit)
        mDiameter = Diameter
    End Sub

  ''' <summary>
  ''' Base members are copied first and then this class's own fields. Any field added to this class
  ''' has to be copied here too.
  ''' </summary>
  Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
    Dim region As New ROICircle
    If includeLabels Then
      MyBase.CloneBaseMembers(region, Me)
    Else
      MyBase.CloneBaseMembersWithoutLables(region, Me)  'v3.0.5551.22844
    End If
    region.mDiameter = mDiameter
    region.mDrawCircleCrosshairs = mDrawCircleCrosshairs
    Return region
  End Function
  ''' <summary>
  ''' The diameter of this circular region of interest defined in the defined mRegionDistanceScale.
  ''' </summary>
  ''' <value>
  ''' Lenght in mRegionDistanceScale
  ''' </value>
  ''' <remarks></remarks>

  Public Property Diameter() As Single
    Get
      Return mDiameter
    End Get
    Set(value As Single)
      mDiameter = value
    End Set
  End Property

  ''' <summary>
  ''' Draws crosshairs around the circle if True.
  ''' </summary>
  ''' <value>
  ''' Boolean
  ''' </value>
  ''' <remarks></remarks>

  Public Property DrawCircleCrosshairs() As Boolean
    Get
      Return mDrawCircleCrosshairs
    End Get
    Set(value As Boolean)
      mDrawCircleCrosshairs = value
    End Set
  End Property

  ''' <summary>
  ''' Size of the object in pixels.
  ''' </summary>
  ''' <value>
  ''' Return value in pixels
  ''' </value>
  ''' <remarks>
  ''' SizePixels = diameter * horizontal pixel scale factor
  ''' </remarks>

  Public Overrides Default ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
    'Get equivalent (x,y) in pixels given y in mRegionDistanceUnits and returns the X value in pixels
    Get
      Dim ScaleF As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
      ' Only the X scale is used. The Single result is rounded to Integer to the nearest even
      ' value, e.g. diameter 10 at scale 2.25 gives 22.5, which becomes 22.
      Return mDiameter * ScaleF.X
    End Get
  End Property
  ''' <summary>
  ''' Size of the circle in mm.
  ''' </summary>
  ''' <value>
  ''' Single
  ''' </value>
  ''' <remarks>
  ''' The size is returned unscaled when the measurement distance unit is Degrees.
  ''' </remarks>

  Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
    Get
      Dim Size As Single
      Dim ScaleFactor As Single
      Select Case mRegionDistanceScale
        Case DistanceScaleType.Pixels
          Size = mDiameter * m.ScaleFactorCol
        Case DistanceScaleType.Physical
          ScaleFactor = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
          Size = mDiameter * ScaleFactor
        Case DistanceScaleType.Relative
          Size = mDiameter * m.ScaleFactorCol * m.NbrCols
      End Select
      ' The size is multiplied by 1000 unless the measurement unit is Degrees, e.g. 0.05 becomes
      ' 50.
      If m.DistanceUnit = DistanceUnitType.Degrees Then   'V3.0.8777.25202
        Return Size
      Else
        Return Size * 1000
      End If
    End Get
  End Property
  ''' <summary>
  ''' Radius of the circular region of interest in the defined mRegionDistanceScale.
  ''' </summary>
  ''' <value>
  ''' Length in mRegionDistanceScale
  ''' </value>
  ''' <remarks></remarks>

  Public Property Radius() As Single
    Get
      ' Only the diameter is stored; the radius is always derived from it.
      Return mDiameter / 2
    End Get
    Set(value As Single)
      mDiameter = value * 2
    End Set
  End Property
    ''' <summary>
    ''' The center of the circle in the defined DistanceScaleType. X=mRegionDistanceScale * mRegionLocationUnit
    ''' </summary>
    ''' <value>
    ''' PointF
    ''' </value>
    ''' <remarks></remarks>

    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
    Get
      Dim PtFRegion As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
      Dim PtFLocation As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
      If mLocationDistanceScale = DistanceScaleType.Physical Then
        ' The stored location is the bounding box's top-left corner, so the center is the location
        ' plus one radius converted from region units to location units through the ratio of the
        ' two pixel scale factors. In physical units Y is subtracted because Y runs opposite to
        ' pixel rows, as the row conversion in Draw shows. Example: diameter 10 in pixels, both
        ' scales 1, location (20, 30) gives center (25, 35).
        Return New PointF(mLocation.X + mDiameter * PtFRegion.X / (2 * PtFLocation.X), mLocation.Y - mDiameter * PtFRegion.Y / (2 * PtFLocation.Y))
      Else
        Return New PointF(mLocation.X + mDiameter * PtFRegion.X / (2 * PtFLocation.X), mLocation.Y + mDiameter * PtFRegion.Y / (2 * PtFLocation.Y))
      End If
    End Get
    Set(value As PointF)
      ' This must stay the exact inverse of the getter, including the flipped Y sign for physical
      ' locations, or a center set and then read back will drift.
      Dim PtFRegion As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
      Dim PtFLocation As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
      mLocation.X = CSng(value.X - mDiameter * PtFRegion.X / (2 * PtFLocation.X))
      If mLocationDistanceScale = DistanceScaleType.Physical Then
        mLocation.Y = CSng(value.Y + mDiameter * PtFRegion.Y / (2 * PtFLocation.Y))
      Else
        mLocation.Y = CSng(value.Y - mDiameter * PtFRegion.Y / (2 * PtFLocation.Y))
      End If
    End Set
  End Property
  ''' <summary>
  ''' The mean pixel value in the region defined by this circle.
  ''' </summary>
  ''' <returns>
  ''' CIEColor
  ''' </returns>
  ''' <remarks></remarks>

  Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
    Return m.GetColorInCircle(DefiningRectangle(m), mT)
  End Function
  ''' <summary>
  ''' The sum of pixel values in the region defined by this circle.
  ''' </summary>
  ''' <param name="PixelCount">Number of pixels counted </param>
  ''' <returns>
  ''' CIEColor
  ''' </returns>
  ''' <remarks></remarks>

  Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
    Return m.GetPixelSumInCircle(DefiningRectangle(m), PixelCount)
  End Function
  ''' <summary>
  ''' The sum of the absolute value of the pixel value in the circular region minus the midpoint between the 0% duty cycle and the 100% duty cycle levels.  This number is always Positive.
  ''' </summary>
  ''' <param name="PixelCount">Number of pixels counted </param>
  ''' <returns>
  ''' CIEColor
  ''' </returns>
  ''' <remarks></remarks>

  Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
    Return m.GetABSPixelSumInCircle(DefiningRectangle(m), PixelCount)
  End Function
  ''' <summary>
  ''' Used to obtain the maximum and minimum value of the pixels in this region when transformed by another ROICircle
  ''' </summary>
  ''' <param name="m"></param>
  ''' <param name="VDSize"></param>
  ''' <param name="MaxValue"></param>
  ''' <param name="MinValue"></param>
  ''' <remarks></remarks>
  Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)  'v3.0.7295.31173
    m.GetMaxMinInCircle(DefiningRectangle(m), VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue) 'v3.0.7295.31173
  End Sub
  ''' <summary>
  ''' Gets the standard deviation and adds the values to the list of values in the defined region.
  ''' </summary>
  ''' <param name="m"></param>
  ''' <param name="VDSize"></param>
  ''' <param name="StdDevValue"></param>
  ''' <param name="StdDevVDList"></param>
  ''' <remarks></remarks>
  Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)  'v3.0.7295.31173
    m.GetStdDevInCircle(DefiningRectangle(m), VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue) 'v3.0.7295.31173
  End Sub

  Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
    If mT Is Nothing Then
      Return m.GetThresholdedColorInCircle(DefiningRectangle(m), Threshold, Absolute)
    Else
      ' With a transform, thresholding runs on an 8-sided polygon approximation instead of the
      ' exact circle.
      Return m.GetThresholdedColorInPolygon(MakePolygon(8, m), Threshold, Absolute)
    End If
  End Function
  ''' <summary>
  ''' Draws an ellipse using DefiningRectangle
  ''' </summary>
  ''' <param name="g"></param>
  ''' <param name="Pen"></param>
  ''' <param name="ViewRect"></param>
  ''' <param name="Scale"></param>
  ''' <param name="m"></param>
  ''' <remarks></remarks>
  Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
    Dim LabelY, LabelX As Single
    Dim CCDPointF, RotatedPointF, PreviousPointF As PointF
    Dim AngleDivision As Integer = 50   'Increasing this number Slows the draw function.  Defines how many line segments used to create circle.
    Dim LabelPoint As Point
    Dim DisplayPoint As Point
    If mT Is Nothing Then
      Dim RegionScale As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
      CCDPointF = GetCCDLocationF(m, mLocation)
      DisplayPoint = ImagePixelToDisplayPixelF(CCDPointF, ViewRect, Scale)
      Dim DisplayRectangle As Point
      If (mRegionDistanceScale = DistanceScaleType.Pixels) Then
        ' DrawEllipse takes the top-left corner and the size. Each side is held to at least 1
        ' pixel so a tiny circle still shows.
        DisplayRectangle = New Point(Math.Max(CInt(Scale.X * mDiameter * RegionScale.X), 1), Math.Max(CInt(Scale.Y * mDiameter * RegionScale.Y), 1))
      ElseIf (mRegionDistanceScale = DistanceScaleType.Relative) Then
        DisplayRectangle = New Point(Math.Max(CInt(Scale.X * mDiameter * RegionScale.X), 1), Math.Max(CInt(Scale.Y * mDiameter * RegionScale.Y), 1))
        ' Relative scale can give different X and Y pixel factors. The smaller side is grown to
        ' match and the origin shifted by half the difference so the circle stays centered, e.g.
        ' 40 x 30 moves Y up by 5 and becomes 40 x 40.
        If (DisplayRectangle.X > DisplayRectangle.Y) Then
          DisplayPoint.Y = CInt(DisplayPoint.Y - ((DisplayRectangle.X - DisplayRectangle.Y) / 2))
          DisplayRectangle.Y = DisplayRectangle.X
        ElseIf (DisplayRectangle.Y > DisplayRectangle.X) Then
          DisplayPoint.X = CInt(DisplayPoint.X - ((DisplayRectangle.Y - DisplayRectangle.X) / 2))
          DisplayRectangle.X = DisplayRectangle.Y
        End If
      Else
        DisplayRectangle = New Point(Math.Max(CInt(Scale.X * mDiameter * RegionScale.X), 1), Math.Max(CInt(Scale.Y * mDiameter * RegionScale.Y), 1))
      End If
      g.DrawEllipse(Pen, DisplayPoint.X, DisplayPoint.Y, DisplayRectangle.X, DisplayRectangle.Y)
      If (mDrawCircleCrosshairs = True) Then
        ' Each crosshair tick is half a diameter long and sits just outside the box at the middle
        ' of the left, right, top and bottom edges.
        Dim HalfwayPoint As New Point(DisplayRectangle.X \ 2, DisplayRectangle.Y \ 2)
        g.DrawLine(Pen, DisplayPoint.X - HalfwayPoint.X, DisplayPoint.Y + HalfwayPoint.Y, DisplayPoint.X, DisplayPoint.Y + HalfwayPoint.Y)
        g.DrawLine(Pen, DisplayPoint.X + DisplayRectangle.X, DisplayPoint.Y + HalfwayPoint.Y, DisplayPoint.X + DisplayRectangle.X + HalfwayPoint.X, DisplayPoint.Y + HalfwayPoint.Y)
        g.DrawLine(Pen, DisplayPoint.X + HalfwayPoint.X, DisplayPoint.Y, DisplayPoint.X + HalfwayPoint.X, DisplayPoint.Y - HalfwayPoint.Y)
        g.DrawLine(Pen, DisplayPoint.X + HalfwayPoint.X, DisplayPoint.Y + DisplayRectangle.Y, DisplayPoint.X + HalfwayPoint.X, DisplayPoint.Y + DisplayRectangle.Y + HalfwayPoint.Y)
      End If
    Else
      'Transform DefiningRectangle and draw it as line segments
      Dim AngleQuadrant As Double
      Dim RegionScale As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
      CCDPointF = GetCCDLocationF(m, mLocation)
      Dim RadiusCCD As Single = mDiameter * RegionScale.X / 2
      ' CCDPointF is the top-left corner, so adding one radius gives the center. The radius uses
      ' only the X scale, so the circle is round in column units.
      Dim CenterVector As New Vector(CCDPointF.X + RadiusCCD, CCDPointF.Y + RadiusCCD)

      'Convert Center to Image pixels
      CenterVector.C(0) = (CenterVector.C(0) - m.CenterCol) * m.ScaleFactorCol
      CenterVector.C(1) = (m.CenterRow - CenterVector.C(1)) * m.ScaleFactorRow
      RadiusCCD = RadiusCCD * m.ScaleFactorCol
      'Determine (X,Y) vector for start of ellipse
      Dim StartVector As Vector = CenterVector + New Vector(RadiusCCD, 0)
      'Transform (X,Y) vector for start of ellipse
      StartVector.Transform(mT)
      'Convert start to CCD coordinates
      StartVector.C(0) = m.CenterCol + StartVector.C(0) / m.ScaleFactorCol
      StartVector.C(1) = m.CenterRow - StartVector.C(1) / m.ScaleFactorRow
      PreviousPointF = ImagePixelToDisplayPixelF(New PointF(CSng(StartVector.C(0)), CSng(StartVector.C(1))), ViewRect, Scale)
      ' In the transformed case the label anchor is the transformed start point, the rightmost
      ' point of the circle before transforming.
      DisplayPoint = New Point(CInt(PreviousPointF.X), CInt(PreviousPointF.Y))
      Dim EndVector As Vector

      ' The polyline runs from 2*pi/50 to 2*pi, so its last segment ends on the start point and
      ' closes the outline. More segments give a smoother outline but a slower draw.
      For AngleIndex As Integer = 1 To AngleDivision     'Increaseing AngleDivision above Slows the draw function
        AngleQuadrant = 2 * AngleIndex * Math.PI / AngleDivision
        'Determine (X,Y) vector for start of ellipse, measured from the center
        EndVector = CenterVector + New Vector(RadiusCCD * Math.Cos(AngleQuadrant), RadiusCCD * Math.Sin(AngleQuadrant))
        'Transform (X,Y) vector for start of ellipse
        EndVector.Transform(mT)
        'Convert start to CCD coordinates
        EndVector.C(0) = m.CenterCol + EndVector.C(0) / m.ScaleFactorCol
        EndVector.C(1) = m.CenterRow - EndVector.C(1) / m.ScaleFactorRow
        RotatedPointF = ImagePixelToDisplayPixelF(New PointF(CSng(EndVector.C(0)), CSng(EndVector.C(1))), ViewRect, Scale)
        g.DrawLine(Pen, PreviousPointF, RotatedPointF)
        PreviousPointF = RotatedPointF
      Next
    End If
    LabelX = DisplayPoint.X + 5
    LabelY = DisplayPoint.Y + 5
    If (Not mLabel Is Nothing) Then
      ' Comparing a structure with Nothing compares it with its default value, so a label location
      ' of (0, 0) counts as unset and the automatic offset is used.
      If (mLabel.LabelLocation <> Nothing) Then
        LabelPoint = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
        LabelX = LabelPoint.X
        LabelY = LabelPoint.Y
      Else
        If (mLabel.LabelFont.Size >= 16) Then
          LabelX = DisplayPoint.X + 20
          LabelY = DisplayPoint.Y - 20
        End If
      End If
      Using LabelBrush As New SolidBrush(mLabel.LabelColor)
        g.DrawString(mLabel.Label, mLabel.LabelFont, LabelBrush, LabelX, LabelY)
      End Using
      ' Each further label line is placed 11 pixels lower. Label list entries are aligned to
      ' DisplayPoint.X, not to LabelX.
      LabelY = LabelY + 11
    End If
    If Not mLabelList Is Nothing AndAlso mLabelList.GetUpperBound(0) >= 0 AndAlso Not mLabelList(0) Is Nothing Then
      For Each Label As ROILabel In mLabelList
        Using LabelBrush As New SolidBrush(Label.LabelColor)
          g.DrawString(Label.Label, Label.LabelFont, LabelBrush, CSng(DisplayPoint.X), LabelY)
        End Using
        LabelY = LabelY + 11
      Next
    End If
  End Sub
  ''' <summary>
  ''' Computes the rectangle defining the bounds of the circle in mRegionDistanceScale.
  ''' </summary>
  ''' <param name="m"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  ''' <summary>
  ''' The circle as a closed polygon of NSides points in image pixels, transformed by mT when set.
  ''' </summary>
  Private Function MakePolygon(ByVal NSides As Integer, ByVal m As MeasurementBase) As Point()
    Return EllipsePolygon(NSides, DefiningRectangle(m), m)
  End Function
  Private Function DefiningRectangle(ByVal m As MeasurementBase) As RectangleF
    Dim LocationF As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
    ' Both sides come from the X scale, so the box is always a square in CCD pixels. Color, sum,
    ' extreme and spread statistics all take this box.
    Dim SizeF As New SizeF(mDiameter * LocationF.X, mDiameter * LocationF.X)
    Dim StartLoc As PointF = GetCCDLocationF(m, mLocation)
    Dim Rect As New RectangleF(StartLoc, SizeF)
    Return Rect
  End Function
  ''' <summary>
  ''' Gets a rectangle using DefiningRectangle
  ''' </summary>
  ''' <param name="m"></param>
  ''' <returns></returns>
  ''' <remarks>Returns a Rectangle which completely covers the DefiningRectangle</remarks>

  Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
    Get
      Dim DefiningRectangleF As RectangleF = DefiningRectangle(m)
      Dim left As Integer = CInt(Math.Truncate(DefiningRectangleF.Left))
      Dim top As Integer = CInt(Math.Truncate(DefiningRectangleF.Top))
      ' Adding 0.99 before truncating pushes a fractional right or bottom edge out to the next
      ' whole pixel. Example: left 10.3 and width 5.5 give right 15.8, so the result is left 10,
      ' width 6.
      Dim Right As Integer = CInt(Math.Truncate(DefiningRectangleF.Right + 0.99))
      Dim bottom As Integer = CInt(Math.Truncate(DefiningRectangleF.Bottom + 0.99))
      Return New Rectangle(left, top, Right - left, bottom - top)
    End Get
  End Property
  ''' <summary>
  ''' Checks if a point is inside of this region
  ''' </summary>
  ''' <param name="Point"></param>
  ''' <param name="m"></param>
  ''' <returns>Boolean</returns>
  ''' <remarks>For CCD bitmap region only. Points cannot be outside of the CCD bitmap (e.g. negative points).</remarks>
  Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As MeasurementBase) As Boolean
      ' Only the column is range-checked here. A negative column, or a column at or beyond NbrCols,
      ' returns False without the circle test.
      If ((Point.X >= 0) And (Point.X < m.NbrCols)) Then
          Return m.IsPointInCircle(DefiningRectangle(m), Point)
      End If
      Return False
  End Function

  ''' <summary>
  ''' Changes this object's mRegionDistanceScale and adjusts the diameter.
  ''' </summary>
  ''' <param name="DistanceScale"></param>
  ''' <param name="m"></param>
  ''' <remarks></remarks>
  Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
      Dim SizeF As SizeF
      Dim SizeFinMeters, SizeFinPhysical As SizeF
      Dim SizeFinRelative As SizeF
      Dim ScaleFactor As Single
      ' The diameter is converted while mRegionDistanceScale still holds the old scale, and only
      ' afterwards is the scale replaced. Swapping the two steps would convert from the wrong
      ' scale. mRegionDistanceUnit is left unchanged.
      Select Case mRegionDistanceScale
          Case DistanceScaleType.Physical
              ScaleFactor = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
              SizeFinMeters = New SizeF(mDiameter * ScaleFactor, mDiameter * ScaleFactor)
              Select Case DistanceScale
                  Case DistanceScaleType.Physical
                      SizeF = New SizeF(mDiameter, mDiameter)
                  Case DistanceScaleType.Pixels
                      SizeF = m.PhysicalToPixelF(SizeFinMeters)
                  Case DistanceScaleType.Relative
                      SizeF = m.PhysicalToRelative(SizeFinMeters)
              End Select
          Case DistanceScaleType.Pixels
              Select Case DistanceScale
                  Case DistanceScaleType.Physical
                      ScaleFactor = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                      SizeFinPhysical = m.PixelFToPhysical(New SizeF(mDiameter, mDiameter))
                      SizeF = New SizeF(SizeFinPhysical.Width * ScaleFactor, SizeFinPhysical.Height * ScaleFactor)
                  Case DistanceScaleType.Pixels
                      SizeF = New SizeF(mDiameter, mDiameter)
                  Case DistanceScaleType.Relative
                      SizeF = m.PixelFToRelative(New SizeF(mDiameter, mDiameter))
              End Select
          Case DistanceScaleType.Relative
              Select Case DistanceScale
                  Case DistanceScaleType.Physical
                      ScaleFactor = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                      SizeFinRelative = m.RelativeToPhysical(New SizeF(mDiameter, mDiameter))
                      SizeF = New SizeF(SizeFinRelative.Width * ScaleFactor, SizeFinRelative.Height * ScaleFactor)
                  Case DistanceScaleType.Pixels
                      SizeF = m.RelativeToPixelF(New SizeF(mDiameter, mDiameter))
                  Case DistanceScaleType.Relative
                      SizeF = New SizeF(mDiameter, mDiameter)
              End Select
      End Select
      ' Conversions return a SizeF, and only the width is kept as the new diameter.
      mDiameter = SizeF.Width
      mRegionDistanceScale = DistanceScale
  End Sub
  ''' <summary>
  ''' An array of points defining the pixels included in the region define by this circle.
  ''' </summary>
  ''' <value>
  ''' Array
  ''' </value>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
      Get
          Dim List As New List(Of Point)
          Dim CircleRect As RectangleF = DefiningRectangle(m)
          Dim pData(,) As Int16 = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
          Dim LeftEnd, RightEnd, y, RowStart, RowEnd As Integer
          Dim TempInt16 As Int16 = 0
          Dim CutOff As Int16 = 0
          Dim CircleCenter As PointF = Nothing
          CircleCenter.X = CSng((CircleRect.Left + CircleRect.Right) / 2)
          CircleCenter.Y = CSng((CircleRect.Top + CircleRect.Bottom) / 2)
          Dim Radius As Single = CSng(CircleRect.Width / 2)
          Dim Rsq As Double = Radius * Radius
          Dim x As Single
          ' Rows and columns are clamped to the array bounds (pData is indexed column first, then
          ' row). A circle lying wholly off the image still scans the nearest edge row and column
          ' rather than returning an empty list.
          RowStart = CInt(Math.Max(0, CircleCenter.Y - Radius))
          RowStart = Math.Min(RowStart, pData.GetUpperBound(1))
          RowEnd = CInt(Math.Max(0, CircleCenter.Y + Radius))
          RowEnd = Math.Min(RowEnd, pData.GetUpperBound(1))
          For y = RowStart To RowEnd
              '(y-Ycenter)^2+(x-Xcenter)^2=(R)^2
              x = CSng(Math.Sqrt(Rsq - CSng((y - CircleCenter.Y) ^ 2)))
              If x <= 0.5 Or Double.IsNaN(x) Then
                  LeftEnd = CInt(CircleCenter.X)
                  RightEnd = CInt(CircleCenter.X)
              Else
                  LeftEnd = CInt(CircleCenter.X - x)
                  RightEnd = CInt(CircleCenter.X + x)
              End If
              LeftEnd = Math.Max(0, LeftEnd)
              LeftEnd = Math.Min(pData.GetUpperBound(0), LeftEnd)
              RightEnd = Math.Max(0, RightEnd)
              RightEnd = Math.Min(pData.GetUpperBound(0), RightEnd)
              For StartCol As Integer = LeftEnd To RightEnd
                  If pData(StartCol, y) > TempInt16 Then
                      TempInt16 = pData(StartCol, y)
                  End If
              Next
          Next
          ' The cutoff is a fraction of the brightest Y value in the circle, e.g. a maximum of
          ' 2000 with Threshold 0.5 gives 1000. The maximum starts at 0, so a circle with no
          ' positive values gets a cutoff of 0. CShort throws OverflowException when the product
          ' leaves the Int16 range, e.g. a maximum of 20000 with Threshold 2.
          CutOff = CShort(TempInt16 * Threshold)
          ' The second pass must rebuild exactly the same row spans as the first, so that the
          ' cutoff comes from the same pixels that are tested. Floor keeps pixels at or above the
          ' cutoff, and every other threshold type keeps pixels below it.
          For y = RowStart To RowEnd
              x = CSng(Math.Sqrt(Rsq - CSng((y - CircleCenter.Y) ^ 2)))
              If x <= 0.5 Or Double.IsNaN(x) Then
                  LeftEnd = CInt(CircleCenter.X)
                  RightEnd = CInt(CircleCenter.X)
              Else
                  LeftEnd = CInt(CircleCenter.X - x)
                  RightEnd = CInt(CircleCenter.X + x)
              End If
              LeftEnd = Math.Max(0, LeftEnd)
              LeftEnd = Math.Min(pData.GetUpperBound(0), LeftEnd)
              RightEnd = Math.Max(0, RightEnd)
              RightEnd = Math.Min(pData.GetUpperBound(0), RightEnd)
              If ThresholdType = ImageProcess.ThresholdType.Floor Then
                  For StartCol As Integer = LeftEnd To RightEnd
                      If pData(StartCol, y) >= CutOff Then
                          List.Add(New Point(StartCol, y))
                      End If
                  Next
              Else
                  For StartCol As Integer = LeftEnd To RightEnd
                      If pData(StartCol, y) < CutOff Then
                          List.Add(New Point(StartCol, y))
                      End If
                  Next
              End If
          Next
          Return List
      End Get
  End Property
    ''' <summary>
    ''' An array of points defining the pixels included in the region define by this circle.
    ''' </summary>
    ''' <value>
    ''' Array
    ''' </value>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property PixelList(ByVal m As MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Dim List As New List(Of Point)
            Dim CircleRect As RectangleF = DefiningRectangle(m)
            Dim pData(,) As Single = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
            Dim LeftEnd, RightEnd, y, RowStart, RowEnd As Integer
            Dim TempSingle As Single = 0
            Dim CutOff As Single = 0
            Dim CircleCenter As PointF = Nothing
            CircleCenter.X = CSng((CircleRect.Left + CircleRect.Right) / 2)
            CircleCenter.Y = CSng((CircleRect.Top + CircleRect.Bottom) / 2)
            Dim Radius As Single = CSng(CircleRect.Width / 2)
            Dim Rsq As Double = Radius * Radius
            Dim x As Single
            RowStart = CInt(Math.Max(0, CircleCenter.Y - Radius))
            RowStart = Math.Min(RowStart, pData.GetUpperBound(1))
            RowEnd = CInt(Math.Max(0, CircleCenter.Y + Radius))
            RowEnd = Math.Min(RowEnd, pData.GetUpperBound(1))
            For y = RowStart To RowEnd
                '(y-Ycenter)^2+(x-Xcenter)^2=(R)^2
                x = CSng(Math.Sqrt(Rsq - CSng((y - CircleCenter.Y) ^ 2)))
                If x <= 0.5 Or Double.IsNaN(x) Then
                    LeftEnd = CInt(CircleCenter.X)
                    RightEnd = CInt(CircleCenter.X)
                Else
                    LeftEnd = CInt(CircleCenter.X - x)
                    RightEnd = CInt(CircleCenter.X + x)
                End If
                LeftEnd = Math.Max(0, LeftEnd)
                LeftEnd = Math.Min(pData.GetUpperBound(0), LeftEnd)
                RightEnd = Math.Max(0, RightEnd)
                RightEnd = Math.Min(pData.GetUpperBound(0), RightEnd)
                For StartCol As Integer = LeftEnd To RightEnd
                    If pData(StartCol, y) > TempSingle Then
                        TempSingle = pData(StartCol, y)
                    End If
                Next
            Next
            ' Same two-pass rule as the integer version. Single arithmetic cannot overflow here,
            ' so any Threshold gives a cutoff.
            CutOff = TempSingle * Threshold
            For y = RowStart To RowEnd
                x = CSng(Math.Sqrt(Rsq - CSng((y - CircleCenter.Y) ^ 2)))
                If x <= 0.5 Or Double.IsNaN(x) Then
                    LeftEnd = CInt(CircleCenter.X)
                    RightEnd = CInt(CircleCenter.X)
                Else
                    LeftEnd = CInt(CircleCenter.X - x)
                    RightEnd = CInt(CircleCenter.X + x)
                End If
                LeftEnd = Math.Max(0, LeftEnd)
                LeftEnd = Math.Min(pData.GetUpperBound(0), LeftEnd)
                RightEnd = Math.Max(0, RightEnd)
                RightEnd = Math.Min(pData.GetUpperBound(0), RightEnd)
                If ThresholdType = ImageProcess.ThresholdType.Floor Then
                    For StartCol As Integer = LeftEnd To RightEnd
                        If pData(StartCol, y) >= CutOff Then
                            List.Add(New Point(StartCol, y))
                        End If
                    Next
                Else
                    For StartCol As Integer = LeftEnd To RightEnd
                        If pData(StartCol, y) < CutOff Then
                            List.Add(New Point(StartCol, y))
                        End If
                    Next
                End If
            Next
            Return List
        End Get
    End Property
End Class
