' Models an axis-aligned rectangular region of interest. Its width and height are stored in the
' region's own distance scale and unit, and its top-left location is held by the base class in a
' separately scaled form. Almost every image statistic first reduces the region to an integer
' pixel rectangle through DefiningRectangle, then passes that rectangle to the measurement's
' matching rectangle routine. When the base transform mT is set, the drawing routines rotate the
' four corners, and thresholded color switches to a polygon built by MakePolygon.
' ChangeRegionDistanceScaleType rewrites width and height in place and then the scale flag, so
' later reads depend on that call having finished.
Imports System.Drawing
Imports SybeRioCS
Imports System.Runtime.InteropServices

Public Class ROIRectangle
    Inherits RegionOfInterest

#Region " Constructor "
    ''' <summary>
    ''' Pixel scale with width and height left at 0. Clone builds on this and then copies the real
    ''' members over it.
    ''' </summary>
    Public Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub

    ''' <summary>
    ''' Width and Height are stored exactly as given, in the units of the chosen scale, with no
    ''' conversion.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Width As Single, ByVal Height As Single)
        MyBase.New(DistanceScale)
        mWidth = Width
        mHeight = Height
    End Sub

    ''' <summary>
    ''' Width and Height are stored unconverted, so they are read in whatever scale and unit the
    ''' base constructor sets up for this unit.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal Width As Single, ByVal Height As Single)
        MyBase.New(DistanceUnit)
        mWidth = Width
        mHeight = Height
    End Sub

    ''' <summary>
    ''' Uses the pixel scale, so the Rectangle's integer size becomes the stored size. Its location
    ''' is copied as is into mLocation.
    ''' </summary>
    Public Sub New(ByVal Rect As Rectangle)
        MyBase.New(DistanceScaleType.Pixels)
        mWidth = Rect.Width
        mHeight = Rect.Height
        mLocation = Rect.Location
    End Sub

    ''' <summary>
    ''' The base helpers copy whatever the base class holds, with or without labels. Width and
    ''' height live only in this class and must be copied here, or the clone would keep the 0 size
    ''' from the parameterless constructor.
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        Dim aClone As New ROIRectangle
        If includeLabels Then
            CloneBaseMembers(aClone, Me)
        Else
            CloneBaseMembersWithoutLables(aClone, Me)
        End If
        aClone.mWidth = mWidth
        aClone.mHeight = mHeight
        Return aClone
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Expressed in mRegionDistanceScale/mRegionDistanceUnit, not necessarily pixels. Setting it
    ''' converts nothing and does not move the location.
    ''' </summary>
    Private mWidth As Single
    Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property

    Private mHeight As Single
    Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds half the size, first turned into pixels by SizeFactor and then into location units by
    ''' dividing by LocationScaleFactor. Example with both scales in pixels (factors 1): location
    ''' (10,20), width 6, height 4 gives (13,22). In Physical location scale Y grows upward, so the
    ''' center lies below the top edge and half the height is subtracted.
    ''' </summary>
    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Dim SizeFactor As PointF
            Dim LocationScaleFactor As PointF
            SizeFactor = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            LocationScaleFactor = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                Return New PointF(mLocation.X + (mWidth * SizeFactor.X) / (2 * LocationScaleFactor.X), mLocation.Y - (mHeight * SizeFactor.Y) / (2 * LocationScaleFactor.Y))
            Else
                Return New PointF(mLocation.X + (mWidth * SizeFactor.X) / (2 * LocationScaleFactor.X), mLocation.Y + (mHeight * SizeFactor.Y) / (2 * LocationScaleFactor.Y))
            End If
        End Get
        Set(ByVal Values As PointF)
            ' Inverse of the getter: the size stays fixed and the top-left is moved so the center
            ' lands on Values. A zero LocationScaleFactor component makes the division yield
            ' infinity or NaN.
            Dim SizeFactor As PointF
            Dim LocationScaleFactor As PointF
            SizeFactor = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            LocationScaleFactor = GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            mLocation.X = Values.X - (mWidth * SizeFactor.X) / (2 * LocationScaleFactor.X)
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                mLocation.Y = Values.Y + (mHeight * SizeFactor.Y) / (2 * LocationScaleFactor.Y)
            Else
                mLocation.Y = Values.Y - (mHeight * SizeFactor.Y) / (2 * LocationScaleFactor.Y)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Converts only the width to pixels. The Single result is turned into Integer by VB's implicit
    ''' conversion, which rounds to nearest and takes halves to even.
    ''' </summary>
    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Dim SizeScaleFactor As PointF
            SizeScaleFactor = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Return mWidth * SizeScaleFactor.X
        End Get
    End Property

    ''' <summary>
    ''' Pixels multiply by the per-column physical size. Physical_SI rescales from the region unit
    ''' using the ratio of conversion factors. Relative treats mWidth as a fraction of the full
    ''' image width. Any other scale leaves Width at 0. Degrees are returned unscaled; everything
    ''' else is multiplied by 1000. Example: Pixels, mWidth 20, ScaleFactorCol 0.0005 gives 0.01,
    ''' then 10.
    ''' </summary>
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get

            Dim Width As Single
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Width = mWidth * m.ScaleFactorCol
                Case DistanceScaleType.Physical_SI
                    Dim Factor As Single = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Width = mWidth * Factor
                Case DistanceScaleType.Relative
                    Width = mWidth * m.ScaleFactorCol * m.NbrCols
            End Select

            If m.DistanceUnit = DistanceUnitType.Degrees Then
                Return Width
            Else
                Return Width * 1000
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same conversion as Sizemm. Relative example: mWidth 0.1, ScaleFactorCol 0.0002, NbrCols 1000
    ''' gives 0.02, then 20.
    ''' </summary>
    Public Overloads ReadOnly Property Widthmm(ByVal m As MeasurementBase) As Single
        Get
            Dim Width As Single
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Width = mWidth * m.ScaleFactorCol
                Case DistanceScaleType.Physical_SI
                    Dim Factor As Single = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Width = mWidth * Factor
                Case DistanceScaleType.Relative
                    Width = mWidth * m.ScaleFactorCol * m.NbrCols
            End Select

            If m.DistanceUnit = DistanceUnitType.Degrees Then
                Return Width
            Else
                Return Width * 1000
            End If
        End Get
    End Property

    ''' <summary>
    ''' Row counterpart of Widthmm: it uses ScaleFactorRow and NbrRows, so non-square pixels give
    ''' different results for equal width and height.
    ''' </summary>
    Public Overloads ReadOnly Property Heightmm(ByVal m As MeasurementBase) As Single
        Get
            Dim Height As Single
            Select Case mRegionDistanceScale
                Case DistanceScaleType.Pixels
                    Height = mHeight * m.ScaleFactorRow
                Case DistanceScaleType.Physical_SI
                    Dim Factor As Single = UOM.GetDistanceConversionFactor(DistanceUnitType.Meters) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                    Height = mHeight * Factor
                Case DistanceScaleType.Relative
                    Height = mHeight * m.ScaleFactorRow * m.NbrRows
            End Select
            If m.DistanceUnit = DistanceUnitType.Degrees Then
                Return Height
            Else
                Return Height * 1000
            End If
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Only this statistic passes mT along with the axis-aligned rectangle. The pixel-sum calls
    ''' below hand over the rectangle alone.
    ''' </summary>
    Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Return m.GetColorInRectangle(DefiningRectangle(m), mT)
    End Function

    ''' <summary>
    ''' PixelCount is filled in by the measurement for the pixels it sums inside the rectangle.
    ''' </summary>
    Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return m.GetPixelSumInRectangle(DefiningRectangle(m), PixelCount)
    End Function

    ''' <summary>
    ''' Same rectangle and PixelCount contract as GetPixelSum, using the measurement's
    ''' absolute-value variant.
    ''' </summary>
    Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return m.GetABSPixelSumInRectangle(DefiningRectangle(m), PixelCount)
    End Function

    ''' <summary>
    ''' Builds the axis-aligned pixel rectangle that every statistic uses. For Pixels, the stored
    ''' width and height are used directly after rounding and are clamped at 0. For other scales,
    ''' the corners are rounded inward. Implicit Single-to-Integer conversion rounds to nearest, so
    ''' +0.49 pulls the top-left up to the next pixel and -0.49 pulls the bottom-right down.
    ''' Example: left 10.2 and width 5.0 give CInt(10.69)=11 and CInt(14.71)=15, so the width is 4.
    ''' </summary>
    ''' <summary>
    ''' The rectangle's corners as a closed polygon in image pixels, transformed by mT when set.
    ''' </summary>
    Private Function MakePolygon(ByVal m As MeasurementBase) As Point()
        Dim R As Rectangle = DefiningRectangle(m)
        ' Corners run top-left, top-right, bottom-right, bottom-left, and the first is repeated to
        ' close the ring. Right and Bottom are Left+Width and Top+Height.
        Dim Corners() As Point = {New Point(R.Left, R.Top), New Point(R.Right, R.Top), New Point(R.Right, R.Bottom), New Point(R.Left, R.Bottom), New Point(R.Left, R.Top)}
        If mT Is Nothing Then Return Corners
        ' Corner points are mapped through the base-class transform only when mT exists; otherwise
        ' they are returned untransformed.
        Return TransformPixelPoints(m, Corners)
    End Function

    ''' <summary>
    ''' mLocation is first mapped into image (CCD) pixel coordinates by GetCCDLocationF. mT plays no
    ''' part, so the result is always axis-aligned. In the Pixels branch, roiSize is not used:
    ''' location 10.6 becomes 11, and width 5.4 becomes CInt 5. Negative stored sizes clamp to a
    ''' zero-size rectangle.
    ''' </summary>
    Private Function DefiningRectangle(ByVal m As MeasurementBase) As Rectangle
        Dim scaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        Dim roiSize As New SizeF(mWidth * scaleFactor.X, mHeight * scaleFactor.Y)
        Dim CCDLocationF As PointF = GetCCDLocationF(m, mLocation)
        Dim CCDLocation As New Point(CCDLocationF.X + 0.49, CCDLocationF.Y + 0.49)
        If mRegionDistanceScale = DistanceScaleType.Pixels Then
            Return New Rectangle(CCDLocation, New Size(Math.Max(CInt(mWidth), 0), Math.Max(CInt(mHeight), 0)))
        End If

        Dim CCDBottomRight As New Point(CCDLocationF.X + roiSize.Width - 0.49, CCDLocationF.Y + roiSize.Height - 0.49)
        Return New Rectangle(CCDLocation, New Size(Math.Max(0, CCDBottomRight.X - CCDLocation.X), Math.Max(0, CCDBottomRight.Y - CCDLocation.Y)))
    End Function

    ''' <summary>
    ''' Exposes the same rectangle the statistics use, ignoring any transform.
    ''' </summary>
    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return DefiningRectangle(m)
        End Get
    End Property

    ''' <summary>
    ''' A transformed region is sampled through its rotated corner polygon. Without mT, the faster
    ''' rectangle routine is used.
    ''' </summary>
    Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        If mT Is Nothing Then
            Return m.GetThresholdedColorInRectangle(DefiningRectangle(m), Threshold, Absolute)
        Else
            Return m.GetThresholdedColorInPolygon(MakePolygon(m), Threshold, Absolute)
        End If
    End Function

    ''' <summary>
    ''' Threshold and AreaM2 are passed straight to the measurement. Any transform is ignored here.
    ''' </summary>
    Overloads Function GetCharacterColor(ByVal m As MeasurementBase, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
        Return m.GetCharacterColorInRectangle(DefiningRectangle(m), Threshold, AreaM2)
    End Function
    ''' <summary>
    ''' VDSize and the threshold settings go to the measurement unchanged. MaxValue and MinValue are
    ''' written back through ByRef.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        m.GetMaxMinInRectangle(DefiningRectangle(m), VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue)
    End Sub

    ''' <summary>
    ''' StdDevValue and StdDevVDList are filled by the measurement through ByRef, over the
    ''' untransformed rectangle.
    ''' </summary>
    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        m.GetStdDevInRectangle(DefiningRectangle(m), VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue)
    End Sub

    ''' <summary>
    ''' ViewBottomRight holds the display position of the first (top-left) corner. Labels are
    ''' anchored to it after the outline is drawn.
    ''' </summary>
    Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        Dim ScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        Dim ViewBottomRight As Point
        If mT Is Nothing Then 'Non-transformed rectangle
            Dim CCDTopLeft As New PointF
            Dim DisplaySize As Size
            CCDTopLeft = GetCCDLocationF(m, mLocation)
            ' In pixel scale the outline starts half a pixel before the location and spans
            ' mWidth+1 pixels, so its edges fall on pixel borders around the covered pixels.
            ' Example: mWidth 4, factor 1, Scale.X 2 gives 10 display pixels.
            If mRegionDistanceScale = DistanceScaleType.Pixels Then
                CCDTopLeft.X -= 0.5F
                CCDTopLeft.Y -= 0.5F
                ViewBottomRight = ImagePixelToDisplayPixelF(CCDTopLeft, ViewRect, Scale)
                DisplaySize = New Size((mWidth + 1) * ScaleFactor.X * Scale.X, (mHeight + 1) * ScaleFactor.Y * Scale.Y)
            Else
                ViewBottomRight = ImagePixelToDisplayPixelF(CCDTopLeft, ViewRect, Scale)
                DisplaySize = New Size(mWidth * ScaleFactor.X * Scale.X, mHeight * ScaleFactor.Y * Scale.Y)
            End If
            g.DrawRectangle(Pen, New Rectangle(ViewBottomRight, DisplaySize))
        Else 'Transformed Rectangle -- Rotate the corner points
            ' Size in physical units (pixels times per-pixel size), so it can be combined with the
            ' physical-space corner below.
            Dim RegionSize As New SizeF(mWidth * ScaleFactor.X * m.ScaleFactorCol, mHeight * ScaleFactor.Y * m.ScaleFactorRow)
            Dim LocationF As PointF = GetCCDLocationF(m, mLocation)
            Dim RotationPoint As New Vector(LocationF)
            RotationPoint.C(0) = (RotationPoint.C(0) - m.CenterCol) * m.ScaleFactorCol
            RotationPoint.C(1) = (m.CenterRow - RotationPoint.C(1)) * m.ScaleFactorRow
            Dim BasePoint As Vector = RotationPoint.Clone
            RotationPoint.Transform(mT)
            RotationPoint.C(0) = m.CenterCol + RotationPoint.C(0) / m.ScaleFactorCol
            RotationPoint.C(1) = m.CenterRow - RotationPoint.C(1) / m.ScaleFactorRow
            Dim DisplayPoint As PointF
            Dim DisplayStartPoint As PointF
            DisplayPoint = ImagePixelToDisplayPixelF(New PointF(RotationPoint.C(0), RotationPoint.C(1)), ViewRect, Scale)
            DisplayStartPoint = New PointF(DisplayPoint.X, DisplayPoint.Y)
            ViewBottomRight = New Point(DisplayPoint.X, DisplayPoint.Y)

            ' Walks the edges right, down (negative physical Y), then left. Each step offsets the
            ' untransformed BasePoint, so mT is applied to each absolute corner and not to
            ' accumulated, already-transformed points.
            For i As Integer = 1 To 3
                Select Case i
                    Case 1
                        RotationPoint = BasePoint + New Vector(RegionSize.Width, 0)
                    Case 2
                        RotationPoint = BasePoint + New Vector(0, -RegionSize.Height)
                    Case 3
                        RotationPoint = BasePoint + New Vector(-RegionSize.Width, 0)
                End Select
                BasePoint = RotationPoint.Clone
                RotationPoint.Transform(mT)
                RotationPoint.C(0) = m.CenterCol + RotationPoint.C(0) / m.ScaleFactorCol
                RotationPoint.C(1) = m.CenterRow - RotationPoint.C(1) / m.ScaleFactorRow
                Dim DisplayEndPoint As PointF = ImagePixelToDisplayPixelF(New PointF(RotationPoint.C(0), RotationPoint.C(1)), ViewRect, Scale)
                g.DrawLine(Pen, DisplayPoint, DisplayEndPoint)
                DisplayPoint = DisplayEndPoint
            Next
            ' Closes the outline back to the first transformed corner.
            g.DrawLine(Pen, DisplayPoint, DisplayStartPoint)
        End If

        ' Default label position is 5 display pixels right of and below the first corner.
        Dim LabelLocationX As Single = ViewBottomRight.X + 5
        Dim LabelLocationY As Single = ViewBottomRight.Y + 5
        If Not mLabel Is Nothing Then
            ' A LabelLocation equal to its type's default value counts as unset and keeps the
            ' default position. Any other value is mapped from image to display pixels.
            If mLabel.LabelLocation <> Nothing Then
                Dim TopLeft As Point = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
                LabelLocationX = TopLeft.X
                LabelLocationY = TopLeft.Y
            End If
            Using MainLabelBrush As New SolidBrush(mLabel.LabelColor)
                g.DrawString(mLabel.Label, mLabel.LabelFont, MainLabelBrush, LabelLocationX, LabelLocationY)
            End Using
            ' Fixed 11-pixel line step; the label list is stacked below the main label.
            LabelLocationY += 11
        End If
        ' The list is drawn only when it has at least one element and the first is non-null. Each
        ' entry uses Arial 10 at the corner's X, one line per entry.
        If Not mLabelList Is Nothing Then
            If mLabelList.GetUpperBound(0) >= 0 Then
                If mLabelList(0) IsNot Nothing Then
                    For Each Lbl As ROILabel In mLabelList
                        Using ListFont As New Font("Arial", 10), ListBrush As New SolidBrush(Lbl.LabelColor)
                            g.DrawString(Lbl.Label, ListFont, ListBrush, ViewBottomRight.X, LabelLocationY)
                        End Using
                        LabelLocationY += 11
                    Next
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Differs from Draw in three ways: non-pixel regions are also shifted half a pixel; they get
    ''' at least a 1-pixel display size, so tiny defects stay visible; and large-font labels are
    ''' placed outside the box.
    ''' </summary>
    Sub DrawDefect(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        Dim ScaleFactor As PointF = GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        Dim CCDTopLeft As PointF = GetCCDLocationF(m, mLocation)
        Dim ViewBottomRight As Point
        Dim DisplaySize As Size = New Size(0, 0)
        If mT Is Nothing Then 'Non-transformed rectangle
            If mRegionDistanceScale = DistanceScaleType.Pixels Then
                CCDTopLeft.X -= 0.5
                CCDTopLeft.Y -= 0.5
                ViewBottomRight = ImagePixelToDisplayPixelF(CCDTopLeft, ViewRect, Scale)
                DisplaySize = New Size((mWidth + 1) * ScaleFactor.X * Scale.X, (mHeight + 1) * ScaleFactor.Y * Scale.Y)
            Else
                CCDTopLeft.X -= 0.5
                CCDTopLeft.Y -= 0.5
                ViewBottomRight = ImagePixelToDisplayPixelF(CCDTopLeft, ViewRect, Scale)
                DisplaySize = New Size(mWidth * ScaleFactor.X * Scale.X, mHeight * ScaleFactor.Y * Scale.Y)
                If DisplaySize.Width = 0 Then DisplaySize.Width = 1
                If DisplaySize.Height = 0 Then DisplaySize.Height = 1
            End If
            g.DrawRectangle(Pen, New Rectangle(ViewBottomRight, DisplaySize))
        Else    'Transformed Rectangle -- Rotate the corner points
            Dim RegionSize As New SizeF(mWidth * ScaleFactor.X * m.ScaleFactorCol, mHeight * ScaleFactor.Y * m.ScaleFactorRow)
            Dim LocationF As PointF = GetCCDLocationF(m, mLocation)
            Dim RotationPoint As New Vector(LocationF)
            RotationPoint.C(0) = (RotationPoint.C(0) - m.CenterCol) * m.ScaleFactorCol
            RotationPoint.C(1) = (m.CenterRow - RotationPoint.C(1)) * m.ScaleFactorRow
            Dim BasePoint As Vector = RotationPoint.Clone
            RotationPoint.Transform(mT)
            RotationPoint.C(0) = m.CenterCol + RotationPoint.C(0) / m.ScaleFactorCol
            RotationPoint.C(1) = m.CenterRow - RotationPoint.C(1) / m.ScaleFactorRow
            Dim DisplayPoint As PointF
            Dim DisplayStartPoint As PointF
            DisplayPoint = ImagePixelToDisplayPixelF(New PointF(RotationPoint.C(0), RotationPoint.C(1)), ViewRect, Scale)
            DisplayStartPoint = New PointF(DisplayPoint.X, DisplayPoint.Y)
            ViewBottomRight = New Point(DisplayPoint.X, DisplayPoint.Y)
            For i As Integer = 1 To 3
                Select Case i
                    Case 1
                        RotationPoint = BasePoint + New Vector(RegionSize.Width, 0)
                    Case 2
                        RotationPoint = BasePoint + New Vector(0, -RegionSize.Height)
                    Case 3
                        RotationPoint = BasePoint + New Vector(-RegionSize.Width, 0)
                End Select
                BasePoint = RotationPoint.Clone
                RotationPoint.Transform(mT)
                RotationPoint.C(0) = m.CenterCol + RotationPoint.C(0) / m.ScaleFactorCol
                RotationPoint.C(1) = m.CenterRow - RotationPoint.C(1) / m.ScaleFactorRow
                Dim DisplayEndPoint As PointF = ImagePixelToDisplayPixelF(New PointF(RotationPoint.C(0), RotationPoint.C(1)), ViewRect, Scale)
                g.DrawLine(Pen, DisplayPoint, DisplayEndPoint)
                DisplayPoint = DisplayEndPoint
            Next
            g.DrawLine(Pen, DisplayPoint, DisplayStartPoint)
        End If
        ' LabelLocationX is set in every branch that draws the main label. The label list always
        ' uses the corner's X.
        Dim LabelLocationX As Single
        Dim LabelLocationY As Single = ViewBottomRight.Y + 5
        If Not mLabel Is Nothing Then
            If mLabel.LabelLocation <> Nothing Then
                Dim TopLeft As Point = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
                LabelLocationX = TopLeft.X
                LabelLocationY = TopLeft.Y
            Else
                ' For a font of 16 or more on an untransformed box wider than tall, the label goes
                ' above the box when its top lies in the lower half of the image, and below it
                ' otherwise. Example: NbrRows 1000, top row 700 gives 0.7, so the label goes
                ' above.
                If (mLabel.LabelFont.Size >= 16) And (mT Is Nothing) And (DisplaySize.Width > DisplaySize.Height) Then
                    LabelLocationX = ViewBottomRight.X + 5
                    If (CCDTopLeft.Y / m.NbrRows) > 0.5 Then
                        LabelLocationY = ViewBottomRight.Y - mLabel.LabelFont.GetHeight() - 5
                    Else
                        LabelLocationY = ViewBottomRight.Y + DisplaySize.Height + 5
                    End If
                Else
                    LabelLocationX = ViewBottomRight.X + 5
                    LabelLocationY = ViewBottomRight.Y + 5
                End If
            End If
            Using MainLabelBrush As New SolidBrush(mLabel.LabelColor)
                g.DrawString(mLabel.Label, mLabel.LabelFont, MainLabelBrush, LabelLocationX, LabelLocationY)
            End Using
            LabelLocationY += 11
        End If
        If Not mLabelList Is Nothing Then
            If mLabelList.GetUpperBound(0) >= 0 Then
                If mLabelList(0) IsNot Nothing Then
                    For Each Lbl As ROILabel In mLabelList
                        Using ListFont As New Font("Arial", 10), ListBrush As New SolidBrush(Lbl.LabelColor)
                            g.DrawString(Lbl.Label, ListFont, ListBrush, ViewBottomRight.X, LabelLocationY)
                        End Using
                        LabelLocationY += 11
                    Next
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only width and height are converted; mLocation and mRegionDistanceUnit stay as they are.
    ''' Same-scale cases copy the size unchanged. A source or target scale outside these three
    ''' leaves NewSize at its zero default, so width and height become 0.
    ''' </summary>
    Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim NewSize As SizeF
        Select Case Me.mRegionDistanceScale
            Case DistanceScaleType.Physical_SI
                ' Physical sizes are first rescaled from the region unit to the measurement's
                ' unit, because the measurement's conversions work in that unit.
                Dim Factor As Single = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                Dim PhysicalSize As New SizeF(mWidth * Factor, mHeight * Factor)
                Select Case DistanceScale
                    Case DistanceScaleType.Physical_SI
                        NewSize = New SizeF(mWidth, mHeight)
                    Case DistanceScaleType.Pixels
                        NewSize = m.PhysicalToPixelF(PhysicalSize)
                    Case DistanceScaleType.Relative
                        NewSize = m.PhysicalToRelative(PhysicalSize)
                End Select

            Case DistanceScaleType.Pixels
                Select Case DistanceScale
                    Case DistanceScaleType.Physical_SI
                        ' PixelFToPhysical yields the measurement's unit. The inverse factor ratio
                        ' then brings the result back into mRegionDistanceUnit.
                        Dim SIFactor As Single = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                        Dim TempSize As SizeF = m.PixelFToPhysical(New SizeF(mWidth, mHeight))
                        NewSize = New SizeF(CSng(TempSize.Width * SIFactor), CSng(TempSize.Height * SIFactor))
                    Case DistanceScaleType.Pixels
                        NewSize = New SizeF(mWidth, mHeight)
                    Case DistanceScaleType.Relative
                        NewSize = m.PixelFToRelative(New SizeF(mWidth, mHeight))
                End Select
            Case DistanceScaleType.Relative
                Select Case DistanceScale
                    Case DistanceScaleType.Physical_SI
                        ' Same inverse rescaling as the Pixels-to-physical case, applied after the
                        ' relative-to-physical conversion.
                        Dim Factor As Single = UOM.GetDistanceConversionFactor(mRegionDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                        Dim TempSize As SizeF = m.RelativeToPhysical(New SizeF(mWidth, mHeight))
                        NewSize = New SizeF(CSng(TempSize.Width * Factor), CSng(TempSize.Height * Factor))
                    Case DistanceScaleType.Pixels
                        NewSize = m.RelativeToPixelF(New SizeF(mWidth, mHeight))
                    Case DistanceScaleType.Relative
                        NewSize = New SizeF(mWidth, mHeight)
                End Select
        End Select
        mWidth = NewSize.Width
        mHeight = NewSize.Height
        ' The flag is set last, so the size and the scale it is read in change together.
        mRegionDistanceScale = DistanceScale
    End Sub

    Overrides Function IsPointInside(Point As System.Drawing.Point, ByVal m As MeasurementBase) As Boolean
        ' Only X is range-checked here. Y is left to IsPointinRectangle.
        If Point.X >= 0 And Point.X < m.NbrCols Then
            Return m.IsPointinRectangle(DefiningRectangle(m), Point)
        Else
            Return False
        End If
    End Function
#End Region

#Region "PixelList Functions"
    ''' <summary>
    ''' Rectangle corners are clamped into the image before scanning. Both loops run inclusively up
    ''' to the clamped Right and Bottom. TrisArray is indexed column first. The threshold is a
    ''' fraction of the maximum Y tristimulus value inside the clamped rectangle.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As Measurement, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Dim Rect As Rectangle = DefiningRectangle(m)
            Dim RectLeft As Integer = Math.Min(Math.Max(Rect.Left, 0), m.NbrCols - 1)
            Dim RectTop As Integer = Math.Min(Math.Max(Rect.Top, 0), m.NbrRows - 1)
            Dim RectRight As Integer = Math.Min(Math.Max(Rect.Right, 0), m.NbrCols - 1)
            Dim RectBottom As Integer = Math.Min(Math.Max(Rect.Bottom, 0), m.NbrRows - 1)
            Rect.Location = New Point(RectLeft, RectTop)
            Rect.Size = New Size(RectRight - RectLeft, RectBottom - RectTop)
            Dim TrisArray(,) As Int16 = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
            Dim Max As Int16
            Dim MaxX As Int16
            Dim TH As Int16
            Max = UnSafe.GetMaxValue(TrisArray, Rect, MaxX)
            ' Example: Max 2000, Threshold 0.5 gives TH 1000. Floor keeps pixels at or above 1000,
            ' and any other type keeps those below. CShort throws OverflowException when
            ' Max*Threshold exceeds the Int16 range, for example when Threshold is above 1 and Max
            ' is large.
            TH = CShort(Max * Threshold)
            Dim ThePointsList As List(Of Point) = New List(Of Point)()
            If ThresholdType = ImageProcess.ThresholdType.Floor Then
                For RectY As Integer = RectTop To RectBottom
                    For RectX As Integer = RectLeft To RectRight
                        If TrisArray(RectX, RectY) >= TH Then
                            ThePointsList.Add(New Point(RectX, RectY))
                        End If
                    Next
                Next
            Else
                For RectY As Integer = RectTop To RectBottom
                    For RectX As Integer = RectLeft To RectRight
                        If TrisArray(RectX, RectY) < TH Then
                            ThePointsList.Add(New Point(RectX, RectY))
                        End If
                    Next
                Next
            End If
            Return ThePointsList
        End Get
    End Property
    ''' <summary>
    ''' Single-valued counterpart of the Int16 version. TH is not rounded, so there is no Int16
    ''' overflow, and the comparisons run on the raw floating-point values.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As MeasurementF, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Dim Rect As Rectangle = DefiningRectangle(m)
            Dim RectLeft As Integer = Math.Min(Math.Max(Rect.Left, 0), m.NbrCols - 1)
            Dim RectTop As Integer = Math.Min(Math.Max(Rect.Top, 0), m.NbrRows - 1)
            Dim RectRight As Integer = Math.Min(Math.Max(Rect.Right, 0), m.NbrCols - 1)
            Dim RectBottom As Integer = Math.Min(Math.Max(Rect.Bottom, 0), m.NbrRows - 1)
            Rect.Location = New Point(RectLeft, RectTop)
            Rect.Size = New Size(RectRight - RectLeft, RectBottom - RectTop)
            Dim TrisArray(,) As Single = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
            Dim Max As Single
            Dim MaxX As Single
            Dim TH As Single
            Max = UnSafe.GetMaxValue(TrisArray, Rect, MaxX)
            TH = Max * Threshold
            Dim ThePointsList As List(Of Point) = New List(Of Point)()
            If ThresholdType = ImageProcess.ThresholdType.Floor Then
                For RectY As Integer = RectTop To RectBottom
                    For RectX As Integer = RectLeft To RectRight
                        If TrisArray(RectX, RectY) >= TH Then
                            ThePointsList.Add(New Point(RectX, RectY))
                        End If
                    Next
                Next
            Else
                For RectY As Integer = RectTop To RectBottom
                    For RectX As Integer = RectLeft To RectRight
                        If TrisArray(RectX, RectY) < TH Then
                            ThePointsList.Add(New Point(RectX, RectY))
                        End If
                    Next
                Next
            End If
            Return ThePointsList
        End Get
    End Property
#End Region

End Class
