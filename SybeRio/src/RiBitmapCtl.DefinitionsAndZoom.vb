' Wraps an inner image control, passing through its view rectangle, cursor-box flag and print
' data, and re-raising its events as this control's own. The zoom methods keep two toolbar toggle
' buttons in step with the inner control's scale. Stepped zooming multiplies or divides the inner
' control's scale directly and clears both toggles. Switching to fit or full resolution instead
' sets the inner control's scale mode and checks the matching toggle. The class also holds the
' event-argument type, the enums and the delegate signatures that its events use.
Partial Public Class RiBitmapCtl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents QuantityToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Private WithEvents ts1To1 As System.Windows.Forms.ToolStripButton
    Private WithEvents ImageCtl As RiBitmapImage

#Region "Definitions"

    ''' <summary>
    ''' Carries the quantity chosen for display; the value is set at construction but can still be
    ''' changed afterwards through the property.
    ''' </summary>
    Public Class QuantityDisplayedEventArg
        Inherits EventArgs

        Private mQuantity As QuantityEnum

        Public Property Quantity() As QuantityEnum
            Get
                Return mQuantity
            End Get
            Set(ByVal Value As QuantityEnum)
                mQuantity = Value
            End Set
        End Property

        Public Sub New(ByVal NewQuantity As QuantityEnum)
            mQuantity = NewQuantity
        End Sub
    End Class

    Public Enum BlobDrawShapeEnum As Integer
        None = 0
        Ellipses = 1
        Contours = 2
        Blobs = 3
    End Enum

    Public Enum ImageScaleMode As Integer
        Fixed = 0
        Fit = 1
        FullResolution = 2
    End Enum

    ''' <summary>
    ''' Three Single positions in one value type; it is Friend, so only code in the same assembly
    ''' can use it.
    ''' </summary>
    Friend Structure RoadLinesType
        Public LeftLine As Single
        Public CenterLine As Single
        Public RightLine As Single
    End Structure

    ''' <summary>
    ''' Most of these signatures pass plain EventArgs; only the mouse, ROI, region, rectangle,
    ''' measurement and quantity delegates pass a specific argument type.
    ''' </summary>
    Public Delegate Sub CopyControlToClipBoardEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CopyFormToClipBoardEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CustomButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CustomOptionCheckChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DefinePOIButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DragRectangleEventHandler(ByVal sender As Object, ByVal e As DragRectangleEventArg)
    Public Delegate Sub MeasurementChangedEventHandler(ByVal sender As Object, ByVal e As MeasurementChangedEventArg)
    Public Delegate Sub OneToOneButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub PrintFormEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub QuantityDisplayedChangedEventHandler(ByVal sender As Object, ByVal e As RiBitmapCtl.QuantityDisplayedEventArg)
    Public Delegate Sub ROIDefectMouseClickEventHandler(ByVal sender As Object, ByVal e As ROIDefectSelectedEventArg)
    Public Delegate Sub ROIDefectMouseMoveEventHandler(ByVal sender As Object, ByVal e As ROIDefectSelectedEventArg)
    Public Delegate Sub ROIMouseDblClickEventHandler(ByVal sender As Object, ByVal e As ROIMouseDblClickEventArg)
    Public Delegate Sub RegionDrawnEventHandler(ByVal sender As Object, ByVal e As RegionDrawnEventArg)
    Public Delegate Sub RiKeyUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub RiMouseClick2EventHandler(ByVal sender As Object, ByVal e As RiMouseClickEventArg)
    Public Delegate Sub RiMouseClickEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseDblClickEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseDownEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseEnterEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseLeaveEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseMoveEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseUpEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub SizetoFitEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub VDSizeChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ViewRectangleChangedEventHandler(ByVal sender As Object, ByVal e As ViewRectangleChangedEventArg)
    Public Delegate Sub ZoomInButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ZoomOutButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ZoomRectangleDrawnEventHandler(ByVal sender As Object, ByVal e As ZoomRectangleDrawnEventArg)

#End Region

#Region "Zoom Methods, Properties, & Events"

    ''' <summary>
    ''' Both toggles are cleared because a stepped scale is neither one-to-one nor fitted. Both axes
    ''' are multiplied by the same factor, so the aspect ratio is kept: a scale of (1.5, 1.5) with a
    ''' factor of 2 becomes (3, 3). A factor below 1 shrinks the image.
    ''' </summary>
    Public Sub ZoomIn(ByVal ZoomFactor As Single)
        ts1To1.Checked = False
        tsSizeToFit.Checked = False
        ImageCtl.ImageScale = New PointF(ImageCtl.ImageScale.X * ZoomFactor, ImageCtl.ImageScale.Y * ZoomFactor)
    End Sub

    ''' <summary>
    ''' Unlike the overload that takes a factor, this one does not divide the scale. It drops any
    ''' stepped zoom and puts the inner control back in Fit mode, with the size-to-fit toggle
    ''' checked.
    ''' </summary>
    Public Sub ZoomOut()
        tsSizeToFit.Checked = True
        ts1To1.Checked = False
        Me.ImageCtl.ScaleMode = ImageScaleMode.Fit
    End Sub

    ''' <summary>
    ''' This is the inverse of ZoomIn, so zooming in and out by the same factor restores the scale:
    ''' (3, 3) divided by 2 gives (1.5, 1.5). Because the division is on Single values, a factor of
    ''' zero gives infinite components and does not raise an exception.
    ''' </summary>
    Public Sub ZoomOut(ByVal ZoomFactor As Single)
        ts1To1.Checked = False
        tsSizeToFit.Checked = False
        ImageCtl.ImageScale = New PointF(ImageCtl.ImageScale.X / ZoomFactor, ImageCtl.ImageScale.Y / ZoomFactor)
    End Sub

    ''' <summary>
    ''' Each call flips the one-to-one toggle. Turning it off goes to Fit, not back to any earlier
    ''' stepped scale. In both branches the one-to-one and size-to-fit toggles end up in opposite
    ''' states.
    ''' </summary>
    Public Sub Press1To1Button()
        ts1To1.Checked = Not ts1To1.Checked

        If ts1To1.Checked Then
            tsSizeToFit.Checked = False
            ImageCtl.ScaleMode = ImageScaleMode.FullResolution
        Else
            ImageCtl.ScaleMode = ImageScaleMode.Fit
            tsSizeToFit.Checked = True
        End If
    End Sub

#Region "IBitmapCtl Interface Methods, Properties, & Events"

    Public Property HideCursorBox() As Boolean
        Get
            Return ImageCtl.HideCursorBox
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.HideCursorBox = Value
        End Set
    End Property

    Public Property ViewRect() As Rectangle
        Get
            Return ImageCtl.ViewRect
        End Get
        Set(ByVal Value As Rectangle)
            ImageCtl.ViewRect = Value
        End Set
    End Property

    ''' <summary>
    ''' Re-raises with Me as the sender, so subscribers see this control rather than the inner image
    ''' control.
    ''' </summary>
    Private Sub ImageCtl_ViewRectangleChanged(ByVal sender As Object, ByVal e As ViewRectangleChangedEventArg)
        RaiseEvent ViewRectangleChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Only changes visibility; the combo box's selected quantity stays as it is.
    ''' </summary>
    Public Sub ShowQuantityComboBox(ByVal value As Boolean)
        QuantityToolStripComboBox.Visible = value
    End Sub

#End Region

#End Region

#Region "Defect ROI Methods"

    ''' <summary>
    ''' Unlike the view-rectangle handler, this passes the inner control's sender through unchanged.
    ''' </summary>
    Private Sub ImageCtl_ROIMouseDblClick(ByVal sender As Object, ByVal e As ROIMouseDblClickEventArg)
        RaiseEvent ROIMouseDblClick(sender, e)
    End Sub

#End Region

#Region "Define PointX & PointY Button Pressed"

    ''' <summary>
    ''' The button itself is passed on as the sender.
    ''' </summary>
    Private Sub DefinePOIButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DefinePOIButton.Click
        RaiseEvent DefinePOIButtonClicked(sender, e)
    End Sub

#End Region

#Region "Properties for Print"

    Public ReadOnly Property displayImage() As Image
        Get
            Return ImageCtl.displayImage
        End Get
    End Property

    ''' <summary>
    ''' Reads the inner control's size of its view rectangle as of its most recent paint, so the
    ''' value is the one from that paint, not computed at the time of the call.
    ''' </summary>
    Public ReadOnly Property SizeInPixelsOfViewportOfLastPaint() As Size
        Get
            Return ImageCtl.SizeInPixelsOfViewrectOfLastPaint
        End Get
    End Property


#End Region

End Class
