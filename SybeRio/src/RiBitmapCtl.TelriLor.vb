''' <summary>
''' What TelriLor's calibration forms ask of the control besides its own settings: the area of
''' interest a calibration measures on, and a view of the whole image.
''' </summary>
Partial Public Class RiBitmapCtl

    ''' <summary>
    ''' True while the user is drawing a region on the image.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property DrawStarted As Boolean

    ''' <summary>
    ''' Shows Region as the area of interest, in place of the one shown before.
    ''' </summary>
    Public Sub AddAOI(ByVal Region As RegionOfInterest)
        RegionOfInterest = Region
        Refresh()
    End Sub

    ''' <summary>
    ''' Undoes zooming and panning: the whole image is in view.
    ''' </summary>
    Public Sub ResetTransforms()
        If mMeasurement Is Nothing Then Return
        ViewRect = New Rectangle(0, 0, mMeasurement.NbrCols, mMeasurement.NbrRows)
    End Sub

    Private mShowCoordinates As Boolean

    ''' <summary>
    ''' True shows the pixel location under the cursor.
    ''' </summary>
    Public Property ShowCoordinates As Boolean
        Get
            Return mShowCoordinates
        End Get
        Set(ByVal value As Boolean)
            mShowCoordinates = value
            ShowPixelLocations(value)
        End Set
    End Property

    ''' <summary>
    ''' Whether the regions of interest given to the control are meant to be drawn over the image.
    ''' </summary>
    Public Property ShowRegions As Boolean = True

    ''' <summary>
    ''' True when the values along a drawn line are plotted beside the image.
    ''' </summary>
    Public Property ShowPlotData As Boolean

    ''' <summary>
    ''' The drawing tools of the image.
    ''' </summary>
    Public Enum ActiveToolConstants
        riSelect
    End Enum

    ''' <summary>
    ''' The tool the mouse works with on the image.
    ''' </summary>
    Public Property ActiveTool As ActiveToolConstants

    ''' <summary>
    ''' True when selected regions are drawn see-through.
    ''' </summary>
    Public Property SemiTransparentSelections As Boolean

    ''' <summary>
    ''' The image shown, at its own size.
    ''' </summary>
    Public ReadOnly Property ActualImage As Image
        Get
            Return displayImage
        End Get
    End Property

    ''' <summary>
    ''' Screen pixels per image pixel of the view.
    ''' </summary>
    Public ReadOnly Property ZoomFactor As Single
        Get
            If ViewRect.Width = 0 Then Return 1
            Return CSng(ImageCtl.Width / ViewRect.Width)
        End Get
    End Property

    ''' <summary>
    ''' The size, in screen pixels, of the area the image is shown in.
    ''' </summary>
    Public ReadOnly Property ViewWidth As Integer
        Get
            Return ImageCtl.Width
        End Get
    End Property

    Public ReadOnly Property ViewHeight As Integer
        Get
            Return ImageCtl.Height
        End Get
    End Property

    ''' <summary>
    ''' How far, in screen pixels, the view is panned from the image's top left corner.
    ''' </summary>
    Public ReadOnly Property OffsetX As Single
        Get
            Return ViewRect.X * ZoomFactor
        End Get
    End Property

    Public ReadOnly Property OffsetY As Single
        Get
            Return ViewRect.Y * ZoomFactor
        End Get
    End Property

    ''' <summary>
    ''' The number of regions of interest drawn over the image.
    ''' </summary>
    Public ReadOnly Property NUserDefinedRegionsOfInterest As Integer
        Get
            Return If(ROIArray Is Nothing, 0, ROIArray.Length)
        End Get
    End Property

    ''' <summary>
    ''' The first Count regions of interest drawn over the image (all kinds of region).
    ''' </summary>
    Public Function RegionsOfInterest(ByVal Count As Integer, ByVal Kinds As QueryGraphics) As RegionOfInterest()
        If ROIArray Is Nothing Then Return New RegionOfInterest() {}
        Return ROIArray.Take(Count).ToArray
    End Function

    ''' <summary>
    ''' Removes the regions of interest of the kinds of the given regions (e.g. every marker for
    ''' a marker).
    ''' </summary>
    Public Sub DeleteBitmapRegionsOfInterest(ByVal Regions As RegionOfInterest())
        If ROIArray Is Nothing Then Return
        Dim kinds As New HashSet(Of Type)(Regions.Select(Function(region) region.GetType))
        ROIArray = ROIArray.Where(Function(region) Not kinds.Contains(region.GetType)).ToArray
    End Sub

    ''' <summary>
    ''' Clears the control: no measurement and no regions are shown.
    ''' </summary>
    Public Sub Cleanup()
        ROIArray = Nothing
        RegionOfInterest = Nothing
        Measurement = Nothing
    End Sub

    ''' <summary>
    ''' Shows one image as a monochrome measurement.
    ''' </summary>
    Public Sub DisplayImageF(ByVal Image As RiImageF)
        If Image Is Nothing Then Return
        Dim images(6) As RiImageF
        images(1) = Image
        Dim shown As New Measurement
        shown.CreateMeasurement(images, New ColorMatrix().Matrix)
        Measurement = shown
    End Sub

    ''' <summary>
    ''' The drawings over the image (crosses, markers), which the control shows as regions.
    ''' </summary>
    Public ReadOnly Property Overlay As BitmapOverlay
        Get
            Return New BitmapOverlay(Me)
        End Get
    End Property

    ''' <summary>
    ''' Removes the drawings over the image and redraws it.
    ''' </summary>
    Public Sub ClearRebuild()
        Overlay.Clear()
        Refresh()
    End Sub

    ''' <summary>
    ''' Fills Info with the image pixel at X, Y (image pixels) and its luminance; False when the
    ''' point is off the measurement shown.
    ''' </summary>
    Public Function ImageInfo(ByVal X As Integer, ByVal Y As Integer, ByRef Info As RiImagePixelInfo) As Boolean
        If mMeasurement Is Nothing OrElse X < 0 OrElse Y < 0 OrElse X >= mMeasurement.NbrCols OrElse Y >= mMeasurement.NbrRows Then Return False
        Info = New RiImagePixelInfo With {.XImage = X, .YImage = Y, .Luminance = mMeasurement.GetColor(X, Y).Y}
        Return True
    End Function

    ''' <summary>
    ''' The defects found in the image shown.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property DefectList As List(Of SybeRioCS.Defect)
        Get
            Return ImageCtl.DefectList
        End Get
        Set(ByVal value As List(Of SybeRioCS.Defect))
            ImageCtl.DefectList = value
        End Set
    End Property

    ''' <summary>
    ''' Shows one image as a monochrome measurement.
    ''' </summary>
    Public Sub DoImage(ByVal Image As RiImage)
        If Image Is Nothing Then Return
        Dim shown As New Measurement
        shown.CreateMeasurement(Image)
        Measurement = shown
    End Sub

    ''' <summary>
    ''' Shows the images (one per filter, in filter order) as one measurement with the standard
    ''' color matrix.
    ''' </summary>
    Public Sub RiDisplay(ByVal Images As RiImage())
        If Images Is Nothing Then Return
        Dim byFilter(6) As RiImage
        For i As Integer = 0 To Math.Min(Images.Length, 6) - 1
            byFilter(i + 1) = Images(i)
        Next
        If byFilter.All(Function(image) image Is Nothing) Then Return
        Dim shown As New Measurement
        shown.CreateMeasurement(byFilter, New ColorMatrix().Matrix)
        Measurement = shown
    End Sub

    ''' <summary>
    ''' Redraws the image.
    ''' </summary>
    Public Sub UpdateBitmap()
        Refresh()
    End Sub

    ''' <summary>
    ''' The percentiles of the image's values shown as black and as white (0 and 1: the whole range).
    ''' </summary>
    Public Property LowPercent As Single
    Public Property HighPercent As Single = 1

    ''' <summary>
    ''' The title of the image, how long (ms) a message over it stays, and whether it is shown as
    ''' red, green and blue planes.
    ''' </summary>
    Public Property Caption As String = ""
    Public Property Duration As Integer
    Public Property vbRGBMode As Boolean

    ''' <summary>
    ''' Kinds of drawing over the image: a line.
    ''' </summary>
    Public Enum DefinedDrawingList
        OnLine
    End Enum

    ''' <summary>
    ''' Removes the drawings over the image.
    ''' </summary>
    Public Sub FreeDrawingList()
        Overlay.Clear()
    End Sub

    ''' <summary>
    ''' Draws a line from X1, Y1 to X2, Y2 (image pixels) over the image.
    ''' </summary>
    Public Sub AddToDrawingList(ByVal Kind As DefinedDrawingList, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single)
        Overlay.Add(New ROILine(DistanceScaleType.Pixels, New PointF(X1, Y1), New PointF(X2, Y2)))
    End Sub

    ''' <summary>
    ''' Marks the reference point (image pixels) with a cross.
    ''' </summary>
    Public Sub AddRefPoint(ByVal Point As Point)
        Dim cross As New ROIMarker(DistanceScaleType.Pixels, 10)
        cross.Location = Point
        Overlay.Add(cross)
    End Sub

    ''' <summary>
    ''' Draws the image and the drawings over it again (Resize: also fit the image to the control).
    ''' </summary>
    Public Sub RedisplayBitmap(ByVal Resize As Boolean)
        If Resize Then ResetTransforms()
        Refresh()
    End Sub

    ''' <summary>
    ''' True draws a grid over the image.
    ''' </summary>
    Public Property ShowGrid As Boolean
        Get
            Return GridDisplay
        End Get
        Set(ByVal value As Boolean)
            GridDisplay = value
        End Set
    End Property

    ''' <summary>
    ''' True smooths the image when it is zoomed.
    ''' </summary>
    Public Property InterpolateOnZoom As Boolean
        Get
            Return InterpolateImage
        End Get
        Set(ByVal value As Boolean)
            InterpolateImage = value
        End Set
    End Property

    ''' <summary>
    ''' The part of the image in view (an empty rectangle leaves the view as it is).
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property SourceRect As Rectangle
        Get
            Return ViewRect
        End Get
        Set(ByVal value As Rectangle)
            If Not value.IsEmpty Then ViewRect = value
        End Set
    End Property

    ''' <summary>
    ''' Whether saturated pixels of the blue, green and red channels are marked.
    ''' </summary>
    Public Property BlueSaturated As Boolean
    Public Property GreenSaturated As Boolean
    Public Property RedSaturated As Boolean

    ''' <summary>
    ''' The description of what the image shows, a text shown over it and the unit of its values.
    ''' </summary>
    Public Property ClassDescription As String = ""
    Public Property TextToDisplay As String
    Public Property UnitString As String

    ''' <summary>
    ''' The number of vertical grid lines.
    ''' </summary>
    Public Property NbrVertLines As Integer = 1

    ''' <summary>
    ''' The zoom asked for (0: fit the image to the control), whether any zoom factor is allowed
    ''' rather than steps, and whether the overview of the whole image is shown.
    ''' </summary>
    Public Property ZoomValue As Double
    Public Property ArbitraryZoom As Boolean
    Public Property OverviewVisible As Boolean

    ''' <summary>
    ''' Whether the image has an alpha plane, its pixel format, and whether the mouse drags a
    ''' tracking rectangle or square.
    ''' </summary>
    Public Property AlphaPlane As Boolean
    Public Property Format As FormatType
    Public Property TrackingRectangle As Boolean
    Public Property TrackingSquare As Boolean

End Class

''' <summary>
''' Which graphics a query of the regions of a RiBitmapCtl returns.
''' </summary>
Public Enum QueryGraphics
    AllGraphics
End Enum

''' <summary>
''' A pixel of the image a RiBitmapCtl shows: where it is and its luminance.
''' </summary>
Public Class RiImagePixelInfo
    Public Property XImage As Single
    Public Property YImage As Single
    Public Property Luminance As Single
End Class

''' <summary>
''' The drawings over a RiBitmapCtl's image, kept as the control's regions of interest.
''' </summary>
Public Class BitmapOverlay

    Private ReadOnly mControl As RiBitmapCtl

    Friend Sub New(ByVal Control As RiBitmapCtl)
        mControl = Control
    End Sub

    Public Sub Add(ByVal Drawing As RegionOfInterest)
        Dim drawings As New List(Of RegionOfInterest)
        If mControl.ROIArray IsNot Nothing Then drawings.AddRange(mControl.ROIArray)
        drawings.Add(Drawing)
        mControl.ROIArray = drawings.ToArray
    End Sub

    Public Sub Clear()
        mControl.ROIArray = Nothing
    End Sub

End Class

''' <summary>
''' Pixel formats of a shown image.
''' </summary>
Public Enum FormatType
    Color8Bit
End Enum
