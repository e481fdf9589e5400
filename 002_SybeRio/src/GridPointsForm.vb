Public Class GridPointsForm

    ''' <summary>
    ''' Written only by DistanceScaleTypeComboBox's SelectedIndexChanged handler.
    ''' </summary>
    Private LocationDistanceScaleType As DistanceScaleType
    ''' <summary>
    ''' Written only by GeometryDistanceScaleTypeComboBox's SelectedIndexChanged handler.
    ''' </summary>
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    Public POISetGeometryDistanceUnit As DistanceUnitType
    Public PhotoTerm As PhotometricTermType

    Private mMeasurement As Measurement

    Private mPOIs As List(Of POI)

    ''' <summary>
    ''' Set to True only while Load writes the default spinner values.
    ''' </summary>
    Private Loading As Boolean

#Region "Evaluation Criteria"

    Private EvalTypes As List(Of EvaluationCriteria)
    Private Thresholded As Boolean           'Should the new points be thresholded?
    Private ThresholdValue As Single         'Threshold value, if thresholded is true
    Private ThresholdType As ROIThresholdTypeEnum 'Threshold type, if thresholded is true

#End Region


#Region "Form Logic"

    Public Sub New(ByVal SpecifiedRectangle As ROIRectangle, ByVal m As Measurement)
        InitializeComponent()
        ' Load and every point-building path read mMeasurement.DiagnosticScreen, so m must not be
        ' Nothing.
        mMeasurement = m
        SetEvalTypesButton.Enabled = False
    End Sub

    Private Sub GridPointsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim InitialDistanceUnit As DistanceUnitType = mMeasurement.ReportedDisplayDistanceUnit

        ' The unit enum value is used directly as a combo index, so the RiDouble unit list must
        ' stay in DistanceUnitType order.
        ColumnSpacingRiDouble.ComboBox.SelectedIndex = InitialDistanceUnit

        RowSpacingRiDouble.ComboBox.SelectedIndex = InitialDistanceUnit

        ' Get the image data from the measurement.
        If mMeasurement.DiagnosticScreen.ImageData IsNot Nothing AndAlso _
        mMeasurement.DiagnosticScreen.ImageData.MainImage IsNot Nothing AndAlso _
        mMeasurement.DiagnosticScreen.ImageData.MainImage.Image IsNot Nothing Then
            ' Geometry sizes start in pixel units only when an image is loaded.
            Me.DiameterRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

            Me.WidthRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel
            Me.HeightRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

            ' Set the number of points default values.
            Loading = True
            ' Integer division, floored at 5: a 640 px wide image gives 64 and a 30 px one gives
            ' 5. The spinner keeps the default NumericUpDown range of 0 to 100, and the value must
            ' fit that range.
            Me.HorizontalNumericUpDown.Value = Math.Min(Math.Max(mMeasurement.DiagnosticScreen.ImageData.MainImage.Image.Width \ 10, 5), CInt(Me.HorizontalNumericUpDown.Maximum))
            Me.VerticalNumericUpDown.Value = Math.Min(Math.Max(mMeasurement.DiagnosticScreen.ImageData.MainImage.Image.Height \ 10, 5), CInt(Me.VerticalNumericUpDown.Maximum))
            Loading = False
        End If
        ' Turns on the overlap by default since this seems most useful.
        Me.OverlapRadioButton.Checked = True

        ' Turns on the ROI Type point geometry by default.
        Me.PointTypeComboBox.SelectedIndex = 0

        ' Point Spacing is the default, so CreateSpacedPoints takes the row and column branch
        ' unless the user switches to Number Points.
        Me.PointSpacingRadioButton.Checked = True

        Me.GeometryDistanceScaleTypeComboBox.SelectedIndex = 0

        ' Each SelectedIndex assignment raises SelectedIndexChanged, which sets the scale type and
        ' rewrites the unit labels. Those handlers read mMeasurement, which the constructor has
        ' already stored.
        Me.DistanceScaleTypeComboBox.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Stays Nothing until Create Points is clicked, and Cancel leaves it Nothing.
    ''' </summary>
    Public ReadOnly Property POIs() As List(Of POI)
        Get
            Return mPOIs
        End Get
    End Property

    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, _
                                                               ByVal e As System.EventArgs) _
                                                               Handles DistanceScaleTypeComboBox.SelectedIndexChanged
        ' Relies on the items "Pixel" and "Logical" matching DistanceScaleType's order.
        ' SelectedIndex -1 matches neither value and falls to the pixel labels.
        LocationDistanceScaleType = CType(DistanceScaleTypeComboBox.SelectedIndex, DistanceScaleType)
        Me.ChangeLabelsforLocationDistanceScaleType()

    End Sub

    Private Sub ChangeLabelsforLocationDistanceScaleType()

        ' Changes the units in the text box for the spacing.
        If Me.LocationDistanceScaleType = DistanceScaleType.DistanceScaleTypeLogical Then
            ' There is no Case Else, so any other unit leaves the location labels as they were,
            ' while the region labels are always rewritten.
            Select Case mMeasurement.ReportedDisplayDistanceUnit
                Case DistanceUnitType.eMinimumBoundingBoxMicrons
                    Me.LocationUnitLabel1.Text = "microns"
                    Me.LocationUnitLabel2.Text = "microns"

                Case DistanceUnitType.eMinimumBoundingBoxMM
                    Me.LocationUnitLabel1.Text = "mm"
                    Me.LocationUnitLabel2.Text = "mm"

                Case DistanceUnitType.eMinimumBoundingBoxPixel
                    Me.LocationUnitLabel1.Text = "logical"
                    Me.LocationUnitLabel2.Text = "logical"

            End Select
            Me.RegionUnitLabel1.Text = "logical"
            Me.RegionUnitLabel2.Text = "logical"
            Me.RegionUnitLabel3.Text = "logical"

        Else
            Select Case mMeasurement.ReportedDisplayDistanceUnit
                Case DistanceUnitType.eMinimumBoundingBoxMicrons
                    Me.LocationUnitLabel1.Text = "microns"
                    Me.LocationUnitLabel2.Text = "microns"

                Case DistanceUnitType.eMinimumBoundingBoxMM
                    Me.LocationUnitLabel1.Text = "mm"
                    Me.LocationUnitLabel2.Text = "mm"

                Case DistanceUnitType.eMinimumBoundingBoxPixel
                    Me.LocationUnitLabel1.Text = "px"
                    Me.LocationUnitLabel2.Text = "px"

            End Select
            Me.RegionUnitLabel1.Text = "px"
            Me.RegionUnitLabel2.Text = "px"
            Me.RegionUnitLabel3.Text = "px"

        End If

    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, _
                                                                       ByVal e As System.EventArgs) _
                                                                       Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged

        ' Change the current scale that the polygon uses
        Me.CurrentGeomDistanceScaleType = CType(GeometryDistanceScaleTypeComboBox.SelectedIndex, DistanceScaleType)
        ChangeLabelsforGeometryDistanceScaleType()

    End Sub

    Private Sub ChangeLabelsforGeometryDistanceScaleType()

        If Me.CurrentGeomDistanceScaleType = DistanceScaleType.DistanceScaleTypeLogical Then
            ' Both scale types leave the diameter, width and height inputs in pixel units, so
            ' switching this combo changes no geometry unit.
            Me.DiameterRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

            Me.WidthRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel
            Me.HeightRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

        Else
            Me.DiameterRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

            Me.WidthRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel
            Me.HeightRiDouble.ComboBox.SelectedIndex = DistanceUnitType.eMinimumBoundingBoxPixel

        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PointSpacingRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PointTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles PointTypeComboBox.SelectedIndexChanged
        ' 0 = Rectangle, 1 = Circle
        If Me.PointTypeComboBox.SelectedIndex = 0 Then
            Me.CircleGeomGroupBox.Visible = False
            Me.RectangleGeomGroupBox.Visible = True

        Else
            Me.CircleGeomGroupBox.Visible = True
            Me.RectangleGeomGroupBox.Visible = False

        End If

    End Sub


    Private Sub TheCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TheCancelButton.Click
        ' Close the form.
        Me.Close()

    End Sub

    ''' <summary>
    ''' DialogResult is set before the points are built, so the caller reads POIs only after
    ''' ShowDialog returns OK.
    ''' </summary>
    Private Sub CreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateButton.Click
        ' Set the DialogResult so that the settings can be used later.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        mPOIs = CreateSpacedPoints()
        ' Close the form.
        Me.Close()

    End Sub

    Private Function CreateNewPoint() As POIGeom

        Dim newPOIGeom As POIGeom
        Select Case Me.PointTypeComboBox.SelectedIndex
            Case 0
                ' Create ROIRectangle Passing the width and heigth in Pixel units.
                newPOIGeom = ROIRectangle.CreateRectangle(CSng(WidthRiDouble.ValueLogicalDouble), CSng(Me.HeightRiDouble.ValueLogicalDouble))


            Case 1
                ' The circle takes a radius, so a diameter of 20 gives 10.
                newPOIGeom = ROICircle.CreateCircle(CSng(DiameterRiDouble.ValueLogicalDouble / 2))

        End Select

        ' An index other than 0 or 1, such as -1 with nothing selected, returns Nothing.
        Return newPOIGeom
    End Function
    ''' <summary>
    ''' Only the list is new, and it holds the same EvaluationCriteria objects as EvalTypes. When
    ''' EvalTypes is Nothing, it returns an empty list.
    ''' </summary>
    Private Function EvalTypesCopy() As List(Of EvaluationCriteria)
        '--This functions is to copy the generic list EvalTypesCopy but since EvaluationCriteria is an MustInherited Class copy is not possible and therefore
        '--we need to copy individually which then causes the problem in the parent window.  Reference ROIUC Sub EditAllPOIs.

        Dim eval As EvaluationCriteria
        Dim TempList As List(Of EvaluationCriteria)
        TempList = New List(Of EvaluationCriteria)

        If EvalTypes IsNot Nothing Then
            For Each eval In EvalTypes
                TempList.Add(eval)
            Next
        End If
        Return TempList
    End Function
    ''' <summary>
    ''' Returns Nothing when no image is loaded. Corners come from the image's own pixel
    ''' coordinates, not from logical units.
    ''' </summary>
    Private Function GetBoundingRectinSelectedUnits() As ROIRectangle
        Dim theImageExtents As ROIRectangle
        If mMeasurement.DiagnosticScreen.ImageData IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage.Image IsNot Nothing Then

            ' Set the Bounding rectangle to be the DICOM Image Extents
            Dim aImage As DicomPlus.DICOMImage
            Dim RectUpperLeft As PointF
            Dim RectBottomRight As PointF

            aImage = mMeasurement.DiagnosticScreen.ImageData.MainImage
            ' The upper-left corner is built from PixelStartX and PixelStartY, and the
            ' bottom-right from PixelEndX and PixelEndY.
            RectUpperLeft = New PointF(CSng(aImage.PixelStartX(LogicalOrImagePixels.Image)), CSng(aImage.PixelStartY(LogicalOrImagePixels.Image)))
            RectBottomRight = New PointF(CSng(aImage.PixelEndX(LogicalOrImagePixels.Image)), CSng(aImage.PixelEndY(LogicalOrImagePixels.Image)))
            theImageExtents = New ROIRectangle(RectUpperLeft, RectBottomRight)
        End If

        Return theImageExtents
    End Function
    Private Function CreatePercentSpacingPoints() As List(Of POI)
        ' Just doing a regular grid for now...
        Dim rc As List(Of POI)
        rc = New List(Of POI)

        If mMeasurement.DiagnosticScreen.ImageData IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage.Image IsNot Nothing Then

            ' Create point of interest at specified Percent Spacing Points

            ' Start Vertical and Horizontal at 1/8 of the way from the side
            Dim newPOIGeom As POIGeom

            ' Set the Bounding rectangle to be the DICOM Image Extents
            Dim theImageExtents As ROIRectangle
            theImageExtents = Me.GetBoundingRectinSelectedUnits()

            Dim Numerator As Single
            For i As Single = 1 To (1 / VerticalNumericUpDown.Value) Step 2
                For j As Single = 1 To (1 / HorizontalNumericUpDown.Value) Step 2
                    ' Create the Geometry type that was selected.
                    newPOIGeom = Me.CreateNewPoint

                    ' Set the center of the geometry; same for Ellipse or Rectangle
                    Numerator = CSng(i / (VerticalNumericUpDown.Value * 8))
                    ' With a spinner value of 1 and i = 1, Numerator is 1 / 8, which places the
                    ' point an eighth of the way in from the edge.
                    newPOIGeom.CenterLocation = New PointF(theImageExtents.Center.X, CSng((theImageExtents.Height * Numerator) + theImageExtents.Top))

                    Numerator = CSng(j / (HorizontalNumericUpDown.Value * 8))
                    newPOIGeom.WSCenterLocation = New PointF(CSng((theImageExtents.Width * Numerator) + theImageExtents.Left), theImageExtents.Center.Y)

                Next
            Next
        End If
        Return rc
    End Function
    ''' <summary>
    ''' Returns an empty list when no image is loaded. Otherwise the Number Points radio button
    ''' chooses between an even count per axis and fixed row and column spacing.
    ''' </summary>
    Private Function CreateSpacedPoints() As List(Of POI)
        Dim rc As List(Of POI)
        rc = New List(Of POI)

        If mMeasurement.DiagnosticScreen.ImageData IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage IsNot Nothing AndAlso _
            mMeasurement.DiagnosticScreen.ImageData.MainImage.Image IsNot Nothing Then

            Dim newPOI As POI
            Dim newPOIGeom As POIGeom
            Dim theImageExtents As ROIRectangle
            theImageExtents = Me.GetBoundingRectinSelectedUnits()

            If Me.NumberPointsRadioButton.Checked Then
                ' Create point of interest at specified Location Points
                Dim Numerator As Single
                Dim TempList As List(Of EvaluationCriteria)
                ' Produces Horizontal x Vertical points, e.g. 3 x 4 = 12. A zero in either spinner
                ' makes the loop run 0 To -1, so no points are added.
                For i As Integer = 0 To CInt(Me.VerticalNumericUpDown.Value - 1)
                    For j As Integer = 0 To CInt(Me.HorizontalNumericUpDown.Value - 1)
                        ' Create a new point and get the three point geometries associated with it.
                        newPOIGeom = CreateNewPoint()
                        newPOI = New POI()
                        TempList = EvalTypesCopy()
                        ' EvalTypesCopy builds a new list on every call, so each point is handed a
                        ' list object no other point received.
                        newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)

                        ' Set the center of the rectangle or each of the rotated ellipses.

                        Numerator = CSng(i / Me.VerticalNumericUpDown.Value)
                        ' Y = Top + Height * i / V. With Top 0, Height 400 and V = 4, i runs 0..3,
                        ' giving Y values 0, 100, 200 and 300.
                        newPOIGeom.CenterLocation = New PointF(theImageExtents.Center.X, CSng((theImageExtents.Height * Numerator) + theImageExtents.Top))

                        '--NOTE: The horizontal rowspacing and vertical numericupdown is intentional and not a bug, careful as
                        '----NOTE: in the rectangle panel the height and width are labeled in reverses of what is being done here. Horizontal width refers to vertical 
                        '----NOTE: and the vertical height refers to horizontal.
                        Numerator = CSng(j / Me.HorizontalNumericUpDown.Value)
                        newPOIGeom.WSCenterLocation = New PointF(CSng((theImageExtents.Width * Numerator) + theImageExtents.Left), theImageExtents.Center.Y)

                        rc.Add(newPOI)
                    Next
                Next
            Else

                ' Create point of interest at specified Row/Column spacing Points
                Dim TempList As List(Of EvaluationCriteria)
                TempList = EvalTypesCopy()
                newPOIGeom = CreateNewPoint()
                newPOI = New POI()
                newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                ' Set the center of the geometry; same for Ellipse or Rectangle
                newPOIGeom.CenterLocation = New PointF(theImageExtents.Center.X, theImageExtents.Center.Y)
                Dim CenterPOIGeom As POIGeom = newPOIGeom

                ' The center point is added first, and the row loops place every other point
                ' relative to the image center.
                rc.Add(newPOI)

                ' Top Half of the array
                Dim CurrentCenterY As Single
                Dim CurrentCenterX As Single
                ' ColumnSpacingRiDouble steps Y and RowSpacingRiDouble steps X throughout this
                ' branch. Rows start one column spacing past the center and stop before center +
                ' Height / 2. With center Y 256, height 512 and spacing 100, rows fall at 356 and
                ' 456, and 556 ends the loop. Rows are built only when both spacings are above
                ' zero.
                Dim CurrentPixelX As Single

                ' Pixel and Lines (Columns)
                CurrentCenterY = newPOIGeom.CenterPenY + ColumnSpacingRiDouble.ValueLogicalDouble

                ' Create the circle or the rectangle, one of the repeated types. It will be autosized relative to the strockwidth.
                While ColumnSpacingRiDouble.ValueLogicalDouble > 0 AndAlso RowSpacingRiDouble.ValueLogicalDouble > 0 AndAlso CurrentCenterY < (theImageExtents.Center.Y + (theImageExtents.Height / 2))

                    ' Pixel and Dots (Rows)
                    ' Center of the Dot array is the position.
                    CurrentCenterX = CSng(CenterPOIGeom.CenterPenX + (RowSpacingRiDouble.ValueLogicalDouble))

                    ' Middle the dot array.
                    If Me.OverlapRadioButton.Checked = False Then
                        ' This will make the pattern the same as the grid pattern offset from the edge of the ROI by 1/2 spacing
                        ' Used for the new global and local images.
                        If Me.PointTypeComboBox.SelectedIndex = 0 Then
                            ' Without overlap, each rectangle row shifts right by half a row
                            ' spacing less a quarter of the rectangle width. Spacing 100 and width
                            ' 40 give +50 - 10 = +40. Circles shift by the half spacing alone.
                            CurrentCenterX = CSng(CurrentCenterX + RowSpacingRiDouble.ValueLogicalDouble / 2.0 - WidthRiDouble.ValueLogicalDouble / 4)
                        Else
                            CurrentCenterX = CSng(CurrentCenterX + RowSpacingRiDouble.ValueLogicalDouble / 2.0)
                        End If

                    End If

                    ' Set starting point for the array based on the actual center of the ROI.
                    newPOIGeom = CreateNewPoint()
                    newPOI = New POI()
                    TempList = EvalTypesCopy()
                    newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                    ' Center takes integer coordinates, so CInt rounds the Single position to the
                    ' nearest whole number, with halves going to the even neighbor: 40.5 becomes
                    ' 40 and 41.5 becomes 42.
                    newPOIGeom.Center = New Point(CInt(CurrentCenterX), CInt(CurrentCenterY))
                    rc.Add(newPOI)

                    ' Decrease X-pixel for dot
                    CurrentPixelX = CurrentCenterX - RowSpacingRiDouble.ValueLogicalDouble

                    ' Generate dots from center left until edge is reached
                    While CurrentPixelX > (theImageExtents.Center.X - (theImageExtents.Width / 2))

                        ' Create the circle or the rectangle that has been selected
                        newPOIGeom = CreateNewPoint()
                        newPOI = New POI()
                        ' Every point in this row passes the same TempList, built once at the row
                        ' start, to CopyEvaluationCriterias.
                        newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                        ' Add the dot of selected geometry to the dotlist
                        newPOIGeom.Center = New Point(CInt(CurrentPixelX), CInt(CurrentCenterY))
                        rc.Add(newPOI)

                        ' Move to the next x pixel location for a dot
                        CurrentPixelX = CSng(CurrentPixelX - RowSpacingRiDouble.ValueLogicalDouble)
                    End While

                    ' Change x-pixel location for the right half point array
                    CurrentPixelX = CurrentCenterX + RowSpacingRiDouble.ValueLogicalDouble

                    ' Generate dots from center right until edge is reached
                    While CurrentPixelX < (theImageExtents.Center.X + (theImageExtents.Width / 2))

                        ' Create a circle that has been selected.
                        newPOIGeom = CreateNewPoint()
                        newPOI = New POI()
                        newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                        ' Add the circle of selected geometry to the circle list
                        newPOIGeom.Center = New Point(CInt(CurrentPixelX), CInt(CurrentCenterY))
                        rc.Add(newPOI)

                        ' Move to the next x pixel location for a circle
                        CurrentPixelX = CurrentPixelX + RowSpacingRiDouble.ValueLogicalDouble
                    End While

                    ' Increased y-pixel by the dot spacing for next level of dots
                    CurrentCenterY = CSng(CurrentCenterY + ColumnSpacingRiDouble.ValueLogicalDouble)
                End While

                ' Middle the dot array.
                If Me.OverlapRadioButton.Checked = False Then
                    ' This will make the pattern the same as the grid pattern offset from the edge of the ROI by 1/2 spacing
                    ' Used for the new global and local images.
                    If Me.PointTypeComboBox.SelectedIndex = 0 Then
                        ' This offset mirrors the one applied to each row's X and uses a quarter
                        ' of the rectangle height for rectangles.
                        CurrentCenterY = CSng(CurrentCenterY + ColumnSpacingRiDouble.ValueLogicalDouble / 2.0 - HeightRiDouble.ValueLogicalDouble / 4)
                    Else
                        CurrentCenterY = CSng(CurrentCenterY + ColumnSpacingRiDouble.ValueLogicalDouble / 2.0)
                    End If
                End If

                ' Bottom Half of the array, stepping away from the center on the other side
                Dim CurrentPixelY As Single

                ' Dot Transversals are Pixels and Dot Lines are Columns
                CurrentPixelY = CSng(CenterPOIGeom.CenterPenY - ColumnSpacingRiDouble.ValueLogicalDouble)

                ' Create the half point array above the pixel line
                While ColumnSpacingRiDouble.ValueLogicalDouble > 0 AndAlso RowSpacingRiDouble.ValueLogicalDouble > 0 AndAlso CurrentPixelY > theImageExtents.Center.Y - theImageExtents.Height / 2.0

                    ' Start with the x at the center
                    CurrentPixelX = CSng(CenterPOIGeom.CenterPenX)

                    'Middle the dot array.
                    If OverlapRadioButton.Checked = False Then
                        ' This will make the pattern the same as the grid pattern offset from the edge of the ROI by 1/2 spacing
                        ' Used for the new global and local images.
                        If Me.PointTypeComboBox.SelectedIndex = 0 Then
                            CurrentPixelX = CSng(CurrentPixelX + RowSpacingRiDouble.ValueLogicalDouble / 2.0 - WidthRiDouble.ValueLogicalDouble / 4)
                        Else
                            CurrentPixelX = CSng(CurrentPixelX + RowSpacingRiDouble.ValueLogicalDouble / 2.0)
                        End If

                    End If

                    newPOIGeom = CreateNewPoint()
                    newPOI = New POI()
                    ' The bottom half reuses the TempList from the last top-half row, and no new
                    ' list is built for these rows.
                    newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                    newPOIGeom.Center = New Point(CInt(CurrentPixelX), CInt(CurrentPixelY))
                    rc.Add(newPOI)
                    CurrentCenterX = CurrentPixelX
                    CurrentPixelX = CSng(CurrentPixelX - RowSpacingRiDouble.ValueLogicalDouble)

                    'Generate x-pixel space until edge is reached
                    While CurrentPixelX > theImageExtents.Center.X - theImageExtents.Width / 2.0

                        newPOIGeom = CreateNewPoint()
                        newPOI = New POI()
                        newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                        newPOIGeom.Center = New Point(CInt(CurrentPixelX), CInt(CurrentPixelY))
                        rc.Add(newPOI)

                        ' Increase current pixel by the spacing
                        CurrentPixelX = CSng(CurrentPixelX - RowSpacingRiDouble.ValueLogicalDouble)

                    End While

                    ' After the left walk, the right walk begins one spacing right of the row
                    ' start.
                    CurrentPixelX = CSng(CurrentCenterX + RowSpacingRiDouble.ValueLogicalDouble)

                    'Generate pixel 
                    While CurrentPixelX < theImageExtents.Center.X + theImageExtents.Width / 2.0

                        ' Create the circle or the rectangle that has been selected
                        newPOIGeom = CreateNewPoint()
                        newPOI = New POI()
                        newPOI.EvaluationCriterions = CopyEvaluationCriterias(TempList)
                        newPOIGeom.Center = New Point(CInt(CurrentPixelX), CInt(CurrentPixelY))
                        rc.Add(newPOI)

                        ' Increase current pixel by the spacing
                        CurrentPixelX = CSng(CurrentPixelX + RowSpacingRiDouble.ValueLogicalDouble)

                    End While

                    ' Each bottom-half row moves one column spacing further up and stops at
                    ' center - Height / 2.
                    CurrentPixelY = CSng(CurrentPixelY - ColumnSpacingRiDouble.ValueLogicalDouble)
                End While

            End If
        End If

        Return rc
    End Function

#End Region

End Class
