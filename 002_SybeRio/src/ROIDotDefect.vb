' Represents a dot-shaped defect by its center location, area, summed excess density (SEMU), and
' optional pixel and contour lists. It converts between pixels and millimetres through the
' PixelsPerMMw and PixelsPerMMh scale factors of a MeasurementBase. The constructors fill
' location, area and SEMU from a Defect or ROIDefect. Draw, the bounding-box properties and
' CalcAspectRatio then read the pixel list, contour list and ROICircle, which callers set
' afterwards through properties. Tests against line and ROI defects use the base PosX and PosY,
' while distance and equality between dots use the stored location.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports SybeRioCS
Imports System.Xml.Serialization

Public Class ROIDotDefect
    Inherits DefectBase

    ''' <summary>
    ''' Holds raw pixel coordinates only when the object is built without a MeasurementBase; the
    ''' Defect constructor divides by pixels per mm when one is given, so the unit depends on how
    ''' the object was created.
    ''' </summary>
    Private mPixelLocation As PointF    'Pixel at the center of the dot
    Private mRelativeLocation As PointF 'Location in percent from upper left
    Private mSEMU As Single 'Summed excess optical density
    Private mAreaMM2 As Single
    Private mPixelList As List(Of PointF)
    Private mContourList As List(Of ContourLineF)
    Private mLocationUnits As LocationUnitsEnum

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With m given, the location becomes PosX / PixelsPerMMw and PosY / PixelsPerMMh and the area
    ''' is divided by both factors. For example, PosX 200 at 10 px/mm gives 20, and Area 400 at 10 ×
    ''' 10 px/mm gives 4. Without m the raw pixel values are kept and AreaMM2 is left at 0.
    ''' </summary>
    Public Sub New(ByVal Defect As Defect, ByVal m As MeasurementBase)
        MyBase.New()
        Dim pixelArea As Single
        If m Is Nothing Then
            mPixelLocation = New PointF(Defect.PosX, Defect.PosY)
            pixelArea = Defect.Area
        Else
            mPixelLocation = New PointF(Defect.PosX / m.PixelsPerMMw, _
                                        Defect.PosY / m.PixelsPerMMh)
            pixelArea = Defect.Area / m.PixelsPerMMw / m.PixelsPerMMh
        End If
        If m IsNot Nothing Then
            mAreaMM2 = pixelArea
        End If
        mSEMU = Defect.SEW
    End Sub

    ''' <summary>
    ''' Only the location is copied, as raw PosX and PosY whatever m is; area and SEMU stay at 0.
    ''' </summary>
    Public Sub New(ByVal ROIDefect As ROIDefect, ByVal m As MeasurementBase)
        MyBase.New()
        If m Is Nothing Then
            mPixelLocation = New PointF(ROIDefect.PosX, ROIDefect.PosY)
        Else
            mPixelLocation = New PointF(ROIDefect.PosX, ROIDefect.PosY)
        End If
    End Sub

    ''' <summary>
    ''' Set by callers after construction; while it is Nothing, Draw skips the outline and both
    ''' BoundingBoxPixels overloads return an empty rectangle.
    ''' </summary>
    Property ROICircle As ROICircle

    Property AreaMM2() As Single
        Get
            Return Me.mAreaMM2
        End Get
        Set(ByVal Value As Single)
            Me.mAreaMM2 = Value
        End Set
    End Property

    Property PixelLocation() As PointF
        Get
            Return Me.mPixelLocation
        End Get
        Set(ByVal value As PointF)
            Me.mPixelLocation = value
        End Set
    End Property

    Property RelativeLocation() As PointF
        Get
            Return mRelativeLocation
        End Get
        Set(ByVal value As PointF)
            mRelativeLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Divides the stored location by the scale factors, e.g. (50, 30) at 10 px/mm wide and 5 px/mm
    ''' high gives (5, 6); m must not be Nothing.
    ''' </summary>
    Function LocationMM(ByVal m As MeasurementBase) As PointF
        Return New PointF(Me.mPixelLocation.X / m.PixelsPerMMw, _
                          Me.mPixelLocation.Y / m.PixelsPerMMh)
    End Function
    ''' <summary>
    ''' Shifts the stored location back by half of AreaMM2 on both axes before scaling, e.g. X 50
    ''' with AreaMM2 4 at 10 px/mm gives (50 - 2) / 10 = 4.8.
    ''' </summary>
    Function LocationUpperLeftMM(ByVal m As MeasurementBase) As PointF
        'Return Circle upper left in mm
        Return New PointF((Me.mPixelLocation.X - Me.AreaMM2 / 2) / m.PixelsPerMMw, _
                          (Me.mPixelLocation.Y - Me.AreaMM2 / 2) / m.PixelsPerMMh)
    End Function

    ''' <summary>
    ''' The header text is fixed; LocationUnits does not change it.
    ''' </summary>
    Shared ReadOnly Property ResultHeaderString(ByVal LocationUnits As LocationUnitsEnum) As String
        Get
            Return "Defect Number, Type, Diameter, Location (mm), Location in % Length From Edge"
        End Get
    End Property


    Enum LocationUnitsEnum
        mm = 0
        Percent = 1
        Region = 2
    End Enum
    Property LocationUnits As LocationUnitsEnum
        Get
            Return Me.mLocationUnits
        End Get
        Set(ByVal value As LocationUnitsEnum)
            Me.mLocationUnits = value
        End Set
    End Property

    Default ReadOnly Property ResultString(ByVal m As MeasurementBase) As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The pixel list is drawn with the caller's pen, but the outline uses its own 3-pixel blue
    ''' pen, which is disposed on both exit paths.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        Dim s As Single 'The width or height of the box drawn at the corner.
        Dim LineWidth As Integer = 3
        Dim lp As New Pen(Color.Blue, LineWidth)

        'These values are set to null if the points have not yet been placed.
        If mPixelList IsNot Nothing AndAlso mPixelList.Count > 0 Then
            DrawPixelList(g, ViewRect, Scale, mPixelList, Pen, m)
        End If

        If Me.ROICircle Is Nothing Then        'If the offsets are nothing, return. This means that the autodefects haven't been run.
            lp.Dispose()
            Return
        End If
        Dim Cx As Single = Me.ROICircle.Center.X
        Dim Cy As Single = Me.ROICircle.Center.Y
        Dim r As Single = Me.ROICircle.Radius
        ' Contour lines take precedence; only without them is the circle's pixel bounding box
        ' drawn as a rectangle, each edge multiplied by the view scale.
        If Me.mContourList IsNot Nothing Then
            For Each Contour In Me.mContourList
                DrawContourLine(g, Contour, ViewRect, Scale, lp)
            Next
        Else
            g.DrawRectangle(lp, _
                    CInti(ROICircle.LeftPixelF(m) * Scale.X), _
                    CInti(ROICircle.TopPixelF(m) * Scale.Y), _
                    CInti(ROICircle.WidthPixelsF(m) * Scale.X), _
                    CInti(ROICircle.HeightPixelsF(m) * Scale.Y))
        End If
        lp.Dispose()
    End Sub

    ''' <summary>
    ''' MemberwiseClone is shallow, so the clone shares the pixel list, contour list and ROICircle
    ''' with this instance.
    ''' </summary>
    Public Overrides Function Clone() As DefectBase
        Return Me.MemberwiseClone
    End Function
    ''' <summary>
    ''' Returning Nothing from a Rectangle property yields the default, empty Rectangle.
    ''' </summary>
    ReadOnly Property BoundingBoxPixels(ByVal m As MeasurementBase) As Rectangle
        Get
            If ROICircle Is Nothing Then
                Return Nothing
            Else
                Return FindBoundingBox(m)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the caller's pixel list instead of converting the stored millimetre list, but still
    ''' needs ROICircle to be set.
    ''' </summary>
    ReadOnly Property BoundingBoxPixels(ByVal PixelList As List(Of Point)) As Rectangle
        Get
            If ROICircle Is Nothing Then
                Return Nothing
            Else
                Return FindBoundingBox(Nothing, PixelList)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Scans for the extreme coordinates and turns them into an inclusive box, e.g. points (3, 4)
    ''' and (5, 7) give X 3, Y 4, width 3 and height 4.
    ''' </summary>
    Private Function FindBoundingBox(ByVal m As MeasurementBase, _
                                     Optional ByVal PixelList As List(Of Point) = Nothing) As Rectangle
        'Find the outermost pixels of the pixel list
        Dim pt As Point
        Dim xMin As Integer = Integer.MaxValue
        Dim yMin As Integer = Integer.MaxValue
        Dim xMax As Integer = 0
        Dim yMax As Integer = 0
        Dim CurrentList As List(Of Point)
        If PixelList Is Nothing Then
            CurrentList = GetPixelListInPixelUnits(m)
        Else
            CurrentList = PixelList
        End If
        ' GetPixelListInPixelUnits returns Nothing when there is no millimetre list, which also
        ' becomes an empty rectangle here.
        If CurrentList Is Nothing Then
            Return Nothing
        End If
        For Each pt In CurrentList
            If pt.X < xMin Then xMin = pt.X
            If pt.Y < yMin Then yMin = pt.Y
            If pt.X > xMax Then xMax = pt.X
            If pt.Y > yMax Then yMax = pt.Y
        Next
        'I add 1 to the width and height because the right and bottom edges are actually outside of the box
        Return New Rectangle(xMin, yMin, xMax - xMin + 1, yMax - yMin + 1)
    End Function

    Function IsInsideROILineDefect(ByVal ROILineDefect As ROILineDefect) As Boolean
        'Local function which always returns pixels in pixel units
        Return IsInsideROILineDefect(ROILineDefect, Nothing)
    End Function
    'Overloaded function with m
    Function IsInsideROILineDefect(ByVal ROILineDefect As ROILineDefect, ByVal m As MeasurementBase) As Boolean
        Return Me.PosX > ROILineDefect.Rect.Left AndAlso _
               Me.PosY > ROILineDefect.Rect.Top AndAlso _
               Me.PosX < ROILineDefect.Rect.Right AndAlso _
               Me.PosY < ROILineDefect.Rect.Bottom
    End Function

    ''' <summary>
    ''' Treats the ROI defect's pixel data as spanning 0 to PixDataW by 0 to PixDataH and tests PosX
    ''' and PosY strictly inside it; coordinates of 0 or equal to the width or height count as
    ''' outside.
    ''' </summary>
    Function IsInsideROIDefect(ByVal ROIDefect As ROIDefect, ByVal m As MeasurementBase) As Boolean
        Return PosX > 0 AndAlso _
               PosY > 0 AndAlso _
               PosX < ROIDefect.PixDataW AndAlso _
               PosY < ROIDefect.PixDataH
    End Function

    ''' <summary>
    ''' Both dots' upper-left points are computed with the same m. The single PixelTolerance bounds
    ''' the X difference, the Y difference and the area difference alike, each inclusively.
    ''' </summary>
    Function IsEqual(ByVal ROIDotDefect As ROIDotDefect, ByVal m As MeasurementBase, ByVal PixelTolerance As Single) As Boolean

        Return LocationUpperLeftMM(m).X <= ROIDotDefect.LocationUpperLeftMM(m).X + PixelTolerance AndAlso _
               LocationUpperLeftMM(m).X >= ROIDotDefect.LocationUpperLeftMM(m).X - PixelTolerance AndAlso _
               LocationUpperLeftMM(m).Y <= ROIDotDefect.LocationUpperLeftMM(m).Y + PixelTolerance AndAlso _
               LocationUpperLeftMM(m).Y >= ROIDotDefect.LocationUpperLeftMM(m).Y - PixelTolerance AndAlso _
               mAreaMM2 <= ROIDotDefect.mAreaMM2 + PixelTolerance AndAlso _
               mAreaMM2 >= ROIDotDefect.mAreaMM2 - PixelTolerance
    End Function

    Property SEMU() As Single
        Get
            Return Me.mSEMU
        End Get
        Set(ByVal value As Single)
            Me.mSEMU = value
        End Set
    End Property

    ''' <summary>
    ''' Measures between the two stored locations, so the result is in whatever units both dots were
    ''' built with.
    ''' </summary>
    Function DistanceFromMM(ByVal d As ROIDotDefect) As Single
        Return PointDistance(Me.PixelLocation, d.PixelLocation)
    End Function

    ''' <summary>
    ''' Euclidean distance from the base position to the ROI defect's top-left corner, e.g. offsets
    ''' of 3 and 4 give 5.
    ''' </summary>
    Function DistanceFromMM(ByVal b As ROIDefect) As Single
        Return Math.Sqrt(Math.Pow(Me.PosX - b.PixLeft, 2) + Math.Pow(Me.PosY - b.PixTop, 2))
    End Function

    Property PixelList() As List(Of PointF)
        Get
            Return Me.mPixelList
        End Get
        Set(ByVal value As List(Of PointF))
            Me.mPixelList = value
        End Set
    End Property
    ''' <summary>
    ''' Scales each millimetre point up by the factors. Point takes integers, so the products become
    ''' whole pixels, e.g. (2, 3) at 10 and 12 px/mm gives (20, 36). Returns Nothing when
    ''' GetPixelListMM returns Nothing.
    ''' </summary>
    Function GetPixelListInPixelUnits(ByVal m As MeasurementBase) As List(Of Point)
        Dim MMPixelList As List(Of Point) = GetPixelListMM()
        Dim pixelList As List(Of Point)
        If MMPixelList IsNot Nothing Then
            pixelList = New List(Of Point)
            Dim ptMM As Point
            For Each ptMM In MMPixelList
                Dim pt As New Point(ptMM.X * m.PixelsPerMMw, ptMM.Y * m.PixelsPerMMh)
                pixelList.Add(pt)
            Next
        End If
        Return pixelList
    End Function

    Public Overrides Function CalcAspectRatio(ByVal m As MeasurementBase) As Single
        ' All three lists are needed; otherwise the ratio falls back to 1.
        If m IsNot Nothing AndAlso m.ContourLineList IsNot Nothing AndAlso mContourList IsNot Nothing Then
            Dim contourList As New List(Of ContourLineF)
            Dim cl As ContourLineF
            For Each cf In mContourList
                cl = New ContourLineF()
                ' Each contour endpoint is offset from PositionMM. Both the base point and the
                ' offsets are divided by the scale factors before the rebuilt list goes to
                ' CreateContourLineList.
                Dim p1 As New PointF(PositionMM.X / m.PixelsPerMMw, _
                                     PositionMM.Y / m.PixelsPerMMh)
                Dim p2 As New PointF(p1.X + cf.lp1.X / m.PixelsPerMMw, _
                                     p1.Y + cf.lp1.Y / m.PixelsPerMMh)
                cl.lp1 = p2
                cl.lp2 = New PointF(p1.X + cf.lp2.X / m.PixelsPerMMw, _
                                    p1.Y + cf.lp2.Y / m.PixelsPerMMh)
                contourList.Add(cl)
            Next
            Return CreateContourLineList(contourList)
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Returns the stored area unchanged; m is not used.
    ''' </summary>
    Function CalcDotSizeMM(ByVal m As MeasurementBase) As Single
        Return AreaMM2
    End Function

    Property ContourList As List(Of ContourLineF)
        Get
            Return Me.mContourList
        End Get
        Set(ByVal value As List(Of ContourLineF))
            Me.mContourList = value
        End Set
    End Property

End Class
