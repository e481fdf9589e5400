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

End Class

''' <summary>
''' Which graphics a query of the regions of a RiBitmapCtl returns.
''' </summary>
Public Enum QueryGraphics
    AllGraphics
End Enum
