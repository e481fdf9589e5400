' Builds a grid of points of interest over a given rectangle of a measurement and hands the list
' back through POIs once Create is clicked. The user picks either fixed row and column spacing or
' spacing as a fraction of the rectangle, along with a point shape, its size and the distance
' scale for location and geometry. Evaluation criteria and threshold settings come from a separate
' dialog and are copied onto every point. The Loading flag mutes the scale combo handlers until
' Load has set the defaults. POISetGeometryDistanceUnit and PhotoTerm must be assigned before the
' form loads, because Load and CreateNewPoint read them.
Imports System.Collections.Generic

Partial Public Class GridPointsForm

    ''' <summary>
    ''' Keeps the rectangle and measurement for later. GetBoundingRectinSelectedUnits sets unit
    ''' properties on this stored rectangle before cloning it.
    ''' </summary>
    Sub New(ByVal SpecifiedRectangle As ROIRectangle, ByVal m As Measurement)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mSpecifiedRectangle = SpecifiedRectangle
        mMeasurement = m

    End Sub

    ''' <summary>
    ''' Setting each combo's selection raises its SelectedIndexChanged handler, which exits early
    ''' while Loading is still True. The label refreshes are therefore called here directly.
    ''' </summary>
    Private Sub GridPointsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set defaults
        CommonFunctions.LoadDistanceScaleTypesComboBox(DistanceScaleTypeComboBox)
        LocationDistanceScaleType = DistanceScaleType.Physical
        CommonFunctions.SetComboBoxtoListItemID(DistanceScaleTypeComboBox, CType(LocationDistanceScaleType, Integer))
        ChangeLabelsforLocationDistanceScaleType()

        CommonFunctions.LoadDistanceScaleTypesComboBox(GeometryDistanceScaleTypeComboBox)
        CurrentGeomDistanceScaleType = DistanceScaleType.Physical
        CommonFunctions.SetComboBoxtoListItemID(GeometryDistanceScaleTypeComboBox, CType(CurrentGeomDistanceScaleType, Integer))
        ChangeLabelsforGeometryDistanceScaleType()

        ' PointTypeComboBox's handler has no Loading check, so this line also shows the circle
        ' geometry group at startup.
        PointTypeComboBox.SelectedIndex = 0

        Loading = False

    End Sub


    ''' <summary>
    ''' Read by ChangeLabelsforGeometryDistanceScaleType during Load and stamped onto every geometry
    ''' by CreateNewPoint, so the caller sets it between construction and showing the form.
    ''' </summary>
    Friend POISetGeometryDistanceUnit As DistanceUnitType  'need for region distance unit labels and such
    Friend PhotoTerm As PhotometricTermType     'needed for photo term in above

    Private mMeasurement As Measurement
    Private mSpecifiedRectangle As ROIRectangle
    Private mPOIs As List(Of POI)
    ''' <summary>
    ''' Stays True until the last step of Load.
    ''' </summary>
    Private Loading As Boolean = True
    Private LocationDistanceScaleType As DistanceScaleType
    Private CurrentGeomDistanceScaleType As DistanceScaleType
    ''' <summary>
    ''' Replaced by the dialog's list when it closes with OK. Each created point gets clones from
    ''' EvalEvalTypesCopy, not this list itself.
    ''' </summary>
    Private EvalTypes As New List(Of EvaluationCriteria)
    Private Thresholded As Boolean
    Private ThresholdValue As Single
    Private ThresholdType As ROIThresholdTypeEnum


    ''' <summary>
    ''' Nothing until Create produces a list. Closing with Cancel leaves it Nothing.
    ''' </summary>
    Public ReadOnly Property POIs() As List(Of POI)
        Get
            Return mPOIs
        End Get
    End Property


    Private Sub DistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistanceScaleTypeComboBox.SelectedIndexChanged

        If Loading Then Exit Sub
        LocationDistanceScaleType = CType(CommonFunctions.GetListItemIDfromComboBox(DistanceScaleTypeComboBox), DistanceScaleType)
        ChangeLabelsforLocationDistanceScaleType()

    End Sub


    ''' <summary>
    ''' Physical uses the measurement's unit name with 3 decimals and Pixels uses whole numbers. Any
    ''' other scale value is treated as relative with 3 decimals.
    ''' </summary>
    Private Sub ChangeLabelsforLocationDistanceScaleType()

        If LocationDistanceScaleType = DistanceScaleType.Physical Then
            LocationUnitLabel1.Text = mMeasurement.DistanceUnitName(True, True)
            LocationUnitLabel2.Text = mMeasurement.DistanceUnitName(True, True)
            ColumnSpacingRiDouble.DecimalPlaces = 3
            RowSpacingRiDouble.DecimalPlaces = 3
        ElseIf LocationDistanceScaleType = DistanceScaleType.Pixels Then
            LocationUnitLabel1.Text = My.Resources.PixelsString
            LocationUnitLabel2.Text = My.Resources.PixelsString
            ColumnSpacingRiDouble.DecimalPlaces = 0
            RowSpacingRiDouble.DecimalPlaces = 0
        Else
            LocationUnitLabel1.Text = My.Resources.RelativeString
            LocationUnitLabel2.Text = My.Resources.RelativeString
            ColumnSpacingRiDouble.DecimalPlaces = 3
            RowSpacingRiDouble.DecimalPlaces = 3
        End If

    End Sub

    Private Sub GeometryDistanceScaleTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeometryDistanceScaleTypeComboBox.SelectedIndexChanged

        If Loading Then Exit Sub
        CurrentGeomDistanceScaleType = CType(CommonFunctions.GetListItemIDfromComboBox(GeometryDistanceScaleTypeComboBox), DistanceScaleType)
        ChangeLabelsforGeometryDistanceScaleType()

    End Sub

    ''' <summary>
    ''' Only the labels change here. Unlike the location labels, the geometry inputs keep their
    ''' decimal places.
    ''' </summary>
    Private Sub ChangeLabelsforGeometryDistanceScaleType()


        If CurrentGeomDistanceScaleType = DistanceScaleType.Physical Then
            RegionUnitLabel1.Text = UOM.GetDistanceUOMLabel(POISetGeometryDistanceUnit, PhotoTerm, True, True)
            RegionUnitLabel2.Text = UOM.GetDistanceUOMLabel(POISetGeometryDistanceUnit, PhotoTerm, True, True)
            RegionUnitLabel3.Text = UOM.GetDistanceUOMLabel(POISetGeometryDistanceUnit, PhotoTerm, True, True)
        ElseIf CurrentGeomDistanceScaleType = DistanceScaleType.Pixels Then
            RegionUnitLabel1.Text = My.Resources.PixelsString
            RegionUnitLabel2.Text = My.Resources.PixelsString
            RegionUnitLabel3.Text = My.Resources.PixelsString
        Else
            RegionUnitLabel1.Text = My.Resources.RelativeString
            RegionUnitLabel2.Text = My.Resources.RelativeString
            RegionUnitLabel3.Text = My.Resources.RelativeString
        End If

    End Sub


    ''' <summary>
    ''' Settings change only on OK. A cancelled dialog keeps the previous criteria and threshold
    ''' values.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetEvalTypesButton.Click

        Dim etd As New EvaluationTypeDialog
        etd.EvaluationTypes = EvalTypes
        If etd.ShowDialog = Windows.Forms.DialogResult.OK Then
            EvalTypes = etd.EvaluationTypes
            Thresholded = etd.Thresholded
            ThresholdValue = etd.ThresholdValue
            ThresholdType = etd.ThresholdType
        End If

    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so whichever one changes, the visible group follows
    ''' PointSpacingRadioButton.
    ''' </summary>
    Private Sub PointSpacingRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointSpacingRadioButton.CheckedChanged, NumberPointsRadioButton.CheckedChanged

        PointSpacingGroupBox.Visible = PointSpacingRadioButton.Checked
        PercentSpacingGroupBox.Visible = Not PointSpacingRadioButton.Checked

    End Sub

    Private Sub PointTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointTypeComboBox.SelectedIndexChanged

        ' Any index other than 0 shows the width and height group, which CreateNewPoint shares
        ' between index 1 and every higher index.
        If PointTypeComboBox.SelectedIndex = 0 Then
            'circle
            CircleGeomGroupBox.Visible = True
            RectangleGeomGroupBox.Visible = False
        Else
            CircleGeomGroupBox.Visible = False
            RectangleGeomGroupBox.Visible = True
        End If

    End Sub


    Private Sub TheCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TheCancelButton.Click

        Me.Close()

    End Sub


    Private Sub CreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateButton.Click

        ' A Nothing result means the spacing check failed, so the form stays open for correction.
        ' The fractional path has no such check.
        If PointSpacingRadioButton.Checked Then
            mPOIs = CreateSpacedPoints()
            If mPOIs Is Nothing Then Exit Sub
        Else
            mPOIs = CreatePercentSpacingPoints()
        End If

        Me.Close()

    End Sub


    Private Function CreateNewPoint() As POIGeom

        Dim NewGeom As POIGeom
        ' Index 0 gives a circle sized by diameter, index 1 gives POIGeomR, and any other index
        ' gives POIGeomE, both from width and height. The location scale is left for the caller to
        ' set.
        Select Case PointTypeComboBox.SelectedIndex
            Case 0
                'circle
                NewGeom = New POIGeomC(CSng(DiameterRiDouble.Value))
            Case 1
                NewGeom = New POIGeomR(CSng(WidthRiDouble.Value), CSng(HeightRiDouble.Value))
            Case Else
                NewGeom = New POIGeomE(CSng(WidthRiDouble.Value), CSng(HeightRiDouble.Value))
        End Select
        NewGeom.GeometryDistanceScale = CurrentGeomDistanceScaleType
        NewGeom.GeometryDistanceUnit = POISetGeometryDistanceUnit
        NewGeom.LocationDistanceUnit = mMeasurement.DistanceUnit
        Return NewGeom

    End Function

    ''' <summary>
    ''' Clones each criterion so points do not share criteria objects with each other or with the
    ''' form.
    ''' </summary>
    Private Function EvalTypesCopy() As List(Of EvaluationCriteria)

        Dim newlist As New List(Of EvaluationCriteria)
        For Each ec As EvaluationCriteria In EvalTypes
            newlist.Add(ec.Clone())
        Next
        Return newlist

    End Function


    ''' <summary>
    ''' Returns a clone whose location and region are both converted to the selected location scale.
    ''' Both scales are derived from LocationDistanceScaleType.
    ''' </summary>
    Private Function GetBoundingRectinSelectedUnits() As ROIRectangle

        'since ROISelf was in pixels initially or repositioned also in pixels
        mSpecifiedRectangle.LocationDistanceUnit = mMeasurement.DistanceUnit
        mSpecifiedRectangle.DistanceUnit = mMeasurement.DistanceUnit
        Dim returnrect As ROIRectangle = CType(mSpecifiedRectangle.Clone(True), ROIRectangle)
        Select Case LocationDistanceScaleType
            Case DistanceScaleType.Physical
                returnrect.ChangeLocationDistanceScaleType(DistanceScaleType.Physical, mMeasurement)
                returnrect.ChangeRegionDistanceScaleType(DistanceScaleType.Physical, mMeasurement)
            Case DistanceScaleType.Pixels
                returnrect.ChangeLocationDistanceScaleType(DistanceScaleType.Pixels, mMeasurement)
                returnrect.ChangeRegionDistanceScaleType(DistanceScaleType.Pixels, mMeasurement)
            Case Else
                returnrect.ChangeLocationDistanceScaleType(DistanceScaleType.Relative, mMeasurement)
                returnrect.ChangeRegionDistanceScaleType(DistanceScaleType.Relative, mMeasurement)
        End Select
        Return returnrect

    End Function


    Private Function CreatePercentSpacingPoints() As List(Of POI)

        Dim thelist As New List(Of POI)
        ' Column count from the fraction. With 0.25, 1/0.25 = 4, then 4+1 = 5; the fractional part
        ' is under 0.1, so it drops to 4. With 0.3, 1/0.3 is about 3.33, which rounds to 3, giving
        ' 4 columns with no reduction. Decimal-to-Integer conversion rounds halves to even, so 0.4
        ' gives 2.5, rounded to 2, and 3 columns.
        Dim NumColumns As Integer = CType(System.Decimal.Divide(1, HorizontalNumericUpDown.Value), Integer) + 1
        If System.Math.Abs(System.Decimal.Subtract(System.Decimal.Add(System.Decimal.Divide(1, HorizontalNumericUpDown.Value), 1), CType(NumColumns, Decimal))) < 0.1 Then NumColumns -= 1
        Dim NumRows As Integer = CType(System.Decimal.Divide(1, VerticalNumericUpDown.Value), Integer) + 1
        If System.Math.Abs(System.Decimal.Subtract(System.Decimal.Add(System.Decimal.Divide(1, VerticalNumericUpDown.Value), 1), CType(NumRows, Decimal))) < 0.1 Then NumRows -= 1

        Dim ROISize As ROIRectangle = GetBoundingRectinSelectedUnits()
        ' Step between points, as the fraction times the rectangle size in the selected units.
        Dim DeltaSize As New Drawing.SizeF(CType(HorizontalNumericUpDown.Value, Single) * ROISize.Width, CType(VerticalNumericUpDown.Value, Single) * ROISize.Height)

        'get upper left starting X,Y coord
        Dim StartX As Single = (ROISize.Location.X + ROISize.Width / 2.0F - ((NumColumns - 1) / 2) * DeltaSize.Width)     'center
        Dim StartY As Single
        ' In physical units the rectangle is taken to run from Location.Y - Height up to
        ' Location.Y, so its centre is Location.Y - Height/2. Other scales centre at Location.Y +
        ' Height/2.
        If LocationDistanceScaleType = DistanceScaleType.Physical Then
            StartY = (ROISize.Location.Y - ROISize.Height + ROISize.Height / 2.0F - ((NumRows - 1) / 2) * DeltaSize.Height) 'center
        Else
            StartY = (ROISize.Location.Y + ROISize.Height / 2.0F - ((NumRows - 1) / 2) * DeltaSize.Height) 'center
        End If
        Dim NbrCreated As Integer = 0
        For y As Integer = 0 To NumRows - 1
            For x As Integer = 0 To NumColumns - 1
                NbrCreated += 1
                Dim NewGeom As POIGeom = CreateNewPoint()
                ' Coordinates are in the selected scale, matching the converted bounding
                ' rectangle.
                NewGeom.LocationDistanceScale = LocationDistanceScaleType
                NewGeom.CenterLocationX = CType(x * DeltaSize.Width, Single) + StartX
                NewGeom.CenterLocationY = CType(y * DeltaSize.Height, Single) + StartY

                Dim NewPoint As New POI()
                NewPoint.POIGeometry = NewGeom
                ' Numbering starts at 1 and runs row by row.
                NewPoint.Description = My.Resources.PointString & " " & NbrCreated
                NewPoint.Selected = True

                NewPoint.EvaluationTypes = EvalTypesCopy()
                NewPoint.Thresholded = Thresholded
                NewPoint.ThresholdValue = ThresholdValue
                NewPoint.ThresholdType = ThresholdType

                thelist.Add(NewPoint)
            Next x
        Next y
        Return thelist

    End Function

    ''' <summary>
    ''' Works in pixels throughout. The spacing and point size are converted to pixels, grid indices
    ''' run either side of the rectangle's centre so a point always sits at the centre, and each
    ''' point converts to the selected location scale at the end.
    ''' </summary>
    Private Function CreateSpacedPoints() As List(Of POI)

        Dim thelist As New List(Of POI)
        ' A zero spacing would make the index range below divide by zero, so this returns Nothing
        ' and CreateButton_Click keeps the form open.
        If (RowSpacingRiDouble.Value = 0.0) Or (ColumnSpacingRiDouble.Value = 0.0) Then
            MsgBox(My.Resources.EnterRowColMsg)
            Return Nothing
        End If
        ' Both spacings are converted in one SizeF. The row loop steps by its Height and the
        ' column loop by its Width.
        Dim TempSize As New Drawing.SizeF(CType(RowSpacingRiDouble.Value, Single), CType(ColumnSpacingRiDouble.Value, Single))
        Dim SizeInPixels As Drawing.SizeF
        Select Case LocationDistanceScaleType
            Case DistanceScaleType.Physical
                SizeInPixels = mMeasurement.PhysicalToPixelF(TempSize)
            Case DistanceScaleType.Relative
                SizeInPixels = mMeasurement.RelativeToPixelF(TempSize)
            Case DistanceScaleType.Pixels
                SizeInPixels = TempSize
        End Select

        ' A throwaway geometry, converted to pixel scale only to read its pixel extent. A circle
        ' uses its diameter for both sides.
        Dim NewGeom As POIGeom = CreateNewPoint()
        NewGeom.ChangeGeometryDistanceScaleType(DistanceScaleType.Pixels, mMeasurement)
        Dim SizeHeight, SizeWidth As Single
        If TypeOf (NewGeom) Is POIGeomC Then
            SizeWidth = CType(NewGeom, POIGeomC).Diameter
            SizeHeight = CType(NewGeom, POIGeomC).Diameter
        ElseIf TypeOf (NewGeom) Is POIGeomE Then
            SizeWidth = CType(NewGeom, POIGeomE).Width
            SizeHeight = CType(NewGeom, POIGeomE).Height
        ElseIf TypeOf (NewGeom) Is POIGeomR Then
            SizeWidth = CType(NewGeom, POIGeomR).Width
            SizeHeight = CType(NewGeom, POIGeomR).Height
        End If

        ' ROIHeight and ROIWidth hold the rectangle's centre Y and X. The stored rectangle's
        ' coordinates are used directly against pixel sizes.
        Dim ROIHeight As Single = mSpecifiedRectangle.Location.Y + (mSpecifiedRectangle.Height / 2.0F)
        Dim ROIWidth As Single = mSpecifiedRectangle.Location.X + (mSpecifiedRectangle.Width / 2.0F)
        Dim BaseY, BaseX, ROIy, ROIX As Double
        ' Sets the allowed centre offsets from the middle. For a height of 100, Overlap and
        ' Inwards give -50 to 50, letting points reach the edge. Otherwise a point 10 high gives
        ' -45 to 45, keeping its extent inside.
        If OverlapRadioButton.Checked Or InwardsRadioButton.Checked Then
            BaseY = -ROIHeight + mSpecifiedRectangle.Location.Y
            ROIy = mSpecifiedRectangle.Height - (ROIHeight - mSpecifiedRectangle.Location.Y)
            BaseX = -ROIWidth + mSpecifiedRectangle.Location.X
            ROIX = mSpecifiedRectangle.Width - (ROIWidth - mSpecifiedRectangle.Location.X)
        Else
            BaseY = -ROIHeight + mSpecifiedRectangle.Location.Y + SizeHeight / 2.0F
            ROIy = mSpecifiedRectangle.Height - (ROIHeight - mSpecifiedRectangle.Location.Y) - (SizeHeight / 2.0F)
            BaseX = -ROIWidth + mSpecifiedRectangle.Location.X + SizeWidth / 2.0F
            ROIX = mSpecifiedRectangle.Width - (ROIWidth - mSpecifiedRectangle.Location.X) - (SizeWidth / 2.0F)
        End If

        Dim Offset As Single
        Dim Inwards As Boolean = InwardsRadioButton.Checked

        ' Fix truncates toward zero, so the range is symmetric. For -50 and 50 with a step of 20,
        ' -2.5 becomes -2 and 2.5 becomes 2, giving rows -2 to 2 at the centre plus or minus 0, 20
        ' and 40.
        Dim startrow As Integer = CType(Fix(BaseY / SizeInPixels.Height), Integer)
        Dim endrow As Integer = CType(Fix(ROIy / SizeInPixels.Height), Integer)

        Dim startcol As Integer = CType(Fix(BaseX / SizeInPixels.Width), Integer)
        Dim endcol As Integer = CType(Fix(ROIX / SizeInPixels.Width), Integer)

        Dim NbrCreated As Integer = 0

        For row As Integer = startrow To endrow

            For col As Integer = startcol To endcol

                NbrCreated += 1
                NewGeom = CreateNewPoint()
                ' Built in pixels so the edge clamping below compares like units with the
                ' rectangle.
                NewGeom.LocationDistanceScale = DistanceScaleType.Pixels
                NewGeom.CenterLocationX = CType(col * SizeInPixels.Width, Single) + ROIWidth
                NewGeom.CenterLocationY = CType(row * SizeInPixels.Height, Single) + ROIHeight

                ' Pushes each point back so its extent lies within the rectangle's edges. A point
                ' 10 wide centred 2 inside the left edge moves to 5 inside. Clamped points can land on
                ' top of neighbours.
                If Inwards Then
                    Offset = mSpecifiedRectangle.Location.X - (NewGeom.CenterLocationX - SizeWidth / 2.0F)                    'move left beyond left edge - neg value
                    If (Offset > 0) Then NewGeom.CenterLocationX += Offset
                    Offset = mSpecifiedRectangle.Location.X + mSpecifiedRectangle.Width - (NewGeom.CenterLocationX + SizeWidth / 2.0F)
                    If (Offset < 0) Then NewGeom.CenterLocationX += Offset
                    Offset = mSpecifiedRectangle.Location.Y - (NewGeom.CenterLocationY - SizeHeight / 2.0F)                   'move up beyond top edge - neg value
                    If (Offset > 0) Then NewGeom.CenterLocationY += Offset
                    Offset = mSpecifiedRectangle.Location.Y + mSpecifiedRectangle.Height - (NewGeom.CenterLocationY + SizeHeight / 2.0F)
                    If (Offset < 0) Then NewGeom.CenterLocationY += Offset
                End If
                ' Converted only after clamping, into the scale the user selected.
                NewGeom.ChangeLocationDistanceScaleType(LocationDistanceScaleType, mMeasurement)

                Dim NewPoint As New POI()
                NewPoint.POIGeometry = NewGeom
                NewPoint.Description = My.Resources.PointString & " " & NbrCreated
                NewPoint.Selected = True

                ' Each point gets its own criteria clones and the current threshold settings.
                NewPoint.EvaluationTypes = EvalTypesCopy()
                NewPoint.Thresholded = Thresholded
                NewPoint.ThresholdValue = ThresholdValue
                NewPoint.ThresholdType = ThresholdType

                thelist.Add(NewPoint)
            Next col
        Next row

        Return thelist

    End Function

End Class
