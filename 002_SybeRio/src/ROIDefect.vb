' Represents a detected image region as a list of points stored in metres, measured from the
' measurement's centre column and row. The points are converted back to pixel coordinates whenever
' a bounding box, area, hit test, drawing or colour is needed, so every call should pass a
' measurement with the same centre and resolution used to build the list. Construction converts
' the pixel list and then lets FillInMissingPixels fill and dilate it according to the
' measurement's PartialDilate and DilateBlockSize settings. CalcBlobContour rebuilds the list from
' a labelled image of the region and derives four contour lines, CalcEquivalentEllipse derives
' axes, aspect ratio and eccentricity, and Merge unites overlapping regions. The pixel bounding
' box is cached in the inherited mBoundingBoxPixels and computed lazily while its width is zero.
Imports System.Xml.Serialization

Public Class ROIDefect : Inherits DefectBase
    ''' <summary>
    ''' The numeric values carry the sign of the contrast: Dark is -1, Bright is 1, and Unknown,
    ''' having no initializer, is 0.
    ''' </summary>
    Public Enum ContrastTypeEnum
        Unknown
        Dark = -1
        Bright = 1
    End Enum
    ''' <summary>
    ''' IsDefectCounted compares against these values; only Circle and Ellipse filter on aspect
    ''' ratio.
    ''' </summary>
    Public Enum DefectShapeType
        All = 0
        Circle = 1 ' 1 : 1
        Ellipse = 2 ' More than 1:1
        Line = 3
    End Enum
    Private mBlobNumber As Integer
    Private mContrast, mSEMU, mAreaM2 As Single
    Private mAspectRatio, mOrientation As Single
    Private mEccentricity, mSemiMajorAxis, mSemiMinorAxis As Single
    Private mBlobColorEnum As ImageProcess.BlobColorEnum
    Private mDrawBlobOverlay As Boolean
    Private mBlobOverlayUnit As ImageProcess.BlobUnitEnum
    Private mFillColor As Color
    Private mEllipseAlwaysHidden As Boolean
    Private mLengthMM, mWidthMM, mAreaMM2 As Single
    ''' <summary>
    ''' CalcBlobContour replaces this with four lines, one per direction.
    ''' </summary>
    Private mContourList As List(Of ContourLineF)
    ''' <summary>
    ''' Points in metres: each pixel's offset from the measurement's centre column and row, times
    ''' the resolution in millimetres divided by 1000.
    ''' </summary>
    Private mPixelList As List(Of PointF)
    ''' <summary>
    ''' SetResolution sets this to 1 by 1 when the measurement has no bin index, otherwise to the
    ''' size of the selected reference image.
    ''' </summary>
    Protected mBinLevel As Size
    Protected mCenterCol, mCenterRow As Integer
    ''' <summary>
    ''' SetResolution sets these to the measurement's row and column resolution in millimetres
    ''' divided by 1000.
    ''' </summary>
    Protected mScaleFactorCol, mScaleFactorRow As Single


    Public Sub New()
        MyBase.New()
        ' The parameterless constructor leaves mPixelList as Nothing, so CalcBlobContour does
        ' nothing on such a defect until PixelList is assigned.
        mContourList = New List(Of ContourLineF)
    End Sub
    Public Sub New(ByVal Defect As SybeRioCS.Defect, ByVal m As MeasurementBase)
        MyBase.New()
        mContourList = New List(Of ContourLineF)
        ' The defect's pixels are converted to metres first because FillInMissingPixels and the
        ' bounding-box code read mPixelList.
        mPixelList = GetPixelListInMeters(Defect.PixelList, m)
        FillInMissingPixels(m)
    End Sub
    Public Sub New(ByVal PixelList As List(Of System.Drawing.Point), ByVal m As MeasurementBase)
        MyBase.New()
        mContourList = New List(Of ContourLineF)
        ' Works like the other constructor but takes plain pixel positions; the list may grow
        ' during construction when the measurement has PartialDilate set.
        mPixelList = GetPixelListInMeters(PixelList, m)
        FillInMissingPixels(m)
    End Sub
    Public Property ROIEllipse As ROIEllipse


    ''' <summary>
    ''' Averages every stored point, each multiplied by the resolution in millimetres divided by
    ''' 1000 and offset by the top-left corner of BoundingBoxMeters; with an empty list both sums
    ''' are 0, and 0 divided by 0 gives NaN in Single arithmetic.
    ''' </summary>
    Public Function FindCentroid(ByVal m As MeasurementF) As PointF
        Dim BBoxPixels As Rectangle = BoundingBoxPixels(m)
        Dim BBoxM As RectangleF = BoundingBoxMeters
        Dim SumX, SumY As Single
        Dim t As Integer = 0
        Dim p As PointF
        For c As Integer = 0 To Me.mPixelList.Count - 1
            p = mPixelList(c)
            SumX += (BBoxM.Left + p.X * m.XResolutionMM / 1000.0F)
            SumY += (BBoxM.Top + p.Y * m.YResolutionMM / 1000.0F)
            t = t + 1
        Next
        Return New PointF(SumX / Me.PixelList.Count, SumY / Me.PixelList.Count)
    End Function
    Private Sub SetPhysicalLocationMM()
        ' Need MeasurementBase for a more accurate value for the Location.  Do you want the top left corner?
        mPhysicalLocationMM = New Drawing.SizeF(mPhysicalLocationPixels.Width / (mXResolutionPPM / 1000.0F), mPhysicalLocationPixels.Height / (mYResolutionPPM / 1000.0F))
    End Sub


    ''' <summary>
    ''' Straight-line distance between the two physical locations, treating Width and Height as x
    ''' and y: offsets of 3 and 4 give 5.
    ''' </summary>
    Public Function DistanceFromMM(ByVal d As ROIDotDefect) As Single
        Dim sng As Single
        sng = CSng(Math.Sqrt((CSng(Math.Pow(d.PhysicalLocationMM.Width - Me.PhysicalLocationMM.Width, 2)) + _
         CSng(Math.Pow(d.PhysicalLocationMM.Height - Me.PhysicalLocationMM.Height, 2)))))
        Return sng
    End Function

    Public Function DistanceFromMM(ByVal b As ROIDefect) As Single
        Return 0
    End Function

    ''' <summary>
    ''' Draw the defect without the scale bar or image resize
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="Pen"></param>
    ''' <param name="ViewRect"></param>
    ''' <param name="Scale"></param>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Pen As System.Drawing.Pen, ByVal ViewRect As System.Drawing.Rectangle, ByVal Scale As System.Drawing.PointF, ByVal m As MeasurementBase)
        Dim r As Rectangle, p As PointF, r2 As Rectangle, s As New SizeF
        Const MINSIZE As Single = 2.0F
        ' The ViewRect is now defined in screen pixels.  Scale = Zoom + AutoSize factor, which is
        ' (the ratio of the image pixels to the Defect Gallery picture box size in pixels.
        r = BoundingBoxPixels(m)
        ' Keeps the drawn box at least MINSIZE screen pixels in each direction so very small
        ' defects stay visible: a box 1 pixel wide at Scale.X 0.5 would be 0.5 wide and is raised
        ' to 2.
        If r.Width * Scale.X < MINSIZE Then
            s.Width = MINSIZE
        Else
            s.Width = r.Width * Scale.X
        End If
        If r.Height * Scale.Y < MINSIZE Then
            s.Height = MINSIZE
        Else
            s.Height = r.Height * Scale.Y
        End If
        ' Maps the box's image-pixel corner into the view by subtracting the view origin and
        ' multiplying by the scale: corner x 120, ViewRect.X 100 and Scale.X 2 give 40.
        p = GetPointF((r.Location.X - ViewRect.X) * Scale.X, (r.Location.Y - ViewRect.Y) * Scale.Y)
        ' Moving the corner up and left by one while adding one to the size keeps the right and
        ' bottom edges in place, so the outline moves off the defect on the top and left sides
        ' only.
        p = GetPointF(p.X - 1, p.Y - 1)
        s = GetSizeF(s.Width + 1, s.Height + 1)
        r2 = GetRectangle(p, s)
        g.DrawRectangle(Pen, r2)
    End Sub
    Public Overrides Function Clone() As DefectBase
        Dim d As New ROIDefect
        ' The result is whatever ROIDefect.Copy returns for this instance; the defect created on
        ' the line above is replaced by it.
        d = ROIDefect.Copy(Me)
        Return d
    End Function
    Public ReadOnly Property ContrastType As ContrastTypeEnum
        Get
            Return ContrastTypeEnum.Unknown
        End Get
    End Property
    Public Property EllipseAlwaysHidden() As Boolean
        Get
            Return mEllipseAlwaysHidden
        End Get
        Set(ByVal value As Boolean)
            mEllipseAlwaysHidden = value
        End Set
    End Property
    Public Property EllipseVisible() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            mOverloadEllipseVisible = value
        End Set
    End Property
    Public Sub SetAverageValue(ByVal Measurement As MeasurementBase)
    End Sub
    Public Sub SetAverageAndMaxValues(ByVal Measurement As MeasurementBase)
    End Sub
    ReadOnly Property Perimeter() As Single
        Get
        End Get
    End Property
    Public Property Orientation() As Single
        Get
            Return mOrientation
        End Get
        Set(ByVal value As Single)
            mOrientation = value
        End Set
    End Property
    Public Property Eccentricity() As Single
        Get
            Return mEccentricity
        End Get
        Set(ByVal value As Single)
            mEccentricity = value
        End Set
    End Property
    Public Property SemiMajorAxis() As Single
        Get
            Return mSemiMajorAxis
        End Get
        Set(ByVal value As Single)
            mSemiMajorAxis = value
        End Set
    End Property
    Public Property SemiMinorAxis() As Single
        Get
            Return mSemiMinorAxis
        End Get
        Set(ByVal value As Single)
            mSemiMinorAxis = value
        End Set
    End Property
    Public ReadOnly Property Extent() As Single
        Get
            Return Single.NaN
        End Get
    End Property

    Public ReadOnly Property MaxDimension() As Single
        Get
        End Get

    End Property

    Public Property BlobNumber() As Integer
        Get
            Return mBlobNumber
        End Get
        Set(ByVal Value As Integer)
            mBlobNumber = Value
        End Set
    End Property


    Public Property Contrast() As Single
        Get
            Return mContrast
        End Get
        Set(ByVal Value As Single)
            mContrast = Value
        End Set
    End Property

    Public Property SEMU() As Single
        Get
            Return mSEMU
        End Get
        Set(ByVal Value As Single)
            mSEMU = Value
        End Set
    End Property
    Public Sub SetSEMU(ByVal Cx As Single, ByVal Sx As Single)
        ' Worked example: Cx 30 and Sx 2.54 give (30 / 300) * (5 / (2.54 / 25.4)) * 1000 = 0.1 *
        ' 50 * 1000 = 5000. An Sx of 0 gives infinity, or NaN when Cx is also 0. The result goes
        ' through the SEMU setter into mSEMU.
        SEMU = (Cx / 300.0) * (5 / (Sx / 25.4)) * 1000
    End Sub
    Public Sub SetSEMU(ByVal Cx As Double, ByVal Sx As Double)
        ' Narrows both values to Single before the calculation.
        SetSEMU(CSng(Cx), CSng(Sx))
    End Sub

    Public Property ColorDifference As Single

    Public ReadOnly Property SEMU(ByVal m As MeasurementBase) As Single
        Get
            ' Reading this property has a side effect: it recomputes and overwrites mSEMU from
            ' ColorDifference and the measurement's XResolution, so a later read of the
            ' parameterless SEMU returns this value.
            SetSEMU(ColorDifference, m.XResolution)
            Return mSEMU
        End Get
    End Property

    Public Property AspectRatio() As Single
        Get
            Return mAspectRatio
        End Get
        Set(ByVal Value As Single)
            mAspectRatio = Value
        End Set
    End Property
    Public Overrides Function CalcAspectRatio(ByVal m As MeasurementBase) As Single
        Dim lx, ly As Single
        Dim Defect As ROIDefect = Me
        ' A missing pixel list stops execution here under a debugger; the conversion below still
        ' reads the list, so it must not be Nothing.
        If Defect.PixelList Is Nothing Then
            Debugger.Break()
        End If
        ' Converting to whole pixels and back snaps every point to the pixel grid before the
        ' extents are taken; an empty list makes Max and Min throw.
        Dim pts As List(Of PointF) = GetPixelListInMeters(Defect.GetPixelListInPixelUnits(m), m)
        lx = pts.Max(Function(pt) pt.X) - pts.Min(Function(pt) pt.X) : ly = pts.Max(Function(pt) pt.Y) - pts.Min(Function(pt) pt.Y)
        ' Taking the larger ratio makes the result at least 1 whichever side is longer: lx = 2 and
        ' ly = 4 give 2. A zero extent gives infinity or NaN.
        Return Math.Max(lx / ly, ly / lx)
    End Function

    Public Property AreaM2() As Single
        Get
            Return mAreaM2
        End Get
        Set(ByVal value As Single)
            mAreaM2 = value
        End Set
    End Property
    Public ReadOnly Property Area(ByVal m As MeasurementBase) As Single
        Get
            ' Counts list entries, not distinct pixels, so duplicate entries add area twice. Each
            ' entry contributes one pixel's width times height: 100 entries at XResolutionMM and
            ' YResolutionMM of 0.5 give 100 * 0.0005 * 0.0005 = 0.000025.
            Return GetPixelListInPixelUnits(m).Count * (m.XResolutionMM / 1000.0F) * (m.YResolutionMM / 1000.0F)
        End Get
    End Property

    Public ReadOnly Property EffectiveDiameterM() As Single
        Get
            ' Diameter of the circle whose area equals the stored AreaM2, not Area(m): an area of
            ' pi gives sqrt(4) = 2, and an unset AreaM2 gives 0.
            Return CSng(Math.Sqrt(4 * AreaM2 / Math.PI))
        End Get
    End Property

    Public Property ContourList() As List(Of ContourLineF)
        Get
            Return mContourList
        End Get
        Set(ByVal Value As List(Of ContourLineF))
            mContourList = Value
        End Set
    End Property
    Public Property PixelList() As List(Of PointF)
        Get
            Return mPixelList
        End Get
        Set(ByVal Value As List(Of PointF))
            mPixelList = Value
        End Set
    End Property
    Public Property BinLevel As System.Drawing.Size
        Get
            Return mBinLevel
        End Get
        Set(ByVal Value As System.Drawing.Size)
            mBinLevel = Value
        End Set
    End Property
    Public Property ScaleFactorRow() As Single
        Get
            Return mScaleFactorRow
        End Get
        Set(ByVal Value As Single)
            mScaleFactorRow = Value
        End Set
    End Property
    Public Property ScaleFactorCol() As Single
        Get
            Return mScaleFactorCol
        End Get
        Set(ByVal Value As Single)
            mScaleFactorCol = Value
        End Set
    End Property
    Public Property CenterRow() As Integer
        Get
            Return mCenterRow
        End Get
        Set(ByVal Value As Integer)
            mCenterRow = Value
        End Set
    End Property
    Public Property CenterCol() As Integer
        Get
            Return mCenterCol
        End Get
        Set(ByVal Value As Integer)
            mCenterCol = Value
        End Set
    End Property
   
    Public Sub CalcBlobContour(ByVal m As MeasurementBase)
        ' Leaves ContourList unchanged when there are no pixels; otherwise ContourList is replaced
        ' below.
        If mPixelList Is Nothing OrElse mPixelList.Count = 0 Then Exit Sub
        Dim Line As Line, LineSegment As LineSegment
        Dim NewPixelList As New List(Of PointF)
        Dim Pixels As Image, PixelsDilate As Image
        Dim PixelData As Byte(,), mLabeledImageData As Integer(,)
        Dim LabeledImage As New LabeledImage
        ContourList = New List(Of ContourLineF)

        Dim BBoxPixels As Rectangle = Me.BoundingBoxPixels(m)
        Dim Rect As Rectangle = New Rectangle(0, 0, BBoxPixels.Width, BBoxPixels.Height)

        Pixels = CreateDefectImage(BBoxPixels, m) ' An image of the blob (blub) including a border
        ' PixelData, together with the value 255, is what RemoveNonDefectPixels below compares the
        ' labels against.
        PixelData = GetImageData(Pixels, Color.FromArgb(255, 255, 255, 255), Color.White)
        ' A 1-bit-per-pixel copy is dilated in place and passed with the undilated image to the
        ' labeller.
        PixelsDilate = GetImage1bpp(Pixels)
        ImageProcess.Dilate(PixelsDilate, PixelsDilate)
        mLabeledImageData = LabeledImage.GetImageBlob(Pixels, PixelsDilate)

        ' Possible problem in the labeling step.  It should be labeling the blobs 1 2 3, etc. but instead it appears
        ' to be setting these all to 0.  In the latest conversion from Byte to Integer, this started happening
        ' during the RemoveNonDefectPixels step.
        mLabeledImageData = ImageProcess.RemoveNonDefectPixels(mLabeledImageData, PixelData, 255, LabeledImage.LabeledImageValue, New Rectangle(0, 0, Pixels.Width, Pixels.Height), LabeledImage.DoubleLabeledImageValue)
        ' Cropping from (1,1) at the bounding-box size drops the first row and column of the
        ' rendered image, so the labels line up with the box's origin again.
        mLabeledImageData = GetSubWindowData(mLabeledImageData, New Rectangle(New Point(1, 1), BBoxPixels.Size))

        ' Create new pixel list and add the contours if any of the old pixel list are outside pixel list.
        mPixelList = Nothing
        ' Takes the pixels carrying LabeledImageValue, shifts them by the box's location back to
        ' image coordinates and converts them to metres, replacing the old list entirely.
        mPixelList = GetPixelListInMeters(OffsetPixels(GetPixels(mLabeledImageData, LabeledImage.LabeledImageValue), BBoxPixels.Location), m)
        ' The physical box is the pixel box with width and height reduced by one.
        mBoundingBoxPhysical = New Rectangle(mBoundingBoxPixels.X, mBoundingBoxPixels.Y, mBoundingBoxPixels.Width - 1, mBoundingBoxPixels.Height - 1)
        ' This sets PartialDilate on the shared measurement, so the fill below runs. Later
        ' FillInMissingPixels calls with the same measurement, for any defect, also fill and
        ' dilate.
        m.PartialDilate = True
        FillInMissingPixels(m)


        ' Each direction builds its own Line over the same filled list, and the contours are
        ' appended in the order up, right, down, left.
        Line = New Line(mPixelList, LineSegment.LineDirectionEnum.Up)
        ContourList.Add(Line.GetContourLine)
        Line = New Line(mPixelList, LineSegment.LineDirectionEnum.Right)
        ContourList.Add(Line.GetContourLine)
        Line = New Line(mPixelList, LineSegment.LineDirectionEnum.Down)
        ContourList.Add(Line.GetContourLine)
        Line = New Line(mPixelList, LineSegment.LineDirectionEnum.Left)
        ContourList.Add(Line.GetContourLine)
    End Sub
    Public Sub CalcEquivalentEllipse(ByVal m As MeasurementBase)
        If Me.mPixelList Is Nothing Then CalcBlobContour(m)
        Dim e As Ellipse = New Ellipse(Me, m)
        Dim SemiMinorAxis As Single = CSng(e.Height / 2)
        Dim SemiMajorAxis As Single = CSng(e.Width / 2)

        ' Taking the max and min makes the major axis the larger half-dimension, whichever of the
        ' ellipse's width or height it came from.
        mSemiMajorAxis = Math.Max(SemiMajorAxis, SemiMinorAxis)
        mSemiMinorAxis = Math.Min(SemiMajorAxis, SemiMinorAxis)
        ' Example: width 8 and height 4 give axes 4 and 2, aspect ratio 2 and eccentricity sqrt(1
        ' - 4/16), about 0.866. A circle gives 1 and 0, and a minor axis of 0 gives an infinite
        ' ratio and eccentricity 1.
        mAspectRatio = mSemiMajorAxis / mSemiMinorAxis
        mEccentricity = CSng(Math.Sqrt(1 - mSemiMinorAxis ^ 2 / mSemiMajorAxis ^ 2))
    End Sub

    ''' <summary>
    ''' If new defect overlaps more than .3 its self then merge. Returns True if the Defect was merged
    ''' </summary>
    ''' <param name="NewROIDefect"></param>
    ''' <param name="m"></param>
    ''' <param name="MinOverlapPercent">Min overlap value in percent. (1-100) </param>
    ''' <remarks></remarks>
    Public Function Merge(ByVal NewROIDefect As ROIDefect, ByVal m As Measurement, Optional ByVal MinOverlapPercent As Single = 30.0F) As Boolean
        Dim r As Rectangle, t As Single
        r = GetRectOverlap(Me.BoundingBoxPixels(m), NewROIDefect.BoundingBoxPixels(m))
        ' If either r.Width or R.Height are 0 then there is no overlap
        t = ((r.Width * r.Height) / (NewROIDefect.BoundingBoxPixels(m).Width * NewROIDefect.BoundingBoxPixels(m).Height)) * 100
        ' Overlap is measured against the new defect's box only: a 5 by 4 overlap inside a 10 by
        ' 10 new box is 20 percent, below the default 30, so nothing merges. The comparison is
        ' strict, so exactly 30 does not merge, and the function then returns its default, False.
        If t > MinOverlapPercent Then
            ' New points are appended to this defect's own list; NewROIDefect's list is only read.
            MergePixelLists(NewROIDefect.PixelList, Me.mPixelList, m)
            ' The box is recomputed from the merged list because the cached value would otherwise
            ' keep the old extent.
            Me.mBoundingBoxPixels = FindBoundingBox(m)
            Merge = True
        End If
    End Function
    Private Sub MergePixelLists(ByVal NewList As List(Of PointF), ByRef MasterList As List(Of PointF), ByVal m As Measurement)
        If NewList Is Nothing Then Exit Sub
        Dim p As PointF
        ' 1.  Add all pixels to the master list.
        For x As Integer = 0 To NewList.Count - 1
            p = NewList.Item(x)
            ' Points compare by exact Single equality, so only identical coordinates are skipped.
            ' The Contains scan makes the cost proportional to the product of the two list sizes.
            If Not MasterList.Contains(p) Then
                MasterList.Add(p)
            End If
        Next

    End Sub
    Function GetAverageColor(ByVal m As MeasurementF) As CIEColor
        GetAverageColor = New CIEColor
    End Function
    Public Function GetPixelListInPixelUnits(ByVal m As MeasurementBase) As List(Of System.Drawing.Point)
        GetPixelListInPixelUnits = GetPixelListInPixelUnits(mPixelList, m)
    End Function

    Private Function GetPixelListInPixelUnits(ByVal PixelList As List(Of PointF), ByVal m As MeasurementBase) As List(Of System.Drawing.Point)
        Dim l As New List(Of System.Drawing.Point)
        For x As Integer = 0 To PixelList.Count - 1
            ' Inverse of GetPixelListInMeters: x 0.005 at resolution 0.5 and centre column 100
            ' gives 0.005 / 0.5 * 1000 + 100 = 110. CInt rounds halves to the nearest even
            ' integer, so every point lands on a whole pixel.
            l.Add(New System.Drawing.Point(CInt(PixelList.Item(x).X / m.XResolutionMM * 1000.0F + m.CenterCol), CInt(PixelList.Item(x).Y / m.YResolutionMM * 1000.0F + m.CenterRow)))
        Next
        Return l
    End Function
    Private Function GetPixelListInMeters(ByVal PixelList As List(Of System.Drawing.Point), ByVal m As MeasurementBase) As List(Of System.Drawing.PointF)
        Dim l As New List(Of System.Drawing.PointF)
        For x As Integer = 0 To PixelList.Count - 1
            ' Measures each pixel from the measurement's centre: column 110 with centre 100 and
            ' resolution 0.5 gives (110 - 100) * 0.5 / 1000 = 0.005.
            l.Add(New System.Drawing.PointF((PixelList.Item(x).X - m.CenterCol) * m.XResolutionMM / 1000.0F, (PixelList.Item(x).Y - m.CenterRow) * m.YResolutionMM / 1000.0F))
        Next
        Return l
    End Function
    Private Function OffsetPixels(ByVal PixelList As List(Of System.Drawing.Point), ByVal Offset As System.Drawing.Point) As List(Of System.Drawing.Point)
        Dim l As New List(Of System.Drawing.Point)
        For x As Integer = 0 To PixelList.Count - 1
            ' Translates local coordinates of a cropped or rendered image back into full-image
            ' coordinates by adding the window's top-left corner.
            l.Add(New System.Drawing.Point(PixelList.Item(x).X + Offset.X, PixelList.Item(x).Y + Offset.Y))
        Next
        Return l
    End Function

    Private Sub FillInMissingPixelsOld(ByVal m As Measurement)
        Const EdgeBorder As Integer = 50
        Dim BB As Rectangle
        Dim PixelArray(,) As Byte, Pixels As Image, i, j As Integer
        Dim BBF As RectangleF
        BBF.Size = New SizeF(Me.BoundingBoxPixels(m).Size)

        BB = GetRectangle(New SizeF(BBF.Size.Width * 1000.0F / m.XResolutionMM, BBF.Size.Height * 1000.0F / m.YResolutionMM))
        Pixels = CreateDefectImageOld(BB)
        PixelArray = GetImageData(Pixels, Color.White, Color.White)
        FillInteriorPixels(PixelArray)
        ImageProcess.Erode(PixelArray)

    End Sub
    Public Function FillInterior(ByVal m As Measurement, Optional ByVal MaxDistance As Integer = 0) As Integer
        Dim BB As Rectangle
        Dim PixelArray(,) As Byte, Pixels As Image, Count As Integer
        ' Don't change the boundingbox pixel location, add the add the pixel list to it
        BB = Me.BoundingBoxPixels(m)
        ' Count is half the box width rounded with CInt, which rounds halves to even: width 7
        ' gives 3.5 and then 4, and width 5 gives 2. Filling runs only when Count exceeds
        ' MaxDistance, and Count is returned either way.
        Count = CInt(Math.Abs(BB.Width / 2.0F))
        If Count > MaxDistance Then
            Dim Defect As SybeRio.Defect = New SybeRio.Defect(mPixelList, BB)
            ' The box is replaced by GetBoundingBox's result for the measurement's resolution.
            ' That box's location is the offset used below to bring the filled pixels back into
            ' image coordinates.
            BB = GetBoundingBox(BB, m.Resolution)
            Pixels = Defect.GetDefectImage(BB)
            PixelArray = GetImageData(Pixels, Color.White, Color.White)
            FillInteriorPixels(PixelArray)
            ImageProcess.Erode(PixelArray)
            ' Pixels left at 255 after filling and erosion are merged in, so existing points are
            ' kept and only new ones added.
            MergePixelLists(GetPixelListInMeters(OffsetPixels(GetPixels(PixelArray, 255), BB.Location), m), mPixelList, m)
        End If
        Return Count
    End Function
    Public Sub DilatePixelList(ByVal BlockSize As Size, ByVal m As MeasurementBase)
        Dim i, j As Integer
        ' 2.  Pad pixellist locations by the number of pixels in the block size minus 1.
        ' The block size will always have an odd number of pixels in each dimension.  Therefore, no rounding
        ' is required.  The 1 is in the belief that the new pixels have already been added.
        i = Math.Max(CInt((BlockSize.Width - 1) / 2), 0)
        j = Math.Max(CInt((BlockSize.Height - 1) / 2), 0)
        PadPixelList(Me.mPixelList, i, j)
        ' 3.  Remove all duplicate pixels from the list
        OptimizePixelList()
    End Sub
    Public Sub FillInMissingPixels(ByVal m As MeasurementBase)
        FillInMissingPixels(m, True)
    End Sub
    Public Sub FillInMissingPixels(ByVal m As MeasurementBase, ByVal CalcBlobContour As Boolean)
        ' Nothing happens unless the measurement has PartialDilate set. A block height of exactly
        ' 3 takes the fixed one-pixel pad whatever the width; any other height fills the interior
        ' first and then pads by the block size.
        If m.PartialDilate = True Then
            If m.DilateBlockSize.Height = 3 Then
                FillInMissingPixels1x1(m)
            Else
                FillInterior(m)
                Dim r3 As Rectangle = Me.BoundingBoxPixels(m)
                DilatePixelList(m.DilateBlockSize, m)
                ' Removes duplicates again after DilatePixelList, which already optimizes once.
                OptimizePixelList()
            End If
        End If
    End Sub
    Public Sub FillInMissingPixels1x1(ByVal m As MeasurementBase)

        ' 2.  Pad pixellist locations by the number of pixels in the block size minus 1.
        ' The block size will always have an odd number of pixels in each dimension.  Therefore, no rounding
        ' is required.  The 1 is in the belief that the new pixels have already been added.
        PadPixelList(Me.mPixelList, 1, 1)
        ' 3.  Remove all duplicate pixels from the list
        OptimizePixelList()
    End Sub


    ''' <summary>
    ''' Set Defect Scaling parameters to measurement.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetResolution(ByVal m As MeasurementBase)
        ' Stores the resolutions divided by 1000, the same factor the pixel-to-metre conversions
        ' use.
        ScaleFactorRow = m.YResolutionMM / 1000.0F
        ScaleFactorCol = m.XResolutionMM / 1000.0F
        ' A BinIndex of -1 gives a bin level of 1 by 1. Any other value indexes ReferenceImage, so
        ' it must be in range.
        If m.BinIndex = -1 Then BinLevel = New Size(1, 1) Else BinLevel = m.ReferenceImage(m.BinIndex).Size
    End Sub
    Public Sub DilatePixelList(ByVal m As Measurement, ByVal BlockSize As Size)
        Const PartialDilatePercent As Single = 0.5F
        Dim i, j As Integer

        '1.  Optimize pixel list - Not sure if this should be done first
        OptimizePixelList()

        ' 2.  Pad pixellist locations by the number of pixels in the block size minus 1.
        ' The block size will always have an odd number of pixels in each dimension.  Therefore, no rounding
        ' is required.  The 1 is in the belief that the new pixels have already been added.
        i = CInt((BlockSize.Width - 1) / 2)
        j = CInt((BlockSize.Height - 1) / 2)
        ' My new idea is old data shifted on either side
        PadPixelList(Me.mPixelList, i, j)

        OptimizePixelList()

    End Sub
    Public Overrides Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single
        Dim SubDefectPixelDataList() As Single, Pixels As List(Of Point)
        Dim SubDefectPixelCIEL0ataList() As Single
        Dim BackgroundPixelData(0) As Single, IsBackgroundValue As Boolean
        Dim BackgroundPixelCIEL0ataList(0) As Single
        Dim BBox As Rectangle, BBoxSD As Rectangle, PixelDataList() As Single, PixelCIEL0ataList() As Single

        ' Works in pixel units: the stored list is converted and the box is found from those
        ' points directly. The values go to the measurement's CalcLocalContrast together with the
        ' first background rectangle and this defect's sums, area and brightness flag.
        Pixels = GetPixelListInPixelUnits(m)
        BBox = FindBoundingBox(m, Pixels)
        SubDefectPixelDataList = GetPixels(PixelDataList, BBox, Pixels)
        SubDefectPixelCIEL0ataList = GetPixels(PixelCIEL0ataList, BBox, Pixels)
        BBoxSD = GetFirstBackgroundRectangle(0, BBox, TristimlusType, PixelDataList, PixelCIEL0ataList, BackgroundPixelData, BackgroundPixelCIEL0ataList, IsBackgroundValue)
        CalcLocalContrast = m.CalcLocalContrast(SubDefectPixelDataList, SubDefectPixelCIEL0ataList, BBoxSD, BackgroundPixelData, BackgroundPixelCIEL0ataList, IsBackgroundValue, TristimlusType, Me.SumValue, Me.SumCIEL0Value, Me.AreaMeters, Me.IsBright)

        ' The return value is also stored in Contrast, so calling this changes the defect.
        Me.Contrast = CalcLocalContrast


    End Function

    Public Property LengthMM() As Single
        Get
            Return mLengthMM
        End Get
        Set(ByVal value As Single)
            mLengthMM = value
        End Set
    End Property

    Public Property WidthMM() As Single
        Get
            Return mWidthMM
        End Get
        Set(ByVal value As Single)
            mWidthMM = value
        End Set
    End Property

    Public Property AreaMM2() As Single
        Get
            Return mAreaMM2
        End Get
        Set(ByVal value As Single)
            mAreaMM2 = value
        End Set
    End Property
    Public Function CalcBlobSize(ByVal m As MeasurementF) As Single
        ' Diameter in millimetres of the circle whose area is AreaMM2: an area of pi gives 2.
        Return CSng(Math.Sqrt(Me.AreaMM2 / Math.PI) * 2)
    End Function

    Public Function CalcSEMU(ByVal m As MeasurementBase) As Single
        Dim Cx As Single, Sx As Single, SEMU As Single
        Dim BBoxPixels As Rectangle

        BBoxPixels = Me.BoundingBoxPixels(m)

        ' Sx is the smaller side of the pixel bounding box in metres: a 10 by 20 box at resolution
        ' 0.5 gives 0.005 and 0.01, so 0.005. The formula matches SetSEMU, but the result is only
        ' returned and mSEMU is left unchanged.
        Sx = Math.Min(BBoxPixels.Width * m.XResolutionMM / 1000.0F, _
                      BBoxPixels.Height * m.YResolutionMM / 1000.0F)
        Cx = Me.ColorDifference
        SEMU = (Cx / 300.0) * (5 / (Sx / 25.4)) * 1000
        Return SEMU

    End Function

    Public ReadOnly Property BoundingBoxPixels(ByVal m As MeasurementBase) As Rectangle
        Get
            ' A width of 0 counts as not yet computed, so a region one column wide is recomputed
            ' on every read. Apart from Merge, nothing here refreshes the cache when the pixel
            ' list changes.
            If mBoundingBoxPixels.Width = 0 Then mBoundingBoxPixels = FindBoundingBox(m)
            Return mBoundingBoxPixels
        End Get
    End Property

    Public ReadOnly Property BoundingBoxPixels(ByVal PixelList As List(Of System.Drawing.Point)) As Rectangle
        Get
            ' Shares the cache with the measurement overload, so whichever computes it first fixes
            ' the result for both.
            If mBoundingBoxPixels.Width = 0 Then mBoundingBoxPixels = FindBoundingBox(Nothing, PixelList)
            Return mBoundingBoxPixels
        End Get
    End Property

    Private Function FindBoundingBox(ByVal m As MeasurementBase, Optional ByVal PixelList As List(Of System.Drawing.Point) = Nothing) As Rectangle
        Dim MinX, MinY, MaxX, MaxY As Integer
        If PixelList Is Nothing Then
            FindMinAndMaxPoint(GetPixelListInPixelUnits(m), MinX, MinY, MaxX, MaxY)
        Else
            FindMinAndMaxPoint(PixelList, MinX, MinY, MaxX, MaxY)
        End If
        ' Width and height are max minus min with no +1, so columns 10 to 14 give width 4, whereas
        ' FindBoundingBoxF adds one and gives 5.
        Return New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
    End Function
    Private Function FindBoundingBoxF(ByVal m As Measurement) As RectangleF
        Dim PixelList As List(Of System.Drawing.Point) = GetPixelListInPixelUnits(m)
        ' The corner is the minimum point, and the size counts both end pixels.
        Return GetRectangleFInPixels(FindMinPoint(PixelList), GetSize(FindMaxPoint(PixelList).X - FindMinPoint(PixelList).X + 1, _
                                              FindMaxPoint(PixelList).Y - FindMinPoint(PixelList).Y + 1))
    End Function
    Private Function FindBoundingBoxMeters() As RectangleF
    End Function
    Public Function IsPointInside(ByVal ROIDotDefect As ROIDotDefect, ByVal m As MeasurementBase) As Boolean
        Return IsPointInside(ROIDotDefect.PixelLocation, m)
    End Function
    Public Function IsPointInside(ByVal PhysicalLocation As PointF, ByVal m As MeasurementBase) As Boolean
        ' Multiplies by 1000 and divides by the resolution, rounding with CInt, then tests that
        ' pixel.
        Return IsPointInside(New Point(CInt(PhysicalLocation.X * 1000 / m.XResolutionMM), CInt(PhysicalLocation.Y * 1000 / m.YResolutionMM)), m)
    End Function

    Public Function IsPointInside(ByVal PixelLocation As System.Drawing.Point, ByVal m As MeasurementBase) As Boolean
        ' Linear search for an exact pixel match in a freshly converted list, so each call
        ' converts the whole region.
        Return GetPixelListInPixelUnits(m).Contains(PixelLocation)
    End Function

    Public Sub GetMaxAndAvgValues(ByVal m As MeasurementBase)

    End Sub

    Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Dim PixelList As List(Of Point)
        PixelList = GetPixelListInPixelUnits(m)
        ' Converts to pixel units and delegates the colour calculation to the shared
        ' Defect.GetColor.
        GetColor = Defect.GetColor(PixelList, m)
    End Function
    Function GetColor(ByVal m As MeasurementBase, ByVal LowerPercentile As Single, ByVal UpperPercentile As Single, ByRef MaxValue As Single) As CIEColor

    End Function
    Function GetPercentile(ByVal Percentile As Single, ByVal m As MeasurementBase) As Single
        Dim LowerValue, UpperValue As Single
        ' Passes the same percentile as both lower and upper bound and returns the lower result.
        GetPercentiles(Percentile, Percentile, GetPixelListInPixelUnits(m), m, LowerValue, UpperValue)
        Return LowerValue
    End Function
    Private Sub GetPercentiles(ByVal LowerPercentile As Single, ByVal UpperPercentile As Single, ByVal PixelList As List(Of System.Drawing.Point), ByVal m As MeasurementBase, ByRef LowerValue As Single, ByRef UpperValue As Single)

    End Sub
    Public Property BlobColorEnum() As ImageProcess.BlobColorEnum
        Get
            Return mBlobColorEnum
        End Get
        Set(ByVal value As ImageProcess.BlobColorEnum)
            mBlobColorEnum = value
        End Set
    End Property
    Public Property DrawBlobOverlay() As Boolean
        Get
            Return mDrawBlobOverlay
        End Get
        Set(ByVal value As Boolean)
            mDrawBlobOverlay = value
        End Set
    End Property
    Public Property BlobOverlayUnit() As ImageProcess.BlobUnitEnum
        Get
            Return mBlobOverlayUnit
        End Get
        Set(ByVal value As ImageProcess.BlobUnitEnum)
            mBlobOverlayUnit = value
        End Set
    End Property
    Public Property FillColor() As Color
        Get
            Return mFillColor
        End Get
        Set(ByVal value As Color)
            mFillColor = value
        End Set
    End Property
    Public Function IsDefectCounted(ByVal DefectShape As DefectShapeType, ByVal AspectRatioThreshold As Single) As Boolean
        ' With threshold 1.5, Circle counts aspect ratios up to and including 1.5, Ellipse counts
        ' those above it, and All or Line count every defect. The stored AspectRatio is used, as
        ' set by CalcEquivalentEllipse or the setter, not CalcAspectRatio.
        If DefectShape <> DefectShapeType.All Then
            If DefectShape = DefectShapeType.Circle Then
                If Me.AspectRatio > AspectRatioThreshold Then Return False
            ElseIf DefectShape = DefectShapeType.Ellipse Then
                If Me.AspectRatio <= AspectRatioThreshold Then Return False
            End If
        End If
        Return True
    End Function

End Class
