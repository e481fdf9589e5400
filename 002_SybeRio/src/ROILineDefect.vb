' Models a line-shaped defect as an axis-aligned pixel rectangle with SEMU, orientation, neighbour
' contrast values and the ROI blobs it was built from. Both constructors that take input pass
' through NewROILineDefect, which stores the rectangle before calling NewProperties. Merge grows
' the rectangle to cover another line defect. CalcAspectRatio and GetPixelListInPixelUnits read
' either the ROIPolygon contour or the millimetre pixel list, falling back to the rectangle. The
' Rect overload that takes a MeasurementBase reads in millimetres but writes whatever value it is
' given.
Imports SybeRioCS
Imports System.Math
Imports System.xml.Serialization
Imports System.Drawing.Drawing2D

Public Class ROILineDefect
    Inherits DefectBase

    ''' <summary>
    ''' Pixel rectangle whose Right and Bottom are one past the last pixel, as Merge and
    ''' GetPixelListInPixelUnits assume.
    ''' </summary>
    Private mRect As Rectangle
    Private mSEMU As Single
    Private mOrientation As LineDefectOrientation
    Private mNeighborContrast As Single
    Private mNeighborJND As Single
    Private mBlobList As List(Of ROIDefect)

    Enum LineDefectOrientation
        None = 0
        Horizontal = 1
        Vertical = 2
        Oblique = 3
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Rect As Rectangle, ByVal m As MeasurementBase)
        MyBase.New()
        NewROILineDefect(Rect, m)
    End Sub

    ''' <summary>
    ''' The blob's integer position and size become the rectangle, and the blob list starts with
    ''' that one defect.
    ''' </summary>
    Public Sub New(ByVal ROIDefect As ROIDefect, ByVal m As MeasurementBase)
        MyBase.New()
        Dim r As Rectangle = New Rectangle(ROIDefect.IPosX, ROIDefect.IPosY, ROIDefect.IWidth, ROIDefect.IHeight)

        NewROILineDefect(r, m)
        Me.mBlobList = New List(Of ROIDefect)
        Me.mBlobList.Add(ROIDefect)
    End Sub

    ''' <summary>
    ''' Both constructors that take input rely on this to set mRect before NewProperties is called.
    ''' </summary>
    Private Sub NewROILineDefect(ByVal Rect As Rectangle, ByVal m As MeasurementBase)
        Me.mRect = Rect
        'Convert rectangle to polygon
        Dim p1, p2, p3, p4 As Point
        p1 = New Point(Rect.Left, Rect.Top)
        p2 = New Point(Rect.Right, Rect.Top)
        p3 = New Point(Rect.Right, Rect.Bottom)
        p4 = New Point(Rect.Left, Rect.Bottom)
        NewProperties()
    End Sub

    ''' <summary>
    ''' Has no storage of its own: reading returns ROIPolygon and writing replaces it, so the two
    ''' properties refer to the same object.
    ''' </summary>
    Property ROIRectangle As ROIRectangle
        Get
            Return Me.ROIPolygon
        End Get
        Set(ByVal value As ROIRectangle)
            Me.ROIPolygon = value
        End Set
    End Property
    Property ROIPolygon As ROIPolygon

    ''' <summary>
    ''' Returns the coordinates of the rectangle in pixels.
    ''' </summary>
    Property Rect() As Rectangle
        Get
            Return Me.mRect
        End Get
        Set(ByVal value As Rectangle)
            Me.mRect = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the coordinates of the rectangle in pixels if m is nothing.
    ''' </summary>
    Property Rect(ByVal m As MeasurementBase) As Rectangle
        Get
            ' Reading with a MeasurementBase divides each component by its scale factor and rounds
            ' to three decimals, then stores the result in an integer Rectangle, e.g. X 25 at 10
            ' px/mm gives 2.5, which becomes 2. Zero factors give an empty rectangle, and the
            ' setter ignores m.
            If m Is Nothing Then
                Return Me.mRect
            ElseIf m.PixelsPerMMw = 0 OrElse m.PixelsPerMMh = 0 Then
                Return Nothing
            End If
            Return New Rectangle(CInt(mRect.X / m.PixelsPerMMw * 1000) / 1000, _
                                 CInt(mRect.Y / m.PixelsPerMMh * 1000) / 1000, _
                                 CInt(mRect.Width / m.PixelsPerMMw * 1000) / 1000, _
                                 CInt(mRect.Height / m.PixelsPerMMh * 1000) / 1000)
        End Get
        Set(ByVal Value As Rectangle)
            mRect = Value
        End Set
    End Property

    Property SEMU() As Single
        Get
            Return Me.mSEMU
        End Get
        Set(ByVal value As Single)
            Me.mSEMU = value
        End Set
    End Property

    ''' <summary>
    ''' SEMU is Sx spread over the pixel area, e.g. Sx 50 over 25 pixels gives 2; zero area gives 0,
    ''' and Cx is not used.
    ''' </summary>
    Sub SetSEMU(ByVal Cx As Single, ByVal Sx As Single)
        If Me.AreaPixel <> 0 Then
            Me.SEMU = Sx / Me.AreaPixel
        Else
            SEMU = 0
        End If
    End Sub

    Property Orientation() As LineDefectOrientation
        Get
            Return Me.mOrientation
        End Get
        Set(ByVal value As LineDefectOrientation)
            Me.mOrientation = value
        End Set
    End Property

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        MyBase.Draw(g, Pen, ViewRect, Scale, m)
    End Sub

    ''' <summary>
    ''' Joins the corners of both rectangles, in pixels, into one box
    ''' and stores it on Me. The object returned is the argument, not the merged defect.
    ''' </summary>
    Function Merge(ByVal NewROILineDefect As ROILineDefect, ByVal m As Measurement) As ROILineDefect
        Try
            Dim pointList As New List(Of Point)
            ' Corners are taken as the last pixel inside each rectangle, hence Right - 1 and
            ' Bottom - 1.
            pointList.Add(New Point(mRect.Left, mRect.Top))
            pointList.Add(New Point(mRect.Right - 1, mRect.Top))
            pointList.Add(New Point(mRect.Right - 1, mRect.Bottom - 1))
            pointList.Add(New Point(mRect.Left, mRect.Bottom - 1))
            pointList.Add(New Point(NewROILineDefect.Rect.Left, NewROILineDefect.Rect.Top))
            pointList.Add(New Point(NewROILineDefect.Rect.Right - 1, NewROILineDefect.Rect.Top))
            pointList.Add(New Point(NewROILineDefect.Rect.Right - 1, NewROILineDefect.Rect.Bottom - 1))
            pointList.Add(New Point(NewROILineDefect.Rect.Left, NewROILineDefect.Rect.Bottom - 1))
            Dim boundingRect As Rectangle = CreateBoundingBox(pointList)

            ' Adding 1 turns the inclusive corner span back into the exclusive width and height
            ' that a Rectangle uses.
            boundingRect.Width = boundingRect.Width + 1
            boundingRect.Height = boundingRect.Height + 1
            ' The setter ignores m, so the merged box is kept in pixels.
            Me.Rect(m) = boundingRect
        Catch ex As Exception
            Throw ex
        End Try
        Return NewROILineDefect
    End Function
    ''' <summary>
    ''' m must not be Nothing. Without a polygon contour the result is the width of mRect in mm
    ''' over its height in mm.
    ''' </summary>
    Public Overrides Function CalcAspectRatio(ByVal m As MeasurementBase) As Single
        If ROIPolygon Is Nothing OrElse
           ROIPolygon.ContourLineList Is Nothing Then
            ' E.g. a 40 × 10 pixel rectangle at 10 px/mm on both axes gives 4 / 1 = 4.
            Return CSng((mRect.Width / m.PixelsPerMMw) / (mRect.Height / m.PixelsPerMMh))
        Else
            Dim contourList As New List(Of ContourLineF)
            Dim cl As ContourLineF
            ' The contour lines are copied by reference into a new list before
            ' CreateContourLineList computes the ratio.
            For Each cf In ROIPolygon.ContourLineList
                cl = New ContourLineF()
                contourList.Add(cf)
            Next
            Return CreateContourLineList(contourList)
        End If
    End Function
    Private Function SetDefectEnum(ByVal m As MeasurementBase) As DefectEnumBase.DefectEnum
        'Finds the aspect ratio and returns the corresponding line defect. Goes through
        'CalcAspectRation to get the true x and y dimension for this horizontal or vertical object.
        Dim DefectEditEnum As DefectEnumBase.DefectEnum
        ' m.CurrentPanel must be set; the enum is built from m's defect enum list and type
        ' together with the panel's selected layer.
        Dim Layer As DefectEnumBase.DefectLayer = m.CurrentPanel.SelectedLayer
        Dim Ar As Single = CalcAspectRatio(m)

        If Ar >= 1 Then
            DefectEditEnum = New DefectEnumBase.DefectEnum(m.DefectEnumList, m.MurataType, Layer)
        Else
            DefectEditEnum = New DefectEnumBase.DefectEnum(m.DefectEnumList, m.MurataType, Layer)
        End If
        Return DefectEditEnum
    End Function

    Property NeighborContrast() As Single
        Get
            Return Me.mNeighborContrast
        End Get
        Set(ByVal value As Single)
            Me.mNeighborContrast = value
        End Set
    End Property

    Property NeighborJND() As Single
        Get
            Return Me.mNeighborJND
        End Get
        Set(ByVal value As Single)
            Me.mNeighborJND = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the dot version, this never returns Nothing. Without a millimetre list it enumerates
    ''' every pixel of mRect row by row, e.g. a 2 × 2 box at (5, 7) gives (5, 7), (6, 7), (5, 8),
    ''' (6, 8). An empty rectangle yields an empty list.
    ''' </summary>
    Function GetPixelListInPixelUnits(ByVal m As MeasurementBase) As List(Of Point)
        Dim MMPixelList As List(Of Point) = GetPixelListMM()
        Dim pixelList As New List(Of Point)
        If MMPixelList IsNot Nothing Then
            Dim ptMM As Point
            For Each ptMM In MMPixelList
                Dim pt As New Point(ptMM.X * m.PixelsPerMMw, ptMM.Y * m.PixelsPerMMh)
                pixelList.Add(pt)
            Next
        Else
            'Always return rectangle coordinates in pixels.
            For j As Integer = 1 To mRect.Height
                For i As Integer = 1 To mRect.Width
                    pixelList.Add(New Point(mRect.X + i - 1, mRect.Y + j - 1))
                Next
            Next
        End If
        Return pixelList
    End Function

    ''' <summary>
    ''' Only m and its tristimulus type are used. The result comes from CalcLocalContrast, which
    ''' also stores it in NeighborContrast; NeighborJND and NeighborLines are left as passed.
    ''' </summary>
    Function SetNeighborContrast(ByVal m As MeasurementBase, ByVal NeighborMaxSize As Single, _
                                 ByRef NeighborJND As Single, ByRef NeighborLines As List(Of RegionOfInterest), _
                                 ByVal MaxWeight As Single, ByVal MinWeight As Single, _
                                 ByVal EdgeLineThickness As Integer) As Single

        Dim Contrast As Single = CalcLocalContrast(m, m.TristimlusType)
        Return Contrast
    End Function
    ''' <summary>
    ''' The base contrast is cached in NeighborContrast before being returned.
    ''' </summary>
    Public Overrides Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single
        'Some of these values are located in MeasurementBase and some are here because 
        'they are only useful for the ROI.
        Dim ROIContrast As Single = MyBase.CalcLocalContrast(m, TristimlusType)
        Me.NeighborContrast = ROIContrast

        Return Me.NeighborContrast
    End Function

    Property BlobList() As List(Of ROIDefect)
        Get
            Return Me.mBlobList
        End Get
        Set(ByVal value As List(Of ROIDefect))
            Me.mBlobList = value
        End Set
    End Property

    ''' <summary>
    ''' The clone is shallow and shares BlobList and ROIPolygon with the original.
    ''' </summary>
    Public Overrides Function Clone() As DefectBase
        Return Me.MemberwiseClone
    End Function

End Class
