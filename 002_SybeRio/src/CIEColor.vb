' Defines the event-argument types that carry image-view interaction results to event handlers.
' They cover zoom and view rectangles, a changed measurement, a newly drawn region of interest,
' and double-clicks on a region or defect with their index and mouse button. Others cover mouse
' moves and clicks in CCD coordinates, and rectangle drags with the Ctrl state. Each type inherits
' EventArgs, keeps its values in private fields filled by the constructor, and exposes them
' through read-write properties, so values can be replaced after construction. Types with a
' parameterless constructor start with default field values until their setters are used.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' Uses RectangleF, so the zoom area may have fractional coordinates, unlike the integer Rectangle
''' in ViewRectangleChangedEventArg.
''' </summary>
Public Class ZoomRectangleDrawnEventArg
    Inherits EventArgs
    Private mZoomRectangle As RectangleF
    Public Sub New(ByVal ZoomRectangle As RectangleF)
        Me.mZoomRectangle = ZoomRectangle
    End Sub
    ''' <summary>
    ''' RectangleF is a structure, so the getter returns a copy; changing one edge means assigning a
    ''' whole new rectangle through the setter.
    ''' </summary>
    Public Property ZoomRectangle() As RectangleF
        Get
            Return mZoomRectangle
        End Get
        Set(ByVal value As RectangleF)
            mZoomRectangle = value
        End Set
    End Property

End Class
Public Class ViewRectangleChangedEventArg
    Inherits EventArgs
    Private mViewRectangle As Rectangle
    Public Sub New(ByVal ViewRectangle As Rectangle)
        Me.mViewRectangle = ViewRectangle
    End Sub
    ''' <summary>
    ''' As with ZoomRectangle, change the value by assigning a new Rectangle, not by editing a
    ''' member of the returned copy.
    ''' </summary>
    Public Property ViewRectangle() As Rectangle
        Get
            Return mViewRectangle
        End Get
        Set(ByVal value As Rectangle)
            mViewRectangle = value
        End Set
    End Property

End Class
''' <summary>
''' Holds the measurement reference as passed; no check is made, so it may be Nothing.
''' </summary>
Public Class MeasurementChangedEventArg
    Inherits EventArgs
    Private mMeasurement As MeasurementBase
    Public Sub New(ByVal Measurement As MeasurementBase)
        Me.mMeasurement = Measurement
    End Sub
    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
        End Set
    End Property

End Class
Public Class RegionDrawnEventArg
    Inherits EventArgs

    Private mRegionOfInterest As RegionOfInterest

    Public Sub New(ByVal NewRegion As RegionOfInterest)
        Me.mRegionOfInterest = NewRegion
    End Sub

    ''' <summary>
    ''' Leaves Region as Nothing until the setter is used, so handlers must not assume it is filled.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Property Region() As RegionOfInterest
        Get
            Return mRegionOfInterest
        End Get
        Set(ByVal value As RegionOfInterest)
            mRegionOfInterest = value
        End Set
    End Property

End Class

Public Class ROIMouseDblClickEventArg
    Inherits EventArgs
    Private mROI As RegionOfInterest
    Private mIndex As Integer
    Private mButton As MouseButtons
    ''' <summary>
    ''' Index is stored as passed; nothing here checks that it matches the position of ROI in any
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal ROI As RegionOfInterest, ByVal Index As Integer, button As MouseButtons)
        Me.mROI = ROI
        Me.mIndex = Index
        Me.mButton = button
    End Sub
    Public Property ROI() As RegionOfInterest
        Get
            Return mROI
        End Get
        Set(ByVal value As RegionOfInterest)
            mROI = value
        End Set
    End Property
    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(ByVal value As Integer)
            mIndex = value
        End Set
    End Property
    Public Property Button() As MouseButtons
        Get
            Return mButton
        End Get
        Set(ByVal value As MouseButtons)
            mButton = value
        End Set
    End Property
End Class

Public Class ROIDefectSelectedEventArg
    Inherits EventArgs
    Private mDefect As DefectBase
    Private mIndex As Integer
    Private mButton As MouseButtons
    ''' <summary>
    ''' Defect and Index are not checked against each other here.
    ''' </summary>
    Public Sub New(ByVal Defect As DefectBase, ByVal Index As Integer, ByVal button As MouseButtons)
        Me.mDefect = Defect
        Me.mIndex = Index
        Me.mButton = button
    End Sub
    Public Property Defect() As DefectBase
        Get
            Return mDefect
        End Get
        Set(ByVal value As DefectBase)
            mDefect = value
        End Set
    End Property
    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(ByVal value As Integer)
            mIndex = value
        End Set
    End Property
    Public Property Button() As MouseButtons
        Get
            Return mButton
        End Get
        Set(ByVal value As MouseButtons)
            mButton = value
        End Set
    End Property
End Class

''' <summary>
''' Unlike RiMouseClickEventArg, this also carries a CIEColor, a validity flag and a defect index.
''' </summary>
Public Class RiMouseMoveEventArg
    Inherits EventArgs
    Private mColor As CIEColor
    Private mLocation As Point  '来获取x,y坐标
    ''' <summary>
    ''' Stored as given; no code here ties it to CCDLocation or the colour, so it must be set
    ''' together with them.
    ''' </summary>
    Private mValidLocation As Boolean
    Private mMouseButton As MouseButtons '当前鼠标按键
    Private mDefectIndex As Integer 'Defect的实例的index

    ''' <summary>
    ''' Fields keep their defaults: CCDLocation (0,0), ValidLocation False, Button MouseButtons.None
    ''' and DefectIndex 0.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' DefectIndex is not a constructor argument; it stays 0 unless assigned through its property
    ''' afterwards.
    ''' </summary>
    Public Sub New(ByVal c As CIEColor, ByVal l As Point, ByVal ValidLocation As Boolean, button As MouseButtons)
        Me.mColor = c
        mLocation = l
        Me.mValidLocation = ValidLocation
        Me.mMouseButton = button
    End Sub

    Public Property ValidLocation() As Boolean
        Get
            Return mValidLocation
        End Get
        Set(ByVal value As Boolean)
            mValidLocation = value
        End Set
    End Property

    Public Property CIEColor() As CIEColor
        Get
            Return mColor
        End Get
        Set(ByVal value As CIEColor)
            mColor = value
        End Set
    End Property

    Public Property CCDLocation() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal value As Point)
            mLocation = value
        End Set
    End Property

    Public Property Button() As MouseButtons
        Get
            Return mMouseButton
        End Get
        Set(ByVal value As MouseButtons)
            mMouseButton = value
        End Set
    End Property

    'Defect的实例的index
    Public Property DefectIndex() As Integer
        Get
            Return mDefectIndex
        End Get
        Set(ByVal value As Integer)
            mDefectIndex = value
        End Set
    End Property

End Class
Public Class RiMouseClickEventArg
    Inherits EventArgs
    Private mLocation As Point  '来获取x,y坐标
    Private mMouseButton As MouseButtons '当前鼠标按键

    ''' <summary>
    ''' Leaves CCDLocation at (0,0) and Button at MouseButtons.None until set.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Loc As Point, button As MouseButtons)
        mLocation = Loc
        Me.mMouseButton = button
    End Sub

    Public Property CCDLocation() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal value As Point)
            mLocation = value
        End Set
    End Property

    Public Property Button() As MouseButtons
        Get
            Return mMouseButton
        End Get
        Set(ByVal value As MouseButtons)
            mMouseButton = value
        End Set
    End Property

End Class
Public Class DragRectangleEventArg
    Inherits EventArgs
    Private mDragRectangle As Rectangle
    ''' <summary>
    ''' Records whether Ctrl was held, as passed in by the creator; it is not read from the keyboard
    ''' here.
    ''' </summary>
    Private mCtrlKeyDown As Boolean
    ''' <summary>
    ''' Gives an empty Rectangle and CtrlKeyDown False until the setters are used.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal DragRectangle As Rectangle, ByVal CtrlKeyDown As Boolean)
        Me.mDragRectangle = DragRectangle
        Me.mCtrlKeyDown = CtrlKeyDown
    End Sub
    Public Property DragRectangle() As Rectangle
        Get
            Return mDragRectangle
        End Get
        Set(ByVal value As Rectangle)
            mDragRectangle = value
        End Set
    End Property
    Public Property CtrlKeyDown() As Boolean
        Get
            Return mCtrlKeyDown
        End Get
        Set(ByVal value As Boolean)
            mCtrlKeyDown = value
        End Set
    End Property

End Class
