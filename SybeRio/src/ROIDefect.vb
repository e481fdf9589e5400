Imports System.Drawing
Imports SybeRioCS

Public Class ROIDefect
    Inherits DefectBase
    ''' <summary>
    ''' Ellipse drawn for the defect; CalcEquivalentEllipse sets its width, height, rotation and
    ''' centre, and the ROIEllipse property can replace it outright.
    ''' </summary>
    Private mROIEllipse As ROIEllipse
    ''' <summary>
    ''' Shape classes tested by IsDefectCounted; All makes every defect count regardless of its
    ''' axes.
    ''' </summary>
    Public Enum DefectShapeType As Integer
        All
        Circle
        Ellipse
        Line
    End Enum
    Public Sub New()
        ' Every constructor passes through here, so the ellipse exists before any fitting; it
        ' starts on the physical scale and gets its real size from CalcEquivalentEllipse.
        mROIEllipse = New ROIEllipse(DistanceScaleType.Physical, 0, 0)
    End Sub
    ''' <summary>
    ''' A defect found by the SybeRioCS searches, whose pixels are (Col, Row) of m's arrays: the
    ''' pixels are kept in meters about m's centre, as everywhere in this class, and the equivalent
    ''' ellipse, bounding box, area and centre follow from them. Value, tristimulus channel and pen
    ''' come from the defect.
    ''' </summary>
    Public Sub New(ByVal Defect As SybeRioCS.Defect, ByVal m As MeasurementBase)
        ' Chaining first runs the pixel constructor, which already fits the ellipse and sets the
        ' centroid to the geometric centre; the lines after it then overwrite value, channel, pen
        ' and centroid with the search result's own.
        Me.New(Defect.PixelList, m)
        mValue = Defect.Value
        mTristimulusType = Defect.TristimulusType
        ' A null pen keeps whatever PenColor the base class already holds.
        If Defect.PenColor IsNot Nothing Then mPenColor = Defect.PenColor
        ' Only a non-empty pixel list has a meaningful centroid; for an empty one the centroid
        ' stays as the pixel constructor left it.
        If Defect.PixelList IsNot Nothing AndAlso Defect.PixelList.Count > 0 Then
            mCentroid = m.PixelFToPhysical(Defect.Centroid)
        End If
    End Sub
    ''' <summary>
    ''' A defect made of the given pixels, (Col, Row) of m's arrays; see New(Defect, m).
    ''' </summary>
    Public Sub New(ByVal PixelList As List(Of System.Drawing.Point), ByVal m As MeasurementBase)
        Me.New()
        ' Size and location units both follow the measurement, which SetPhysicalLocationMM relies
        ' on when it converts the centroid.
        mROIEllipse.DistanceUnit = m.DistanceUnit
        mROIEllipse.LocationDistanceUnit = m.DistanceUnit
        ContourList = New List(Of ContourLineF)
        ' The grid the pixels were taken on is recorded here; SetResolution later reads the pixel
        ' list back with these stored values, not with a newer measurement's.
        BinLevel = New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ScaleFactorCol = m.ScaleFactorCol
        ScaleFactorRow = m.ScaleFactorRow
        CenterCol = m.CenterCol
        CenterRow = m.CenterRow
        ' A null list is treated as empty, so the defect is still built with zero pixels.
        If PixelList Is Nothing Then PixelList = New List(Of System.Drawing.Point)
        Me.PixelList = GetPixelListInMeters(PixelList, m)
        ' The count is of the pixels passed in, before any resampling that CalcEquivalentEllipse
        ' may do through SetResolution.
        mNumPixels = PixelList.Count
        ' With no pixels there is nothing to fit, so ellipse, area and physical location keep
        ' their defaults.
        If PixelList.Count = 0 Then Exit Sub

        ' Fitting sets GeometricCenter, which the centroid copies next; SetPhysicalLocationMM must
        ' run after both.
        CalcEquivalentEllipse(m)
        mCentroid = mGeometricCenter
        SetPhysicalLocationMM()
    End Sub
    Public Property ROIEllipse() As ROIEllipse
        Get
            Return mROIEllipse
        End Get
        Set(ByVal Value As ROIEllipse)
            mROIEllipse = Value
        End Set
    End Property
    Private Sub SetPhysicalLocationMM()
        Dim Units As DistanceUnitType
        Units = ROIEllipse.LocationDistanceUnit
        mPhysicalLocationMM = New PointF
        ' The centroid is taken to be in LocationDistanceUnit; dividing by that unit's conversion
        ' factor (the factor Area(m) squares to leave square metres) gives metres, and 1000 turns
        ' that into millimetres.
        mPhysicalLocationMM.X = 1000 * mCentroid.X / UOM.GetDistanceConversionFactor(Units)
        mPhysicalLocationMM.Y = 1000 * mCentroid.Y / UOM.GetDistanceConversionFactor(Units)
    End Sub
    ''' <summary>
    ''' Plain Euclidean distance between the two millimetre locations; the ROIDefect overload below
    ''' does the same, and the Double square root is narrowed to Single on return.
    ''' </summary>
    Public Function DistanceFromMM(ByVal d As ROIDotDefect) As Single
        Dim Pt1 As PointF = PhysicalLocationMM
        Dim Pt2 As PointF = d.PhysicalLocationMM
        Dim dx As Single = Pt2.X - Pt1.X
        Dim dy As Single = Pt2.Y - Pt1.Y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function
    Public Function DistanceFromMM(ByVal b As ROIDefect) As Single
        Dim Pt1 As PointF = PhysicalLocationMM
        Dim Pt2 As PointF = b.PhysicalLocationMM
        Dim dx As Single = Pt2.X - Pt1.X
        Dim dy As Single = Pt2.Y - Pt1.Y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function
    ''' <summary>
    ''' The outline comes from the ellipse, so it shows the last CalcEquivalentEllipse result rather
    ''' than the raw pixels.
    ''' </summary>
    Public Overrides Sub Draw(g As Graphics, Pen As Pen, ViewRect As Rectangle, Scale As PointF, m As MeasurementBase)
        mROIEllipse.Draw(g, Pen, ViewRect, Scale, m)
        DrawIcon(g, ViewRect, Scale, m)
    End Sub
    Public Overrides Function Clone() As DefectBase
        ' A fresh instance already has empty contour and pixel lists from the field initialisers,
        ' so the loops below fill new lists instead of sharing this defect's.
        Dim d As New ROIDefect
        Dim c As ContourLineF
        Dim p As PointF
        CloneBaseMembers(DirectCast(d, DefectBase), Me)
        d.BinLevel = New Size(BinLevel.Width, BinLevel.Height)
        d.ScaleFactorCol = ScaleFactorCol
        d.ScaleFactorRow = ScaleFactorRow
        d.CenterCol = CenterCol
        d.CenterRow = CenterRow
        ' The ellipse is cloned so size and rotation changes on the copy leave this defect's
        ' ellipse alone.
        d.mROIEllipse = CType(mROIEllipse.Clone(True), ROIEllipse)
        d.mBlobNumber = mBlobNumber
        d.mContrast = mContrast
        d.mLocalContrast = mLocalContrast
        d.mSEMU = mSEMU
        d.mAreaM2 = mAreaM2
        d.mAspectRatio = mAspectRatio
        d.mOrientation = mOrientation
        d.mEccentricity = mEccentricity
        d.mSemiMajorAxis = mSemiMajorAxis
        d.mSemiMinorAxis = mSemiMinorAxis
        d.ColorDifference = ColorDifference
        For Each c In ContourList
            d.ContourList.Add(c.Clone)
        Next c
        ' Each point is copied as a new PointF with its metre coordinates unchanged.
        For Each p In PixelList
            d.PixelList.Add(New PointF(p.X, p.Y))
        Next p
        Return d
    End Function
    ''' <summary>
    ''' Values follow the sign of the contrast: negative for dark, positive for bright.
    ''' </summary>
    Public Enum ContrastTypeEnum
        Unknown = 0
        Dark = -1
        Bright = 1
    End Enum
    Public ReadOnly Property ContrastType() As ContrastTypeEnum
        Get
            ' Local contrast wins whenever it is non-zero; the overall contrast is only a
            ' fallback. Example: local 0 and contrast -5 give Dark, while local 3 and contrast -5
            ' give Bright.
            If mLocalContrast <> 0 Then
                If mLocalContrast > 0 Then
                    Return ContrastTypeEnum.Bright
                Else
                    Return ContrastTypeEnum.Dark
                End If
            ElseIf mContrast <> 0 Then
                If mContrast > 0 Then
                    Return ContrastTypeEnum.Bright
                Else
                    Return ContrastTypeEnum.Dark
                End If
            Else
                Return ContrastTypeEnum.Unknown
            End If
        End Get
    End Property
    Public Property EllipseVisible As Boolean
        Get
            ' Visibility is encoded in the ellipse pen: a transparent pen means hidden.
            Return Not mROIEllipse.PenColor.Color = Color.Transparent
        End Get
        Set(ByVal Value As Boolean)
            ' Hiding swaps in the transparent pen; showing restores the defect's own PenColor, so
            ' a different ellipse pen set earlier is not brought back.
            If Not Value Then
                ROIPenColor = Pens.Transparent
            Else
                ROIPenColor = PenColor
            End If
        End Set
    End Property
    ''' <summary>
    ''' Averages the luminance Lv of the measurement at every pixel index; an empty pixel list gives
    ''' 0.
    ''' </summary>
    Public Sub SetAverageValue(ByVal Measurement As MeasurementBase)
        Dim pl As List(Of Point)
        Dim avg As Double
        If PixelList Is Nothing OrElse PixelList.Count = 0 Then
            mAvgValue = 0F
            Exit Sub
        End If
        ' Conversion drops pixels with negative indices, so the divisor is the count of converted
        ' pixels, not PixelList.Count.
        pl = GetPixelListInPixelUnits(Measurement)
        avg = 0
        For Each pix As Point In pl
            avg += Measurement.GetColor(pix.X, pix.Y).Lv
        Next
        mAvgValue = CSng(avg / pl.Count)
    End Sub
    ''' <summary>
    ''' Same average as SetAverageValue plus the largest Lv; on an empty list only the average is
    ''' reset and mMaxValue keeps its previous value.
    ''' </summary>
    Public Sub SetAverageAndMaxValues(ByVal Measurement As MeasurementBase)
        If PixelList Is Nothing OrElse PixelList.Count = 0 Then
            mAvgValue = 0.0F
        Else
            Dim avg As Double
            Dim lv As Single
            Dim lvMax As Single
            Dim pl As List(Of Point) = GetPixelListInPixelUnits(Measurement)
            avg = 0
            ' Starting the maximum at 0 means a defect whose Lv values are all negative reports 0.
            lvMax = 0
            For Each pt As Point In pl
                lv = Measurement.GetColor(pt.X, pt.Y).Lv
                avg += lv
                If lv > lvMax Then lvMax = lv
            Next pt
            mAvgValue = CSng(avg / pl.Count)
            mMaxValue = lvMax
        End If
    End Sub
    Public ReadOnly Property Perimeter() As Single
        Get
            Dim du As Double, dv As Double, lineLength As Double, total As Double
            ' Length of the outline as the sum of its segment lengths, in the contour's coordinate
            ' units; a missing or empty contour list gives 0, so CalcBlobContour must have run for
            ' a non-zero value.
            If ContourList Is Nothing Then Return 0
            If ContourList.Count = 0 Then Return 0
            total = 0.0R
            For Each c As ContourLineF In ContourList
                du = c.Line.x2 - c.Line.x1
                dv = c.Line.y2 - c.Line.y1
                lineLength = Math.Sqrt(du * du + dv * dv)
                total += lineLength
            Next
            Return CSng(total)
        End Get
    End Property
    ''' <summary>
    ''' Principal-axis angle in degrees, written by CalcEquivalentEllipse and kept at most 90.
    ''' </summary>
    Private mOrientation As Single
    Public Property Orientation As Single
        Get
            Return mOrientation
        End Get
        Set(ByVal Value As Single)
            mOrientation = Value
        End Set
    End Property
    ''' <summary>
    ''' 0 for round pixel sets, rising to 1 for pixels on a straight line, as computed in
    ''' CalcEquivalentEllipse.
    ''' </summary>
    Private mEccentricity As Single
    Public Property Eccentricity As Single
        Get
            Return mEccentricity
        End Get
        Set(ByVal Value As Single)
            mEccentricity = Value
        End Set
    End Property
    ''' <summary>
    ''' Semi-axes of the equivalent ellipse in the measurement's distance unit;
    ''' CalcEquivalentEllipse makes π times their product equal Area(m).
    ''' </summary>
    Private mSemiMajorAxis As Single
    Public Property SemiMajorAxis As Single
        Get
            Return mSemiMajorAxis
        End Get
        Set(ByVal Value As Single)
            mSemiMajorAxis = Value
        End Set
    End Property
    Private mSemiMinorAxis As Single
    Public Property SemiMinorAxis As Single
        Get
            Return mSemiMinorAxis
        End Get
        Set(ByVal Value As Single)
            mSemiMinorAxis = Value
        End Set
    End Property
    Public ReadOnly Property Extent As Single
        Get
            ' Ratio of the pixel area to the box spanned by the pixel centres.
            ' FindBoundingBoxMeters returns a height that is never positive, so the absolute value
            ' restores the sign; a defect in a single row or column has a zero side and gets 0.
            If mBoundingBoxMeters.Width = 0! Or mBoundingBoxMeters.Height = 0! Then Return 0 Else Return Math.Abs(mAreaM2 / (mBoundingBoxMeters.Width * mBoundingBoxMeters.Height))
        End Get
    End Property
    Public ReadOnly Property MaxDimension() As Single
        Get
            ' Full width or height of the fitted ellipse, whichever is larger; CalcBlobSize
            ' returns it for large defects.
            Return Math.Max(ROIEllipse.Width, ROIEllipse.Height)
        End Get
    End Property
    Private mBlobNumber As Integer
    Public Property BlobNumber() As Integer
        Get
            Return mBlobNumber
        End Get
        Set(ByVal Value As Integer)
            mBlobNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Overall contrast, used by ContrastType only when the local contrast is 0.
    ''' </summary>
    Private mContrast As Single
    Public Property Contrast() As Single
        Get
            Return mContrast
        End Get
        Set(ByVal Value As Single)
            mContrast = Value
        End Set
    End Property
    ''' <summary>
    ''' Cached SEMU; SetSEMU and CalcLocalContrast write it, and SEMU(m) recomputes it when it is 0.
    ''' </summary>
    Private mSEMU As Single
    Public Property SEMU() As Single
        Get
            Return mSEMU
        End Get
        Set(ByVal Value As Single)
            mSEMU = Value
        End Set
    End Property
    Public Property ColorDifference As Single
    Public Sub SetSEMU(ByVal Cx As Single, ByVal Sx As Single)
        ' Cx is the contrast and Sx the size it is scaled by; zero contrast or a non-positive size
        ' gives 0. Worked number: Sx = 1 gives 1.97 + 0.72 = 2.69, so Cx = 26.9 yields 10. The
        ' absolute value makes the result non-negative, unlike the signed value CalcLocalContrast
        ' stores.
        If Cx = 0 Or Sx <= 0 Then
            mSEMU = 0
            Exit Sub
        End If
        mSEMU = Math.Abs(Cx / (1.97 / Sx ^ 0.33 + 0.72))
    End Sub
    ''' <summary>
    ''' Double overload with the same rule, so callers need no cast; the result is narrowed to
    ''' Single on assignment.
    ''' </summary>
    Public Sub SetSEMU(ByVal Cx As Double, ByVal Sx As Double)
        If Cx = 0 Or Sx <= 0 Then
            mSEMU = 0
            Exit Sub
        End If
        mSEMU = Math.Abs(Cx / (1.97 / Sx ^ 0.33 + 0.72))
    End Sub
    Public ReadOnly Property SEMU(ByVal m As MeasurementBase) As Single
        Get
            ' A stored 0 triggers CalcLocalContrast on the Y channel, so a defect whose SEMU
            ' really is 0 is recomputed on every read.
            If mSEMU = 0 Then CalcLocalContrast(m, MeasurementBase.TristimlusType.TrisY)
            Return mSEMU
        End Get
    End Property
    ''' <summary>
    ''' Bounding-box width over height in metres, set by CalcEquivalentEllipse; below 1 means taller
    ''' than wide, which swaps the ellipse axes there.
    ''' </summary>
    Private mAspectRatio As Single
    Public Property AspectRatio() As Single
        Get
            Return mAspectRatio
        End Get
        Set(ByVal Value As Single)
            mAspectRatio = Value
        End Set
    End Property
    ''' <summary>
    ''' Area in square metres; the fill, dilate, merge and resample routines recompute it as pixel
    ''' count times the area of one pixel.
    ''' </summary>
    Private mAreaM2 As Single
    Public Property AreaM2() As Single
        Get
            Return mAreaM2
        End Get
        Set(ByVal Value As Single)
            mAreaM2 = Value
        End Set
    End Property
    Public Property Area(ByVal m As MeasurementBase) As Single
        Get
            ' Converts to the measurement's distance unit with the squared conversion factor,
            ' since area scales with length squared; the setter applies the inverse, so writing
            ' and reading with the same m round-trips up to rounding.
            Return AreaM2 * (UOM.GetDistanceConversionFactor(m.DistanceUnit) ^ 2)
        End Get
        Set(ByVal Value As Single)
            AreaM2 = Value / (UOM.GetDistanceConversionFactor(m.DistanceUnit) ^ 2)
        End Set
    End Property
    Public ReadOnly Property EffectiveDiameterM() As Single
        Get
            ' Diameter of the circle with the same area, from A = πd²/4. Example: AreaM2 = π·1e-6
            ' gives 0.002 m.
            Return CSng(Math.Sqrt(4 * mAreaM2 / Math.PI))
        End Get
    End Property
    ''' <summary>
    ''' Outline segments; CalcBlobContour replaces the whole list and can leave it Nothing.
    ''' </summary>
    Private mContourList As New List(Of ContourLineF)
    Public Property ContourList() As List(Of ContourLineF)
        Get
            Return mContourList
        End Get
        Set(ByVal Value As List(Of ContourLineF))
            mContourList = Value
        End Set
    End Property
    Private mPixelList As New List(Of PointF)
    Public Property PixelList() As List(Of PointF)
        ' PixelList and BinLevel are in one to one correspondence.
        ' If one BinLevel is set to (2,2) and pixel list should have 4 pixels
        ' in it for each "real" pixel in Defect Pixels Array
        Get
            Return mPixelList
        End Get
        Set(ByVal Value As List(Of PointF))
            mPixelList = Value
        End Set
    End Property
    ''' <summary>
    ''' Bin level of the grid the pixel list was made on; SetResolution and FillInMissingPixels
    ''' compare it with the measurement's bin level to decide whether the pixels need resampling.
    ''' </summary>
    Protected mBinLevel As Size
    Public Property BinLevel() As Size
        Get
            Return mBinLevel
        End Get
        Set(ByVal Value As Size)
            mBinLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' Scale and centre of the grid PixelList was built on; SetResolution reads old pixels with
    ''' these, while most other methods convert with the measurement's own values.
    ''' </summary>
    Protected mScaleFactorRow As Single
    Public Property ScaleFactorRow() As Single
        Get
            Return mScaleFactorRow
        End Get
        Set(ByVal Value As Single)
            mScaleFactorRow = Value
        End Set
    End Property
    Protected mScaleFactorCol As Single
    Public Property ScaleFactorCol() As Single
        Get
            Return mScaleFactorCol
        End Get
        Set(ByVal Value As Single)
            mScaleFactorCol = Value
        End Set
    End Property
    Protected mCenterRow As Integer
    Public Property CenterRow() As Integer
        Get
            Return mCenterRow
        End Get
        Set(ByVal Value As Integer)
            mCenterRow = Value
        End Set
    End Property
    Protected mCenterCol As Integer
    Public Property CenterCol() As Integer
        Get
            Return mCenterCol
        End Get
        Set(ByVal Value As Integer)
            mCenterCol = Value
        End Set
    End Property
    Public Sub CalcBlobContour(ByVal m As MeasurementBase)
        Dim d As Measurement
        Dim bc As BlobContours
        ' Cleared first, so a measurement of another type leaves the defect with no contour rather
        ' than a stale one.
        ContourList = Nothing
        If TypeOf m Is Measurement Then
            d = CType(m, Measurement)
            bc = New BlobContours(Me, d)
        Else
            If TypeOf m Is MeasurementF Then
                ' A MeasurementF is wrapped in a new Measurement because BlobContours is given a
                ' Measurement.
                d = New Measurement(CType(m, MeasurementF), 0.0F)
                bc = New BlobContours(Me, d)
            Else
                Exit Sub
            End If
        End If
        ' The entry at index 0 of the BlobContours result becomes the contour list.
        ContourList = bc(0)
    End Sub
    ''' <summary>
    ''' Fits the ellipse with the same second moments as the pixel set: the means give the centre,
    ''' the variances and covariance give the angle and two eigenvalues, eccentricity comes from
    ''' their ratio, and the semi-axes are scaled so the ellipse area equals the pixel area. Moments
    ''' are taken on pixel indices, and only the centre and axes are converted to physical units.
    ''' </summary>
    Public Sub CalcEquivalentEllipse(ByVal m As MeasurementBase)
        Dim PixelCount As Integer
        Dim PixelArea As Double
        Dim MeanX As Double
        Dim MeanY As Double
        Dim VarianceX As Double
        Dim VarianceY As Double
        Dim Covariance As Double
        Dim UnCenteredSumX As Double
        Dim UnCenteredSumY As Double
        Dim Semiaxis1 As Double
        Dim Semiaxis2 As Double
        Dim CentroidF As PointF
        Dim MeanXMinusMeanYSquared As Double
        Dim MeanXPlusMeanY As Double
        Dim Eigval1 As Double
        Dim Eigval2 As Double
        Dim Angle As Double
        Dim Ecc As Double
        Dim EllipseArea As Single
        Dim PointList As List(Of Point)
        ' Brings the pixels to the measurement's bin level first. SetResolution itself calls this
        ' method, but only after setting BinLevel to the requested size, so the nested call
        ' returns at once from its equality check.
        SetResolution(m)
        BoundingBoxMeters = FindBoundingBoxMeters()
        ' A single-row defect has a zero-height box and is given aspect ratio 1; otherwise the
        ' absolute value undoes the box's non-positive height.
        If BoundingBoxMeters.Height = 0 Then
            AspectRatio = 1
        Else
            AspectRatio = CSng(Math.Abs(BoundingBoxMeters.Width / BoundingBoxMeters.Height))
        End If
        PointList = GetPixelListInPixelUnits(m)
        ' Area is pixel count times one pixel's area, not the ellipse area; with 1e-4 m pixels, 50
        ' pixels give 5e-7 m².
        PixelArea = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PointList.Count * PixelArea)
        UnCenteredSumX = 0.0R : VarianceX = 0.0R
        UnCenteredSumY = 0.0R : VarianceY = 0.0R : Covariance = 0.0R
        For Each p As Point In PointList
            ' Raw sums of x, x², xy, y and y²; further down they become central moments through
            ' E[x²] - E[x]².
            UnCenteredSumX += p.X : VarianceX += p.X * p.X : Covariance += p.X * p.Y
            UnCenteredSumY += p.Y : VarianceY += p.Y * p.Y
        Next p
        PixelCount = PointList.Count
        MeanX = UnCenteredSumX / PixelCount : MeanY = UnCenteredSumY / PixelCount
        CentroidF = New PointF(CSng(MeanX), CSng(MeanY))
        ' Physical and relative centres both come from the same mean indices.
        GeometricCenter = m.PixelFToPhysical(CentroidF)
        GeometricCenterRelative = m.PixelFToRelative(CentroidF)
        ' The centre is set before the degenerate-size exit, so even 1- or 2-pixel defects get a
        ' location; they are drawn as a ring two pixels clear of their pixels.
        If PointList.Count > 0 AndAlso PointList.Count < 3 Then
            ' Worked number: two pixels side by side at columns 5 and 6 of one row give a box of 1
            ' + 4 = 5 by 0 + 4 = 4 pixels before conversion to physical size.
            Dim Span As SizeF = m.PixelFToPhysical(New SizeF(PointList.Max(Function(p) p.X) - PointList.Min(Function(p) p.X) + 4, PointList.Max(Function(p) p.Y) - PointList.Min(Function(p) p.Y) + 4))
            ROIEllipse.Width = Span.Width
            ROIEllipse.Height = Span.Height
        End If
        ' Places the ellipse at the geometric centre through the ROIEllipse member indexed by m.
        Me.ROIEllipse(m) = GeometricCenter
        If PointList.Count < 3 Then Exit Sub ' degenerate defect (less than 3 data points)
        ' Central second moments. Example: a 2 by 2 block at (0,0), (1,0), (0,1), (1,1) has means
        ' 0.5, variances 0.5 - 0.25 = 0.25 each and covariance 0.25 - 0.25 = 0.
        Covariance = Covariance / PixelCount - MeanX * MeanY : VarianceX = VarianceX / PixelCount - MeanX * MeanX : VarianceY = VarianceY / PixelCount - MeanY * MeanY
        If VarianceX - VarianceY <> 0 Or Covariance <> 0 Then
            ' Gives the principal-axis angle ½·atan2(2·cov, varX - varY). It is negated because
            ' pixel rows grow downward while physical Y grows upward. When the two variances are
            ' equal and the covariance is 0, the angle is 0.
            Angle = -0.5R * Math.Atan2(2 * Covariance, VarianceX - VarianceY)
        Else
            Angle = 0
        End If
        ' For a taller-than-wide box the rotation given to the ellipse turns a further -90°,
        ' pairing with the width/height swap below; Orientation adds the 90° back, so it still
        ' reports the moment angle, then is folded to at most 90.
        If AspectRatio < 1 Then Angle -= Math.PI / 2
        Orientation = CSng(Angle * 180 / Math.PI)
        If AspectRatio < 1 Then Orientation += 90
        If Orientation > 90 Then Orientation -= 180
        Debug.Assert(ROIEllipse.Transformation IsNot Nothing)
        ' The rotation pivot is the mean converted to metres with the same formula as
        ' GetPixelListInMeters, the row term reversed so Y grows upward.
        CentroidF.X = CSng((MeanX - m.CenterCol) * m.ScaleFactorCol)
        CentroidF.Y = CSng((m.CenterRow - MeanY) * m.ScaleFactorRow)
        Me.ROIEllipse.Transformation = New RotationZAboutPoint(CSng(Angle), CentroidF)
        ' Eigenvalues of the covariance matrix: half the trace plus and minus half the root of
        ' (2·cov)² + (varX - varY)². For the 2 by 2 block the half-trace is 0.25 and the root term
        ' 0, so both eigenvalues are 0.25.
        MeanXPlusMeanY = 0.5R * (VarianceX + VarianceY)
        MeanXMinusMeanYSquared = 0.5R * Math.Sqrt(4 * Covariance * Covariance + (VarianceX - VarianceY) * (VarianceX - VarianceY))
        Eigval2 = MeanXPlusMeanY + MeanXMinusMeanYSquared
        Eigval1 = MeanXPlusMeanY - MeanXMinusMeanYSquared
        ' Eccentricity is sqrt(1 - smaller/larger). Equal eigenvalues of 0.25 give 0; three pixels
        ' in a row give eigenvalues 2/3 and 0 and eccentricity 1.
        If Math.Max(Eigval2, Eigval1) = 0 Then
            Ecc = 0
        Else
            Ecc = Math.Sqrt(1 - Math.Min(Eigval2, Eigval1) / Math.Max(Eigval2, Eigval1))
        End If
        Eccentricity = CSng(Ecc)
        EllipseArea = Area(m)
        ' With b/a = sqrt(1 - e²) and πab equal to the area, b² = (A/π)·sqrt(1 - e²), so Semiaxis1
        ' is the minor semi-axis and Semiaxis2 = A/(π·Semiaxis1) the major. The 2 by 2 block gives
        ' e = 0 and two equal semi-axes of sqrt(A/π); eccentricity 1 makes Semiaxis1 0, and both
        ' axes become 0.
        Semiaxis1 = Math.Sqrt(EllipseArea / Math.PI * Math.Sqrt(1 - Ecc * Ecc))
        If Semiaxis1 = 0 Then
            Semiaxis2 = 0
        Else
            Semiaxis2 = EllipseArea / (Math.PI * Semiaxis1)
        End If
        SemiMajorAxis = CSng(Math.Max(Semiaxis2, Semiaxis1))
        SemiMinorAxis = CSng(Math.Min(Semiaxis2, Semiaxis1))
        ' Width takes the major axis for wide boxes and the minor axis for tall ones, pairing with
        ' the -90° turn applied above.
        If AspectRatio >= 1 Then
            ROIEllipse.Width = 2 * SemiMajorAxis
            ROIEllipse.Height = 2 * SemiMinorAxis
        Else
            ROIEllipse.Width = 2 * SemiMinorAxis
            ROIEllipse.Height = 2 * SemiMajorAxis
        End If
        ' Centre assigned again once size and rotation are final.
        Me.ROIEllipse(m) = GeometricCenter
    End Sub
    ' merge an ROI defect into this one.  
    '   - If they overlap by MinOverlapPercent => merge, otherwise return False.
    '   - A new geometric center is calculated as well as all other characteristic properties
    '   such as the number of pixels in the defect area 
    Public Function Merge(ByVal NewROIDefect As ROIDefect, ByVal m As Measurement, _
            Optional ByVal MinOverlapPercent As Single = 30) As Boolean
        Dim Merged As Boolean = False
        Dim iOverlap As Integer
        Dim iMinOverlap As Integer
        Dim ThisPixelList As List(Of Point)
        Dim p As Point
        Dim pOld As PointF
        Dim pNew As Point
        ' exit if not even close to overlapping
        If Not Polygon.RectanglesIntersect(NewROIDefect.BoundingBoxMeters, BoundingBoxMeters) Then Return False
        ' don't overlap defects of different general contrast types
        If ContrastType <> ROIDefect.ContrastTypeEnum.Unknown And NewROIDefect.ContrastType <> ROIDefect.ContrastTypeEnum.Unknown Then
            If ContrastType <> NewROIDefect.ContrastType Then Return False
        End If
        ' see if areas overlap, if so merge
        Merged = False
        ' The threshold is a percentage of the smaller defect. Example: 30 % with 50 and 200
        ' pixels gives CInt(15) = 15 shared pixels.
        iMinOverlap = CInt(MinOverlapPercent / 100 * Math.Min(NewROIDefect.PixelList.Count, PixelList.Count))
        ThisPixelList = GetPixelListInPixelUnits(m)
        p = New Point
        iOverlap = 0
        For Each pOld In NewROIDefect.PixelList
            ' Each of the other defect's points is turned into an index with m and searched for
            ' linearly among this defect's indices; the scan stops as soon as the threshold is
            ' met, so iOverlap counts only up to it and the cost grows with the product of the two
            ' sizes.
            p.X = CInt(m.CenterCol + pOld.X / m.ScaleFactorCol)
            p.Y = CInt(m.CenterRow - pOld.Y / m.ScaleFactorRow)
            For Each pNew In ThisPixelList
                If p = pNew Then
                    iOverlap += 1
                    Exit For
                End If
            Next pNew
            If iOverlap >= iMinOverlap Then
                Merged = True
                Exit For
            End If
        Next pOld
        If Not Merged Then Return False
        'Save label and drawing color of largest defect
        If NewROIDefect.PixelList.Count > PixelList.Count Then
            DefectEnum = NewROIDefect.DefectEnum
            Label = NewROIDefect.Label
            PenColor = NewROIDefect.PenColor
            ROIPenColor = NewROIDefect.ROIPenColor
        End If
        ' Descriptions are joined with a comma, so repeated merges build a growing list.
        TestDescription += ", " & NewROIDefect.TestDescription
        PatternDescription += ", " & NewROIDefect.PatternDescription
        ' PixelList is a property passed ByRef, so VB writes the list MergePixelLists ends with
        ' back into PixelList, including the new list made on the large-list path.
        MergePixelLists(NewROIDefect.PixelList, PixelList, m)
        ' merged defects have mixed Tristimulus types
        If NewROIDefect.TristimulusType <> TristimulusType Then
            TristimulusType = TristimType.TrisMixed
        End If
        ' Area, bounding box, aspect ratio, moments and ellipse all follow from the merged pixels.
        CalcEquivalentEllipse(m)
        ' Contours are rebuilt only when either defect already had some.
        If (ContourList IsNot Nothing AndAlso ContourList.Count > 0) Or _
                (NewROIDefect.ContourList IsNot Nothing AndAlso NewROIDefect.ContourList.Count > 0) Then
            CalcBlobContour(m)
        End If
        Return Merged
    End Function
    ''' <summary>
    ''' Adds to MasterList every point of NewList whose pixel index is not already present, so the
    ''' result is the union of both defects at pixel level.
    ''' </summary>
    Private Sub MergePixelLists(ByVal NewList As List(Of PointF), ByRef MasterList As List(Of PointF), ByVal m As Measurement)
        Dim pOld As PointF
        Dim pNew As PointF
        Dim p As Point
        Dim iOverlap As Integer
        ' When either list has more than 1000 points the union is built on images instead of by
        ' the pairwise search below.
        If NewList.Count > 1000 Or MasterList.Count > 1000 Then
            ' Use Bitmap based merge algorithm for large lists for faster merge
            Dim b1 As Short(,) = ImageProcessUnSafe.GetObjectImage(GetPixelListInPixelUnits(NewList, m), m.NbrCols, m.NbrRows, 1)
            Dim b2 As Short(,) = ImageProcessUnSafe.GetObjectImage(GetPixelListInPixelUnits(MasterList, m), m.NbrCols, m.NbrRows, 1)
            For ix As Integer = 0 To Math.Min(b1.GetUpperBound(0), b2.GetUpperBound(0))
                For iy As Integer = 0 To Math.Min(b1.GetUpperBound(1), b2.GetUpperBound(1))
                    ' Any pixel set in b2 is set in b1, so b1 ends as the union, which is read
                    ' back as pixel indices and converted to metres.
                    If b2(ix, iy) <> 0 Then b1(ix, iy) = 1
                Next iy
            Next ix
            Dim IntersectImage As Short(,) = b1
            Dim IntersectPixelList As List(Of Point) = ImageProcessUnSafe.GetPixelList(IntersectImage)
            MasterList.Clear()
            MasterList = GetPixelListInMeters(IntersectPixelList, m)
        Else
            ' new pixels not in master list are added
            For Each pNew In NewList
                p = New Point
                p.X = CInt(m.CenterCol + pNew.X / m.ScaleFactorCol)
                p.Y = CInt(m.CenterRow - pNew.Y / m.ScaleFactorRow)
                iOverlap = 0
                ' Duplicates are judged after rounding both points to indices, so two metre points
                ' in the same pixel count once; an added point keeps its own metre coordinates.
                For Each pOld In MasterList
                    Dim p1 As New Point
                    p1.X = CInt(m.CenterCol + pOld.X / m.ScaleFactorCol)
                    p1.Y = CInt(m.CenterRow - pOld.Y / m.ScaleFactorRow)
                    If p = p1 Then
                        iOverlap += 1
                        Exit For
                    End If
                Next pOld
                If iOverlap = 0 Then
                    MasterList.Add(New PointF(pNew.X, pNew.Y))
                End If
            Next pNew
        End If
    End Sub
    Public Function GetAverageColor(ByVal m As MeasurementF) As CIEColor
        ' Mean CIE colour over the defect pixels of a MeasurementF; the count check below guards
        ' the case where conversion dropped every point.
        If PixelList Is Nothing OrElse PixelList.Count = 0 Then Return New CIEColor(0, 0, 0)
        Dim coList As List(Of Point) = GetPixelListInPixelUnits(m)
        Dim co As New CIEColor(0, 0, 0)
        For Each p As Point In coList
            co += m.GetColor(p.X, p.Y)
        Next
        If coList.Count > 0 Then co /= CSng(coList.Count)
        Return co
    End Function
    Public Function GetPixelListInPixelUnits(ByVal m As MeasurementBase) As List(Of Point)
        Dim nPixel As List(Of Point) = New List(Of Point)
        For Each p As PointF In PixelList
            Dim p1 As New Point
            ' CInt rounds to the nearest index, halves to even. Example: CenterCol 100,
            ' ScaleFactorCol 1e-5 and X = 2e-5 give column 102; CenterRow 50 and Y = 3e-5 give row
            ' 47, since Y grows upward.
            p1.X = CInt(m.CenterCol + p.X / m.ScaleFactorCol)
            p1.Y = CInt(m.CenterRow - p.Y / m.ScaleFactorRow)
            ' Negative indices are dropped, so the result can be shorter than PixelList and
            ' positions in the two lists need not line up.
            If p1.X < 0 Or p1.Y < 0 Then
                Debug.Assert(False)
            Else
                nPixel.Add(p1)
            End If
        Next p
        Return nPixel
    End Function
    ''' <summary>
    ''' Same conversion for a list other than this defect's own, used by the image-based merge.
    ''' </summary>
    Private Function GetPixelListInPixelUnits(ByVal PixelList As List(Of PointF), ByVal m As MeasurementBase) As List(Of Point)
        Dim nPixel As List(Of Point)
        nPixel = New List(Of Point)
        For Each p As PointF In PixelList
            Dim p1 As New Point
            p1.X = CInt(m.CenterCol + p.X / m.ScaleFactorCol)
            p1.Y = CInt(m.CenterRow - p.Y / m.ScaleFactorRow)
            If p1.X < 0 Or p1.Y < 0 Then
                Debug.Assert(False)
            Else
                nPixel.Add(p1)
            End If
        Next p
        Return nPixel
    End Function
    ''' <summary>
    ''' Inverse of the index conversion: column offset times column scale, and row offset reversed
    ''' so Y grows upward.
    ''' </summary>
    Private Function GetPixelListInMeters(ByVal PixelList As List(Of Point), ByVal m As MeasurementBase) As List(Of PointF)
        Dim nPixel As List(Of PointF)
        nPixel = New List(Of PointF)
        For Each p As Point In PixelList
            Dim p1 As New PointF
            p1.X = CSng((p.X - m.CenterCol) * m.ScaleFactorCol)
            p1.Y = CSng((m.CenterRow - p.Y) * m.ScaleFactorRow)
            nPixel.Add(p1)
        Next p
        Return nPixel
    End Function
    ''' <summary>
    ''' Fills each row between its leftmost and rightmost set pixel, then each column between its
    ''' top and bottom set pixel, closing gaps along rows and columns, and recomputes the area from
    ''' the filled list.
    ''' </summary>
    Private Sub FillInMissingPixelsOld(ByVal m As Measurement)
        Dim row As Integer, col As Integer
        Dim col1 As Integer, col2 As Integer
        Dim row1 As Integer, row2 As Integer
        Dim p1 As Point
        Dim p2 As PointF
        Dim PixelArea As Double
        Dim coList As List(Of Point)
        Dim Bounds As Rectangle
        coList = GetPixelListInPixelUnits(m)
        Bounds = FindBoundingBox(m, coList)
        ' FindBoundingBox gives Right and Bottom equal to the last occupied column and row, so
        ' this array, indexed by absolute position from 0, includes them.
        Dim coArray As Short(,) = New Short(Bounds.Right, Bounds.Bottom) {}
        For Each p1 In coList
            coArray(p1.X, p1.Y) = 1
        Next p1
        For row = Bounds.Top To Bounds.Bottom
            ' Starting col1 past col2 means a row with no set pixel keeps col1 > col2 and is
            ' skipped.
            col1 = Bounds.Right
            col2 = Bounds.Left
            For col = Bounds.Left To Bounds.Right
                ' A Short tests as True when it is non-zero.
                If coArray(col, row) Then
                    If col < col1 Then col1 = col
                    If col > col2 Then col2 = col
                End If
            Next col
            If col1 <= col2 Then
                For col = col1 To col2
                    If coArray(col, row) = 0 Then coArray(col, row) = 1
                Next col
            End If
        Next row
        For col = Bounds.Left To Bounds.Right
            row1 = Bounds.Bottom
            row2 = Bounds.Top
            For row = Bounds.Top To Bounds.Bottom
                If coArray(col, row) Then
                    If row < row1 Then row1 = row
                    If row > row2 Then row2 = row
                End If
            Next row
            If row1 <= row2 Then
                For row = row1 To row2
                    If coArray(col, row) = 0 Then coArray(col, row) = 1
                Next row
            End If
        Next col
        PixelList.Clear()
        For row = Bounds.Top To Bounds.Bottom
            For col = Bounds.Left To Bounds.Right
                If coArray(col, row) Then
                    p2 = New PointF
                    p2.X = CSng((col - m.CenterCol) * m.ScaleFactorCol)
                    p2.Y = CSng((m.CenterRow - row) * m.ScaleFactorRow)
                    PixelList.Add(p2)
                End If
            Next col
        Next row
        PixelArea = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
    End Sub
    ''' <summary>
    ''' Fills holes: an empty pixel is set when a blob pixel lies in all four directions along its
    ''' row and column, within MaxDistance when that is positive. Returns the number filled; with
    ''' none, PixelList and the derived values are left untouched.
    ''' </summary>
    Public Function FillInterior(ByVal m As Measurement, Optional ByVal MaxDistance As Integer = 0) As Integer
        Dim coList As List(Of Point)
        Dim coArray As Short(,)
        Dim coArrayOriginal As Short(,)
        Dim c As Integer = 0
        Dim rMin As Integer
        Dim rMax As Integer
        Dim cMin As Integer
        Dim CMax As Integer
        Dim PixelArea As Double
        Dim foundedge As Boolean
        Dim Bounds As Rectangle
        ' PixelList points in same order as coList
        coList = GetPixelListInPixelUnits(m)
        ' The object image is indexed relative to Bounds, whose Left and Top are added back when
        ' the pixels are rebuilt below.
        coArray = SybeRioCS.ImageProcessUnSafe.GetObjectImage(coList, 1, Bounds)
        coArrayOriginal = New Short(coArray.GetUpperBound(0), coArray.GetUpperBound(1)) {}
        ' The copy receives the filled pixels while coArray keeps being tested.
        Array.Copy(coArray, coArrayOriginal, coArray.Length)
        ' The outer rows and columns of the image are skipped, since they have no pixel on one
        ' side.
        For r As Integer = 1 To coArray.GetUpperBound(1) - 1
            ' MaxDistance of 0 or less searches to the image edge; MaxDistance 3 at row 10
            ' searches rows 7 to 13.
            rMin = CInt(IIf(MaxDistance > 0, Math.Max(r - MaxDistance, 0), 0))
            rMax = CInt(IIf(MaxDistance > 0, Math.Min(r + MaxDistance, coArray.GetUpperBound(1)), coArray.GetUpperBound(1)))
            For cthis As Integer = 1 To coArray.GetUpperBound(0) - 1
                If coArray(cthis, r) = 0 Then
                    ' we found an empty pixel; check whether blob pixels enclose it
                    ' Have to do four searches in the four cardinal directions, because top and left can fill in some pixels
                    ' and then bottom and right can complete other sides of objects.
                    ' Left
                    cMin = CInt(IIf(MaxDistance > 0, Math.Max(cthis - MaxDistance, 0), 0))
                    CMax = CInt(IIf(MaxDistance > 0, Math.Min(cthis + MaxDistance, coArray.GetUpperBound(0)), coArray.GetUpperBound(0)))

                    foundedge = False
                    For cn = cthis - 1 To cMin Step -1
                        If coArray(cn, r) Then
                            foundedge = True ' we found an edge, solid pixels do 
                            Exit For
                        End If
                    Next cn
                    If Not foundedge Then Continue For
                    ' Right
                    foundedge = False
                    For cn = cthis + 1 To CMax
                        If coArray(cn, r) Then
                            foundedge = True ' we found an edge, solid pixels do 
                            Exit For
                        End If
                    Next cn
                    If Not foundedge Then Continue For
                    ' Top
                    foundedge = False
                    For rn = r - 1 To rMin Step -1
                        If coArray(cthis, rn) Then
                            foundedge = True ' we found an edge, solid pixels do 
                            Exit For
                        End If
                    Next rn
                    If Not foundedge Then Continue For
                    ' Bottom
                    foundedge = False
                    For rn = r + 1 To rMax
                        If coArray(cthis, rn) Then
                            foundedge = True ' we found an edge, solid pixels do 
                            Exit For
                        End If
                    Next rn
                    If Not foundedge Then Continue For
                    ' yes, the empty row/column actually is "enclosed" at least in this direction
                    ' fill the point in, but in the unsupersampled original array
                    If MaxDistance <= 0 Then coArray(cthis, r) = 1
                    coArrayOriginal(cthis, r) = 1
                    c += 1
                End If
            Next cthis
        Next r
        If c = 0 Then Return 0
        PixelList.Clear()
        For row As Integer = 0 To coArrayOriginal.GetUpperBound(1)
            For col As Integer = 0 To coArrayOriginal.GetUpperBound(0)
                If coArrayOriginal(col, row) Then
                    Dim p2 As New PointF
                    ' Bounds offsets turn image indices back into absolute pixels before the
                    ' conversion to metres.
                    p2.X = CSng((col + Bounds.Left - m.CenterCol) * m.ScaleFactorCol)
                    p2.Y = CSng((m.CenterRow - (row + Bounds.Top)) * m.ScaleFactorRow)
                    PixelList.Add(p2)
                End If
            Next col
        Next row
        PixelArea = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
        ' Contrast, ellipse and contour are refreshed because the pixel set changed.
        CalcLocalContrast(m, MeasurementBase.TristimlusType.TrisY)
        CalcEquivalentEllipse(m)
        CalcBlobContour(m)
        Return c
    End Function
    Public Sub DilatePixelList(ByVal BlockSize As Size, ByVal m As MeasurementBase)
        ' This function dilates a pixel list.
        ' It assumes that the PixelList (supersampled) is in one to one correspondence to BinLevel (Macro Pixel Size)
        Dim coList As List(Of Point)
        Dim coArray As Short(,)
        Dim Bounds As Rectangle
        Dim rightadder As Integer
        Dim leftadder As Integer
        Dim topadder As Integer
        Dim bottomadder As Integer
        ' PixelList points in Meters for region in same order as coList (in Pixel units)
        coList = GetPixelListInPixelUnits(m)
        Bounds = FindBoundingBox(m, coList)
        ' Split of the block around each pixel: width 3 gives one column on each side, width 4
        ' gives rightadder 2 and leftadder 1.
        rightadder = BlockSize.Width \ 2
        leftadder = BlockSize.Width - rightadder - 1
        bottomadder = BlockSize.Height \ 2
        topadder = BlockSize.Height - bottomadder - 1
        ' make Bounds large enough to add Connectivity BlockSize to pixels buffer
        Bounds.X = Math.Max(Bounds.Left - rightadder, 0)
        Bounds.Y = Math.Max(Bounds.Top - bottomadder, 0)
        Bounds.Width = Math.Min(Bounds.Width + rightadder + leftadder, m.NbrCols - 1)
        Bounds.Height = Math.Min(Bounds.Height + bottomadder + topadder, m.NbrRows - 1)
        coArray = New Short(Bounds.Width, Bounds.Height) {}
        For Each p1 As Point In coList
            ' Pixels are placed relative to the grown box so the dilation has room on every side.
            coArray(p1.X - Bounds.Left, p1.Y - Bounds.Top) = 1
        Next p1
        coArray = ImageProcess.DilateNonZeroPixels(coArray, BlockSize)
        PixelList.Clear()
        Dim p2 As PointF = New PointF
        For row As Integer = 0 To Bounds.Height
            For col As Integer = 0 To Bounds.Width
                If coArray(col, row) Then
                    p2.X = CSng((col + Bounds.Left - m.CenterCol) * m.ScaleFactorCol)
                    ' The row offset is reversed so Y grows upward; reusing p2 is harmless because
                    ' PointF is a structure and Add stores a copy.
                    p2.Y = CSng((m.CenterRow - row - Bounds.Top) * m.ScaleFactorRow)
                    PixelList.Add(p2)
                End If
            Next col
        Next row
    End Sub
    Public Sub FillInMissingPixels(ByVal m As MeasurementBase)
        ' Nothing to do when the measurement is at least as coarse as the defect in both
        ' directions.
        If m.BinLevelCol >= BinLevel.Width And m.BinLevelRow >= BinLevel.Height Then Return
        ' Integer division plus one: a defect made at bin 4 on a measurement at bin 1 is dilated
        ' with a 5 by 5 block.
        Dim BlockSize As New Size(CInt(BinLevel.Width \ m.BinLevelCol + 1), CInt(BinLevel.Height \ m.BinLevelRow + 1))
        DilatePixelList(BlockSize, m)

        Dim PixelArea As Double = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
        ' After dilation the pixels belong to the measurement's grid, so the stored grid fields
        ' are updated to match.
        BinLevel = New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ScaleFactorCol = m.ScaleFactorCol
        ScaleFactorRow = m.ScaleFactorRow
        CenterCol = m.CenterCol
        CenterRow = m.CenterRow
        CalcBlobContour(m) ' needed after dilation
    End Sub
    ''' <summary>
    ''' Closes one-pixel gaps: an empty pixel between two set pixels along a row is set, then the
    ''' same along columns; because the row pass runs first, its fills can complete a column gap.
    ''' </summary>
    Public Sub FillInMissingPixels1x1(ByVal m As MeasurementBase)
        Dim coList As List(Of Point)
        Dim coArray As Short(,)
        Dim PixelArea As Double
        Dim Bounds As Rectangle
        ' PixelList points in same order as coList
        coList = GetPixelListInPixelUnits(m)
        Bounds = FindBoundingBox(m, coList)
        coArray = New Short(Bounds.Right, Bounds.Bottom) {}
        For Each p1 As Point In coList
            coArray(p1.X, p1.Y) = 1
        Next p1
        ' find single zero pixels between two nonzero neighbors (1 pixel gaps) and turn them on
        For row As Integer = Bounds.Top To Bounds.Bottom
            ' The range starts one past the edge so both neighbours exist; 1 0 1 along a row
            ' becomes 1 1 1.
            For col As Integer = Bounds.Left + 1 To Bounds.Right - 1
                If coArray(col, row) = 0 _
                        AndAlso coArray(col - 1, row) _
                        AndAlso coArray(col + 1, row) Then coArray(col, row) = 1
            Next col
        Next row
        ' find gaps in other direction and turn them on
        For col As Integer = Bounds.Left To Bounds.Right
            For row As Integer = Bounds.Top + 1 To Bounds.Bottom - 1
                If coArray(col, row) = 0 _
                        AndAlso coArray(col, row - 1) _
                        AndAlso coArray(col, row + 1) Then coArray(col, row) = 1
            Next row
        Next col
        PixelList.Clear()
        For row As Integer = Bounds.Top To Bounds.Bottom
            For col As Integer = Bounds.Left To Bounds.Right
                If coArray(col, row) Then
                    Dim p2 As New PointF
                    p2.X = CSng((col - m.CenterCol) * m.ScaleFactorCol)
                    p2.Y = CSng((m.CenterRow - row) * m.ScaleFactorRow)
                    PixelList.Add(p2)
                End If
            Next col
        Next row
        PixelArea = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
        ' The stored grid fields follow the measurement; SetResolution depends on BinLevel being
        ' updated here before it calls CalcEquivalentEllipse.
        BinLevel = New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ScaleFactorCol = m.ScaleFactorCol
        ScaleFactorRow = m.ScaleFactorRow
        CenterCol = m.CenterCol
        CenterRow = m.CenterRow
    End Sub
    Public Sub SetResolution(ByVal m As MeasurementBase)
        ' Set defect resolution to the global (m) resolution by replicating the defect pixels for the new resolution
        ' This function affects the PixelList, ScaleFactor and ROIEllipse (which is based on the PixelList)
        Dim ResolutionRequested As New Size(CInt(m.BinLevelCol), CInt(m.BinLevelRow))
        ' Equal bin levels are the usual exit, and the one taken by the nested call from
        ' CalcEquivalentEllipse.
        If ResolutionRequested = BinLevel Then Exit Sub ' no change
        ' The 2 by 2 to 1 by 1 step closes gaps instead of interpolating.
        If ResolutionRequested = New Size(1, 1) And BinLevel = New Size(2, 2) Then
            ' new algorithm gives better results
            FillInMissingPixels1x1(m)
            CalcEquivalentEllipse(m)
            CalcBlobContour(m)
            Exit Sub
        End If
        Dim coList As New List(Of Point)
        For Each p As PointF In PixelList
            Dim c As New Point
            ' Old pixels are read back with the stored centre and scale of the grid they were made
            ' on, not the measurement's.
            c.X = CInt(mCenterCol + p.X / mScaleFactorCol)
            c.Y = CInt(mCenterRow - p.Y / mScaleFactorRow)
            coList.Add(c)
        Next p
        Dim Bounds As Rectangle = FindBoundingBox(m, coList)
        ' The mask is indexed by absolute position, with a margin of 10 beyond the last pixel in
        ' each direction.
        Dim coArray As Short(,) = New Short(Bounds.Right + 10, Bounds.Bottom + 10) {}
        For Each p As Point In coList
            coArray(p.X, p.Y) = 1
        Next p
        ' The mask is wrapped as a measurement so ImageProcess.Interpolate can resample it; every
        ' non-zero value afterwards becomes a pixel.
        Dim md As New Measurement(Nothing, coArray, Nothing, 1)
        ' Resampling scale is old bin over new bin; bin 4 to bin 2 gives 2 in each direction.
        Dim GlobalResolution As SizeF = New SizeF(BinLevel.Width / ResolutionRequested.Width, BinLevel.Height / ResolutionRequested.Height)
        md = ImageProcess.Interpolate(md, TristimType.TrisY, GlobalResolution, ImageProcess.InterpolationMethod.Linear)
        Dim c2(,) As Short = md.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        PixelList.Clear()
        For row As Integer = 0 To c2.GetUpperBound(1)
            For col As Integer = 0 To c2.GetUpperBound(0)
                If c2(col, row) <> 0 Then
                    Dim p As New PointF
                    ' New indices are converted with the measurement's grid, which is why the
                    ' stored fields are updated just below.
                    p.X = CSng((col - m.CenterCol) * m.ScaleFactorCol)
                    p.Y = CSng((m.CenterRow - row) * m.ScaleFactorRow)
                    PixelList.Add(p)
                End If
            Next col
        Next row
        Dim PixelArea As Double = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
        ' BinLevel is updated before CalcEquivalentEllipse, which calls back into this method and
        ' then returns at once.
        BinLevel = ResolutionRequested
        ScaleFactorCol = m.ScaleFactorCol
        ScaleFactorRow = m.ScaleFactorRow
        CenterCol = m.CenterCol
        CenterRow = m.CenterRow
        CalcEquivalentEllipse(m)
        CalcBlobContour(m)
    End Sub
    ''' <summary>
    ''' Connects pixels with ImageProcess.ConnectPixels on an image at absolute positions, then
    ''' rebuilds the list and area; the stored grid fields and the ellipse are not changed.
    ''' </summary>
    Public Sub DilatePixelList(ByVal m As Measurement, ByVal BlockSize As Size)
        Dim coList As List(Of Point)
        Dim coArray As Short(,)
        Dim PixelArea As Double
        Dim Bounds As Rectangle
        ' PixelList points in Meters for region in same order as coList (in Pixel units)
        coList = GetPixelListInPixelUnits(m)
        Bounds = FindBoundingBox(m, coList)
        coArray = New Short(Bounds.Right, Bounds.Bottom) {}
        For Each p1 As Point In coList
            coArray(p1.X, p1.Y) = 1
        Next p1
        coArray = ImageProcess.ConnectPixels(coArray, BlockSize)
        PixelList.Clear()
        For row As Integer = Bounds.Top To Bounds.Bottom
            For col As Integer = Bounds.Left To Bounds.Right
                If coArray(col, row) Then
                    Dim p2 As New PointF
                    p2.X = CSng((col - m.CenterCol) * m.ScaleFactorCol)
                    p2.Y = CSng((m.CenterRow - row) * m.ScaleFactorRow)
                    PixelList.Add(p2)
                End If
            Next col
        Next row
        PixelArea = m.ScaleFactorCol * m.ScaleFactorRow
        AreaM2 = CSng(PixelList.Count * PixelArea)
    End Sub
    ''' <summary>
    ''' Compares the mean tristimulus value inside the defect with that of the surrounding disc, as
    ''' a percentage of the background, and for the Y channel also stores SEMU; only mSEMU is
    ''' written, and the contrast is returned rather than stored.
    ''' </summary>
    Public Overrides Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single
        Dim PubBrightPixelCount As Integer
        Dim SumInPixelValues As Double
        Dim DarkPixelCount As Integer
        Dim SumOutPixelValues As Double
        Dim DefectPixels As Short(,)
        Dim PixelAverage As Double
        Dim BackgroundPixelAverage As Double
        Dim Contrast As Single
        Dim CenterMeters As PointF
        Dim pfOffset As PointF
        Dim col As Integer
        Dim row As Integer
        Dim c1 As CIEColor
        Dim PixelList As List(Of Point)
        Dim MaxRadiusFromCenter As Double
        Dim MaxRadius2 As Double
        Dim r As Double
        Dim Bounds As Rectangle
        PixelList = GetPixelListInPixelUnits(m)
        ' Defect mask relative to Bounds, used below to test each pixel of the disc.
        DefectPixels = SybeRioCS.ImageProcessUnSafe.GetObjectImage(PixelList, 1, Bounds)
        CenterMeters = Me.ROIEllipse(m)
        ' Centre of the fitted ellipse in pixel units; it can lie between pixels.
        pfOffset = m.PhysicalToPixelF(CenterMeters)
        MaxRadiusFromCenter = 0
        ' find furthest pixel from center
        For Each p As Point In PixelList
            r = Math.Sqrt((p.X - pfOffset.X) ^ 2 + (p.Y - pfOffset.Y) ^ 2)
            If r > MaxRadiusFromCenter Then MaxRadiusFromCenter = r
        Next
        ' the region examined extends to Math.Sqrt(2) times the furthest defect pixel
        MaxRadiusFromCenter = Math.Sqrt(2) * MaxRadiusFromCenter
        MaxRadius2 = MaxRadiusFromCenter * MaxRadiusFromCenter
        ' Row range rounded with ±0.49999 and clamped to the image. Example: centre row 10 and
        ' radius 3 give rows 7 to 13.
        Dim lowerY As Integer = Math.Max(0, CInt(pfOffset.Y - MaxRadiusFromCenter + 0.49999))
        lowerY = Math.Min(lowerY, m.NbrRows - 1)
        Dim uppery As Integer = Math.Max(0, CInt(pfOffset.Y + MaxRadiusFromCenter - 0.49999))
        uppery = Math.Min(uppery, m.NbrRows - 1)
        PubBrightPixelCount = 0
        DarkPixelCount = 0
        SumOutPixelValues = 0
        SumInPixelValues = 0
        c1 = Nothing
        For row = lowerY To uppery
            ' Half the chord of the disc on this row, from x² + y² = R²; a row beyond the radius
            ' gives NaN.
            Dim x1 As Single = CSng(Math.Sqrt(MaxRadius2 - CSng((row - pfOffset.Y) ^ 2)))
            Dim lowerX As Integer, upperX As Integer
            If x1 <= 0.5 Or Double.IsNaN(x1) Then
                ' p.y is on the exact edge of the defect, it has no neighbors inside the defect
                lowerX = CInt(Int(pfOffset.X + 0.999999))
                upperX = CInt(Int(pfOffset.X))
            Else
                ' WE CAN ONLY ADD ROUND OFF BY ADDING IT TO THE PLACE WHERE CONVERSION TAKES PLACE FROM
                ' SINGLE TO INTEGER. (Lots of hours spent finding this to keep odd results out of
                ' defect analysis!)
                ' (pf.X - x1) + .999999 will be on the high side of a value if pf.X = X.99999 morphs
                ' or overflows to the next whole number.
                lowerX = CInt(Int(pfOffset.X - x1 + 0.999999))
                upperX = CInt(Int(pfOffset.X + x1))
            End If
            lowerX = Math.Max(0, lowerX)
            lowerX = Math.Min(m.NbrCols - 1, lowerX)
            upperX = Math.Max(0, upperX)
            upperX = Math.Min(m.NbrCols - 1, upperX)
            For col = lowerX To upperX
                ' test inclusion in consecutive order to optimize inlining
                If Polygon.PointInRectangle(col, row, Bounds) AndAlso DefectPixels(col - Bounds.Left, row - Bounds.Top) = 1 Then
                    c1 = m.GetColor(col, row)
                    Select Case TristimlusType
                        Case TristimType.TrisX
                            SumInPixelValues += c1.X
                        Case TristimType.TrisY
                            SumInPixelValues += c1.Y
                        Case TristimType.TrisZ
                            SumInPixelValues += c1.Z
                        Case Else
                            Debug.Assert(False)
                    End Select
                    PubBrightPixelCount += 1
                Else
                    ' Disc pixels outside the mask, including those outside Bounds, count as
                    ' background.
                    c1 = m.GetColor(col, row)
                    Select Case TristimlusType
                        Case TristimType.TrisX
                            SumOutPixelValues += c1.X
                        Case TristimType.TrisY
                            SumOutPixelValues += c1.Y
                        Case TristimType.TrisZ
                            SumOutPixelValues += c1.Z
                        Case Else
                            Debug.Assert(False)
                    End Select
                    DarkPixelCount += 1
                End If
            Next col
        Next row
        PixelAverage = 0 : BackgroundPixelAverage = 0
        If PubBrightPixelCount <> 0 Then
            ' With 36 or fewer defect pixels, the inside value is the colour at the ellipse centre
            ' instead of the mean.
            If PubBrightPixelCount <= 36 Then
                ' for 36 or fewer bright pixels 
                pfOffset = m.PhysicalToPixelF(CenterMeters)
                c1 = m.GetColor(pfOffset.X, pfOffset.Y)
                Select Case TristimlusType
                    Case Is = TristimType.TrisX
                        PixelAverage = c1.X
                    Case Is = TristimType.TrisY
                        PixelAverage = c1.Y
                    Case Is = TristimType.TrisZ
                        PixelAverage = c1.Z
                    Case Else
                        Debug.Assert(False)
                End Select
            Else
                ' for more than 36 bright pixels
                PixelAverage = SumInPixelValues / PubBrightPixelCount
            End If
        End If
        If DarkPixelCount <> 0 Then BackgroundPixelAverage = SumOutPixelValues / DarkPixelCount
        ' Percent contrast: inside 120 and background 100 give +20; a zero background gives 0.
        Contrast = 0 : If BackgroundPixelAverage <> 0 Then Contrast = CSng(100 * (PixelAverage - BackgroundPixelAverage) / BackgroundPixelAverage)
        If TristimlusType = MeasurementBase.TristimlusType.TrisY Then
            Dim Fx As Double
            ' Pixel count times pixel area in square metres, times 10⁶, is the area in square
            ' millimetres. Example: 100 pixels of 1e-4 m give 1 mm², so a contrast of 20 gives 20
            ' / 2.69 ≈ 7.43, with its sign kept.
            Fx = Me.PixelList.Count * m.ScaleFactorCol * m.ScaleFactorRow * 1000 * 1000
            If Fx <> 0.0R Then mSEMU = CSng(Contrast / (1.97 / Fx ^ 0.33 + 0.72))
        End If
        Return Contrast
    End Function
    ''' <summary>
    ''' Largest distance between two defect pixels, in the measurement's distance unit.
    ''' </summary>
    Public Function CalcBlobSize(ByVal m As MeasurementF) As Single
        Dim l As Single
        Dim lmax As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim dx As Single
        Dim dy As Single
        ' Above 1000 pixels the pairwise search is skipped and the ellipse's larger dimension is
        ' returned as it stands, without the unit conversion used below.
        If PixelList.Count > 1000 Then Return MaxDimension
        If PixelList.Count <= 0 Then
            Return 0
        ElseIf PixelList.Count = 1 Then
            ' A single pixel counts as one column width.
            Return m.ScaleFactorCol * UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Else
            l = 0
            lmax = 0
            For i As Integer = 0 To mPixelList.Count - 1
                x2 = mPixelList(i).X
                y2 = mPixelList(i).Y
                ' Starting j at i covers each pair once, the i = j pair adding 0; squared
                ' distances are compared and the root taken once at the end. Points 3e-4 m and
                ' 4e-4 m apart in X and Y give 5e-4 m before conversion.
                For j As Integer = i To PixelList.Count - 1
                    dx = x2 - mPixelList(j).X
                    dy = y2 - mPixelList(j).Y
                    l = dx * dx + dy * dy
                    If l > lmax Then lmax = l
                Next
            Next
            Return CSng(Math.Sqrt(lmax) * UOM.GetDistanceConversionFactor(m.DistanceUnit))
        End If
    End Function
    Public Function CalcSEMU(ByVal m As MeasurementBase) As Single
        ' Always recomputes, unlike the SEMU(m) property, which reuses a non-zero value.
        CalcLocalContrast(m, MeasurementBase.TristimlusType.TrisY)
        Return Me.mSEMU
    End Function
    Public ReadOnly Property BoundingBoxPixels(ByVal m As MeasurementBase) As Rectangle
        Get
            ' Pixel-index box of the defect on m's grid; width and height are max minus min, so a
            ' single pixel gives a zero-size box.
            Return FindBoundingBox(m, Nothing)
        End Get
    End Property
    Private Function FindBoundingBox(ByVal m As MeasurementBase, Optional ByVal PixelList As List(Of Point) = Nothing) As Rectangle
        Dim ColumnLeft As Integer
        Dim ColumnRight As Integer
        Dim RowTop As Integer
        Dim RowBottom As Integer
        ' With no list given, this defect's pixels are converted with m; a supplied non-empty list
        ' is used as it is.
        If PixelList Is Nothing Then PixelList = New List(Of Point)
        If PixelList.Count = 0 Then
            For Each p As PointF In Me.PixelList
                Dim p1 As New Point
                p1.X = CInt(m.CenterCol + p.X / m.ScaleFactorCol)
                p1.Y = CInt(m.CenterRow - p.Y / m.ScaleFactorRow)
                PixelList.Add(p1)
            Next p
        End If
        ColumnLeft = Integer.MaxValue : ColumnRight = Integer.MinValue
        RowTop = Integer.MaxValue : RowBottom = Integer.MinValue
        For Each p As Point In PixelList
            If p.X < ColumnLeft Then ColumnLeft = p.X
            If p.X > ColumnRight Then ColumnRight = p.X
            If p.Y < RowTop Then RowTop = p.Y
            If p.Y > RowBottom Then RowBottom = p.Y
        Next p
        ' Right and Bottom equal the last occupied column and row, which callers use as inclusive
        ' array upper bounds.
        Return New Rectangle(ColumnLeft, RowTop, ColumnRight - ColumnLeft, RowBottom - RowTop)
    End Function
    Private Function FindBoundingBoxF(ByVal m As Measurement) As RectangleF
        Dim p1 As PointF
        Dim p2 As SizeF
        Dim r As Rectangle
        r = FindBoundingBox(m, Nothing)
        p1 = m.PixelToPhysical(New Point(r.Left, r.Top))
        p2 = m.PixelToPhysical(New Size(r.Width, r.Height))
        Return New RectangleF(p1, p2)
    End Function
    Private Function FindBoundingBoxMeters() As RectangleF
        Dim ColumnLeft As Single = Integer.MaxValue
        Dim ColumnRight As Single = Integer.MinValue
        Dim RowTop As Single = Integer.MaxValue
        Dim RowBottom As Single = Integer.MinValue
        For Each p As PointF In Me.PixelList
            If p.X < ColumnLeft Then ColumnLeft = p.X
            If p.X > ColumnRight Then ColumnRight = p.X
            If p.Y < RowTop Then RowTop = p.Y
            If p.Y > RowBottom Then RowBottom = p.Y
        Next p
        ' X is the smallest metre X and Y the largest metre Y, the top edge when Y grows upward;
        ' Width is never negative and Height never positive, which is why callers take absolute
        ' values.
        Return New RectangleF(ColumnLeft, RowBottom, ColumnRight - ColumnLeft, RowTop - RowBottom)
    End Function
    Public Function IsPointInside(ByVal ROIDotDefect As ROIDotDefect, ByVal m As MeasurementBase) As Boolean
        Dim p1 As PointF
        ' Tests the centre of the dot defect's circle against this defect's pixels.
        p1 = ROIDotDefect.ROICircle.Center(m)
        Return IsPointInside(p1, m)
    End Function
    Public Function IsPointInside(ByVal PhysicalLocation As PointF, ByVal m As MeasurementBase) As Boolean
        Dim p As Point
        p = m.PhysicalToPixel(PhysicalLocation)
        Return IsPointInside(p, m)
    End Function
    Public Function IsPointInside(ByVal PixelLocation As Point, ByVal m As MeasurementBase) As Boolean
        Dim p2 As Point
        p2 = New Point
        ' Linear search: each metre point is converted to an index with m and compared with the
        ' location, and the first match returns True.
        For Each p1 As PointF In PixelList
            p2.X = CInt(m.CenterCol + p1.X / m.ScaleFactorCol)
            p2.Y = CInt(m.CenterRow - p1.Y / m.ScaleFactorRow)
            If p2 = PixelLocation Then Return True
        Next p1
        Return False
    End Function
    Public Sub GetMaxAndAvgValues(ByVal m As MeasurementBase)
        ' fairly rough, since we don't have supersampled information, just set avg and max values
        ' given a measurement (that is global)
        ' users are supposed to use measurement.getcolor or do dot measurements if high
        ' accuracy is required
        Dim pl As List(Of Point)
        Dim avg As Double, val As Single, maxval As Single
        pl = GetPixelListInPixelUnits(m)
        avg = 0 : maxval = 0
        For Each pp As Point In pl
            val = CSng(m.GetColor(pp.X, pp.Y).Lv)
            avg += val
            If val > maxval Then maxval = val
        Next pp
        ' An empty list leaves the average at 0 instead of dividing by zero.
        If pl.Count > 0 Then avg /= pl.Count
        AvgValue = CSng(avg)
        MaxValue = maxval
        ' Unit records the measurement's photometric unit name alongside the values.
        Unit = m.PhotometricUnitName(True, False)
    End Sub
    ''' <summary>
    ''' Mean CIE colour over all converted pixels, also recording the unit name; no pixels give (0,
    ''' 0, 0).
    ''' </summary>
    Public Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Dim pl As List(Of Point)
        Dim color As CIEColor
        pl = GetPixelListInPixelUnits(m)
        color = New CIEColor(0, 0, 0)
        For Each pp As Point In pl
            color += m.GetColor(pp.X, pp.Y)
        Next pp
        If pl.Count > 0 Then color /= CSng(pl.Count)
        Unit = m.PhotometricUnitName(True, False)
        Return color
    End Function

    ' Return the average color of all pixels whose luminance lies between LowerPercentile and
    ' UpperPercentile; MaxValue is raised to the largest luminance found in this set
    Public Function GetColor(ByVal m As MeasurementBase, ByVal LowerPercentile As Single, ByVal UpperPercentile As Single, ByRef MaxValue As Single) As CIEColor
        Dim pl As List(Of Point)
        Dim color As CIEColor
        Dim cnt As Integer
        Dim pixelColor As CIEColor
        Dim percentileLower As Single
        Dim percentileUpper As Single

        ' Percentiles are clamped to 0..100 and swapped if reversed; 0 together with 100 means all
        ' pixels and goes to the plain overload.
        LowerPercentile = Math.Max(0, LowerPercentile)
        LowerPercentile = Math.Min(LowerPercentile, 100)
        UpperPercentile = Math.Max(0, UpperPercentile)
        UpperPercentile = Math.Min(UpperPercentile, 100)
        If LowerPercentile > UpperPercentile Then
            Dim temp As Single
            temp = LowerPercentile
            LowerPercentile = UpperPercentile
            UpperPercentile = temp
        End If
        If LowerPercentile = 0 And UpperPercentile = 100 Then Return GetColor(m)

        pl = GetPixelListInPixelUnits(m)
        ' Thresholds are luminance values, so every pixel equal to a threshold value is included.
        GetPercentiles(LowerPercentile, UpperPercentile, pl, m, percentileLower, percentileUpper)
        color = New CIEColor(0, 0, 0) : cnt = 0
        For Each pp As Point In pl
            pixelColor = m.GetColor(pp.X, pp.Y)
            If pixelColor.Lv >= percentileLower And pixelColor.Lv <= percentileUpper Then
                color += pixelColor
                cnt += 1
                ' MaxValue is only raised, never reset, so the caller's starting value acts as a
                ' floor.
                If MaxValue < pixelColor.Lv Then MaxValue = pixelColor.Lv
            End If
        Next pp
        If cnt > 0 Then color /= CSng(cnt)
        Unit = m.PhotometricUnitName(True, False)
        Return color
    End Function

    ' Return the value of element (Percentile / 100 * NbrBrightPixels) of the list of L Values sorted in
    ' ascending order
    Public Function GetPercentile(ByVal Percentile As Single, ByVal m As MeasurementBase) As Single
        Dim pl As List(Of Point)
        Dim arr As Single()
        Dim i As Integer
        Dim ptile As Single
        pl = GetPixelListInPixelUnits(m)
        If Percentile <= 0 Or Percentile >= 100 Then
            ' percentile 0 = minimum in set ; 100 = maximum
            Dim maxv As Single = 0, minv As Single = Single.MaxValue, val As Single
            For Each pp As Point In pl
                val = m.GetColor(pp.X, pp.Y).Lv
                If val > maxv Then maxv = val
                If val < minv Then minv = val
            Next pp
            If Percentile <= 0 Then
                Return minv
            Else
                Return maxv
            End If
        End If
        ReDim arr(pl.Count - 1)
        i = 0
        For Each pp As Point In pl
            arr(i) = m.GetColor(pp.X, pp.Y).Lv
            i += 1
        Next
        Array.Sort(arr)
        ' The index rounds to the nearest, halves to even by Math.Round's default: with 11 values,
        ' 50 gives index 5, the median; with 10 values, 50 gives 4.5, which rounds to 4.
        i = CInt(Math.Round(arr.GetUpperBound(0) * Percentile / 100))
        ptile = arr(i)
        Return ptile
    End Function

    ' Return the LowerValue corresponding to LowerPercentile and the UpperValue corresponding to UpperPercentile
    Private Sub GetPercentiles(ByVal LowerPercentile As Single, ByVal UpperPercentile As Single, ByVal PixelList As List(Of Point), ByVal m As MeasurementBase, ByRef LowerValue As Single, ByRef UpperValue As Single)
        Dim values As Single()
        Dim i As Integer
        Dim ilower As Integer
        Dim iupper As Integer
        ReDim values(PixelList.Count - 1)
        i = 0
        For Each pp As Point In PixelList
            values(i) = m.GetColor(pp.X, pp.Y).Lv
            i += 1
        Next
        Array.Sort(values)
        ' Same index rule as GetPercentile, then clamped to the array. Example: 10 values with 10
        ' and 90 give round(0.9) = 1 and round(8.1) = 8.
        ilower = CInt(Math.Round(values.GetUpperBound(0) * LowerPercentile / 100))
        iupper = CInt(Math.Round(values.GetUpperBound(0) * UpperPercentile / 100))
        If ilower < 0 Then ilower = 0
        If ilower > values.GetUpperBound(0) Then ilower = values.GetUpperBound(0)
        If iupper < 0 Then iupper = 0
        If iupper > values.GetUpperBound(0) Then iupper = values.GetUpperBound(0)
        LowerValue = values(ilower)
        UpperValue = values(iupper)
    End Sub
    Private mBlobColorEnum As ImageProcess.BlobColorEnum = ImageProcess.BlobColorEnum.None ' this is sort of redundant with ContrastType
    Public Property BlobColorEnum() As ImageProcess.BlobColorEnum
        Get
            Return mBlobColorEnum
        End Get
        Set(ByVal Value As ImageProcess.BlobColorEnum)
            mBlobColorEnum = Value
        End Set
    End Property
    Private mDrawBlobOverlay As Boolean = False
    Public Property DrawBlobOverlay() As Boolean
        Get
            Return mDrawBlobOverlay
        End Get
        Set(ByVal Value As Boolean)
            mDrawBlobOverlay = Value
        End Set
    End Property
    ''' <summary>
    ''' SEMU is the default overlay unit.
    ''' </summary>
    Private mBlobOverlayUnit As ImageProcess.BlobUnitEnum = ImageProcess.BlobUnitEnum.Semu
    Public Property BlobOverlayUnit() As ImageProcess.BlobUnitEnum
        Get
            Return mBlobOverlayUnit
        End Get
        Set(ByVal Value As ImageProcess.BlobUnitEnum)
            mBlobOverlayUnit = Value
        End Set
    End Property
    ''' <summary>
    ''' New Color is Color.Empty, so no fill colour until one is set.
    ''' </summary>
    Private mFillColor As Color = New Color
    Public Property FillColor() As Color
        Get
            Return mFillColor
        End Get
        Set(ByVal Value As Color)
            mFillColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Classifies by minor over major semi-axis: within 0.01 of 1 is a circle, from the threshold
    ''' up to 1 an ellipse, at or below the threshold a line. Example with threshold 0.3: 0.995
    ''' passes Circle, 0.5 passes Ellipse and 0.2 passes Line.
    ''' </summary>
    Public Function IsDefectCounted(ByVal DefectShape As DefectShapeType, ByVal AspectRatioThreshold As Single) As Boolean
        'Define the Aspect Ratio if semi-major is 1
        Dim SemiAspectRatio As Single
        Dim tolerance As Double = 0.01 'Made up value for testing purposes
        Dim compareValue As Single

        If DefectShape = DefectShapeType.All Then Return True

        ' Semi-axes of 0 make this 0/0, which is NaN; every comparison with NaN is false, so such
        ' a defect passes every shape test.
        SemiAspectRatio = CSng(SemiMinorAxis / SemiMajorAxis)

        'Check Shape Semi Aspect Ratio (1 for circle, less than 1 for ellipse)
        If DefectShape <> DefectShapeType.All Then
            Select Case DefectShape
                Case DefectShapeType.Circle
                    'A circle should have an aspect ratio of one - but allow for some tolerance
                    compareValue = Math.Abs(SemiAspectRatio - 1)
                    If compareValue > tolerance Then Return False
                Case DefectShapeType.Ellipse
                    'Actually any defect that has an aspect ratio of less than the set value 
                    'before the blob is considered a line is classed as an ellipse
                    If SemiAspectRatio > 1 Or SemiAspectRatio < AspectRatioThreshold Then Return False
                Case DefectShapeType.Line
                    'If an aspect ratio is larger than the given threshold then it is too long in one axis only
                    If SemiAspectRatio > AspectRatioThreshold Then Return False
            End Select
        End If

        Return True
    End Function
End Class ' ROIDefect
