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

End Class
