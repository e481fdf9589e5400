' Models a line-shaped defect as a pixel rectangle (mRect) held together with a ROIRectangle that
' has the same extent in the measurement's physical units, plus an optional ROIPolygon that takes
' over drawing. The constructors and the Rect(m) setter convert pixels to physical units through
' the MeasurementBase. The plain Rect setter changes only the pixel copy, so code that edits one
' side must keep the other in step. Classification into dark or bright, vertical or horizontal
' lines comes from the sign of a local contrast and the width-to-height ratio; CalcLocalContrast
' and SetNeighborContrast both compare the line's colour with strips lying beside it. Merge joins
' two overlapping line defects into one clone that spans both, and SetNeighborContrast also turns
' its contrast into a JND value through ROIDefect.SetSEMU.
Imports System.Drawing


Partial Public Class ROILineDefect
    Inherits DefectBase
    ''' <summary>
    ''' Pixel-space extent of the line; CalcLocalContrast and SetDefectEnum read it directly, while
    ''' Merge and SetNeighborContrast instead read the pixel rectangle back from ROIRectangle.
    ''' </summary>
    Private mRect As Rectangle
    Private mSEMU As Single
    Private mOrientation As LineDefectOrientation
    ''' <summary>
    ''' Weighted percentage contrast against the side strips, and the JND derived from it; every
    ''' SetNeighborContrast call resets and rewrites both.
    ''' </summary>
    Private mNeighborContrast As Single
    Private mNeighborJND As Single
    ''' <summary>
    ''' Same extent in physical units; every constructor creates it first, because NewROILineDefect
    ''' and Rect(m) write straight into it.
    ''' </summary>
    Private mROIRectangle As ROIRectangle
    ''' <summary>
    ''' Optional outline; when it is set, Draw uses it instead of the rectangle. It stays Nothing
    ''' unless it is assigned through the property or copied by Clone.
    ''' </summary>
    Private mROIPolygon As ROIPolygon

    Public Sub New()
        mROIRectangle = New ROIRectangle
    End Sub
    Public Sub New(ByVal Rect As Rectangle, ByVal m As MeasurementBase)
        mROIRectangle = New ROIRectangle
        NewROILineDefect(Rect, m)
    End Sub
    ''' <summary>
    ''' Builds the line from a blob's pixel bounding box, then copies the blob's photometric values.
    ''' The extent is set and the local contrast copied before SetDefectEnum runs, because a copied
    ''' contrast of zero is recomputed from mRect and ROIRectangle.
    ''' </summary>
    Public Sub New(ByVal ROIDefect As ROIDefect, m As MeasurementBase)
        mROIRectangle = New ROIRectangle
        NewROILineDefect(ROIDefect.BoundingBoxPixels(m), m)
        mROIRectangle.PenColor = ROIDefect.PenColor
        Me.Label = ROIDefect.Label
        Me.PenColor = ROIDefect.PenColor
        mROIRectangle.Label = Me.Label
        mLocalContrast = ROIDefect.LocalContrast
        mDefectEnum = SetDefectEnum(m)
        ' The label text becomes the enum name, for example "DarkVertLine". An existing label
        ' keeps its colour and only its text changes; otherwise a new label is made in the blob's
        ' pen colour.
        If mDefectEnum <> DefectEnumBase.DefectEnum.Undefined Then
            If Me.Label IsNot Nothing Then
                Me.Label.Label = mDefectEnum.ToString()
            Else
                Me.Label = New ROILabel(mDefectEnum.ToString(), ROIDefect.PenColor.Color)
            End If
        End If
        mTristimulusType = ROIDefect.TristimulusType
        mNumPixels = ROIDefect.NumPixels
        mValue = ROIDefect.Value
        mAvgValue = ROIDefect.AvgValue
        mMaxValue = ROIDefect.MaxValue
        mCentroid = ROIDefect.Centroid
        mGeometricCenter = ROIDefect.GeometricCenter
        mGeometricCenterRelative = ROIDefect.GeometricCenterRelative
        mBoundingBoxMeters = ROIDefect.BoundingBoxMeters
    End Sub


    ''' <summary>
    ''' Takes Rect (pixels) as the line's extent; ROIRectangle gets the same extent in the
    ''' measurement's physical units.
    ''' </summary>
    Private Sub NewROILineDefect(ByVal Rect As Rectangle, ByVal m As MeasurementBase)
        ' The units are set first, so the location and size that Rect(m) converts carry the
        ' measurement's unit.
        mROIRectangle.DistanceScale = DistanceScaleType.Physical
        mROIRectangle.DistanceUnit = m.DistanceUnit
        mROIRectangle.LocationDistanceScale = DistanceScaleType.Physical
        mROIRectangle.LocationDistanceUnit = m.DistanceUnit
        Me.Rect(m) = Rect
    End Sub

    Public Enum LineDefectOrientation
        None
        Horizontal
        Vertical
        Oblique
    End Enum


    Public Property ROIRectangle() As ROIRectangle
        Get
            Return mROIRectangle
        End Get
        Set(ByVal Value As ROIRectangle)
            mROIRectangle = Value
        End Set
    End Property
    Public Property ROIPolygon() As ROIPolygon
        Get
            Return mROIPolygon
        End Get
        Set(ByVal Value As ROIPolygon)
            mROIPolygon = Value
        End Set
    End Property
    ''' <summary>
    ''' Changes only the pixel copy; use Rect(m) whenever ROIRectangle must follow.
    ''' </summary>
    Public Property Rect() As Rectangle
        Get
            Return mRect
        End Get
        Set(ByVal Value As Rectangle)
            mRect = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting through this overload also rewrites ROIRectangle's location, width and height from
    ''' the pixel values via m. The getter returns mRect whatever m is.
    ''' </summary>
    Public Property Rect(ByVal m As MeasurementBase) As Rectangle
        Get
            Return mRect
        End Get
        Set(ByVal Value As Rectangle)
            mRect = Value
            ROIRectangle.Location = m.PixelFToPhysical(mRect.Location)
            Dim Size As SizeF = m.PixelFToPhysical(mRect.Size)
            ROIRectangle.Width = Size.Width
            ROIRectangle.Height = Size.Height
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
    ''' <summary>
    ''' Cx is a contrast and Sx an area. The divisor 1.97 / Sx^0.33 + 0.72 shrinks as the area
    ''' grows, so the same contrast gives a larger value over a larger area. For Cx = 2, Sx = 1
    ''' gives 2 / 2.69 ≈ 0.74, and Sx = 1000 gives 2 / (0.20 + 0.72) ≈ 2.17. The sign of Cx is
    ''' dropped. Zero contrast or a non-positive area yields 0 without the formula being evaluated.
    ''' </summary>
    Public Sub SetSEMU(ByVal Cx As Single, ByVal Sx As Single)
        If Cx = 0 Or Sx <= 0 Then
            mSEMU = 0
        Else
            mSEMU = Math.Abs(Cx) / (1.97 / (Sx ^ 0.33) + 0.72)
        End If
    End Sub
    Public Property Orientation() As LineDefectOrientation
        Get
            Return mOrientation
        End Get
        Set(ByVal value As LineDefectOrientation)
            mOrientation = value
        End Set
    End Property
    ''' <summary>
    ''' Draws the polygon when one is present, otherwise the rectangle's defect outline, and in both
    ''' cases draws the icon on top afterwards.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        If mROIPolygon IsNot Nothing Then
            mROIPolygon.Draw(g, Pen, ViewRect, Scale, m)
        Else
            mROIRectangle.DrawDefect(g, Pen, ViewRect, Scale, m)
        End If
        DrawIcon(g, ViewRect, Scale, m)
    End Sub
    ''' <summary>
    ''' Returns Nothing when the two pixel rectangles, each read back from its ROIRectangle, do not
    ''' intersect. Otherwise it returns a clone of this defect that covers their union.
    ''' </summary>
    Public Function Merge(NewROILineDefect As ROILineDefect, m As Measurement) As ROILineDefect
        Dim R1, R2 As Rectangle
        R1 = NewROILineDefect.ROIRectangle.Rectangle(m)
        R2 = ROIRectangle.Rectangle(m)
        Dim Overlap As Boolean
        Overlap = Polygon.RectanglesIntersect(R1, R2)
        If Overlap = False Then
            Return Nothing
        End If

        ' Union bounding box: R1 = (10,0,5,100) and R2 = (12,50,5,100) give Left 10, Right 17, Top
        ' 0 and Bottom 150, so the merged rectangle is (10,0,7,150).
        Dim Xmin As Integer = Math.Min(R1.Left, R2.Left)
        Dim Xmax As Integer = Math.Max(R1.Right, R2.Right)
        Dim Ymin As Integer = Math.Min(R1.Top, R2.Top)
        Dim Ymax As Integer = Math.Max(R1.Bottom, R2.Bottom)

        Dim NewLoc As Point = New Point(Xmin, Ymin)
        Dim NewSize As Size = New Size(Xmax - Xmin, Ymax - Ymin)
        Dim NewLocP As PointF = m.PixelToPhysical(NewLoc)
        Dim NewSizeP As SizeF = m.PixelFToPhysical(NewSize)
        ' The clone carries this defect's state, and then both the physical ROIRectangle and the
        ' pixel Rect are overwritten. Rect goes through the plain property because ROIRectangle
        ' has already been updated by hand here.
        Dim MergedDefect As ROILineDefect = Me.Clone
        MergedDefect.ROIRectangle.DistanceUnit = m.DistanceUnit
        MergedDefect.ROIRectangle.LocationDistanceUnit = m.DistanceUnit
        MergedDefect.ROIRectangle.Location = NewLocP
        MergedDefect.ROIRectangle.Width = NewSizeP.Width
        MergedDefect.ROIRectangle.Height = NewSizeP.Height
        MergedDefect.Rect = New Rectangle(NewLoc, NewSize)
        ' Descriptions accumulate, so repeated merges yield comma-joined lists; parents with
        ' different tristimulus types give an Undefined type.
        MergedDefect.TestDescription = MergedDefect.TestDescription & ", " & NewROILineDefect.TestDescription
        MergedDefect.PatternDescription = MergedDefect.PatternDescription & ", " & NewROILineDefect.PatternDescription
        If NewROILineDefect.TristimulusType <> Me.TristimulusType Then
            MergedDefect.TristimulusType = SybeRioCS.TristimType.Undefined
        End If
        ' A block-defect partner supplies the classification, the pen colour and the label;
        ' otherwise this defect's own values, copied by Clone, stay. The label is rebuilt, not
        ' shared.
        If NewROILineDefect.IsBlockDefect Then
            MergedDefect.DefectEnum = NewROILineDefect.DefectEnum
            MergedDefect.PenColor = NewROILineDefect.PenColor.Clone
            If NewROILineDefect.Label IsNot Nothing Then
                MergedDefect.Label = New SybeRio.ROILabel(NewROILineDefect.Label.Label, NewROILineDefect.Label.LabelColor, NewROILineDefect.Label.LabelFont)
            End If
        End If
        Return MergedDefect
    End Function

    ''' <summary>
    ''' Classifies with two tests. The sign of mLocalContrast decides dark (negative) or bright
    ''' (zero or positive). The width/height ratio of mRect decides vertical (below 1) or horizontal
    ''' (1 or more), so a square counts as horizontal and a zero height, which leaves the ratio at
    ''' 0, counts as vertical. A 3x200 rectangle with contrast -4 gives a ratio of 0.015 and
    ''' DarkVertLine.
    ''' </summary>
    Private Function SetDefectEnum(m As MeasurementBase) As DefectEnumBase.DefectEnum
        ' A zero contrast is first recomputed on the Y channel, so mRect and ROIRectangle must
        ' already be set.
        If mLocalContrast = 0 Then
            mLocalContrast = CalcLocalContrast(m, MeasurementBase.TristimlusType.TrisY)
        End If
        Dim LineLengthRatio As Single = 0
        If Me.mRect.Height <> 0 Then
            LineLengthRatio = Math.Abs(CSng(Me.mRect.Width) / CSng(Me.mRect.Height))
        End If
        If mLocalContrast < 0 Then
            If LineLengthRatio < 1 Then
                Return DefectEnumBase.DefectEnum.DarkVertLine
            Else
                Return DefectEnumBase.DefectEnum.DarkHorizLine
            End If
        Else
            If LineLengthRatio < 1 Then
                Return DefectEnumBase.DefectEnum.BrightVertLine
            Else
                Return DefectEnumBase.DefectEnum.BrightHorizLine
            End If
        End If
    End Function


    Public Property NeighborContrast() As Single
        Get
            Return mNeighborContrast
        End Get
        Set(ByVal value As Single)
            mNeighborContrast = value
        End Set
    End Property
    Public Property NeighborJND() As Single
        Get
            Return mNeighborJND
        End Get
        Set(ByVal value As Single)
            mNeighborJND = value
        End Set
    End Property
    ''' <summary>
    ''' Both loop bounds are inclusive, so a W by H rectangle yields (W+1)*(H+1) points, row by row
    ''' from the top. A 3x2 rectangle at the origin gives 12 points, the last being (3,2).
    ''' </summary>
    Public Function GetPixelListInPixelUnits(m As MeasurementBase) As List(Of Point)
        Dim R As Rectangle = Me.ROIRectangle.Rectangle(m)
        Dim PixelList As List(Of Point) = New List(Of Point)
        For r1 As Integer = R.Top To R.Bottom
            For c As Integer = R.Left To R.Right
                PixelList.Add(New Point(c, r1))
            Next
        Next
        Return PixelList
    End Function
    ''' <summary>
    ''' Compares the line's mean luminance with strips on both sides across its short axis and
    ''' returns a weighted percentage contrast. It stores that contrast and a JND in the fields, and
    ''' hands the strips back through NeighborLines as labelled regions. NeighborJND and
    ''' NeighborLines are outputs only; any incoming values are replaced.
    ''' </summary>
    Public Function SetNeighborContrast(m As MeasurementBase, NeighborMaxSize As Single, ByRef NeighborJND As Single, _
                      ByRef NeighborLines As List(Of RegionOfInterest), MaxWeight As Single, MinWeight As Single, _
                      EdgeLineThickness As Integer) As Single

        mNeighborContrast = 0
        mNeighborJND = 0
        NeighborLines = New List(Of RegionOfInterest)
        ' Strips are at least one pixel thick.
        If NeighborMaxSize < 1 Then
            NeighborMaxSize = 1
        End If

        ' The defect's own rectangle is read back from ROIRectangle rather than taken from mRect.
        ' Orientation is chosen as in SetDefectEnum: a width/height ratio below 1, or a zero
        ' height, means vertical.
        Dim R0 As Rectangle = Me.ROIRectangle.Rectangle(m)
        Dim P0 As Single = m.GetColor(Me.ROIRectangle).Lv
        Dim LengthRatio As Single = 0
        If R0.Height <> 0 Then
            LengthRatio = R0.Width / R0.Height
        End If
        If LengthRatio < 1 Then
            ' Vertical Line Defect
            Dim LineLeft As ROILineDefect = Nothing
            Dim LineRight As ROILineDefect = Nothing
            ' Strip thickness is the requested size capped at the line's width and rounded by
            ' CInt.
            Dim LineMaxSize As Integer = CInt(Math.Min(NeighborMaxSize, R0.Width))
            Dim R1 As New Rectangle
            ' With room on the left, a full strip sits directly against the line. Near column 0 it
            ' shrinks to at most EdgeLineThickness columns and is clipped to the image: Left = 2
            ' and EdgeLineThickness = 5 give a strip that starts at column 0 and is two columns
            ' wide.
            If R0.Left - LineMaxSize >= 0 Then
                R1 = New Rectangle(R0.Left - LineMaxSize, R0.Top, LineMaxSize, R0.Height)
                LineLeft = New ROILineDefect(R1, m)
                LineLeft.PenColor = New Pen(Color.HotPink)
            Else
                R1 = New Rectangle(Math.Max(0, R0.Left - EdgeLineThickness), R0.Top, _
                                     Math.Min(EdgeLineThickness, R0.Left), R0.Height)
                LineLeft = New ROILineDefect(R1, m)
                LineLeft.PenColor = New Pen(Color.HotPink)
            End If
            Dim R2 As New Rectangle
            ' The right strip starts at R0.Right, the first column past the line. Near the last
            ' column it shrinks to whatever remains of EdgeLineThickness columns before NbrCols -
            ' 1.
            If R0.Right + LineMaxSize <= m.NbrCols - 1 Then
                R1 = New Rectangle(R0.Right, R0.Top, LineMaxSize, R0.Height)
                LineRight = New ROILineDefect(R1, m)
                LineRight.PenColor = New Pen(Color.Green)
            Else
                R1 = New Rectangle(R0.Right, R0.Top, _
                                    Math.Min(EdgeLineThickness, m.NbrCols - 1 - R0.Right), R0.Height)
                LineRight = New ROILineDefect(R1, m)
                LineRight.PenColor = New Pen(Color.Green)
            End If
            ' Each side's contrast is 100*(P0 - neighbour)/neighbour and stays 0 when the
            ' neighbour reads zero. The larger value, compared with its sign, gets MaxWeight. P0 =
            ' 90 with left 100 and right 80 gives PL = -10 and PR = 12.5; with weights 3 and 1 the
            ' result is (12.5*3 - 10*1)/4 = 6.875.
            If LineLeft IsNot Nothing And LineRight IsNot Nothing Then
                Dim PL As Single = 0
                Dim PR As Single = 0
                Dim DL As Single = 0
                Dim DR As Single = 0
                Dim PNB1 As Single = LineLeft.ROIRectangle.GetColor(m).Lv
                If PNB1 <> 0 Then
                    PL = 100 * (P0 - PNB1) / PNB1
                End If
                Dim PNB2 As Single = LineRight.RegionOfInterest.GetColor(m).Lv
                If PNB2 <> 0 Then
                    PR = 100 * (P0 - PNB2) / PNB2
                End If
                If PL > PR Then
                    DL = PL
                    DR = PR
                Else
                    DL = PR
                    DR = PL
                End If
                ' If the weights sum to zero, this Single division gives NaN or infinity instead
                ' of throwing.
                mNeighborContrast = (DL * MaxWeight + DR * MinWeight) / (MaxWeight + MinWeight)
                ' Each strip shows its own percentage to one decimal, for example "-10.0%", in its
                ' pen colour: pink for left or above, green for right or below.
                LineLeft.Label = New ROILabel(Format(Math.Round(PL, 1), "0.0") & "%", Color.HotPink)
                LineRight.Label = New ROILabel(Format(Math.Round(PR, 1), "0.0") & "%", Color.Green)
                NeighborLines.Add(LineLeft.RegionOfInterest)
                NeighborLines.Add(LineRight.RegionOfInterest)
            Else
                ' Single-side fallback: the plain percentage against whichever strip exists, with
                ' no weighting.
                If LineLeft IsNot Nothing Then
                    Dim PNB1 As Single = LineLeft.RegionOfInterest.GetColor(m).Lv

                    If PNB1 <> 0 Then
                        mNeighborContrast = 100 * (P0 - PNB1) / PNB1
                    End If
                    LineLeft.Label = New ROILabel(Format(Math.Round(mNeighborContrast, 1), "0.0") & "%", Color.HotPink)
                    NeighborLines.Add(LineLeft.RegionOfInterest)
                Else
                    If LineRight IsNot Nothing Then
                        Dim PNB1 As Single = LineRight.RegionOfInterest.GetColor(m).Lv
                        If PNB1 <> 0 Then
                            mNeighborContrast = 100 * (P0 - PNB1) / PNB1
                        End If
                        LineRight.Label = New ROILabel(Format(Math.Round(mNeighborContrast, 1), "0.0") & "%", Color.Green)
                        NeighborLines.Add(LineRight.RegionOfInterest)
                    End If
                End If
            End If

        Else
            ' Horizontal Line Defect
            Dim LineAbove As ROILineDefect = Nothing
            Dim LineBelow As ROILineDefect = Nothing
            ' Mirrors the vertical case on rows: strips above and below, thickness capped at the
            ' line's height, clipped against row 0 and NbrRows - 1.
            Dim LineMaxSize As Integer = CInt(Math.Min(NeighborMaxSize, R0.Height))
            Dim R1 As New Rectangle
            If R0.Top - LineMaxSize >= 0 Then
                R1 = New Rectangle(R0.Left, R0.Top - LineMaxSize, R0.Width, LineMaxSize)
                LineAbove = New ROILineDefect(R1, m)
                LineAbove.PenColor = New Pen(Color.HotPink)
            Else
                R1 = New Rectangle(R0.Left, Math.Max(R0.Top - EdgeLineThickness, 0), R0.Width, _
                                Math.Min(EdgeLineThickness, R0.Top))
                LineAbove = New ROILineDefect(R1, m)
                LineAbove.PenColor = New Pen(Color.HotPink)
            End If
            Dim R2 As New Rectangle
            If R0.Bottom + LineMaxSize <= m.NbrRows - 1 Then
                R1 = New Rectangle(R0.Left, R0.Bottom, R0.Width, LineMaxSize)
                LineBelow = New ROILineDefect(R1, m)
                LineBelow.PenColor = New Pen(Color.Green)
            Else
                R1 = New Rectangle(R0.Left, R0.Bottom, R0.Width, _
                    Math.Min(EdgeLineThickness, m.NbrRows - 1 - R0.Bottom))
                LineBelow = New ROILineDefect(R1, m)
                LineBelow.PenColor = New Pen(Color.Green)
            End If
            If LineAbove IsNot Nothing And LineBelow IsNot Nothing Then
                Dim PA As Single = 0
                Dim PB As Single = 0
                Dim DA As Single = 0
                Dim DB As Single = 0
                Dim PNB1 As Single = LineAbove.RegionOfInterest.GetColor(m).Lv
                If PNB1 <> 0 Then
                    PA = 100 * (P0 - PNB1) / PNB1
                End If
                Dim PNB2 As Single = LineBelow.RegionOfInterest.GetColor(m).Lv
                If PNB2 <> 0 Then
                    PB = 100 * (P0 - PNB2) / PNB2
                End If
                If PA > PB Then
                    DA = PA
                    DB = PB
                Else
                    DA = PB
                    DB = PA
                End If
                mNeighborContrast = (DA * MaxWeight + DB * MinWeight) / (MaxWeight + MinWeight)
                LineAbove.Label = New ROILabel(Format(Math.Round(PA, 1), "0.0") & "%", Color.HotPink)
                LineBelow.Label = New ROILabel(Format(Math.Round(PB, 1), "0.0") & "%", Color.Green)
                NeighborLines.Add(LineAbove.RegionOfInterest)
                NeighborLines.Add(LineBelow.RegionOfInterest)
            Else
                If LineAbove IsNot Nothing Then
                    Dim PNB1 As Single = LineAbove.RegionOfInterest.GetColor(m).Lv

                    If PNB1 <> 0 Then
                        mNeighborContrast = 100 * (P0 - PNB1) / PNB1
                    End If
                    LineAbove.Label = New ROILabel(Format(Math.Round(mNeighborContrast, 1), "0.0") & "%", Color.HotPink)
                    NeighborLines.Add(LineAbove.RegionOfInterest)
                Else
                    If LineBelow IsNot Nothing Then
                        Dim PNB1 As Single = LineBelow.RegionOfInterest.GetColor(m).Lv
                        If PNB1 <> 0 Then
                            mNeighborContrast = 100 * (P0 - PNB1) / PNB1
                        End If
                        LineBelow.Label = New ROILabel(Format(Math.Round(mNeighborContrast, 1), "0.0") & "%", Color.Green)
                        NeighborLines.Add(LineBelow.RegionOfInterest)
                    End If
                End If
            End If

        End If
        ' The JND area is that of the defect itself, not of the strips. It is (W+1)*(H+1) pixels
        ' times both per-pixel scale factors, multiplied by 1000 twice; a 2x100 rectangle with
        ' both factors at 0.0001 gives 303 * 1e-8 * 1e6 = 3.03.
        Dim NeighborArea As Single = (R0.Width + 1) * (R0.Height + 1) * _
                                    m.ScaleFactorCol * m.ScaleFactorRow * 1000 * 1000
        ' A temporary ROIDefect computes the JND with its own SetSEMU; the result goes into both
        ' the field and the ByRef argument.
        Dim ROID As New ROIDefect
        ROID.SetSEMU(mNeighborContrast, NeighborArea)
        mNeighborJND = ROID.SEMU
        NeighborJND = mNeighborJND
        Return mNeighborContrast

    End Function
    ''' <summary>
    ''' Percentage contrast of the line against strips of the same thickness on either side, on the
    ''' chosen channel: X, Lv for Y, or Z. It works on mRect, not on ROIRectangle's read-back
    ''' rectangle. Any other channel value leaves both readings at 0 and returns 0.
    ''' </summary>
    Public Overrides Function CalcLocalContrast(ByVal m As MeasurementBase, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single
        Dim LengthRatio As Single = 0
        If Me.mRect.Height <> 0 Then
            LengthRatio = Math.Abs(CSng(Me.mRect.Width) / CSng(Me.mRect.Height))
        End If
        Dim PN As Single
        Dim P As Single
        Select Case TristimlusType
            Case MeasurementBase.TristimlusType.TrisX
                P = Me.ROIRectangle.GetColor(m).X
            Case MeasurementBase.TristimlusType.TrisY
                P = Me.ROIRectangle.GetColor(m).Lv
            Case MeasurementBase.TristimlusType.TrisZ
                P = Me.ROIRectangle.GetColor(m).Z
        End Select

        ' Strips are as wide as the line and clipped at the image edges. A strip narrower than two
        ' columns is dropped, so a line one column wide gets neither strip.
        If LengthRatio < 1 Then
            ' Vertical Line Defect
            Dim LineLeft As ROIRectangle = Nothing
            Dim LineRight As ROIRectangle = Nothing
            ' A 4-column line at Left = 2 gets a left strip that starts at column 0 and is 2
            ' columns wide.
            Dim R1 As New Rectangle(Math.Max(mRect.Left - mRect.Width, 0), mRect.Top, Math.Min(mRect.Width, mRect.Left), mRect.Height)
            If R1.Width > 1 Then
                LineLeft = New ROIRectangle(R1)
            End If
            Dim R2 As New Rectangle(mRect.Right, mRect.Top, Math.Min(mRect.Width, m.NbrCols - 1 - mRect.Right), mRect.Height)
            If R2.Width > 1 Then
                LineRight = New ROIRectangle(R2)
            End If
            ' PN is the mean of both strips, or the value of the one strip that is left. With no
            ' strips PN stays 0, and the method returns 0.
            If LineLeft IsNot Nothing And LineRight IsNot Nothing Then
                Select Case TristimlusType
                    Case MeasurementBase.TristimlusType.TrisX
                        PN = (LineLeft.GetColor(m).X + LineRight.GetColor(m).X) / 2
                    Case MeasurementBase.TristimlusType.TrisY
                        PN = (LineLeft.GetColor(m).Lv + LineRight.GetColor(m).Lv) / 2
                    Case MeasurementBase.TristimlusType.TrisZ
                        PN = (LineLeft.GetColor(m).Z + LineRight.GetColor(m).Z) / 2
                End Select
            Else
                If LineLeft IsNot Nothing Then
                    Select Case TristimlusType
                        Case MeasurementBase.TristimlusType.TrisX
                            PN = LineLeft.GetColor(m).X
                        Case MeasurementBase.TristimlusType.TrisY
                            PN = LineLeft.GetColor(m).Lv
                        Case MeasurementBase.TristimlusType.TrisZ
                            PN = LineLeft.GetColor(m).Z
                    End Select
                Else
                    If LineRight IsNot Nothing Then
                        Select Case TristimlusType
                            Case MeasurementBase.TristimlusType.TrisX
                                PN = LineRight.GetColor(m).X
                            Case MeasurementBase.TristimlusType.TrisY
                                PN = LineRight.GetColor(m).Lv
                            Case MeasurementBase.TristimlusType.TrisZ
                                PN = LineRight.GetColor(m).Z
                        End Select
                    End If
                End If
            End If

        Else
            ' Horizontal Line Defect
            Dim LineAbove As ROIRectangle = Nothing
            Dim LineBelow As ROIRectangle = Nothing
            ' A strip clipped at the image edge to fewer than two rows is not used; a strip as thick
            ' as the line is, so a one-row line keeps its neighbours.
            Dim R1 As New Rectangle(mRect.Left, Math.Max(mRect.Top - mRect.Height, 0), mRect.Width, Math.Min(mRect.Height, mRect.Top))
            If R1.Height > 1 Or R1.Height = mRect.Height Then
                LineAbove = New ROIRectangle(R1)
            End If
            ' The lower strip starts at mRect.Bottom, the first row past the line, and is clipped
            ' before NbrRows - 1.
            Dim R2 As New Rectangle(mRect.Left, mRect.Bottom, mRect.Width, Math.Min(mRect.Height, m.NbrRows - 1 - mRect.Bottom))
            If R2.Height > 1 Or R2.Height = mRect.Height Then
                LineBelow = New ROIRectangle(R2)
            End If
            If LineAbove IsNot Nothing And LineBelow IsNot Nothing Then
                Select Case TristimlusType
                    Case MeasurementBase.TristimlusType.TrisX
                        PN = (LineAbove.GetColor(m).X + LineBelow.GetColor(m).X) / 2
                    Case MeasurementBase.TristimlusType.TrisY
                        PN = (LineAbove.GetColor(m).Lv + LineBelow.GetColor(m).Lv) / 2
                    Case MeasurementBase.TristimlusType.TrisZ
                        PN = (LineAbove.GetColor(m).Z + LineBelow.GetColor(m).Z) / 2
                End Select
            Else
                If LineAbove IsNot Nothing Then
                    Select Case TristimlusType
                        Case MeasurementBase.TristimlusType.TrisX
                            PN = LineAbove.GetColor(m).X
                        Case MeasurementBase.TristimlusType.TrisY
                            PN = LineAbove.GetColor(m).Lv
                        Case MeasurementBase.TristimlusType.TrisZ
                            PN = LineAbove.GetColor(m).Z
                    End Select
                Else
                    If LineBelow IsNot Nothing Then
                        Select Case TristimlusType
                            Case MeasurementBase.TristimlusType.TrisX
                                PN = LineBelow.GetColor(m).X
                            Case MeasurementBase.TristimlusType.TrisY
                                PN = LineBelow.GetColor(m).Lv
                            Case MeasurementBase.TristimlusType.TrisZ
                                PN = LineBelow.GetColor(m).Z
                        End Select
                    End If
                End If
            End If
        End If

        ' P = 45 and PN = 50 give -10, which SetDefectEnum reads as a dark line.
        Dim Contrast As Single = 0
        If PN <> 0 Then
            Contrast = 100 * (P - PN) / PN
        End If
        Return Contrast
    End Function

    ''' <summary>
    ''' Blob list kept for callers; nothing here fills or reads it.
    ''' </summary>
    Private mBlobList As List(Of ROIDefect)
    Public Property BlobList() As List(Of ROIDefect)
        Get
            Return mBlobList
        End Get
        Set(ByVal value As List(Of ROIDefect))
            mBlobList = value
        End Set
    End Property

    ''' <summary>
    ''' A fresh instance is built, and its constructor's ROIRectangle is replaced by a clone of this
    ''' one, so the two are not shared. Rect is copied through the plain property, which leaves that
    ''' cloned rectangle untouched. The polygon is cloned only when present; otherwise the copy has
    ''' none.
    ''' </summary>
    Public Overrides Function Clone() As DefectBase
        Dim Defect As New ROILineDefect

        CloneBaseMembers(Defect, Me)

        Defect.mROIRectangle = mROIRectangle.Clone(True)
        Defect.Rect = New System.Drawing.Rectangle(Rect.X, Rect.Y, Rect.Width, Rect.Height)
        Defect.Orientation = Me.Orientation
        If Me.ROIPolygon IsNot Nothing Then
            Defect.mROIPolygon = mROIPolygon.Clone(True)
        End If
        Return Defect
    End Function
End Class
