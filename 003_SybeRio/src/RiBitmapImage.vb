Option Strict On
Option Explicit On

''' <summary>
''' The image area of RiBitmapCtl: shows the measurement (see MeasurementImageBase) with its regions
''' of interest; the selected region is drawn in red, the others with Pen. The virtual detector
''' options, blob, defect, legend and colour options are kept here for RiBitmapCtl, which reads and
''' sets them.
''' </summary>
Friend Class RiBitmapImage
    Inherits MeasurementImageBase

    Private mScaleMode As RiBitmapCtl.ImageScaleMode = RiBitmapCtl.ImageScaleMode.Fit
    Private mLoading As Boolean

    Public Property ScaleMode() As RiBitmapCtl.ImageScaleMode
        Get
            Return mScaleMode
        End Get
        Set(ByVal value As RiBitmapCtl.ImageScaleMode)
            mScaleMode = value
            Invalidate()
        End Set
    End Property

    ''' <summary>While True (a measurement is being loaded) nothing is drawn.</summary>
    Public Property Loading() As Boolean
        Get
            Return mLoading
        End Get
        Set(ByVal value As Boolean)
            mLoading = value
            Initialized = Not value
            Invalidate()
        End Set
    End Property

    Public Property DoubleBuffering() As Boolean
        Get
            Return DoubleBuffered
        End Get
        Set(ByVal value As Boolean)
            DoubleBuffered = value
        End Set
    End Property

    ''' <summary>Grey levels (0 to 255 of the rendered image) at which contour lines are drawn.</summary>
    Public Property ContourLevelList As List(Of Byte)
    Public Property ContourList As List(Of ContourLineF)
    Public Property InterpolateImage As Boolean
    Public Property HideCursorBox As Boolean
    ''' <summary>The pen for the regions of interest; Nothing draws them yellow.</summary>
    Public Property Pen As Pen
    ''' <summary>A region drawn besides ROIArray.</summary>
    Public Property RegionOfInterest As RegionOfInterest
    Public Property ROISelectedIndex As Integer = -1
    Public Property ROISelectionEnabled As Boolean
    Public Property BlobDrawShape As RiBitmapCtl.BlobDrawShapeEnum = RiBitmapCtl.BlobDrawShapeEnum.Contours
    Public Property DefectList As List(Of Defect)
    Public Property DefectsSelectable As Boolean
    Public Property ShowBlobInfo As Boolean
    Public Property ShowMinMax As Boolean
    Public Property DisplayLegend As Boolean
    Public Property EnhanceColorLevel As Integer
    Public Property GammaLevel As Single = 0.7F
    Public Property LABColorReference As CIEColor
    Public Property LocationDigits As Integer = -1
    Public Property VDColorSpace As ColorSpace
    Public Property VDShowCCT As Boolean
    Public Property VDShowLAB As Boolean
    Public Property VDShowPixelLocation As Boolean
    Public Property VDShowSEMU As Boolean
    Public Property VDShowTristimulus As Boolean

    Protected Overrides ReadOnly Property ScaleKind() As Integer
        Get
            Return CInt(mScaleMode)
        End Get
    End Property

    Protected Overrides ReadOnly Property ContourLevels() As IList(Of Byte)
        Get
            If ContourLevelList Is Nothing Then Return New List(Of Byte)
            Return ContourLevelList
        End Get
    End Property

    Protected Overrides ReadOnly Property RegionPen() As Pen
        Get
            If Pen Is Nothing Then Return Pens.Yellow
            Return Pen
        End Get
    End Property

    Protected Overrides ReadOnly Property InterpolateDisplay() As Boolean
        Get
            Return InterpolateImage
        End Get
    End Property

    Protected Overrides ReadOnly Property ShowCursorBox() As Boolean
        Get
            Return Not HideCursorBox
        End Get
    End Property

    Protected Overrides Sub DrawExtraRegions(ByVal g As Graphics, ByVal view As Rectangle, ByVal scale As PointF)
        If RegionOfInterest IsNot Nothing Then RegionOfInterest.Draw(g, RegionPen, view, scale, Measurement)
        If ROIArray IsNot Nothing AndAlso ROISelectedIndex >= 0 AndAlso ROISelectedIndex < ROIArray.Length AndAlso ROIArray(ROISelectedIndex) IsNot Nothing Then
            ROIArray(ROISelectedIndex).Draw(g, Pens.Red, view, scale, Measurement)
        End If
    End Sub
End Class
