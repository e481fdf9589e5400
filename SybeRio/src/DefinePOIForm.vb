' Implements the toolbar and option logic of the form that defines points of interest on a
' measurement bitmap. Option properties store flags and show or hide matching grid columns and
' toolbar items. The constructor keeps the measurement and the POI sets for later use. The
' drawing-mode handlers act as one exclusive group: each clears the other mode buttons, then
' either enters its drawing mode, seeding the bitmap control's virtual detector region from the
' last POI of the same geometry or from a size default, or falls back to crosshairs with an empty
' 0 mm circle. Every handler also clears the grid-rectangle flag.
Imports RiOleDbEngine
Imports RiOleDbEngine.POISets
Imports System.Collections.ObjectModel
Imports SybeRio.RiFunctionClass
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.Utilities

Partial Public Class DefinePOIForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The separator, threshold label and threshold box below are shown or hidden together with the
    ''' Find LEDs button by the ShowFindLEDsButton setter.
    ''' </summary>
    Friend WithEvents FindLEDsSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Bitmap control whose DragMode and VirtualDetectorRegion the drawing-mode handlers set; its
    ''' VDSizemm, VDWidthmm and VDHeightmm supply the default region sizes.
    ''' </summary>
    Friend WithEvents RiBitmapCtl1 As RiBitmapCtl
    Friend WithEvents FindLedsThresholdLabel As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' FindLedsThreshold has no backing field and reads and writes this control's Value directly.
    ''' </summary>
    Friend WithEvents FindLedsThresholdToolStripRiDouble As SybeRio.ToolStripRiDouble
    Friend WithEvents SelectColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocationScalingColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents LocationXColumn As SybeRio.NumericColumn
    Friend WithEvents LocationYColumn As SybeRio.NumericColumn
    Friend WithEvents GeometryColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents EvaluationColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents AreaColumn As SybeRio.NumericColumn
    Friend WithEvents LuminanceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PcntOfCenterColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PcntofMaxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorCxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorCyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColoruColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorvColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CCTColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SemuColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxLumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinLumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StdDevColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StdDevOverAvgColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DominantWavelengthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LStarColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents astarColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bstarColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents groupMinPOIColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents groupMaxPOIColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents groupMinDivMaxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Visibility of these three correction columns is driven by the showViewAngleCorrections
    ''' setter.
    ''' </summary>
    Friend WithEvents XCorrColumn As SybeRio.NumericColumn
    Friend WithEvents YCorrColumn As SybeRio.NumericColumn
    Friend WithEvents ZCorrColumn As SybeRio.NumericColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Cleared by every mode handler in this file, so at most one mode button stays checked after a
    ''' click.
    ''' </summary>
    Friend WithEvents MarkerToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents NewDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportExportDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator

#Region "Properties"
    'The following properties are used by this form to control specific options.
    ''' <summary>Turns off all other prompts.  Off by default - and not used by any other PIVProgram objects.</summary>
    ''' <remarks>If this is set to True, the PIVProgram objects should be able to function smoothly in a Batch mode or Automation controlled system.</remarks>
    Public Property NoPrompt() As Boolean
        Get
            Return mNoPrompt
        End Get
        Set(ByVal value As Boolean)
            mNoPrompt = value
        End Set
    End Property
    Private mNoPrompt As Boolean = False
    ''' <summary>Allows user to edit the marker size for display.</summary>
    Public Property MarkerSize() As Single
        Get
            Return mMarkerSize
        End Get
        Set(ByVal value As Single)
            mMarkerSize = value
        End Set
    End Property
    ''' <summary>
    ''' No initializer, so the marker size starts at 0 until a caller sets it.
    ''' </summary>
    Private mMarkerSize As Single
    ''' <summary>Turns on/off the viewing angle corrections for the POI grid.</summary>
    ''' <remarks>Used in the Radiometric programs.  Off by default.</remarks>
    Public Property showViewAngleCorrections() As Boolean
        Get
            Return mShowViewAngleCorrections
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is stored and also pushed to all three correction columns, so the columns
            ' stay in step with the property; the getter returns the stored flag, not the columns'
            ' Visible state.
            mShowViewAngleCorrections = Value
            XCorrColumn.Visible = Value
            YCorrColumn.Visible = Value
            ZCorrColumn.Visible = Value
        End Set
    End Property
    Private mShowViewAngleCorrections As Boolean = False
    ''' <summary>Gets or sets the Region size of the Virtual Detector.  In Millimeters.</summary>
    Public Property BitmapVDSizeMM() As Single
        Get
            Return mBitmapVDSizeMM
        End Get
        Set(ByVal value As Single)
            mBitmapVDSizeMM = value
        End Set
    End Property
    ''' <summary>
    ''' No initializer, so this size starts at 0 until set.
    ''' </summary>
    Private mBitmapVDSizeMM As Single
    ''' <summary>Turns on/off the Source Type Evaluation column of the POI grid.</summary>
    ''' <remarks>Used on MTF Programs.  Off by default.</remarks>
    Public Property ShowDefineModuleEvaluationType() As Boolean
        Get
            Return mShowDefineModuleEvaluationType
        End Get
        Set(ByVal Value As Boolean)
            ' Only the flag is stored here; this setter changes no column's visibility.
            mShowDefineModuleEvaluationType = Value
        End Set
    End Property
    Private mShowDefineModuleEvaluationType As Boolean = False

    ''' <summary>Gets or sets the threshold setting for the "Find LEDs" menu in Sensors.</summary>
    Public Property FindLedsThreshold() As Single
        Get
            ' The threshold lives only in the toolbar control, so it returns whatever the user
            ' last typed there or the setter last pushed.
            Return FindLedsThresholdToolStripRiDouble.Value
        End Get
        Set(ByVal value As Single)
            Me.FindLedsThresholdToolStripRiDouble.Value = value
        End Set
    End Property
    ''' <summary>Gets or sets whether the "Find LEDs" button is visible or not.</summary>
    Public Property ShowFindLEDsButton() As Boolean
        Get
            Return mShowFindLEDsButton
        End Get
        Set(ByVal value As Boolean)
            ' Storing the flag and setting Visible on the button, separator, threshold box and
            ' label keeps the four items shown or hidden as one group.
            mShowFindLEDsButton = value
            Me.FindLEDsButton.Visible = value
            Me.FindLEDsSeparator.Visible = value
            Me.FindLedsThresholdToolStripRiDouble.Visible = value
            Me.FindLedsThresholdLabel.Visible = value
        End Set
    End Property
    Private mShowFindLEDsButton As Boolean = False

#End Region
#Region "Global Variable Declarations"
    ''' <summary>
    ''' Most geometry, move, grid and evaluation permissions start allowed, while area entry and
    ''' luminance evaluation start off.
    ''' </summary>
    Private mAllowAreaEntry As Boolean = False
    Private mAllowThresholdEntry As Boolean = True
    Private mEvaluateLuminance As Boolean = False
    Private mSelectedPOIID As Integer = 0
    Private mAllowCircle As Boolean = True
    Private mAllowRectangle As Boolean = True
    Private mAllowEllipse As Boolean = True
    Private mAllowPolygon As Boolean = True
    Private mAllowMove As Boolean = True
    Private mAllowGrid As Boolean = True
    Private mAllowEvaluationEntry As Boolean = True
    Private mbCancelChange As Boolean = False

    'These are used in the Point Marking
    Private mLookingtoMove As Boolean = False                   'set to true when in CrosshairMode
    Private mMoving As Boolean = False                          'set when the mouse is down and we have a valid point
    ''' <summary>
    ''' Reset to False by every drawing-mode handler, whichever way its button ends up.
    ''' </summary>
    Private mDrawingRectforGrid As Boolean = False


    ''' <summary>
    ''' Start at the full Single range.
    ''' </summary>
    Private Maximum As Single = Single.MaxValue
    Private Minimum As Single = Single.MinValue


#End Region
#Region "Public Constructors"
    ''' <summary>New constructor used for creating forms.</summary>
    ''' <param name="Measurement">Needs a measurement object to load POI sets (for ROI definitions).</param>
    ''' <param name="POISetsObj">Needs a POISets object (generally retrieved from the collection of POISets for the measurement).</param>
    Public Sub New(ByVal Measurement As Measurement, ByRef POISetsObj As POISets)
        InitializeComponent()

        ' Stored for the drawing handlers, which pass it to POI.RegionofInterest when rebuilding a
        ' saved POI's region.
        mMeasurement = Measurement
        ' The form keeps the same POISets object the caller passed; the constructor never
        ' reassigns the caller's variable.
        CurrentPOISets = POISetsObj

        ' CurrentPOISets must already be set here, because the title reads its POIDBName; a
        ' Nothing POISetsObj throws at this line.
        Me.Text = "Define Points of Interest - " & Me.CurrentPOISets.POIDBName

    End Sub
#End Region
#Region "Toolbar Button Code"

#Region "Crosshair Button"
    ''' <summary>
    ''' Methods to manage mouse cursor interaction
    ''' Used to set the drawing mode to nothing
    ''' </summary>
    Private Sub CrossHairsToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CrossHairsToolStripButton.Click
        ' Clear every other mode button so the crosshairs stand alone as the selected tool.
        CircleToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False

        ' The reset happens only when the button ends up checked; otherwise the drag mode,
        ' CreatingPoint and region are left as they were.
        If CrossHairsToolStripButton.Checked Then
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CreatingPoint = False
            ' A 0 mm circle is the region each handler in this file installs when it leaves a
            ' drawing mode.
            Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
        End If

        ' Runs whether or not the button is checked.
        mDrawingRectforGrid = False

    End Sub
#End Region
#Region "Circle Button"
    ''' <summary>
    ''' Methods to manage mouse cursor interaction
    ''' Used to set the drawing mode to "Circle"
    ''' </summary>
    Private Sub CircleToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CircleToolStripButton.Click
        Dim Match As POI
        ' Clear the other mode buttons so only the circle tool can remain checked.
        CrossHairsToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False
        MoveToolStripButton.Checked = False

        If CircleToolStripButton.Checked Then
            ' CreatingPoint and the drag mode are set before the region is chosen, so both hold
            ' even when no earlier circle exists.
            CreatingPoint = True
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.CircleDraw
            ' Reusing the last circle POI's region makes a new circle start at the same size as
            ' the previous one; only when none exists does the size come from the control.
            Match = FindLastGeometryROITypeMatch(POISets.GeometryROIType.Circle)
            If Match IsNot Nothing Then
                Me.RiBitmapCtl1.VirtualDetectorRegion = Match.RegionofInterest(mMeasurement)
            Else
                ' A VDSizemm of 0 counts as unset: with 0 the region is a 25 mm circle, with 10 it
                ' is a 10 mm circle.
                If Me.RiBitmapCtl1.VDSizemm = 0 Then
                    Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 25)
                Else
                    Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, Me.RiBitmapCtl1.VDSizemm)
                End If
            End If
        Else
            ' When the button is unchecked, the handler drops to an empty region and Normal drag
            ' mode and rechecks the crosshairs, so the toolbar still shows a selected mode.
            Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
            CreatingPoint = False
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CrossHairsToolStripButton.Checked = True
        End If
        mDrawingRectforGrid = False

    End Sub
#End Region

#Region "Ellipse Button"
    ''' <summary>
    ''' Methods to manage mouse cursor interaction
    ''' Used to set the drawing mode to "Ellipse"
    ''' </summary>
    Private Sub EllipseToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EllipseToolStripButton.Click
        Dim Match As POI
        Dim myROIEllipse As ROIEllipse
        Dim MyVDWidthmm, MyVDHeightmm As Single

        CrossHairsToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False

        ' Same pattern as the circle handler, but the fallback region is an ellipse built from
        ' separate width and height.
        If EllipseToolStripButton.Checked Then
            CreatingPoint = True
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.EllipseDraw

            Match = FindLastGeometryROITypeMatch(POISets.GeometryROIType.Ellipse)
            If Match IsNot Nothing Then
                Me.RiBitmapCtl1.VirtualDetectorRegion = Match.RegionofInterest(mMeasurement)
            Else
                ' The 25 by 25 default applies only when both sizes are 0; with width 10 and
                ' height 0 the ellipse is built as 10 by 0. The And operator evaluates both
                ' comparisons.
                If Me.RiBitmapCtl1.VDWidthmm = 0.0F And Me.RiBitmapCtl1.VDHeightmm = 0.0F Then
                    MyVDWidthmm = 25
                    MyVDHeightmm = 25
                Else
                    MyVDWidthmm = Me.RiBitmapCtl1.VDWidthmm
                    MyVDHeightmm = Me.RiBitmapCtl1.VDHeightmm
                End If
                ' The ellipse is built with physical scaling and its unit is set to millimeters
                ' afterwards, unlike the circle and rectangle, whose constructors take the unit
                ' directly.
                myROIEllipse = New ROIEllipse(DistanceScaleType.Physical, MyVDWidthmm, MyVDHeightmm)
                myROIEllipse.DistanceUnit = DistanceUnitType.Millimeters
                Me.RiBitmapCtl1.VirtualDetectorRegion = myROIEllipse
            End If
        Else
            ' Same exit path as the other modes: empty 0 mm circle, Normal drag mode, crosshairs
            ' checked.
            Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
            CreatingPoint = False
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CrossHairsToolStripButton.Checked = True
        End If
        mDrawingRectforGrid = False

    End Sub
#End Region

#Region "Rectangle Button"
    ''' <summary>
    ''' Methods to manage mouse cursor interaction
    ''' Used to set the drawing mode to "Rectangle"
    ''' </summary>
    Private Sub RectangleToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RectangleToolStripButton.Click
        Dim Match As POI
        CrossHairsToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False
        ' Same pattern as the circle handler, with a rectangle region taken from the last
        ' rectangle POI or from the control's width and height.
        If RectangleToolStripButton.Checked Then
            CreatingPoint = True
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.RectangleDraw
            Match = FindLastGeometryROITypeMatch(POISets.GeometryROIType.Rectangle)
            If Match IsNot Nothing Then
                Me.RiBitmapCtl1.VirtualDetectorRegion = Match.RegionofInterest(mMeasurement)
            Else
                ' As with the ellipse, the 25 by 25 mm default applies only when both sizes are 0;
                ' comparing against 0.0F or 0 gives the same result.
                If Me.RiBitmapCtl1.VDWidthmm = 0.0F And Me.RiBitmapCtl1.VDHeightmm = 0 Then
                    Me.RiBitmapCtl1.VirtualDetectorRegion = New ROIRectangle(DistanceUnitType.Millimeters, 25, 25)
                Else
                    Me.RiBitmapCtl1.VirtualDetectorRegion = New ROIRectangle(DistanceUnitType.Millimeters, Me.RiBitmapCtl1.VDWidthmm, Me.RiBitmapCtl1.VDHeightmm)
                End If
            End If
        Else
            Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
            CreatingPoint = False
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CrossHairsToolStripButton.Checked = True
        End If
        mDrawingRectforGrid = False

    End Sub
#End Region
#Region "Polygon Button"
    ''' <summary>
    ''' Methods to manage mouse cursor interaction
    ''' Used to set the drawing mode to "Polygon"
    ''' </summary>
    Private Sub PolygonToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PolygonToolStripButton.Click
        Dim Match As POI
        CrossHairsToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False
        ' Unlike the other shapes, the drag mode here depends on whether an earlier polygon
        ' exists, so it is set inside the branches.
        If PolygonToolStripButton.Checked Then
            CreatingPoint = True
            Match = FindLastGeometryROITypeMatch(POISets.GeometryROIType.Polygon)
            If Match IsNot Nothing Then
                ' With an earlier polygon, its region is reused and the drag mode stays Normal
                ' rather than PolygonDraw.
                Me.RiBitmapCtl1.VirtualDetectorRegion = Match.RegionofInterest(mMeasurement)
                Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            Else
                ' Only when no polygon POI exists does the control enter PolygonDraw, starting
                ' from an empty 0 mm region.
                Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
                Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.PolygonDraw
            End If
        Else
            ' Leaving polygon mode restores the same empty region, Normal drag mode and checked
            ' crosshairs as the other handlers.
            Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
            CreatingPoint = False
            Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CrossHairsToolStripButton.Checked = True
        End If

        ' Reset whether or not the polygon button ends up checked.
        mDrawingRectforGrid = False

    End Sub
#End Region
#End Region
End Class
