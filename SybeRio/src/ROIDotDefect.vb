' Represents a defect as a circle on a measurement, built from an ROIDefect whose measures it
' copies. It also stores the defect's location in pixel, relative and millimetre form, formats
' result lines in three location styles, and tests its position against line, area and other dot
' defects. The constructor sets mPixelLocation first, and LocationMM, LocationUpperLeftMM and
' ResultString all read it. mDiameterMM is set only by CalcDotSizeMM and Clone, so ResultString
' and DiameterMM report zero until CalcDotSizeMM has run.
Imports System.Drawing

Public Class ROIDotDefect
    Inherits DefectBase

    Private mROICircle As ROICircle

    Public Sub New()
        ' Used by Clone. Only the circle is created here; every other field keeps its default
        ' until Clone fills it.
        Me.mROICircle = New ROICircle
    End Sub

    ''' <summary>
    ''' A dot from a defect found by the SybeRioCS searches: built through the ROIDefect made of the
    ''' same pixels, with SEMU the defect's SEMU weight (SEW).
    ''' </summary>
    Public Sub New(ByVal Defect As SybeRioCS.Defect, ByVal m As MeasurementBase)
        ' Chains to the ROIDefect constructor, then sets SEMU, because that constructor does not
        ' set it.
        Me.New(New ROIDefect(Defect, m), m)
        mSEMU = Defect.SEW
    End Sub

    Public Sub New(ByVal ROIDefect As ROIDefect, ByVal m As MeasurementBase)
        mROICircle = New ROICircle
        mROICircle.DistanceScale = DistanceScaleType.Physical
        mROICircle.DistanceUnit = ROIDefect.ROIEllipse.DistanceUnit
        mROICircle.LocationDistanceScale = DistanceScaleType.Physical
        mROICircle.LocationDistanceUnit = ROIDefect.ROIEllipse.LocationDistanceUnit

        '
        ' set radius in pixels
        '
        Dim Radius As Single = Math.Round(Math.Sqrt(ROIDefect.NumPixels / Math.PI))
        ' The radius is that of a circle with the same area as the defect's pixel count. For
        ' example, 50 pixels gives sqrt(50/π) ≈ 3.99, which rounds to 4. Any count under about 0.8
        ' pixels, including zero, rounds to 0 and is lifted to 1 so the circle stays visible.
        If Radius < 1 Then Radius = 1

        ' convert radius to milimeters
        Dim w As Single = Radius * m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Me.mROICircle.Radius = w

        Me.mROICircle.Center(m) = ROIDefect.GeometricCenter

        mROICircle.PenColor = ROIDefect.PenColor
        mPixelLocation = m.PhysicalToPixelF(ROIDefect.GeometricCenter)
        mRelativeLocation = m.PixelFToRelative(mPixelLocation)
        mPhysicalLocationMM = Me.LocationMM(m)
        Label = ROIDefect.Label
        PenColor = ROIDefect.PenColor

        ' set the circle's label and other parameters
        mROICircle.Label = Label
        mROICircle.DrawCircleCrosshairs = True

        ' set other defect parameters
        mDefectEnum = ROIDefect.DefectEnum
        mTristimulusType = ROIDefect.TristimulusType
        mNumPixels = ROIDefect.NumPixels
        mValue = ROIDefect.Value
        mAvgValue = ROIDefect.AvgValue
        mMaxValue = ROIDefect.MaxValue
        mCentroid = ROIDefect.Centroid
        mGeometricCenter = ROIDefect.GeometricCenter
        mGeometricCenterRelative = ROIDefect.GeometricCenterRelative
        mBoundingBoxMeters = ROIDefect.BoundingBoxMeters
        mPixelList = ROIDefect.PixelList

    End Sub

    Public Property ROICircle() As ROICircle
        Get
            Return mROICircle
        End Get
        Set(ByVal Value As ROICircle)
            mROICircle = Value
        End Set
    End Property

    Private mPixelLocation As PointF
    Public Property PixelLocation() As PointF
        Get
            Return mPixelLocation
        End Get
        Set(ByVal Value As PointF)
            mPixelLocation = Value
        End Set
    End Property

    Private mRelativeLocation As PointF
    Public Property RelativeLocation() As PointF
        Get
            Return mRelativeLocation
        End Get
        Set(ByVal Value As PointF)
            mRelativeLocation = Value
        End Set
    End Property

    Public Function LocationMM(ByVal m As MeasurementBase) As PointF
        Dim p As PointF
        ' The offset is taken from the measurement centre with Y flipped, so up is positive. For
        ' example, pixel (110, 90), centre (100, 100) and a scale of 0.0001 give (1.0, 1.0).
        p.X = (mPixelLocation.X - m.CenterCol) * m.ScaleFactorCol * 1000.0!
        p.Y = (m.CenterRow - mPixelLocation.Y) * m.ScaleFactorRow * 1000.0!
        Return p
    End Function

    Public Function LocationUpperLeftMM(ByVal m As MeasurementBase) As PointF
        Dim p As PointF = LocationMM(m)
        Dim p2 As PointF
        ' This undoes the centring in LocationMM. X reduces to pixel X × ScaleFactorCol × 1000 and
        ' Y to pixel Y × ScaleFactorRow × 1000, which puts the origin at the top-left with Y
        ' increasing downward.
        p2.X = m.CenterCol * m.ScaleFactorCol * 1000.0! + p.X
        p2.Y = m.CenterRow * m.ScaleFactorRow * 1000.0! - p.Y
        Return p2
    End Function

    Public Enum LocationUnitsEnum
        mm
        Percent
        Region
    End Enum

    Public Shared ReadOnly Property ResultHeaderString _
                        (ByVal LocationUnits As LocationUnitsEnum) As String
        Get
            ' The column order matches ResultString. A value outside the enum gets an empty
            ' header.
            Select Case LocationUnits
                Case LocationUnitsEnum.mm
                    Return "Contrast(%), Diameter(mm), LocX(mm), LocY(mm)"
                Case LocationUnitsEnum.Percent
                    Return "Contrast(%), Diameter(mm), LocX(%), LocY(%)"
                Case LocationUnitsEnum.Region
                    Return "Contrast(%), Diameter(mm), LocX, LocY"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ResultString reports millimetre locations unless this is changed.
    ''' </summary>
    Private mLocationUnits As LocationUnitsEnum = LocationUnitsEnum.mm

    Public Property LocationUnits() As LocationUnitsEnum
        Get
            Return mLocationUnits
        End Get
        Set(ByVal Value As LocationUnitsEnum)
            mLocationUnits = Value
        End Set
    End Property

    Public ReadOnly Property ResultString(ByVal m As MeasurementBase) As String
        Get
            Dim Result As String

            Dim X As Single
            Dim Y As Single
            Dim xs As String = ""
            Dim ys As String = ""
            ' If mLocationUnits holds a value outside the enum, xs and ys stay empty, and the line
            ' ends with two empty fields.
            Select Case mLocationUnits
                Case LocationUnitsEnum.mm
                    X = LocationUpperLeftMM(m).X
                    Y = LocationUpperLeftMM(m).Y
                    xs = Format(Math.Round(X, 1), "0.0")
                    ys = Format(Math.Round(Y, 1), "0.0")
                Case LocationUnitsEnum.Percent
                    Dim P As PointF = m.PixelFToRelative(mPixelLocation)
                    X = P.X * 100
                    Y = P.Y * 100
                    xs = Format(Math.Round(X, 2), "0.00")
                    ys = Format(Math.Round(Y, 2), "0.00")
                Case LocationUnitsEnum.Region
                    Dim p As PointF = m.PixelFToRelative(mPixelLocation)
                    X = p.X * 100
                    Y = p.Y * 100
                    ' The image is split into a 9×9 grid with cells of 100/9 ≈ 11.11 percent. For
                    ' example, 50 percent gives 4.5, truncated to 4, plus 1 = cell 5. 100 percent
                    ' gives cell 10, which is clamped to 9. Negative values truncate toward zero
                    ' and are clamped to 1.
                    Dim RegionSize As New Size(9, 9)
                    Dim RegionStep As New SizeF(100.0 / RegionSize.Width, _
                                                100.0 / RegionSize.Height)
                    Dim XR As Integer = Math.Truncate(X / RegionStep.Width) + 1
                    Dim YR As Integer = Math.Truncate(Y / RegionStep.Height) + 1
                    If XR < 1 Then XR = 1
                    If XR > RegionSize.Width Then XR = RegionSize.Width
                    If YR < 1 Then YR = 1
                    If YR > RegionSize.Height Then YR = RegionSize.Height
                    xs = XR.ToString
                    ys = YR.ToString
            End Select
            Dim c As Single = Me.LocalContrast
            ' This is the cached value and not a recalculation, so it is 0.00 unless CalcDotSizeMM
            ' has run.
            Dim d As Single = DiameterMM

            Dim cs As String = Format(Math.Round(c, 2), "0.00")
            Dim ds As String = Format(Math.Round(d, 2), "0.00")
            Result = cs & ", " & ds & ", " & xs & ", " & ys

            Return Result
        End Get
    End Property

    Public Overrides Sub Draw(ByVal g As Graphics, _
                              ByVal Pen As Pen, _
                              ByVal ViewRect As Rectangle, _
                              ByVal Scale As PointF, _
                              ByVal m As MeasurementBase)

        ' With no circle or no measurement, neither the circle nor the icon is drawn.
        If mROICircle Is Nothing OrElse m Is Nothing Then Exit Sub

        mROICircle.Draw(g, Pen, ViewRect, Scale, m)
        ' The icon is drawn after the circle, so it appears on top.
        Call DrawIcon(g, ViewRect, Scale, m)
    End Sub

    Public Overrides Function Clone() As DefectBase
        Dim dd As New ROIDotDefect
        Me.CloneBaseMembers(dd, Me)
        ' Fields declared in this class are copied here as well.
        dd.mROICircle = mROICircle.Clone(True)
        dd.mPixelLocation = mPixelLocation
        dd.mRelativeLocation = mRelativeLocation
        dd.mLocationUnits = mLocationUnits
        dd.mSEMU = mSEMU
        dd.mDiameterMM = mDiameterMM
        ' A new list is built so that adding or removing points in the clone does not change this
        ' defect. PointF is a structure, so the points themselves are copied too.
        If mPixelList IsNot Nothing Then dd.mPixelList = New List(Of PointF)(mPixelList) Else dd.mPixelList = Nothing
        Return dd
    End Function

    Public Function IsInsideROILineDefect(ByVal ROILineDefect As ROILineDefect) As Boolean
        ' The test point is the circle's location shifted by one radius in +X and −Y.
        Dim PointA As New PointF(ROICircle.Location.X + ROICircle.Radius, _
                                 ROICircle.Location.Y - ROICircle.Radius)

        ' The ratio gives physical units per unit of Rect. For example, a Rect width of 10 with an
        ' ROIRectangle width of 2 gives 0.2.
        Dim Ratio As New SizeF( _
            Width:=ROILineDefect.ROIRectangle.Width / ROILineDefect.Rect.Width, _
            Height:=ROILineDefect.ROIRectangle.Height / ROILineDefect.Rect.Height)


        ' The rectangle is widened by 0.6 units on each side, scaled by Ratio. With a ratio of
        ' 0.2, that is 0.12 per side, so width 2 becomes 2.24.
        Dim PhysicalTopLeft As New PointF( _
            ROILineDefect.ROIRectangle.Location.X - 0.6 * Ratio.Width, _
            ROILineDefect.ROIRectangle.Location.Y + 0.6 * Ratio.Height)


        Dim PhysicalSize As New SizeF( _
           ROILineDefect.ROIRectangle.Width + 1.2 * Ratio.Width, _
           -(ROILineDefect.ROIRectangle.Height + 1.2 * Ratio.Height))


        Dim PhysicalRect2 As New RectangleF(PhysicalTopLeft, PhysicalSize)
        Return Polygon.PointInRectangle(PointA, PhysicalRect2)

    End Function

    Public Function IsInsideROILineDefect(ByVal ROILineDefect As ROILineDefect, _
                                          ByVal m As MeasurementBase) As Boolean
        Dim RectR As Rectangle = ROICircle.Rectangle(m)
        ' The centre uses integer division. For example, a rectangle (10, 20, 5, 7) gives the
        ' point (12, 23).
        Dim Pt1 As Point = New Point(RectR.Left + (RectR.Width \ 2), RectR.Top + (RectR.Height \ 2))

        ' bounding rectangle of linedefect
        Dim BoundingRect As Rectangle = ROILineDefect.ROIRectangle.Rectangle(m)
        ' inflate rect by 1 pixel
        BoundingRect = New Rectangle(BoundingRect.X - 1, _
                                     BoundingRect.Y - 1, _
                                     BoundingRect.Width + 2, _
                                     BoundingRect.Height + 2)

        Return Polygon.PointInRectangle(Pt1, BoundingRect)
    End Function

    Public Function IsInsideROIDefect(ByVal ROIDefect As ROIDefect, _
                                        ByVal m As MeasurementBase) As Boolean
        ' The test is delegated to the area defect, which decides whether this dot lies inside it.
        Return ROIDefect.IsPointInside(Me, m)
    End Function


    ''' <summary>
    ''' Check if two points are equal within a pixel tolerance.
    ''' </summary>
    ''' <param name="ROIDotDefect">ROIDotDefect to compare to</param>
    ''' <param name="m">Pixel Matrix</param>
    ''' <param name="PixelTolerance">Pixel radius within which points are equal</param>
    ''' <returns>True or False</returns>
    Public Function IsEqual(ByVal ROIDotDefect As ROIDotDefect, _
                            ByVal m As MeasurementBase, _
                            ByVal PixelTolerance As Single) _
                            As Boolean

        ' A zero tolerance always returns False, even when the centres are identical.
        If PixelTolerance = 0 Then Return False

        Dim p1 As PointF = Me.ROICircle.Center(m)
        Dim p2 As PointF = ROIDotDefect.ROICircle.Center(m)
        ' The physical differences are turned back into pixels by reversing the constructor's
        ' scaling, once for each axis.
        Dim dx As Single = (p2.X - p1.X) / UOM.GetDistanceConversionFactor(m.DistanceUnit) / m.ScaleFactorCol
        Dim dy As Single = (p2.Y - p1.Y) / UOM.GetDistanceConversionFactor(m.DistanceUnit) / m.ScaleFactorRow

        Dim d As Single = Math.Sqrt(dx * dx + dy * dy)
        ' The comparison is strict, and a negative tolerance is used as its absolute value. For
        ' example, dx 3 and dy 4 give 5, so a tolerance of 5 returns False and 5.1 returns True.
        If d < Math.Abs(PixelTolerance) Then Return True

        Return False
    End Function

    Private mSEMU As Single

    Public Property SEMU() As Single
        Get
            Return mSEMU
        End Get
        Set(ByVal Value As Single)
            mSEMU = Value
        End Set
    End Property

    Public Overloads Function DistanceFromMM(ByVal d As ROIDotDefect) As Single
        ' PhysicalLocationMM is the centred, Y-up position set by the constructor, so this is a
        ' straight-line distance in that frame.
        Dim p1 As PointF = Me.PhysicalLocationMM
        Dim p2 As PointF = d.PhysicalLocationMM
        Dim dx As Single = p2.X - p1.X
        Dim dy As Single = p2.Y - p1.Y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    Public Overloads Function DistanceFromMM(ByVal Defect As ROIDefect) As Single
        Dim p1 As PointF = Me.PhysicalLocationMM
        Dim p2 As PointF = Defect.PhysicalLocationMM
        Dim dx As Single = p2.X - p1.X
        Dim dy As Single = p2.Y - p1.Y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    ''' <summary>
    ''' Starts as an empty list. The ROIDefect constructor replaces it with the source defect's
    ''' PixelList, and Clone copies it.
    ''' </summary>
    Private mPixelList As New List(Of System.Drawing.PointF)
    Public Property PixelList() As List(Of PointF)
        Get
            Return mPixelList
        End Get
        Set(ByVal value As List(Of PointF))
            mPixelList = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the last CalcDotSizeMM result.
    ''' </summary>
    Private mDiameterMM As Single

    Public Function CalcDotSizeMM(ByVal m As MeasurementBase) As Single
        ' When there is no measurement, this returns 0 and leaves the cached diameter unchanged.
        If m Is Nothing Then Return 0
        If mPixelList Is Nothing OrElse mPixelList.Count = 0 Then
            ' no pixel list, estimate diameter from the pixel count
            Dim sqpixels_w_Scale As Double = m.ScaleFactorCol _
                                             * m.ScaleFactorRow * 1000 * 1000
            ' The area is the pixel count times the area of one pixel. For example, 100 pixels at
            ' a scale of 0.0001 on both axes give 100 × 0.01 = 1, so the diameter is 2 × sqrt(1/π)
            ' ≈ 1.128.
            Dim Area As Double = Me.NumPixels * sqpixels_w_Scale

            mDiameterMM = 2 * Math.Sqrt(Area / Math.PI) ' pi * r^2 = a => r = sqrt(a/pi) => d = 2r

            Return mDiameterMM
        End If

        Dim maxsize As Single = 0
        Dim size As Single = 0
        ' Each pair is visited once, because k starts at s. The self-pairs add zero. The loop
        ' keeps the largest squared distance, and its cost grows with the square of the list
        ' length.
        For s As Integer = 0 To PixelList.Count - 1
            Dim sx As Single = PixelList(s).X
            Dim sy As Single = PixelList(s).Y
            For k As Integer = s To PixelList.Count - 1
                Dim dx As Single = sx - PixelList(k).X
                Dim dy As Single = sy - PixelList(k).Y
                size = dx * dx + dy * dy
                If size > maxsize Then maxsize = size
            Next
        Next
        ' No scale factor is applied here, so the result is the largest point-to-point distance in
        ' the list's own coordinates times 1000. A single-point list gives 0.
        mDiameterMM = 1000 * Math.Sqrt(maxsize)

        Return mDiameterMM
    End Function

    Public ReadOnly Property DiameterMM() As Single
        Get
            ' Reading this does not recalculate anything, so CalcDotSizeMM must run first for a
            ' current value.
            Return mDiameterMM
        End Get
    End Property
End Class
