''' <summary>
''' Represents a polygonal region of interest on a measurement image, with its vertices stored as
''' offsets from mLocation in the region's distance scale. PolyPoints turns those offsets into image
''' pixel coordinates, and every colour, sum, extreme, deviation and inside query passes them to
''' polygon routines on the MeasurementBase. The colour and thresholded-colour queries first apply
''' the transform mT when one is set. Draw maps the same offsets to display coordinates, outlines
''' and optionally fills the polygon, then writes labels beside the first drawn point. PixelList and
''' EdgePixelList rasterise the pixel vertices themselves, row by row, and FindClosestEdgeLocation
''' searches the edge list; several routines treat the last vertex as a repeat of the first, which
''' the list constructor ensures.
''' </summary>
Public Class ROIPolygon
    Inherits RegionOfInterest

    ''' <summary>
    ''' Vertices as offsets from mLocation in the region's distance scale, with their names.
    ''' mCenterPixel is the offset of the centre from mLocation.
    ''' </summary>
    Private mPoints() As PointF
    Private mPointNames() As String
    Private mCenterPixel As PointF

    ''' <summary>
    ''' Starts as a one-point polygon at offset (0,0) in pixels. That single point equals itself, so
    ''' closure checks such as GetColor's treat it as closed, while Draw, which needs an upper bound
    ''' above zero, draws nothing.
    ''' </summary>
    Public Sub New()

        MyBase.New(DistanceScaleType.Pixels)

        ReDim mPoints(0)
        ReDim mPointNames(0)

    End Sub

    ''' <summary>
    ''' A polygon through Points, offsets from its centre in DistanceScale (so Center places the
    ''' polygon); it is closed by repeating the first point when the last differs. The vertices get
    ''' empty names.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Points As List(Of PointF))
        MyBase.New(DistanceScale)
        ' The caller's list is copied, so later changes to Points do not alter this polygon.
        Dim Vertices As New List(Of PointF)(Points)
        ' Closing example: three points A, B, C become A, B, C, A, four entries with upper bound
        ' 3. A list that already ends at its first point is left as is, so no second closing copy
        ' is added; the comparison is exact.
        If Vertices.Count > 0 AndAlso Vertices(Vertices.Count - 1) <> Vertices(0) Then Vertices.Add(Vertices(0))
        ' An empty list yields the single point (0,0), so mPoints(0) and GetUpperBound stay valid
        ' for the members that index them.
        If Vertices.Count = 0 Then Vertices.Add(New PointF(0, 0))
        mPoints = Vertices.ToArray
        ' There is one name slot per stored vertex, including the closing copy, and each is set to
        ' an empty string.
        ReDim mPointNames(mPoints.GetUpperBound(0))
        For i As Integer = 0 To mPointNames.GetUpperBound(0)
            mPointNames(i) = ""
        Next
    End Sub

    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get

        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get

        End Get
    End Property

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As System.Drawing.Rectangle
        Get

            Dim Top As Integer
            Dim Left As Integer
            Dim Bottom As Integer
            Dim Right As Integer
            Dim PolyPointsRect As Point()
            Dim Rect As System.Drawing.Rectangle
            Dim I As Integer

            PolyPointsRect = PolyPoints(m)

            ' PolyPoints returns one entry per stored vertex, closing copy included, so fewer than
            ' four entries means fewer than three distinct corners; the property then leaves
            ' without a value and returns an empty Rectangle.
            If PolyPointsRect.Length < 4 Then
                Exit Property
            End If

            Left = Integer.MaxValue
            Right = Integer.MinValue
            Top = Integer.MaxValue
            Bottom = Integer.MinValue
            ' The loop stops one short of the upper bound because the last entry repeats the
            ' first.
            For I = 0 To PolyPointsRect.GetUpperBound(0) - 1
                If PolyPointsRect(I).X > Right Then Right = PolyPointsRect(I).X
                If PolyPointsRect(I).X < Left Then Left = PolyPointsRect(I).X
                If PolyPointsRect(I).Y > Bottom Then Bottom = PolyPointsRect(I).Y
                If PolyPointsRect(I).Y < Top Then Top = PolyPointsRect(I).Y
            Next I

            ' Each edge is clamped into the image, 0 to NbrCols-1 for columns and 0 to NbrRows-1
            ' for rows, so a polygon reaching past the image yields only the overlapping box. One
            ' lying wholly outside collapses to a zero-width or zero-height box on the border.
            Left = Math.Max(Left, 0)
            Left = Math.Min(Left, m.NbrCols - 1)
            Right = Math.Max(Right, 0)
            Right = Math.Min(Right, m.NbrCols - 1)
            Top = Math.Max(Top, 0)
            Top = Math.Min(Top, m.NbrRows - 1)
            Bottom = Math.Max(Bottom, 0)
            Bottom = Math.Min(Bottom, m.NbrRows - 1)

            ' Width and height are plain differences, so vertices spanning columns 10 to 20 give
            ' Left 10 and width 10.
            Rect = New System.Drawing.Rectangle(Left, Top, Right - Left, Bottom - Top)

            Return (Rect)


        End Get
    End Property

    ''' <summary>
    ''' mCenterPixel is private and is only ever copied by Clone within this class, so it stays at
    ''' its zero default and Center reads and writes mLocation itself.
    ''' </summary>
    Public Overrides Property Center(ByVal m As MeasurementBase) As System.Drawing.PointF
        Get
            Dim ScaleFactor As PointF

            ScaleFactor = FriendFunctions.GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            ' In the physical scale the Y offset is subtracted rather than added, so the offset's
            ' Y runs opposite to location Y. In the other scales mCenterPixel is added unscaled.
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                Return New PointF(mLocation.X + mCenterPixel.X / ScaleFactor.X, mLocation.Y - mCenterPixel.Y / ScaleFactor.Y)
            Else
                Return New PointF(mLocation.X + mCenterPixel.X, mLocation.Y + mCenterPixel.Y)
            End If
        End Get
        Set(value As PointF)
            Dim ScaleFactor As PointF

            ScaleFactor = FriendFunctions.GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            ' For the physical scale, Set inverts Get: X subtracts the scaled offset and Y adds it
            ' back, so writing a point and reading it returns the same point.
            mLocation.X = value.X - mCenterPixel.X / ScaleFactor.X
            If mLocationDistanceScale = DistanceScaleType.Physical Then
                mLocation.Y = value.Y + mCenterPixel.Y / ScaleFactor.Y
            Else
                mLocation.Y = value.Y - mCenterPixel.Y / ScaleFactor.Y
            End If
        End Set
    End Property

    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        ' Only a closed vertex list, with its last point equal to the first, is measured; an open
        ' one returns a new, default CIEColor. With mT set, the pixel vertices go through
        ' TransformPolyPoints before the colour lookup.
        If mPoints(0) = mPoints(mPoints.GetUpperBound(0)) Then
            If mT Is Nothing Then
                Return m.GetColorInPolygon(PolyPoints(m))
            Else
                Return m.GetColorInPolygon(TransformPolyPoints(m, PolyPoints(m)))
            End If
        Else
            Return New CIEColor
        End If
    End Function

    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        ' Unlike GetColor, this neither checks closure nor applies mT. The untransformed pixel
        ' vertices go straight to GetPixelSumInPolygon, with PixelCount passed on by reference.
        Return m.GetPixelSumInPolygon(PolyPoints(m), PixelCount)
    End Function

    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        ' Calls the same routine with the same arguments as GetPixelSum, so both give the same
        ' result for the same measurement.
        Return m.GetPixelSumInPolygon(PolyPoints(m), PixelCount)

    End Function

    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        ' Delegates with the untransformed pixel vertices; VDSize and the threshold settings pass
        ' through unchanged.
        m.GetMaxMinInPolygon(PolyPoints(m), VDSize, MaxValue, MinValue, ThresholdType, ThresholdValue)
    End Sub

    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
        m.GetStdDevInPolygon(PolyPoints(m), VDSize, StdDevValue, StdDevVDList, ThresholdType, ThresholdValue)
    End Sub

    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        ' Closure and transform are handled as in GetColor, so an open vertex list yields a
        ' default CIEColor.
        If mPoints(0) = mPoints(mPoints.GetUpperBound(0)) Then
            If mT Is Nothing Then
                Return m.GetThresholdedColorInPolygon(PolyPoints(m), Threshold, Absolute)
            Else
                Return m.GetThresholdedColorInPolygon(TransformPolyPoints(m, PolyPoints(m)), Threshold, Absolute)
            End If
        Else
            Return New CIEColor
        End If
    End Function

    Public Function GetCharacterColor(ByVal m As MeasurementBase, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

        ' Passes the untransformed pixel vertices, with no closure check.
        Return m.GetCharacterColorInPolygon(PolyPoints(m), Threshold, AreaM2)

    End Function

    Public Function PointNames() As String()
        ' Returns the field array itself, not a copy, so a caller writing into it renames this
        ' polygon's vertices.
        PointNames = mPointNames
    End Function

    ''' <summary>
    ''' The vertices in image pixels: each offset in mPoints is scaled from the region's distance
    ''' scale and added to the pixel location of mLocation, as Draw places them on the screen.
    ''' </summary>
    Public Function PolyPoints(ByVal m As MeasurementBase) As System.Drawing.Point()
        ' Offsets use the region scale and unit, while the origin comes from GetCCDLocationF
        ' applied to mLocation.
        Dim ScaleFactor As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        Dim Origin As PointF = GetCCDLocationF(m, mLocation)
        ' There is one output point per stored vertex, closing copy included, so callers receive a
        ' closed ring whenever mPoints is closed.
        Dim Points(mPoints.GetUpperBound(0)) As Point
        For i As Integer = 0 To mPoints.GetUpperBound(0)
            ' CInt rounds to the nearest integer, with halves to even. Origin (100, 50), offset
            ' (2.5, -1) and factor (2, 2) give (105, 48); a sum of 104.5 would round to 104.
            Points(i) = New Point(CInt(Origin.X + mPoints(i).X * ScaleFactor.X), CInt(Origin.Y + mPoints(i).Y * ScaleFactor.Y))
        Next
        Return Points
    End Function

    Private Function TransformPolyPoints(ByVal m As MeasurementBase, ByRef PolyPoints As Point()) As Point()
        Return TransformPixelPoints(m, PolyPoints)
    End Function

    ''' <summary>
    ''' Converts Location to image pixels according to mRegionDistanceScale. For a scale outside the
    ''' three cases, the function returns its default PointF, (0,0).
    ''' </summary>
    Private Function GetRegionCCDLocationF(ByVal m As MeasurementBase, ByVal Location As PointF) As PointF
        Dim PhysicalLocation As PointF

        Dim Ratio As Single
        Select Case mRegionDistanceScale
            Case DistanceScaleType.Physical
                ' Physical coordinates are rescaled by the ratio of the conversion factors for
                ' m.DistanceUnit and mLocationDistanceUnit before PhysicalToPixel receives them.
                Ratio = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mLocationDistanceUnit)
                PhysicalLocation = New PointF(Location.X * Ratio, Location.Y * Ratio)
                GetRegionCCDLocationF = m.PhysicalToPixel(PhysicalLocation)
            Case DistanceScaleType.Pixels
                GetRegionCCDLocationF = Location
            Case DistanceScaleType.Relative
                GetRegionCCDLocationF = m.RelativeToPixel(Location)
        End Select

    End Function

    Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As MeasurementBase) As Boolean
        ' Only the column is range-checked here, so a point with X outside 0 to NbrCols-1 is
        ' rejected before any polygon test. The polygon test itself runs only on a closed vertex
        ' list.
        If Point.X >= 0 And Point.X < m.NbrCols Then
            If mPoints(0) = mPoints(mPoints.GetUpperBound(0)) Then
                Return m.IsPointinPolygon(PolyPoints(m), Point)
            Else

            End If
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Pen As System.Drawing.Pen, ByVal ViewRect As System.Drawing.Rectangle, ByVal Scale As System.Drawing.PointF, ByVal m As MeasurementBase)

        Dim PVertexOrigin As Drawing.Point
        Dim DrawLabelLocation As Point
        Dim NoLabelLocation As Drawing.Point
        Dim p1 As Drawing.Point
        Dim p2 As Drawing.Point
        Dim ScaleFactor As PointF
        Dim PolyPointsF() As Drawing.PointF
        ScaleFactor = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
        ' PVertexOrigin is mLocation in display pixels. Each vertex is drawn at that origin plus
        ' its offset times the scale factor, times Scale.
        PVertexOrigin = CType(ImagePixelToDisplayPixelF(GetCCDLocationF(m, mLocation), ViewRect, Scale), Point)
        ' At least two stored points are needed, so the one-point polygon from the default
        ' constructor is neither drawn nor labelled.
        If mPoints.GetUpperBound(0) > 0 Then
            If mT Is Nothing Then
                ' PolyPointsF holds one point per edge, skipping the closing copy, for the fill
                ' below.
                ReDim PolyPointsF(mPoints.GetUpperBound(0) - 1)
                Dim i As Integer
                For i = 0 To mPoints.GetUpperBound(0) - 1
                    ' Display point example: origin (200, 100), Scale (2, 2), offset (3, -4) and
                    ' factor (1, 1) give (206, 92). The Point constructor narrows the Single
                    ' values by rounding.
                    p1 = New Point(PVertexOrigin.X + Scale.X * mPoints(i).X * ScaleFactor.X, PVertexOrigin.Y + Scale.Y * mPoints(i).Y * ScaleFactor.Y)
                    If i = 0 Then
                        DrawLabelLocation = p1
                    End If
                    ' Edge i runs from vertex i to vertex i+1, so the last pass draws the edge
                    ' into the closing copy.
                    p2 = New Point(PVertexOrigin.X + Scale.X * mPoints(i + 1).X * ScaleFactor.X, PVertexOrigin.Y + Scale.Y * mPoints(i + 1).Y * ScaleFactor.Y)
                    g.DrawLine(Pen, p1, p2)
                    PolyPointsF(i) = CType(p1, PointF)
                Next i
            Else

                Dim p3 As PointF
                Dim p4 As PointF
                Dim PtF1 As PointF
                Dim ScreenLoc As PointF
                ' With a transform, the vertices are taken in image pixels from PolyPoints and
                ' each one is transformed on its own.
                Dim vertices As Point() = PolyPoints(m)
                ReDim PolyPointsF(vertices.GetUpperBound(0) - 1)
                Dim I As Integer
                ' The chain starts at mLocation in image pixels rather than at vertices(0). This
                ' transformed point becomes the first fill point, the label anchor and, as p4, the
                ' end of the final edge.
                p3 = GetCCDLocationF(m, mLocation)
                Dim v As New Vector(p3)
                ' Image pixels are turned into centred coordinates before mT: the column becomes
                ' its offset from CenterCol times ScaleFactorCol, and the row is measured upward
                ' from CenterRow times ScaleFactorRow. For example, CenterCol 320, ScaleFactorCol
                ' 0.01 and column 420 give 1.0.
                v.C(0) = (v.C(0) - m.CenterCol) * m.ScaleFactorCol
                v.C(1) = (m.CenterRow - v.C(1)) * m.ScaleFactorRow
                v.Transform(mT)
                ' The inverse mapping returns to image pixels, so with an identity mT column 420
                ' maps back to 420.
                v.C(0) = m.CenterCol + v.C(0) / m.ScaleFactorCol
                v.C(1) = m.CenterRow - v.C(1) / m.ScaleFactorRow
                ScreenLoc = ImagePixelToDisplayPixelF(New PointF(v.C(0), v.C(1)), ViewRect, Scale)
                p4 = New PointF(ScreenLoc.X, ScreenLoc.Y)
                PolyPointsF(0) = ScreenLoc
                DrawLabelLocation = New Point(ScreenLoc.X, ScreenLoc.Y)

                ' Runs from the second vertex to the one before the closing copy, drawing each
                ' edge from the previous display point.
                For I = 1 To vertices.GetUpperBound(0) - 1
                    v = New Vector(CType(vertices(I), PointF))
                    v.C(0) = (v.C(0) - m.CenterCol) * m.ScaleFactorCol
                    v.C(1) = (m.CenterRow - v.C(1)) * m.ScaleFactorRow
                    v.Transform(mT)
                    v.C(0) = m.CenterCol + v.C(0) / m.ScaleFactorCol
                    v.C(1) = m.CenterRow - v.C(1) / m.ScaleFactorRow
                    PtF1 = ImagePixelToDisplayPixelF(New PointF(v.C(0), v.C(1)), ViewRect, Scale)
                    PolyPointsF(I) = PtF1
                    g.DrawLine(Pen, ScreenLoc, PtF1)
                    ScreenLoc = PtF1
                Next I
                ' Closes the outline back to the first display point.
                g.DrawLine(Pen, ScreenLoc, p4)

            End If
            ' Fills only with a non-transparent brush and at least three points. Winding mode also
            ' fills areas that a self-crossing outline encloses more than once.
            If BackgroundBrush IsNot System.Drawing.Brushes.Transparent AndAlso PolyPointsF IsNot Nothing AndAlso PolyPointsF.Length > 2 Then
                g.FillPolygon(BackgroundBrush, PolyPointsF, Drawing2D.FillMode.Winding)
            End If

            Dim LabelX As Single
            Dim LabelY As Single
            ' By default the label sits 5 display pixels right of and below the first drawn point.
            LabelX = DrawLabelLocation.X + 5
            LabelY = DrawLabelLocation.Y + 5
            If mLabel IsNot Nothing Then
                ' A LabelLocation equal to the default Point (0,0) counts as unset. Any other
                ' value, given in image pixels, is mapped to display pixels and used without the
                ' 5-pixel offset.
                If mLabel.LabelLocation <> NoLabelLocation Then
                    DrawLabelLocation = ImagePixelToDisplayPixelF(mLabel.LabelLocation, ViewRect, Scale)
                    LabelX = DrawLabelLocation.X
                    LabelY = DrawLabelLocation.Y
                End If

                Using LabelBrush As New SolidBrush(mLabel.LabelColor)
                    g.DrawString(mLabel.Label, mLabel.LabelFont, LabelBrush, LabelX, LabelY)
                End Using
                ' Each text line advances LabelY by 11 display pixels, so the list entries stack
                ' below the main label.
                LabelY += 11.0
            End If

            ' The list is drawn only when its first entry exists. Entries are placed at
            ' DrawLabelLocation.X, which by default lacks the 5-pixel offset of the main label.
            If mLabelList IsNot Nothing AndAlso
                    mLabelList.GetUpperBound(0) >= 0 AndAlso
                    mLabelList(0) IsNot Nothing Then
                For Each LabelItem In mLabelList
                    ' A 10-point Arial font and a brush are created and disposed for each entry.
                    Using LabelItemFont As New Font("Arial", 10), LabelItemBrush As New SolidBrush(LabelItem.LabelColor)
                        g.DrawString(LabelItem.Label, LabelItemFont, LabelItemBrush, DrawLabelLocation.X, LabelY)
                    End Using
                    LabelY += 11.0
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works like GetRegionCCDLocationF with the roles swapped: it switches on
    ''' mLocationDistanceScale and rescales by mRegionDistanceUnit. An unmatched scale returns
    ''' (0,0).
    ''' </summary>
    Private Function GetVertexCCDLocationF(ByVal m As MeasurementBase, ByVal Location As PointF) As PointF
        Dim PhysicalLocation As PointF
        Dim Ratio As Single
        Select Case mLocationDistanceScale
            Case DistanceScaleType.Physical
                Ratio = UOM.GetDistanceConversionFactor(m.DistanceUnit) / UOM.GetDistanceConversionFactor(mRegionDistanceUnit)
                PhysicalLocation = New PointF(Location.X * Ratio, Location.Y * Ratio)
                GetVertexCCDLocationF = m.PhysicalToPixel(PhysicalLocation)
            Case DistanceScaleType.Pixels
                GetVertexCCDLocationF = Location
            Case DistanceScaleType.Relative
                GetVertexCCDLocationF = m.RelativeToPixel(Location)
        End Select

    End Function

    Public Property PointVals() As Drawing.PointF()
        Get
            ' Get returns a new array, so editing it leaves mPoints unchanged.
            Dim Vals(mPoints.GetUpperBound(0)) As Drawing.PointF
            Dim I As Integer
            Dim v As PointF
            I = 0
            For Each v In mPoints
                ' Each value passes through Point, so coordinates come back rounded to whole
                ' numbers with halves to even: 2.6 becomes 3 and 2.5 becomes 2.
                Vals(I) = CType(New Point(v.X, v.Y), PointF)
                I += 1
            Next
            Return Vals
        End Get
        Set(ValueList() As Drawing.PointF)
            ' Set stores the rounded values as given. It neither adds a closing point nor resizes
            ' mPointNames, so names and vertices can differ in count.
            ReDim mPoints(ValueList.GetUpperBound(0))
            Dim I As Integer = 0
            For Each v In ValueList
                mPoints(I) = CType(New Point(v.X, v.Y), PointF)
                I += 1
            Next
        End Set
    End Property

    Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
        ' Starts from the default one-point polygon, then resizes its vertex array to this
        ' polygon's length before copying.
        Dim ROI As New ROIPolygon
        ReDim ROI.mPoints(mPoints.GetUpperBound(0))
        If includeLabels Then
            ' Base members are copied with or without the labels, as includeLabels asks.
            CloneBaseMembers(ROI, Me)
        Else
            CloneBaseMembersWithoutLables(ROI, Me)
        End If

        ' Array.Copy copies the PointF structures and string references into the clone's own
        ' arrays, so later edits to either polygon's arrays stay separate.
        Array.Copy(mPoints, ROI.mPoints, mPoints.Length)
        ReDim ROI.mPointNames(mPointNames.GetUpperBound(0))
        Array.Copy(mPointNames, ROI.mPointNames, mPointNames.Length)

        ' mCenterPixel is copied so the clone reports the same Center.
        ROI.mCenterPixel = mCenterPixel
        Return ROI
    End Function

    ''' <summary>
    ''' Lists the image pixels inside the polygon whose Y tristimulus value passes a threshold
    ''' relative to the polygon's maximum. It scans one image row at a time and fills between the
    ''' sorted edge crossings.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Dim I As Integer
            Dim nbr_pts As Integer
            Dim y_ints(0) As Integer
            Dim xint As Integer
            Dim y As Integer
            Dim y_min As Integer
            Dim y_max As Integer
            Dim x_min As Integer
            Dim x_max As Integer
            Dim seg_cnt As Integer
            Dim prev_y As Integer
            Dim p1 As Point
            Dim p2 As Point
            Dim PolyPointsThre() As Point
            Dim CIEYVal As Long
            Dim npts As Integer
            Dim Arr(,) As Short
            Dim area As Long
            Dim X As Integer
            Dim xmax As Integer
            Dim ymax As Integer
            Dim segType() As Integer
            Dim pType As Integer
            Dim EnclosedArea As Long
            Dim tempy As Single
            Dim tempArea As Single
            Dim tempEnclosedArea As Single
            Dim Value As Short
            Dim MaxValue As Short
            Dim ThSrc As Short
            Dim pt As Integer
            Dim col As Integer
            Dim PixelLocationList As New List(Of Point)

            PolyPointsThre = PolyPoints(m)
            ' Arr is indexed (column, row): its first bound limits columns and its second limits
            ' rows below.
            Arr = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
            EnclosedArea = 0
            CIEYVal = 0
            area = 0
            npts = PolyPointsThre.GetUpperBound(0)
            ' The crossing lists are 1-based, with index 0 unused. They start with one slot per
            ' edge plus one, and each horizontal edge grows both arrays by one because it adds two
            ' entries.
            ReDim y_ints(npts + 1), segType(npts + 1)
            tempy = 0
            tempArea = 0
            Value = 0
            MaxValue = 0
            tempEnclosedArea = 0
            MaxValue = FriendFunctions.GetMaxValueInPolygon(Arr, PolyPointsThre, ThSrc)
            ' The cut-off is Threshold times the largest Y inside the polygon, so a maximum of
            ' 1000 and Threshold 0.5 give ThSrc 500. Assigning the product to the Short rounds it.
            ThSrc = MaxValue * Threshold
            x_min = Integer.MaxValue
            x_max = Integer.MinValue
            y_min = Integer.MaxValue
            y_max = Integer.MinValue
            For I = 0 To PolyPointsThre.GetUpperBound(0) - 1
                If PolyPointsThre(I).X > x_max Then x_max = PolyPointsThre(I).X
                If PolyPointsThre(I).X < x_min Then x_min = PolyPointsThre(I).X
                If PolyPointsThre(I).Y > y_max Then y_max = PolyPointsThre(I).Y
                If PolyPointsThre(I).Y < y_min Then y_min = PolyPointsThre(I).Y
            Next I
            ' Rows and columns are clamped to the array, so rows outside the image are never
            ' scanned.
            x_min = Math.Max(x_min, 0)
            x_min = Math.Min(x_min, Arr.GetUpperBound(0))
            x_max = Math.Max(x_max, 0)
            x_max = Math.Min(x_max, Arr.GetUpperBound(0))
            y_min = Math.Max(y_min, 0)
            y_min = Math.Min(y_min, Arr.GetUpperBound(1))
            y_max = Math.Max(y_max, 0)
            y_max = Math.Min(y_max, Arr.GetUpperBound(1))

            For y = y_min To y_max
                seg_cnt = 0
                For I = 0 To PolyPointsThre.GetUpperBound(0) - 1
                    p1 = PolyPointsThre(I)
                    p2 = PolyPointsThre(I + 1)
                    nbr_pts = FriendFunctions.IntersectScanLine(y, p1, p2, xint)
                    If nbr_pts <> 0 Then
                        ' A result of -1 marks an edge lying along the row, so both end columns
                        ' are stored and tagged -1.
                        If nbr_pts = -1 Then
                            seg_cnt = seg_cnt + 1
                            y_ints(seg_cnt) = p1.X
                            segType(seg_cnt) = -1
                            ReDim Preserve y_ints(y_ints.GetUpperBound(0) + 1)
                            ReDim Preserve segType(segType.GetUpperBound(0) + 1)
                            seg_cnt = seg_cnt + 1
                            y_ints(seg_cnt) = p2.X
                            segType(seg_cnt) = -1
                        Else
                            seg_cnt = seg_cnt + 1
                            y_ints(seg_cnt) = xint
                            ' At a vertex, type 1 means the row meets the edge's larger-Y end and
                            ' type 2 its smaller-Y end; crossings away from the ends get type 0. A
                            ' vertex where the boundary passes straight through yields a 1 and a 2
                            ' at the same column, which sum to 3.
                            If y = p1.Y Then
                                If p1.Y > p2.Y Then
                                    segType(seg_cnt) = 1
                                Else
                                    segType(seg_cnt) = 2
                                End If
                            ElseIf y = p2.Y Then
                                If p2.Y > p1.Y Then
                                    segType(seg_cnt) = 1
                                Else
                                    segType(seg_cnt) = 2
                                End If
                            Else
                                segType(seg_cnt) = 0
                            End If
                        End If
                    End If
                Next I

                ' Insertion sort by column over entries 1 to seg_cnt, moving each type along with
                ' its column. tempy and tempArea only hold the entry being placed.
                For pt = 2 To seg_cnt
                    tempy = y_ints(pt)
                    tempArea = segType(pt)
                    prev_y = pt - 1
                    Do While prev_y > 0 And y_ints(prev_y) > tempy
                        y_ints(prev_y + 1) = y_ints(prev_y)
                        segType(prev_y + 1) = segType(prev_y)
                        prev_y = prev_y - 1
                    Loop
                    y_ints(prev_y + 1) = tempy
                    segType(prev_y + 1) = tempArea
                Next pt
                ' Crossings are used left to right in pairs that bound a filled span. pType holds
                ' how many entries remain from pt onward, starting at seg_cnt.
                pt = 1
                xmax = -1
                pType = seg_cnt
                Do While pt < seg_cnt
                    ' Example: sorted crossings at 10 and 20 with seg_cnt 2 give pType 2 and the
                    ' span 10 to 20. With three entries remaining, the span runs from the first to
                    ' the third.
                    If pType = 2 Then
                        X = y_ints(pt)
                        xmax = y_ints(pt + 1)
                    ElseIf pType = 3 Then
                        X = y_ints(pt)
                        xmax = y_ints(pt + 2)
                        pt = pt + 1
                    ElseIf pType = 4 Then
                        X = y_ints(pt)
                        xmax = y_ints(pt + 1)
                        ' And binds tighter than Xor. When exactly one condition holds (the first
                        ' two share a column as a pass-through vertex or horizontal end, or the
                        ' second shares the third's column), the span runs from the first crossing
                        ' to the fourth.
                        If X = xmax And (segType(pt) + segType(pt + 1) = 3 Or segType(pt) = -1 Or segType(pt + 1) = -1) Xor xmax = y_ints(pt + 2) Then
                            pt = pt + 2
                            xmax = y_ints(pt + 1)
                        End If
                    Else
                        X = y_ints(pt)
                        xmax = y_ints(pt + 1)
                        ' Two crossings at one column with types summing to 3 form a single
                        ' pass-through vertex. It is counted once: pt steps past it and the
                        ' following entry ends the span.
                        If X = xmax And (segType(pt) + segType(pt + 1)) = 3 Then
                            pt = pt + 1
                            xmax = y_ints(pt + 1)
                        ElseIf X = xmax And (segType(pt) = -1 Or segType(pt + 1) = -1) Then
                            Dim pValue As Integer = 0
                            If segType(pt) <> -1 Then pValue = segType(pt)
                            If segType(pt + 1) <> -1 Then pValue = segType(pt + 1)
                            pt = pt + 1
                            Do While segType(pt + 1) <> -1
                                pt = pt + 1
                            Loop
                            xmax = y_ints(pt + 1)
                            If xmax = y_ints(pt + 2) And segType(pt + 2) = pValue Then
                                pt = pt + 1
                                xmax = y_ints(pt + 1)
                            End If
                        End If
                        ' A span ending on a pass-through vertex absorbs the next entry when that
                        ' entry is at the same column and their types sum to 3.
                        If xmax = y_ints(pt + 2) Then
                            If segType(pt + 1) + segType(pt + 2) = 3 Then
                                pt = pt + 1
                                xmax = y_ints(pt + 1)
                            End If
                        End If
                        ' If the next entry still shares the end column, the next span starts at
                        ' that column, so xmax drops by one to keep the column from being listed
                        ' twice.
                        If xmax = y_ints(pt + 2) Then
                            If segType(pt + 1) + segType(pt + 2) <> 3 Then
                                xmax = xmax - 1
                            End If
                        End If
                    End If
                    ' Spans lying wholly left or right of the array are skipped, and the rest are
                    ' clipped to columns 0 through its upper bound.
                    If X <= Arr.GetUpperBound(0) And xmax >= 0 Then
                        If X < 0 Then X = 0
                        If xmax > Arr.GetUpperBound(0) Then xmax = Arr.GetUpperBound(0)

                        ' Floor keeps pixels at or above ThSrc; any other ThresholdType keeps
                        ' those below it. Pixels are appended row by row, left to right within
                        ' each span.
                        If ThresholdType = ImageProcess.ThresholdType.Floor Then
                            For col = X To xmax
                                If Arr(col, y) >= ThSrc Then PixelLocationList.Add(New Point(col, y))
                            Next
                        Else
                            For col = X To xmax
                                If Arr(col, y) < ThSrc Then PixelLocationList.Add(New Point(col, y))
                            Next
                        End If
                    End If

                    ' Moves past the pair just used and recounts the entries that remain.
                    pt = pt + 2
                    pType = seg_cnt - pt + 1
                Loop
            Next y

            Return PixelLocationList

        End Get
    End Property

    Public Overrides ReadOnly Property PixelList(ByVal m As MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            ' A MeasurementF is wrapped in a new Measurement, and the rows are scanned by the
            ' Measurement overload.
            Return PixelList(New Measurement(m, 0), Threshold, ThresholdType)
        End Get
    End Property

    ''' <summary>
    ''' Traces each edge of the pixel polygon as a run of pixels, one edge at a time, and appends
    ''' them all to one list.
    ''' </summary>
    Public ReadOnly Property EdgePixelList(ByVal m As Measurement) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Dim nbr_pts As Integer
            Dim y_min As Integer
            Dim y_max As Integer
            Dim x_min As Integer
            Dim x_max As Integer
            Dim xint As Integer
            Dim PVertexLast As Drawing.Point
            Dim P As Integer
            Dim Pmin As Integer
            Dim Pmax As Integer
            Dim y As Integer
            Dim y_last_seg As Integer
            Dim x As Integer
            Dim PVertex1 As Point
            Dim PVertex2 As Point
            Dim Vertices() As Point
            Dim y1 As Integer
            Dim y2 As Integer
            Dim PointObject As New List(Of Point)

            Vertices = PolyPoints(m)

            y_min = Integer.MaxValue
            y_max = Integer.MinValue
            x_min = Integer.MaxValue
            x_max = Integer.MinValue

            For I = 0 To Vertices.GetUpperBound(0) - 1
                If Vertices(I).X > x_max Then x_max = Vertices(I).X
                If Vertices(I).X < x_min Then x_min = Vertices(I).X
                If Vertices(I).Y > y_max Then y_max = Vertices(I).Y
                If Vertices(I).Y < y_min Then y_min = Vertices(I).Y
            Next I

            x_min = Math.Max(x_min, 0)
            x_min = Math.Min(x_min, m.NbrCols - 1)
            x_max = Math.Max(x_max, 0)
            x_max = Math.Min(x_max, m.NbrCols - 1)
            y_min = Math.Max(y_min, 0)
            y_min = Math.Min(y_min, m.NbrRows - 1)
            y_max = Math.Max(y_max, 0)
            y_max = Math.Min(y_max, m.NbrRows - 1)

            For P = 0 To Vertices.GetUpperBound(0) - 1
                PVertexLast = Vertices(P)
                ' Endpoints are ordered so that PVertex1 has the smaller row, which lets the row
                ' loop run upward.
                If Vertices(P + 1).Y < PVertexLast.Y Then
                    PVertex1 = Vertices(P + 1)
                    PVertex2 = Vertices(P)
                Else
                    PVertex1 = Vertices(P)
                    PVertex2 = Vertices(P + 1)
                End If
                ' y_last_seg holds the crossing column of the previous row on this edge, with -1
                ' meaning none yet. A previous crossing at a negative column is therefore also
                ' treated as none.
                y_last_seg = -1
                For y = PVertex1.Y To PVertex2.Y
                    nbr_pts = FriendFunctions.IntersectScanLine(y, PVertex1, PVertex2, xint)
                    If nbr_pts <> 0 Then
                        ' An edge lying along the row contributes every column between its two
                        ' ends.
                        If nbr_pts = -1 Then
                            If PVertex1.X < PVertex2.X Then
                                Pmin = PVertex1.X
                                Pmax = PVertex2.X
                            Else
                                Pmin = PVertex2.X
                                Pmax = PVertex1.X
                            End If
                            For x = Pmin To Pmax
                                PointObject.Add(New Point(x, y))
                            Next
                        Else
                            PointObject.Add(New Point(xint, y))

                            ' Columns between this row's crossing and the previous row's are
                            ' filled in, so a shallow edge that moves several columns per row
                            ' still gives a connected trace. For example, crossings at 10 and then
                            ' 14 add columns 10 to 14 on the second row.
                            If y_last_seg >= 0 Then
                                y1 = Math.Min(xint, y_last_seg)
                                y2 = Math.Max(xint, y_last_seg)

                                For x = y1 To y2
                                    PointObject.Add(New Point(x, y))
                                Next x
                            End If
                        End If
                        y_last_seg = xint
                    End If
                Next y
                ' Drops the last point added for this edge, which lies on the edge's last row.
                PointObject.RemoveAt(PointObject.Count - 1)
            Next P

            Return PointObject
        End Get
    End Property

    ''' <summary>
    ''' Searches EdgePixelList by squared distance, which ranks points as the true distance does
    ''' without a square root. Because the comparison is strict, the first of several equally near
    ''' points wins: from (0,0), both (3,4) and (5,0) are at 25 and the earlier one is kept. An
    ''' empty list returns the default Point (0,0).
    ''' </summary>
    Public Function FindClosestEdgeLocation(ByVal m As Measurement, ByVal InputLocation As Drawing.Point) As Point
        Dim RadiusSquared As Integer
        Dim DistanceSquared As Integer
        Dim RadA As Integer
        Dim ptClose As Point
        Dim RadB As Integer
        Dim PointList As List(Of Point)
        Dim CloserPoint As Point

        PointList = EdgePixelList(m)
        RadiusSquared = Integer.MaxValue

        For Each CloserPoint In PointList
            RadA = CloserPoint.X - InputLocation.X
            RadB = CloserPoint.Y - InputLocation.Y
            DistanceSquared = RadA * RadA + RadB * RadB
            If DistanceSquared < RadiusSquared Then
                RadiusSquared = DistanceSquared
                ptClose = CloserPoint
            End If
        Next

        Return ptClose

    End Function

End Class
