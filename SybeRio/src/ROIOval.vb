' Implements two region-of-interest shapes over a measurement image: a line segment (ROILine) and
' an axis-aligned ellipse that may also carry a transform mT (ROIEllipse). Both keep their
' position in mLocation and convert through the measurement's scale factors into image pixels and
' then display pixels for drawing. ROILine draws itself and a label, but its measurement members
' return constants, empty values or do nothing. ROIEllipse turns its width and height into a pixel
' bounding rectangle in DefiningRectangle and passes that rectangle to the measurement's ellipse
' routines. When mT is set, colour queries and drawing switch to polygon approximations of the
' transformed outline.
Imports SybeRio.FriendFunctions
Imports SybeRio.Annotation
Imports ImageViewerCommon.ImageProcess
Imports SybeRioCS

''' <summary>
''' A segment from mLocation (the begin point) to mEndPoint, both held in the units GetCCDLocationF
''' expects for mLocation.
''' </summary>
Public Class ROILine
    Inherits RegionOfInterest

    Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub

    ''' <summary>
    ''' Both overloads store the two points as given, and only the base scale or unit argument
    ''' differs between them.
    ''' </summary>
    Sub New(ByVal DistanceScale As DistanceScaleType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)
        MyBase.New(DistanceScale)
        mLocation = BegPoint
        mEndPoint = EndPoint
    End Sub

    Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)
        MyBase.New(DistanceUnit)
        mLocation = BegPoint
        mEndPoint = EndPoint
    End Sub

    ''' <summary>
    ''' Each end point goes through GetCCDLocationF and then ImagePixelToDisplayPixelF, so the
    ''' segment follows the view's pan and zoom; the label is anchored at the begin point, not the
    ''' midpoint.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        Dim BegPt, EndPt, LabelLoc As Point

        LabelLoc = New Point

        BegPt = ImagePixelToDisplayPixelF(GetCCDLocationF(m, mLocation), ViewRect, Scale)
        EndPt = ImagePixelToDisplayPixelF(GetCCDLocationF(m, mEndPoint), ViewRect, Scale)

        g.DrawLine(Pen, BegPt, EndPt)

        ' The label sits 5 display pixels right of and below the begin point, with no clamping to
        ' the image edge, unlike the ellipse's label.
        If Not mLabel Is Nothing Then
            Using LabelBrush As New SolidBrush(mLabel.LabelColor)
                g.DrawString(mLabel.Label, mLabel.LabelFont, LabelBrush, BegPt.X + 5, BegPt.Y + 5)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' The base members are copied first (with or without labels), then the two points; PointF is a
    ''' structure, so the clone's points are independent values.
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        Dim ROI As New ROILine

        If includeLabels Then
            CloneBaseMembers(ROI, Me)
        Else
            CloneBaseMembersWithoutLables(ROI, Me)
        End If

        ROI.mLocation = mLocation
        ROI.mEndPoint = mEndPoint

        Return ROI
    End Function

    ''' <summary>
    ''' A line has no interior here, so hit tests through IsPointInside never select it.
    ''' </summary>
    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        Return False
    End Function

    Public Property EndPoint() As PointF
        Get
            Return mEndPoint
        End Get
        Set(ByVal value As PointF)
            mEndPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing converts to 0 for the Integer result, so a line always reports zero size.
    ''' </summary>
    Default Public Overrides Overloads ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' As with SizePixels, Nothing yields 0 for a Single.
    ''' </summary>
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Nothing gives an empty Rectangle at the origin with zero width and height.
    ''' </summary>
    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the begin point itself, not the midpoint, and the setter moves only the
    ''' begin point while mEndPoint stays put, so setting Center changes the line's length and
    ''' direction.
    ''' </summary>
    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Dim DistancePixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Return New PointF(mLocation.X, mLocation.Y)
        End Get
        Set(ByVal value As PointF)
            mLocation.X = value.X
            mLocation.Y = value.Y
        End Set
    End Property

    ''' <summary>
    ''' A constant colour of (1,1,1), whatever the measurement's pixels hold; GetThresholdedColor
    ''' returns the same constant.
    ''' </summary>
    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Return New CIEColor(1, 1, 1)
    End Function
    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        Return New CIEColor(1, 1, 1)
    End Function

    ''' <summary>
    ''' Both statistics routines leave MaxValue, MinValue, StdDevValue and StdDevVDList exactly as
    ''' the caller passed them.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = Nothing)
    End Sub
    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = Nothing)
    End Sub

    ''' <summary>
    ''' End of the segment, set by the constructors or the EndPoint property and copied by Clone.
    ''' </summary>
    Private mEndPoint As PointF


End Class

''' <summary>
''' An ellipse given by the top-left corner of its bounding box (mLocation) and a width and height
''' in the region distance scale and unit.
''' </summary>
Public Class ROIEllipse
    Inherits RegionOfInterest

    ''' <summary>
    ''' Width and height are in mRegionDistanceScale units; multiplying by
    ''' GetDistanceToPixelsScaleFactor gives image pixels, as DefiningRectangle does.
    ''' </summary>
    Private mWidth As Single
    Private mHeight As Single
    ''' <summary>
    ''' Only the untransformed drawing path reads this flag to add four outward ticks at the ends of
    ''' the axes.
    ''' </summary>
    Private mDrawCircleCrosshairs As Boolean


    Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub

    Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Width As Single, ByVal Height As Single)
        MyBase.New(DistanceScale)
        mWidth = Width
        mHeight = Height
    End Sub

    ''' <summary>
    ''' The rectangle is taken as pixels: its Location becomes the bounding-box corner and its size
    ''' the width and height.
    ''' </summary>
    Sub New(ByVal Rect As Rectangle)
        MyBase.New(DistanceScaleType.Pixels)
        mWidth = Rect.Width
        mHeight = Rect.Height
        mLocation = Rect.Location
    End Sub
    ''' <summary>
    ''' Width, height and the crosshair flag are copied after the base members, so the clone draws
    ''' and measures like the source.
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        Dim ROI As New ROIEllipse
        If includeLabels Then
            CloneBaseMembers(ROI, Me)
        Else
            CloneBaseMembersWithoutLables(ROI, Me)
        End If
        ROI.mWidth = mWidth
        ROI.mHeight = mHeight
        ROI.mDrawCircleCrosshairs = mDrawCircleCrosshairs
        Return ROI
    End Function

    Public Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal value As Single)
            mWidth = value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal value As Single)
            mHeight = value
        End Set
    End Property
    Public Property DrawCircleCrosshairs() As Boolean
        Get
            Return mDrawCircleCrosshairs
        End Get
        Set(ByVal value As Boolean)
            mDrawCircleCrosshairs = value
        End Set
    End Property

    ''' <summary>
    ''' The centre is the corner plus half the size; the size is first turned into pixels with the
    ''' region factor and then divided by the location factor, so it is added in mLocation's units.
    ''' Example with both factors 1: corner (10,20), width 6, height 4 gives (13,22).
    ''' </summary>
    Default Public Overrides Overloads Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Dim DistancePixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Dim LocationPixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)

            ' In the physical scale Y grows upward, so the centre lies below the corner in value
            ' and half the height is subtracted. Example: region factor 1, location factor 5,
            ' height 10 gives an offset of 10*1/(2*5) = 1.
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                'Positive is up
                Return New PointF(mLocation.X + (mWidth * DistancePixelScaleFactor.X) / (2 * LocationPixelScaleFactor.X), mLocation.Y - (mHeight * DistancePixelScaleFactor.Y) / (2 * LocationPixelScaleFactor.Y))
            Else
                'Positive is down
                Return New PointF(mLocation.X + (mWidth * DistancePixelScaleFactor.X) / (2 * LocationPixelScaleFactor.X), mLocation.Y + (mHeight * DistancePixelScaleFactor.Y) / (2 * LocationPixelScaleFactor.Y))
            End If
        End Get
        Set(ByVal value As PointF)
            ' The setter is the inverse of the getter: it moves the corner so that reading Center
            ' back returns value, and width and height stay unchanged.
            Dim DistancePixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Dim LocationPixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            mLocation.X = value.X - (mWidth * DistancePixelScaleFactor.X) / (2 * LocationPixelScaleFactor.X)
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                'Positive is up
                mLocation.Y = value.Y + (mHeight * DistancePixelScaleFactor.Y) / (2 * LocationPixelScaleFactor.Y)
            Else
                'Positive is down
                mLocation.Y = value.Y - (mHeight * DistancePixelScaleFactor.Y) / (2 * LocationPixelScaleFactor.Y)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the width counts, converted to pixels; the Single product is rounded on conversion to
    ''' Integer, and the height is ignored.
    ''' </summary>
    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Dim DistancePixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Return mWidth * DistancePixelScaleFactor.X
        End Get
    End Property

    ''' <summary>
    ''' Width only, turned into the measurement's unit per pixel column, then scaled by 1000 unless
    ''' the measurement's unit is Degrees. Example: pixel width 20 with ScaleFactorCol 0.0005 gives
    ''' 0.01, then 10.
    ''' </summary>
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Sizemm = mWidth * m.ScaleFactorCol
                Case DistanceScaleType.Physical
                    Dim PtoLConversion As Single
                    ' The ratio rescales a width held in mRegionDistanceUnit into meters before
                    ' the final scaling by 1000.
                    PtoLConversion = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Sizemm = mWidth * PtoLConversion
                Case DistanceScaleType.Relative
                    ' A relative width is a fraction of the image width: 1 spans all NbrCols
                    ' columns.
                    Sizemm = mWidth * m.ScaleFactorCol * m.NbrCols
            End Select

            If m.DistanceUnit <> DistanceUnitType.Degrees Then
                Return Sizemm * 1000
            Else
                Return Sizemm
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same conversion as Sizemm, exposed under its own name alongside Heightmm.
    ''' </summary>
    Public ReadOnly Property Widthmm(ByVal m As MeasurementBase) As Single
        Get
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Widthmm = mWidth * m.ScaleFactorCol
                Case DistanceScaleType.Physical
                    Dim PtoLConversion As Single
                    PtoLConversion = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Widthmm = mWidth * PtoLConversion
                Case DistanceScaleType.Relative
                    Widthmm = mWidth * m.ScaleFactorCol * m.NbrCols
            End Select

            If m.DistanceUnit <> DistanceUnitType.Degrees Then
                Return Widthmm * 1000
            Else
                Return Widthmm
            End If

        End Get
    End Property
    ''' <summary>
    ''' The vertical counterpart of Widthmm, using ScaleFactorRow and NbrRows instead of the column
    ''' values.
    ''' </summary>
    Public ReadOnly Property Heightmm(ByVal m As MeasurementBase) As Single
        Get
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Heightmm = mHeight * m.ScaleFactorRow
                Case DistanceScaleType.Physical
                    Dim PtoLConversion As Single
                    PtoLConversion = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Heightmm = mHeight * PtoLConversion
                Case DistanceScaleType.Relative
                    Heightmm = mHeight * m.ScaleFactorRow * m.NbrRows
            End Select

            If m.DistanceUnit <> DistanceUnitType.Degrees Then
                Return Heightmm * 1000
            Else
                Return Heightmm
            End If

        End Get
    End Property


    ''' <summary>
    ''' Without a transform the exact ellipse in DefiningRectangle is sampled; with mT an 8-point
    ''' polygon from MakePolygon stands in for the transformed shape.
    ''' </summary>
    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        If mT Is Nothing Then
            Return m.GetColorInEllipse(DefiningRectangle(m))
        Else
            Return m.GetColorInPolygon(MakePolygon(8, m))
        End If
    End Function
    ''' <summary>
    ''' The pixel sums and the statistics below always use DefiningRectangle, with no mT branch, so
    ''' they measure the untransformed ellipse.
    ''' </summary>
    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return m.GetPixelSumInEllipse(DefiningRectangle(m), PixelCount)
    End Function
    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return m.GetABSPixelSumInEllipse(DefiningRectangle(m), PixelCount)
    End Function
    ''' <summary>
    ''' VDSize and the threshold settings pass through unchanged to the measurement's ellipse
    ''' routine, which fills the ByRef results.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = Nothing)
        m.GetMaxMinInEllipse(DefiningRectangle(m), VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue)
    End Sub
    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = Nothing)
        m.GetStdDevInEllipse(DefiningRectangle(m), VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue)
    End Sub

    ''' <summary>
    ''' The ellipse as a closed polygon of NSides points in image pixels, transformed by mT when set.
    ''' </summary>
    Private Function MakePolygon(ByVal NSides As Integer, ByVal m As MeasurementBase) As Point()
        Return EllipsePolygon(NSides, DefiningRectangle(m), m)
    End Function
    ''' <summary>
    ''' Every ellipse query goes through this method, so it sets the pixel footprint used for
    ''' colour, sums, statistics, hit tests and pixel lists.
    ''' </summary>
    Private Function DefiningRectangle(ByVal m As MeasurementBase) As Rectangle
        Dim PixelSize As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        Dim Center, Loc As Point
        Dim DefRect As Rectangle

        Dim WidthPixels As Single = mWidth * PixelSize.X
        Dim HeightPixels As Single = mHeight * PixelSize.Y
        ' CInt rounds to the nearest integer (ties to even), and Math.Max keeps each side at least
        ' 1 pixel. Example: a width of 0.3 pixels becomes 1 and 2.5 becomes 2.
        Dim Sizeret As New Size(Math.Max(1, CInt(WidthPixels)), Math.Max(1, CInt(HeightPixels)))
        ' The corner comes from GetCCDLocation, the same image-pixel position that Draw starts
        ' from through GetCCDLocationF.
        Loc = GetCCDLocation(m)
        DefRect = New Rectangle(Loc, Sizeret)
        Return DefRect
    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return DefiningRectangle(m)
        End Get
    End Property

    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        If mT Is Nothing Then
            Return m.GetThresholdedColorInEllipse(DefiningRectangle(m), Threshold, Absolute)
        Else
            Return m.GetThresholdedColorInPolygon(MakePolygon(8, m), Threshold, Absolute)
        End If

    End Function


    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        ' Negative columns and columns at or past NbrCols are rejected before the ellipse test. The row
        ' range is left to IsPointinEllipse.
        If Point.X >= 0 And Point.X < m.NbrCols Then
            Return m.IsPointinEllipse(DefiningRectangle(m), Point)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Draws either the axis-aligned ellipse or, when mT is set, a 50-segment transformed outline,
    ''' then places the main label and stacks any extra labels beneath it.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        Dim BegPt As Point
        Dim CCDLoc As PointF
        Dim LabelY, LabelX, DoubleX, DoubleY, InterX, InterY As Single
        Dim SmallX, SmallY As Integer
        Dim Size As New Size()
        Dim LabelLoc As Point

        Dim DistancePixelScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)

        CCDLoc = GetCCDLocationF(m, mLocation)

        If (mT Is Nothing) Then

            ' Example for the pixel case: width 4, factor 1, Scale.X 2 gives a display width of
            ' (4+1)*1*2 = 10.
            If mRegionDistanceScale = DistanceScaleType.Pixels Then
                ' Correctly center elliptical ROIs with an Even size
                CCDLoc.X = CCDLoc.X - 0.5F
                CCDLoc.Y = CCDLoc.Y - 0.5F
                'Convert to Display Coordinates
                BegPt = ImagePixelToDisplayPixelF(CCDLoc, ViewRect, Scale)
                '! scale factor amount plus, makes sure that width is an accurate distance
                'before translation of 1 or more pixels
                Size = New Size(((mWidth + 1) * DistancePixelScaleFactor.X * Scale.X), ((mHeight + 1) * DistancePixelScaleFactor.Y) * Scale.Y)

            Else
                'Convert to Display Coordinates
                BegPt = ImagePixelToDisplayPixelF(CCDLoc, ViewRect, Scale)
                ' Physical and relative regions get no half-pixel shift and no +1, just the
                ' converted size times the zoom.
                Size = New Size(mWidth * DistancePixelScaleFactor.X * Scale.X, mHeight * DistancePixelScaleFactor.Y * Scale.Y)
            End If
            ' BegPt is the bounding-box corner in display pixels, and Size was rounded to whole
            ' pixels when it was built from Single values.
            g.DrawEllipse(Pen, New Rectangle(BegPt, Size))

            ' Each tick runs outward from the middle of one side by half the ellipse's display
            ' size: left and right at mid-height, up from the top and down from the bottom.
            If mDrawCircleCrosshairs Then
                SmallX = Size.Width / 2
                SmallY = Size.Height / 2
                g.DrawLine(Pen, BegPt.X - SmallX, BegPt.Y + SmallY, BegPt.X, BegPt.Y + SmallY)
                g.DrawLine(Pen, BegPt.X + Size.Width, BegPt.Y + SmallY, BegPt.X + Size.Width + SmallX, BegPt.Y + SmallY)
                g.DrawLine(Pen, BegPt.X + SmallX, BegPt.Y, BegPt.X + SmallX, BegPt.Y - SmallY)
                g.DrawLine(Pen, BegPt.X + SmallX, BegPt.Y + Size.Height, BegPt.X + SmallX, BegPt.Y + Size.Height + SmallY)
            End If
        Else
            ' The outline is traced in physical coordinates centred on the image centre, so mT
            ' acts about that origin and not about the ellipse's own centre.
            Dim NumOfEdges As Integer = 50
            Dim XRadius, YRadius As Double
            Dim TransPoint As Vector
            Dim TestPoint, TestPoint2 As Vector
            Dim ThetaStepSize As Double
            Dim PrevPt, NextPt As PointF

            ' Half the width and height in pixels; the centre in pixels is then the corner plus
            ' these radii.
            XRadius = mWidth * DistancePixelScaleFactor.X / 2
            YRadius = mHeight * DistancePixelScaleFactor.Y / 2
            TransPoint = New Vector(CCDLoc.X + XRadius, CCDLoc.Y + YRadius)

            ' Columns are measured from CenterCol and rows from CenterRow with the sign flipped,
            ' so the physical Y axis points up while image rows point down.
            TransPoint.C(0) = (TransPoint.C(0) - m.CenterCol) * m.ScaleFactorCol
            TransPoint.C(1) = (m.CenterRow - TransPoint.C(1)) * m.ScaleFactorRow

            ' The radii take the same per-axis scale factors as the centre so that the whole
            ' ellipse is in physical units before mT is applied.
            XRadius = XRadius * m.ScaleFactorCol
            YRadius = YRadius * m.ScaleFactorRow

            ' The start point at angle 0 is the right end of the horizontal axis; after mT it is
            ' mapped back to pixels by the inverse of the conversion above.
            TestPoint = TransPoint + New Vector(XRadius, 0)
            TestPoint.Transform(mT)
            TestPoint.C(0) = m.CenterCol + TestPoint.C(0) / m.ScaleFactorCol
            TestPoint.C(1) = m.CenterRow - TestPoint.C(1) / m.ScaleFactorRow
            PrevPt = ImagePixelToDisplayPixelF(New PointF(TestPoint.C(0), TestPoint.C(1)), ViewRect, Scale)

            ' BegPt becomes the transformed start point, which anchors the default label position
            ' and the extra labels for transformed ellipses.
            BegPt = New Point(CInt(PrevPt.X), CInt(PrevPt.Y))
            ' The angle runs from 2π/50 up to exactly 2π, so the last segment ends at the start
            ' point and closes the outline.
            For i As Integer = 1 To NumOfEdges
                ThetaStepSize = i * 2 * Math.PI / NumOfEdges
                TestPoint = TransPoint + New Vector(XRadius * Math.Cos(ThetaStepSize), YRadius * Math.Sin(ThetaStepSize))
                TestPoint.Transform(mT)
                TestPoint.C(0) = m.CenterCol + TestPoint.C(0) / m.ScaleFactorCol
                TestPoint.C(1) = m.CenterRow - TestPoint.C(1) / m.ScaleFactorRow
                NextPt = ImagePixelToDisplayPixelF(New PointF(TestPoint.C(0), TestPoint.C(1)), ViewRect, Scale)
                g.DrawLine(Pen, PrevPt, NextPt)
                PrevPt = NextPt
            Next
        End If

        'BegPt is now the location in display coordinates

        LabelX = BegPt.X + 5
        ' The default label sits 5 display pixels right of and below BegPt before the clamps
        ' below.
        LabelY = BegPt.Y + 5
        Dim RightBValue, BottomBValue As Single
        ' The display position of the last image pixel serves as the right and bottom limits for
        ' the label.
        RightBValue = ImagePixelToDisplayPixelF(New Point(m.NbrCols - 1, m.NbrRows - 1), ViewRect, Scale).X
        BottomBValue = ImagePixelToDisplayPixelF(New Point(m.NbrCols - 1, m.NbrRows - 1), ViewRect, Scale).Y
        ' The label's width is estimated as character count times the font size in points, and the
        ' label is pulled left if that estimate passes the right limit.
        If Not mLabel Is Nothing AndAlso LabelX + mLabel.Label.Length * mLabel.LabelFont.SizeInPoints > RightBValue Then
            LabelX = RightBValue - mLabel.Label.Length * mLabel.LabelFont.SizeInPoints
        End If
        ' A label below the image bottom is moved to 20 display pixels above it.
        If LabelY > BottomBValue Then
            LabelY = BottomBValue - 20
        End If

        If Not mLabel Is Nothing Then
            ' An explicit LabelLocation in image pixels overrides the computed position; a default
            ' (zero) point counts as not set.
            If mLabel.LabelLocation <> Nothing Then
                LabelLoc = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
                LabelX = LabelLoc.X
                LabelY = LabelLoc.Y
            ElseIf mLabel.LabelFont.Size >= 16 Then
                Dim RectImage As Rectangle
                Dim Quad As Integer
                Dim LabelImageLocation As Point
                ' Center(m) goes through PhysicalToPixel and then to display; BegPt now holds the
                ' centre, so the extra labels below start from this X.
                LabelImageLocation = m.PhysicalToPixel(Center(m))
                BegPt = ImagePixelToDisplayPixelF(LabelImageLocation, ViewRect, Scale)
                RectImage = Rectangle(m)
                Dim ImageWidth As Single = RectImage.Width * Scale.X
                Dim ImageHeight As Single = RectImage.Height * Scale.Y
                ' The ellipse's top edge in display pixels is the centre minus half the scaled
                ' height, kept at least 5 pixels from the top.
                LabelY = BegPt.Y - ImageHeight / 2
                LabelY = Math.Max(LabelY, 5)
                Quad = GetPixelQuadrant(LabelImageLocation, m)

                ' Quadrants 1 and 4 lie on the image's left half, so the label goes right of the
                ' ellipse; for quadrants 2 and 3 the measured text width is subtracted so it ends
                ' left of the ellipse.
                Select Case Quad
                    Case 1
                        LabelX = BegPt.X + ImageWidth / 2 + 5
                    Case 2
                        LabelX = BegPt.X - g.MeasureString(mLabel.Label, mLabel.LabelFont).Width - ImageWidth / 2 - 5
                    Case 3
                        LabelX = BegPt.X - g.MeasureString(mLabel.Label, mLabel.LabelFont).Width - ImageWidth / 2 - 5
                    Case 4
                        LabelX = BegPt.X + ImageWidth / 2 + 5
                End Select

                ' After the left clamp the label is also pulled back if its measured width passes
                ' the right limit, leaving a 5-pixel margin.
                LabelX = Math.Max(LabelX, 5)

                'Little bit of Font adjustment
                RightBValue = ImagePixelToDisplayPixelF(New Point(m.NbrCols - 1, m.NbrRows - 1), ViewRect, Scale).X
                If LabelX + g.MeasureString(mLabel.Label, mLabel.LabelFont).Width > RightBValue Then
                    LabelX = RightBValue - g.MeasureString(mLabel.Label, mLabel.LabelFont).Width - 5
                End If
            End If

            Using LabelBrush As New SolidBrush(mLabel.LabelColor)
                g.DrawString(mLabel.Label, mLabel.LabelFont, LabelBrush, LabelX, LabelY)
            End Using
            ' The next label line starts 11 display pixels lower.
            LabelY += 11
        End If

        ' Extra labels are drawn only when the array has at least one element and the first one is
        ' set; each is drawn at BegPt.X in 10-point Arial, 11 pixels below the previous one.
        If Not mLabelList Is Nothing AndAlso mLabelList.GetUpperBound(0) >= 0 AndAlso Not mLabelList(0) Is Nothing Then
            For Each Lbl As ROILabel In mLabelList
                Using LblFont As New Font("Arial", 10), LblBrush As New SolidBrush(Lbl.LabelColor)
                    g.DrawString(Lbl.Label, LblFont, LblBrush, BegPt.X, LabelY)
                End Using
                LabelY += 11
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the image at its integer-divided centre; points on the centre lines count as left or
    ''' top. Example: for 100x80 the centre is (50,40), (50,40) gives 1, (51,40) gives 2, (51,41)
    ''' gives 3 and (50,41) gives 4.
    ''' </summary>
    Private Function GetPixelQuadrant(ByVal PixelLoc As Point, ByVal m As MeasurementBase) As Integer
        Dim Center As Point
        Dim Quad As Integer
        Dim BResImage As Size
        Dim ImagePoint As Point
        Center = New Point(m.NbrCols \ 2, m.NbrRows \ 2)
        ImagePoint = PixelLoc
        ' The four conditions cover every point, so one quadrant from 1 to 4 is always chosen.
        If ImagePoint.X <= Center.X And ImagePoint.Y <= Center.Y Then
            Quad = 1
        ElseIf ImagePoint.X > Center.X And ImagePoint.Y <= Center.Y Then
            Quad = 2
        ElseIf ImagePoint.X > Center.X And ImagePoint.Y > Center.Y Then
            Quad = 3
        ElseIf ImagePoint.X <= Center.X And ImagePoint.Y > Center.Y Then
            Quad = 4
        End If
        Return Quad
    End Function

    ''' <summary>
    ''' Re-expresses the width and height in another distance scale, then records that scale;
    ''' mLocation, its scale and mRegionDistanceUnit stay unchanged.
    ''' </summary>
    Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim sz As SizeF
        Dim relconversion As Single

        ' The outer Select picks the current scale and the inner one picks the target; when the
        ' two are the same, the values are copied unchanged.
        Select Case mRegionDistanceScale
            Case DistanceScaleType.Physical
                Dim ptoPconversion As Single
                ' Physical sizes are first rescaled from mRegionDistanceUnit into the
                ' measurement's unit, because PhysicalToPixelF and PhysicalToRelative work in that
                ' unit.
                ptoPconversion = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)

                Dim LocationP As New SizeF(mWidth * ptoPconversion, mHeight * ptoPconversion)

                'Convert from Physical to DistanceScale
                Select Case DistanceScale
                    Case DistanceScaleType.Physical
                        sz = New SizeF(mWidth, mHeight)
                    Case DistanceScaleType.Pixels
                        ' The same-scale case above keeps the raw values in mRegionDistanceUnit,
                        ' while these two conversions use LocationP, which is already in the
                        ' measurement's unit.
                        sz = m.PhysicalToPixelF(LocationP)
                    Case DistanceScaleType.Relative
                        sz = m.PhysicalToRelative(LocationP)
                End Select

            Case DistanceScaleType.Pixels
                'Convert from Pixels to DistanceScale
                Select Case DistanceScale
                    Case DistanceScaleType.Physical
                        ' This is the inverse ratio of the one used when leaving Physical, so the
                        ' converted size ends up in mRegionDistanceUnit again.
                        relconversion = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                        Dim locP As SizeF = m.PixelFToPhysical(New SizeF(mWidth, mHeight))
                        sz = New SizeF(locP.Width * relconversion, locP.Height * relconversion)
                    Case DistanceScaleType.Pixels
                        sz = New SizeF(mWidth, mHeight)
                    Case DistanceScaleType.Relative
                        sz = m.PixelFToRelative(New SizeF(mWidth, mHeight))
                End Select

            Case DistanceScaleType.Relative
                'Convert from Relative to DistanceScale
                Select Case DistanceScale
                    Case DistanceScaleType.Physical
                        Dim relP As SizeF
                        relconversion = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                        relP = m.RelativeToPhysical(New SizeF(mWidth, mHeight))
                        sz = New SizeF(relP.Width * relconversion, relP.Height * relconversion)
                    Case DistanceScaleType.Pixels
                        sz = m.RelativeToPixelF(New SizeF(mWidth, mHeight))
                    Case DistanceScaleType.Relative
                        sz = New SizeF(mWidth, mHeight)
                End Select
        End Select

        ' Width and height are written only after the full conversion, so each conversion reads
        ' the old values.
        mWidth = sz.Width
        mHeight = sz.Height

        ' The scale is updated last because every conversion above reads the old
        ' mRegionDistanceScale.
        mRegionDistanceScale = DistanceScale

    End Sub

    ''' <summary>
    ''' Returns the pixels inside the ellipse's bounding rectangle that pass a threshold set as a
    ''' fraction of the brightest Y value in the ellipse.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Dim Bounds As RectangleF = DefiningRectangle(m)
            Dim ValueY As Short
            Dim MaxValue As Short
            Dim ThreshValue As Short
            Dim PixList As List(Of Point)
            ' Only the Y tristimulus plane is searched, so the threshold applies to that channel
            ' alone.
            Dim array(,) As Short = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
            MaxValue = UnSafe.GetMaxValueEllipse(array, Bounds, ValueY)
            ' Threshold is a fraction of the maximum: a maximum of 4000 with Threshold 0.5 gives
            ' 2000, rounded on conversion to Short.
            ThreshValue = MaxValue * Threshold
            PixList = UnSafe.GetPixelListEllipse(array, Bounds, ThreshValue, ThresholdType)
            Return PixList
        End Get
    End Property

    ''' <summary>
    ''' The MeasurementF overload wraps m in a new Measurement and delegates to the overload above,
    ''' so both paths share the same threshold rule.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Return PixelList(New Measurement(m, 0), Threshold, ThresholdType)
        End Get
    End Property


End Class
