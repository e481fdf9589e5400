''' <summary>
''' Carries the rectangle drawn for zooming. It uses floating-point bounds, unlike the integer
''' rectangles in the other view events.
''' </summary>
Public Class ZoomRectangleDrawnEventArg
    Inherits EventArgs

    Private mZoomRectangle As RectangleF

    Public Property ZoomRectangle As RectangleF
        Get
            Return mZoomRectangle
        End Get
        Set(ByVal value As RectangleF)
            mZoomRectangle = value
        End Set
    End Property

    ''' <summary>
    ''' The parameter shadows the property of the same name, so inside this constructor
    ''' ZoomRectangle means the argument, and the field is assigned directly rather than through the
    ''' setter.
    ''' </summary>
    Sub New(ByVal ZoomRectangle As RectangleF)
        mZoomRectangle = ZoomRectangle
    End Sub

End Class

Public Class ViewRectangleChangedEventArg
    Inherits EventArgs

    Private mViewRectangle As Rectangle

    ''' <summary>
    ''' The setter is public, so a handler can replace the rectangle, and any later reader of the
    ''' same argument object sees the new value.
    ''' </summary>
    Public Property ViewRectangle As Rectangle
        Get
            Return mViewRectangle
        End Get
        Set(ByVal value As Rectangle)
            mViewRectangle = value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored unchanged; there is no check that the rectangle is non-empty or lies
    ''' inside the image.
    ''' </summary>
    Sub New(ByVal ViewRectangle As Rectangle)
        mViewRectangle = ViewRectangle
    End Sub

End Class

Public Class MeasurementChangedEventArg
    Inherits EventArgs

    Private mMeasurement As MeasurementBase

    ''' <summary>
    ''' Reads and writes go straight to the field with no validation, so Measurement can be set to
    ''' Nothing by any handler.
    ''' </summary>
    Public Property Measurement As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
        End Set
    End Property

    Sub New(ByVal Measurement As MeasurementBase)
        mMeasurement = Measurement
    End Sub

End Class


Public Class RegionDrawnEventArg
    Inherits EventArgs


    Private mRegionOfInterest As RegionOfInterest 'Holds the drawn region

    ''' <summary>
    ''' This is the only constructor that fills the region; code raising the event with the
    ''' parameterless one must set Region before handlers read it.
    ''' </summary>
    Sub New(ByVal NewRegion As RegionOfInterest)
        mRegionOfInterest = NewRegion
    End Sub

    ''' <summary>
    ''' This constructor leaves Region as Nothing until it is set.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Typed as RegionOfInterest, not the drawing library's Region class, even though the property
    ''' is named Region.
    ''' </summary>
    Public Property Region As RegionOfInterest
        Get
            Return mRegionOfInterest
        End Get
        Set(ByVal value As RegionOfInterest)
            mRegionOfInterest = value
        End Set
    End Property
End Class

''' <summary>
''' Carries the region that was double-clicked, together with its Index and the mouse button.
''' </summary>
Public Class ROIMouseDblClickEventArg
    Inherits EventArgs

    ''' <summary>
    ''' Each of the three fields is set once by the constructor, but all of them stay writable
    ''' through their public setters.
    ''' </summary>
    Private mROI As RegionOfInterest
    Private mIndex As Integer
    Private mButton As MouseButtons

    Public Property ROI() As RegionOfInterest
        Get
            Return mROI
        End Get
        Set(value As RegionOfInterest)
            mROI = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as passed, with no range check, so it can hold any integer, including a
    ''' negative one.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(value As Integer)
            mIndex = value
        End Set
    End Property

    Public Property Button() As MouseButtons
        Get
            Return mButton
        End Get
        Set(value As MouseButtons)
            mButton = value
        End Set
    End Property

    ''' <summary>
    ''' The parameter names ROI and Index shadow the properties, so this constructor writes the
    ''' fields directly.
    ''' </summary>
    Sub New(ROI As RegionOfInterest, Index As Integer, button As MouseButtons)
        mROI = ROI
        mIndex = Index
        mButton = button
    End Sub


End Class

''' <summary>
''' Carries the selected defect, its Index and the mouse button that selected it.
''' </summary>
Public Class ROIDefectSelectedEventArg
    Inherits EventArgs

    Private mDefect As DefectBase
    Private mIndex As Integer
    Private mButton As MouseButtons
    Public Property Defect() As DefectBase
        Get
            Return mDefect
        End Get
        Set(value As DefectBase)
            mDefect = value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made here, so a consumer that uses Index to look up a defect must check it
    ''' first.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(value As Integer)
            mIndex = value
        End Set
    End Property

    Public Property Button() As MouseButtons
        Get
            Return mButton
        End Get
        Set(value As MouseButtons)
            mButton = value
        End Set
    End Property

    ''' <summary>
    ''' Windows.Forms.MouseButtons is written out in full, but it is the same type as the mButton
    ''' field, so no conversion takes place.
    ''' </summary>
    Sub New(Defect As DefectBase, Index As Integer, button As Windows.Forms.MouseButtons)
        mDefect = Defect
        mIndex = Index
        mButton = button
    End Sub


End Class

Public Class RiMouseMoveEventArg
    Inherits EventArgs
    ''' <summary>
    ''' Stored by the four-argument constructor only; the parameterless constructor leaves it at its
    ''' type's default.
    ''' </summary>
    Private mColor As CIEColor
    Private mLocation As Point
    Private mValidLocation As Boolean
    Private mMouseButton As MouseButtons
    ''' <summary>
    ''' Starts at -1, and neither constructor changes it. It stays -1 unless the setter is called.
    ''' </summary>
    Private mDefectIndex As Integer = -1

    ''' <summary>
    ''' This constructor leaves ValidLocation False, CCDLocation at (0,0) and CIEColor unset.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' DefectIndex is not among the parameters, so an argument built here still reports -1 until a
    ''' caller sets it.
    ''' </summary>
    Public Sub New(ByVal c As CIEColor, ByVal l As Point, ByVal ValidLocation As Boolean, ByVal button As MouseButtons)
        mColor = c
        mLocation = l
        mValidLocation = ValidLocation
        mMouseButton = button
    End Sub
    ''' <summary>
    ''' Tells whether CCDLocation and CIEColor refer to a real image position. Read it before using
    ''' them.
    ''' </summary>
    Property ValidLocation() As Boolean
        Get
            Return mValidLocation
        End Get
        Set(ByVal Value As Boolean)
            mValidLocation = Value
        End Set
    End Property
    Property CIEColor() As CIEColor
        Get
            Return mColor
        End Get
        Set(ByVal Value As CIEColor)
            mColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Because Point is a structure, the getter returns a copy; to move the location, assign a
    ''' whole new Point through the setter.
    ''' </summary>
    Property CCDLocation() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal Value As Point)
            mLocation = Value
        End Set
    End Property
    Property Button() As MouseButtons
        Get
            Return mMouseButton
        End Get
        Set(ByVal Value As MouseButtons)
            mMouseButton = Value
        End Set
    End Property
    Property DefectIndex() As Integer
        Get
            Return mDefectIndex
        End Get
        Set(ByVal value As Integer)
            mDefectIndex = value
        End Set
    End Property

End Class
''' <summary>
''' Unlike RiMouseMoveEventArg there is no ValidLocation flag, so a CCDLocation of (0,0) cannot be
''' told apart from a location that was never set.
''' </summary>
Public Class RiMouseClickEventArg
    Inherits EventArgs
    Private mLocation As Point
    Private mMouseButton As MouseButtons

    ''' <summary>
    ''' Leaves CCDLocation at (0,0) and Button at MouseButtons.None, the zero value of the
    ''' enumeration.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Loc As Point, ByVal button As MouseButtons)
        mLocation = Loc
        mMouseButton = button
    End Sub

    Property CCDLocation() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal Value As Point)
            mLocation = Value
        End Set
    End Property
    Property Button() As MouseButtons
        Get
            Return mMouseButton
        End Get
        Set(ByVal Value As MouseButtons)
            mMouseButton = Value
        End Set
    End Property
End Class

''' <summary>
''' Carries the dragged rectangle and whether Ctrl was held during the drag.
''' </summary>
Public Class DragRectangleEventArg
    Inherits EventArgs
    Private mDragRectangle As Rectangle
    Private mCtrlKeyDown As Boolean

    ''' <summary>
    ''' Leaves DragRectangle as an all-zero Rectangle and CtrlKeyDown False until the setters are
    ''' called.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal DragRectangle As Rectangle, ByVal CtrlKeyDown As Boolean)
        mDragRectangle = DragRectangle
        mCtrlKeyDown = CtrlKeyDown
    End Sub

    ''' <summary>
    ''' The rectangle is kept as given, so its width or height may be zero or negative; it is not
    ''' normalized here.
    ''' </summary>
    Public Property DragRectangle As Rectangle
        Get
            Return mDragRectangle
        End Get
        Set(ByVal value As Rectangle)
            mDragRectangle = value
        End Set
    End Property

    ''' <summary>
    ''' Only reports the flag passed in or set later; nothing in this class reads the keyboard.
    ''' </summary>
    Public Property CtrlKeyDown As Boolean
        Get
            Return mCtrlKeyDown
        End Get
        Set(ByVal value As Boolean)
            mCtrlKeyDown = value
        End Set
    End Property


End Class
