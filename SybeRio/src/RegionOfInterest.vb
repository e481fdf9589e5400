' Serves as the abstract base for regions of interest on a measurement: derived shapes supply
' colour, pixel, size, drawing and clone members, and this class keeps the shared state and the
' conversions they use. A region's location is stored with its own scale (pixels, relative
' fraction or physical distance) and unit, apart from the scale and unit of the region's size.
' GetCCDLocation and GetCCDLocationF turn that location into image pixels for a given measurement.
' The optional transformation mT is applied to outline points through TransformPixelPoints, which
' EllipsePolygon calls. CloneBaseMembers and CloneBaseMembersWithoutLables copy the shared state
' from a source into an instance the caller has already created.
Imports System.Drawing


Public MustInherit Class RegionOfInterest

#Region "Attributes"

    ''' <summary>
    ''' Region scale and unit describe the region's size, and the location pair below describes
    ''' mLocation; the two pairs may differ.
    ''' </summary>
    Protected mRegionDistanceScale As DistanceScaleType = DistanceScaleType.Pixels
    Protected mRegionDistanceUnit As DistanceUnitType = DistanceUnitType.Meters
    Protected mLocationDistanceScale As DistanceScaleType = DistanceScaleType.Pixels
    Protected mLocationDistanceUnit As DistanceUnitType = DistanceUnitType.Meters
    ''' <summary>
    ''' Read through mLocationDistanceScale and mLocationDistanceUnit; the conversion methods below
    ''' turn it into pixels.
    ''' </summary>
    Protected mLocation As PointF = Nothing
    ''' <summary>
    ''' Optional; when Nothing, EllipsePolygon returns its points untransformed.
    ''' </summary>
    Protected mT As Transformation
    Private mPen As Pen = Pens.Black
    ''' <summary>
    ''' Transparent unless set: a region is drawn as an outline, and ROIPolygon skips the fill.
    ''' </summary>
    Private mBackgroundBrush As Brush = Brushes.Transparent

    ''' <summary>
    ''' Each region starts with an empty, transparent label, so Label returns an object until a
    ''' caller replaces it.
    ''' </summary>
    Protected mLabel As New ROILabel(String.Empty, Color.Transparent)
    Protected mLabelList() As ROILabel
    ''' <summary>
    ''' Evaluation codes exposed through Eval; Nothing until assigned.
    ''' </summary>
    Protected e() As Integer
#End Region

#Region "Public Properties"
#End Region


#Region "Private Methods"
#End Region

#Region "Protected Methods"

#End Region

#Region "Friend Methods"
#End Region

#Region "Public Methods"

#Region "Abstract Methods"
    Public MustOverride Function GetColor(ByVal m As MeasurementBase) As CIEColor

    Public MustOverride Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    Default Public MustOverride ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle

    Public MustOverride Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean

    Public MustOverride ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single

    Public MustOverride ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer

    ''' <summary>
    ''' The base version shows a message box and returns Nothing; shapes with pixel lists override
    ''' it, so callers can get Nothing from any other shape.
    ''' </summary>
    Public Overridable ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            MsgBox("The PixelList Property is not implemented for this RegionOfInterest")
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same contract as the Measurement overload, for MeasurementF data.
    ''' </summary>
    Public Overridable ReadOnly Property PixelList(ByVal m As MeasurementF, ByVal Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            MsgBox("The PixelList Property is not implemented for this RegionOfInterest")
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' For a measurement known only as MeasurementBase: the PixelList of its own type (Measurement
    ''' or MeasurementF); any other type gives an empty list.
    ''' </summary>
    Public ReadOnly Property PixelList(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            If TypeOf m Is MeasurementF Then Return PixelList(DirectCast(m, MeasurementF), Threshold, ThresholdType)
            If TypeOf m Is Measurement Then Return PixelList(DirectCast(m, Measurement), Threshold, ThresholdType)
            Return New List(Of Point)
        End Get
    End Property

    ''' <summary>
    ''' Fallback for shapes without a pixel sum: shows a message box, sets PixelCount to 0 and
    ''' returns a zero colour, so a caller that divides by PixelCount must check for zero first.
    ''' </summary>
    Public Overridable Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        MsgBox("The PixelSum function is not implemented for this RegionOfInterest")
        PixelCount = 0
        Return New CIEColor(0, 0, 0)
    End Function

    ''' <summary>
    ''' Same fallback as GetPixelSum, for the absolute-value sum.
    ''' </summary>
    Public Overridable Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        MsgBox("The PixelABSSum function is not implemented for this RegionOfInterest")
        PixelCount = 0
        Return New CIEColor(0, 0, 0)
    End Function

    ''' <summary>
    ''' Derived implementations can build on CloneBaseMembers, or on CloneBaseMembersWithoutLables
    ''' when includeLables is False.
    ''' </summary>
    Public MustOverride Function Clone(Optional includeLables As Boolean = True) As RegionOfInterest

    Public MustOverride Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    Public MustOverride Property Center(ByVal m As MeasurementBase) As PointF

    ''' <summary>
    ''' Largest and smallest virtual-detector value (VDSize) within the region on m, as the POI evaluations use them.
    ''' </summary>
    Friend MustOverride Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    ''' <summary>
    ''' Standard deviation of the virtual-detector values (VDSize) within the region on m; StdDevVDList gets the values.
    ''' </summary>
    Friend MustOverride Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

#End Region

#Region "Public Properties"
    Public Property Location() As PointF
        Get
            Return mLocation
        End Get
        Set(ByVal Value As PointF)
            mLocation = Value
        End Set
    End Property

    Public Property LocationDistanceScale() As DistanceScaleType
        Get
            Return mLocationDistanceScale
        End Get
        Set(ByVal Value As DistanceScaleType)
            mLocationDistanceScale = Value
        End Set
    End Property
    Public Property LocationDistanceUnit() As DistanceUnitType
        Get
            Return mLocationDistanceUnit
        End Get
        Set(ByVal Value As DistanceUnitType)
            mLocationDistanceUnit = Value
        End Set
    End Property
    ''' <summary>
    ''' Expresses the location in DistanceScale on measurement m, keeping the pixel it names: pixels
    ''' as they are, relative as a fraction of the image (0 to 1), physical in the location's
    ''' distance unit with Y pointing up from the image centre.
    ''' </summary>
    Public Sub ChangeLocationDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        ' Returns at once when the scale already matches, so no round trip through pixels is made.
        If DistanceScale = mLocationDistanceScale Then Exit Sub
        ' Reads the location in the old scale. mLocationDistanceScale changes only at the end
        ' because GetCCDLocationF picks its conversion from that field.
        Dim Pixel As PointF = GetCCDLocationF(m, mLocation)
        Select Case DistanceScale
            Case DistanceScaleType.Pixels
                mLocation = Pixel
            Case DistanceScaleType.Relative
                ' Example: pixel (320, 240) on a 640 by 480 image becomes (0.5, 0.5).
                mLocation = New PointF(Pixel.X / m.NbrCols, Pixel.Y / m.NbrRows)
            Case DistanceScaleType.Physical
                Dim Physical As PointF = m.PixelFToPhysical(Pixel)
                ' PixelFToPhysical gives values in the measurement's unit; this ratio re-expresses
                ' them in the location's own unit.
                Dim Ratio As Single = UOM.GetDistanceConversionFactor(mLocationDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                mLocation = New PointF(Physical.X * Ratio, Physical.Y * Ratio)
        End Select
        mLocationDistanceScale = DistanceScale
    End Sub

    ''' <summary>
    ''' Rescales only a physical location, by the factor for the new unit over the factor for the
    ''' old one; pixel and relative locations have no unit here and only record the new one. For
    ''' example, a new factor 1000 times the old one multiplies both coordinates by 1000.
    ''' </summary>
    Public Sub ChangeLocationDistanceUnitType(ByVal DistanceUnit As DistanceUnitType)
        Dim ConvertFactor As Single

        With Me
            Select Case mLocationDistanceScale
                Case DistanceScaleType.Physical
                    ConvertFactor = UOM.GetDistanceConversionFactor(DistanceUnit) / UOM.GetDistanceConversionFactor(mLocationDistanceUnit)
                    .mLocation.X = .mLocation.X * ConvertFactor
                    .mLocation.Y = .mLocation.Y * ConvertFactor
                Case DistanceScaleType.Pixels
                Case DistanceScaleType.Relative
            End Select
            ' Set after the conversion because the factor above needs the old unit.
            .mLocationDistanceUnit = DistanceUnit
        End With
    End Sub

    ''' <summary>
    ''' Rounds to whole pixels with CInt, which rounds halves to the even integer, so 2.5 becomes 2
    ''' and 3.5 becomes 4.
    ''' </summary>
    Protected Function GetCCDLocation(ByVal m As MeasurementBase) As Point
        Dim ConversionFactor As Single
        Dim tempLocation As PointF

        Select Case mLocationDistanceScale
            Case DistanceScaleType.Pixels
                GetCCDLocation = New Point(CInt(mLocation.X), CInt(mLocation.Y))
            Case DistanceScaleType.Physical
                ' Brings the location into the measurement's unit before PhysicalToPixel; this is
                ' the inverse of the ratio used when changing the scale to Physical.
                ConversionFactor = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mLocationDistanceUnit)
                tempLocation = New PointF(mLocation.X * ConversionFactor, mLocation.Y * ConversionFactor)
                GetCCDLocation = m.PhysicalToPixel(tempLocation)
            ' Example: (0.5, 0.25) on a 640 by 480 image gives pixel (320, 120).
            Case DistanceScaleType.Relative
                '' Note ... this assumes that the base Measurement size is equal to the image size
                GetCCDLocation = New Point(CInt(m.NbrCols * mLocation.X), CInt(m.NbrRows * mLocation.Y))
        End Select
    End Function

    ''' <summary>
    ''' Fractional counterpart of GetCCDLocation for any point in the location's scale and unit, not
    ''' only mLocation; the relative case goes through m.RelativeToPixel instead of multiplying
    ''' here.
    ''' </summary>
    Protected Function GetCCDLocationF(ByVal m As MeasurementBase, ByVal Location As PointF) As PointF
        Dim ConversionFactor As Single
        Dim tempLocation As PointF

        Select Case mLocationDistanceScale
            Case DistanceScaleType.Physical
                ConversionFactor = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mLocationDistanceUnit)
                tempLocation = New PointF(Location.X * ConversionFactor, Location.Y * ConversionFactor)
                GetCCDLocationF = m.PhysicalToPixel(tempLocation)
            Case DistanceScaleType.Pixels
                GetCCDLocationF = Location
            Case DistanceScaleType.Relative
                GetCCDLocationF = m.RelativeToPixel(Location)
        End Select
    End Function

    ''' <summary>
    ''' Returns the outline Pen, by default the shared black stock pen.
    ''' </summary>
    Public Property PenColor() As Pen
        Get
            Return mPen
        End Get
        Set(ByVal Value As Pen)
            mPen = Value
        End Set
    End Property
    Public Property BackgroundBrush() As Brush
        Get
            Return mBackgroundBrush
        End Get
        Set(ByVal Value As Brush)
            mBackgroundBrush = Value
        End Set
    End Property

    Public Property Transformation As Transformation
        Get
            Return mT
        End Get
        Set(Value As Transformation)
            mT = Value
        End Set
    End Property


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the scale of both the region and its location; both units stay at metres.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType)
        mRegionDistanceScale = DistanceScale
        mLocationDistanceScale = DistanceScale
    End Sub
    ''' <summary>
    ''' A unit implies physical distances, so both scales become Physical along with the unit.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType)
        mRegionDistanceUnit = DistanceUnit
        mRegionDistanceScale = DistanceScaleType.Physical
        mLocationDistanceUnit = DistanceUnit
        mLocationDistanceScale = DistanceScaleType.Physical
    End Sub

    Property Label() As ROILabel      ' ROI label
        Get
            Return mLabel
        End Get
        Set(ByVal Value As ROILabel)
            mLabel = Value
        End Set
    End Property

    Public Property LabelList() As ROILabel()      ' ROI label
        Get
            Return mLabelList
        End Get
        Set(ByVal Value As ROILabel())
            mLabelList = Value
        End Set
    End Property

    Public Property Eval() As Integer()      ' ROI Evaluation code
        Get
            Return e
        End Get
        Set(ByVal Value As Integer())
            e = Value
        End Set
    End Property

    Public Property DistanceScale() As DistanceScaleType
        Get
            Return mRegionDistanceScale
        End Get
        Set(ByVal Value As DistanceScaleType)
            mRegionDistanceScale = Value
        End Set
    End Property
    Public Property DistanceUnit() As DistanceUnitType
        Get
            Return mRegionDistanceUnit
        End Get
        Set(ByVal Value As DistanceUnitType)
            mRegionDistanceUnit = Value
        End Set
    End Property

#End Region



#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' Adds half a pixel to reach the pixel centre, adds the view offset, then scales. Example:
    ''' pixel (10, 20), view at (-5, 0) and scale (2, 2) give (11, 41).
    ''' </summary>
    Protected Function ImagePixelToDisplayPixelF(ByVal MeasurementPixel As PointF, ByVal viewRect As Rectangle, ByVal Scale As PointF) As Point
        ImagePixelToDisplayPixelF.X = CInt(Scale.X * (MeasurementPixel.X + 0.5 + viewRect.X))
        ImagePixelToDisplayPixelF.Y = CInt(Scale.Y * (MeasurementPixel.Y + 0.5 + viewRect.Y))
    End Function

    ''' <summary>
    ''' Applies the transformation mT to image pixels the way Draw does: about the image centre, in
    ''' scaled units with Y pointing up, and back to pixel columns and rows.
    ''' </summary>
    Protected Function TransformPixelPoints(ByVal m As MeasurementBase, ByVal Points As Point()) As Point()
        ' Same length as Points; each point is mapped on its own.
        Dim Result(Points.GetUpperBound(0)) As Point
        For i As Integer = 0 To Points.GetUpperBound(0)
            Dim v As New Vector(CType(Points(i), PointF))
            ' Column offset from the centre times the column scale; the row is mirrored so that up
            ' is positive before mT is applied.
            v.C(0) = (v.C(0) - m.CenterCol) * m.ScaleFactorCol
            v.C(1) = (m.CenterRow - v.C(1)) * m.ScaleFactorRow
            v.Transform(mT)
            ' Undoes the two steps above in reverse, so only mT's change remains, then rounds to
            ' whole pixels.
            Result(i) = New Point(CInt(m.CenterCol + v.C(0) / m.ScaleFactorCol), CInt(m.CenterRow - v.C(1) / m.ScaleFactorRow))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' A closed polygon (last point repeats the first) of NSides points on the ellipse inscribed in
    ''' Bounds, in image pixels, with mT applied when it is set.
    ''' </summary>
    Protected Function EllipsePolygon(ByVal NSides As Integer, ByVal Bounds As RectangleF, ByVal m As MeasurementBase) As Point()
        ' Holds NSides + 1 entries, the extra one closing the outline. Example: NSides 4 with
        ' Bounds (0, 0, 10, 6) gives (10, 3), (5, 6), (0, 3), (5, 0) and again (10, 3).
        Dim Points(NSides) As Point
        Dim cx As Double = Bounds.X + Bounds.Width / 2
        Dim cy As Double = Bounds.Y + Bounds.Height / 2
        For i As Integer = 0 To NSides - 1
            Dim Angle As Double = 2 * Math.PI * i / NSides
            Points(i) = New Point(CInt(cx + Bounds.Width / 2 * Math.Cos(Angle)), CInt(cy + Bounds.Height / 2 * Math.Sin(Angle)))
        Next
        Points(NSides) = Points(0)
        ' The closing point is transformed with the rest, so the outline stays closed.
        If mT Is Nothing Then Return Points
        Return TransformPixelPoints(m, Points)
    End Function

    ''' <summary>
    ''' Copies the base members into a clone: location, pen (a new Pen of the same colour and width),
    ''' background brush, label (shared), label list (new array of the same labels), evaluation codes,
    ''' and the distance scales and units.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As RegionOfInterest, ByVal MySource As RegionOfInterest)
        ' Copies everything else first, then shares the label object, so a change to its text or
        ' colour shows on both regions.
        CloneBaseMembersWithoutLables(MyClone, MySource)
        MyClone.mLabel = MySource.mLabel
    End Sub

    ''' <summary>
    ''' Everything CloneBaseMembers copies except the label.
    ''' </summary>
    Protected Sub CloneBaseMembersWithoutLables(ByRef MyClone As RegionOfInterest, ByVal MySource As RegionOfInterest)
        MyClone.mLocation = New PointF(MySource.mLocation.X, MySource.mLocation.Y)
        ' Only colour and width carry over; other settings of the source pen take the defaults of
        ' a new Pen.
        MyClone.mPen = New Pen(MySource.mPen.Color, MySource.mPen.Width)
        ' With no source brush, the clone keeps the brush it already has.
        If MySource.mBackgroundBrush IsNot Nothing Then
            MyClone.mBackgroundBrush = CType(MySource.mBackgroundBrush.Clone, Brush)
        End If
        ' An empty source list becomes Nothing on the clone, not an empty array.
        If MySource.mLabelList IsNot Nothing AndAlso MySource.mLabelList.Length > 0 Then
            MyClone.mLabelList = CType(MySource.mLabelList.Clone, ROILabel())
        Else
            MyClone.mLabelList = Nothing
        End If
        ' With no source codes, the clone keeps its own.
        If MySource.e IsNot Nothing Then MyClone.e = CType(MySource.e.Clone, Integer())
        MyClone.mRegionDistanceScale = MySource.mRegionDistanceScale
        MyClone.mRegionDistanceUnit = MySource.mRegionDistanceUnit
        MyClone.mLocationDistanceScale = MySource.mLocationDistanceScale
        MyClone.mLocationDistanceUnit = MySource.mLocationDistanceUnit
    End Sub

#End Region

End Class
