Imports System.IO
Imports System.Windows.Forms
Imports TelriLor
Imports TelriLor.Calibration

''' <summary>
''' TelriLor's calibrations on the simulated camera: each calibration form opened by Calibrations,
''' worked as a user works it (buttons clicked while the dialog runs, message boxes answered), its
''' result saved in a fresh calibration database and found in its list; then the rules they rest on.
''' </summary>
<Collection(TelriLorTests.ProcessSettings)>
Public Class CalibrationTests
    Implements IDisposable

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "CalibrationTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mPreviousDataDirectory As Object = AppDomain.CurrentDomain.GetData("DataDirectory")
    Private ReadOnly mCalibrationConnection As String = CStr(TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString"))
    ''' <summary>The engine, its camera opened as InitializeCamera opens it once the licence is granted.</summary>
    Private ReadOnly mEngine As New PMEngine

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(mFolder, "Data", "Calibrations"))
        For Each database As String In {"PMCalibration_Master.sdf", Path.Combine("Calibrations", "RiCalibration.sdf")}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", database), Path.Combine(mFolder, "Data", database))
        Next
        AppDomain.CurrentDomain.SetData("DataDirectory", mFolder)
        mEngine.SetCalibrationDatabase(Path.Combine(mFolder, "Data", "PMCalibration_Master.sdf"))
        mEngine.OpenCamera()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each timer As Timer In mTimers
            timer.Dispose()
        Next
        ' Message boxes are not disposed once answered; they are let go of while the display is
        ' still there.
        For Each box As Form In mAnswered
            box.Dispose()
        Next
        mEngine.Shutdown()
        TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString") = mCalibrationConnection
        AppDomain.CurrentDomain.SetData("DataDirectory", mPreviousDataDirectory)
        Directory.Delete(mFolder, True)
    End Sub

    Private Shared ReadOnly Property Calibrations As Calibrations
        Get
            Return TelriLor.Calibrations.GetInstance
        End Get
    End Property

    ''' <summary>
    ''' Once a form of type T is shown, runs Work on it (inside the dialog's message loop, as a
    ''' user's clicks run) and closes it (Work Nothing: the form is left to close itself); message
    ''' boxes shown meanwhile are answered with Answer.
    ''' </summary>
    Private ReadOnly mMessages As New List(Of String)
    Private ReadOnly mTimers As New List(Of Timer)
    Private ReadOnly mAnswered As New List(Of Form)

    Private Sub WhenShown(Of T As Form)(ByVal Work As Action(Of T), Optional ByVal Answer As DialogResult = DialogResult.Yes)
        Dim worked As Boolean
        Dim timer As New Timer With {.Interval = 200}
        mTimers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(open) open.GetType.Name = "MessageBoxForm" AndAlso open.Visible)
                                   If box IsNot Nothing Then
                                       mMessages.Add(CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(box)))
                                       box.DialogResult = Answer
                                       mAnswered.Add(box)
                                       Return
                                   End If
                                   Dim shown As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(open) open.Visible)
                                   If shown Is Nothing OrElse worked Then Return
                                   worked = True
                                   If Work Is Nothing Then Return
                                   ' Posted, so the timer goes on answering message boxes while Work runs.
                                   shown.BeginInvoke(New MethodInvoker(Sub()
                                                                           Try
                                                                               Work(shown)
                                                                           Catch ex As Exception
                                                                               mMessages.Add(ex.ToString)
                                                                           End Try
                                                                           shown.Close()
                                                                       End Sub))
                               End Sub
        timer.Start()
    End Sub

    Private Shared Sub Click(ByVal Form As Form, ByVal Name As String)
        CType(Form.Controls.Find(Name, True).Single, Button).PerformClick()
    End Sub

    Private Shared Function IDs(ByVal List() As SybeRio.ListItem) As Integer()
        Return List.Select(Function(item) item.ID).ToArray
    End Function

    ''' <summary>
    ''' The setup the start measures with (the engine's: the green, red and blue filters, automatic
    ''' exposure), its detector a 10 by 10 pixel square at the centre of the sensor.
    ''' </summary>
    Private Function CentreSetup() As MeasurementSetup
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        setup.Detector.Location.XCenter = 320
        setup.Detector.Location.YCenter = 240
        Return setup
    End Function

    ''' <summary>
    ''' The reference on the centre detector as a calibration reads it (per millisecond, averaged
    ''' over the detector, as a pixel of a measurement's image), through the green, red, blue and XB
    ''' filters at each ND filter position: Readings(filter)(ND position).
    ''' </summary>
    Private Shared Function Readings() As Single()()
        Dim setup As New MeasurementSetup
        For filter As Integer = 0 To 3
            setup.CaptureFilter(filter) = True
        Next
        Dim taken() As Boolean = Nothing
        Dim images()() As SybeRio.RiImageF = Nothing
        Dim result()() As Single = Nothing
        Calibrations.GetColorCalibrationImages(setup, taken, images, 0)
        Calibrations.GetColorBrightnessArrays(setup, New Point(320, 240), 0, 10, 10, 0, images, result, False)
        Return result
    End Function

    ''' <summary>
    ''' Asserts that the matrix, applied to the readings through its filters at the ND positions
    ''' its key names, gives back the reference's X, Y and Z (within 1 %), or only the one of Row
    ''' (1 to 3).
    ''' </summary>
    Private Shared Sub AssertMapsOnto(ByVal Matrix As SybeRio.ColorMatrix, ByVal Readings()() As Single, ByVal Reference As SybeRio.CIEColor, Optional ByVal Row As Integer = 0)
        Dim expected() As Single = {Reference.X, Reference.Y, Reference.Z}
        For Each tristimulus As Integer In If(Row = 0, {1, 2, 3}, {Row})
            Dim value As Double = 0
            For position As Integer = 1 To Matrix.Key.Length
                If Matrix.Key(position - 1) <> "0"c Then value += Matrix.Matrix(tristimulus, position) * Readings(position - 1)(CInt(CStr(Matrix.Key(position - 1))) - 1)
            Next
            Assert.InRange(value, expected(tristimulus - 1) * 0.99, expected(tristimulus - 1) * 1.01)
        Next
    End Sub

    ''' <summary>
    ''' Takes a measurement with the setup, which must find the matrix of its color calibration.
    ''' </summary>
    Private Sub AssertAMeasurementFindsItsMatrix(ByVal Setup As MeasurementSetup)
        Assert.NotNull(mEngine.TakeMeasurement(Setup, "Calibrated", 0, 0, "", ""))
    End Sub

    ''' <summary>
    ''' A multi-color calibration made by its form on the centre detector, the luminance of each
    ''' reference color times Scale; its ID.
    ''' </summary>
    Private Function MultiColorCalibration(ByVal Scale As Single) As Integer
        WhenShown(Of MultiColorCalibrationForm)(Sub(form)
                                                    Click(form, "RefreshColorButton")
                                                    For Each color As DataGridViewRow In form.ColorDataGridView.Rows
                                                        color.Cells("LumColumn").Value = CStr(CSng(color.Cells("LumColumn").Value) * Scale)
                                                    Next
                                                    Click(form, "Calibrate4FilterButton")
                                                End Sub)
        Return Calibrations.ShowMultiColorCalibration(CentreSetup())
    End Function

    ''' <summary>
    ''' The one-color form, once shown, refreshes its image, takes the reference values entered (x
    ''' 0.3127, y 0.329, luminance 100) and creates its calibration.
    ''' </summary>
    Private Sub CreateOnTheReference()
        WhenShown(Of OneColorCalibrationForm)(Sub(form)
                                                  Click(form, "RefreshImageButton")
                                                  form.CxRiDouble.Text = "0.3127"
                                                  form.CyRiDouble.Text = "0.329"
                                                  form.BrightnessRiDouble.Text = "100"
                                                  Click(form, "CreateCalibrationButton")
                                              End Sub)
    End Sub

#Region "One short test a calibration job"

    ''' <summary>
    ''' The one-color calibration made on the start's setup, from the reference values entered (x
    ''' 0.3127, y 0.329, luminance 100), maps the readings of the reference on the centre detector
    ''' onto the reference's X, Y and Z, whether it sums the readings over the detector or averages
    ''' them, and is listed; a measurement with the setup the form leaves finds its matrix.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub OneColorCalibrationMapsTheReadingsOntoTheReference(ByVal UsePixelSum As Boolean)
        Dim setup As MeasurementSetup = CentreSetup()
        CreateOnTheReference()
        Dim id As Integer = Calibrations.ShowOneColorCalibration(setup, UsePixelSum)

        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetColorCalibrationList(list)
        Assert.Contains(id, IDs(list))
        Dim saved As SybeRio.ColorCalibration = DirectCast(Calibrations.ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
        Assert.Equal("111100", saved.ColorMatrices.Single.Key)
        AssertMapsOnto(saved.ColorMatrices.Single, Readings(), New SybeRio.CIEColor(100, 0.3127F, 0.329F, SybeRio.ColorSpace.CIE1931xy))
        AssertAMeasurementFindsItsMatrix(setup)
    End Sub

    ''' <summary>
    ''' The one-color form releases each reference measurement it takes: the image refresh and two
    ''' color refreshes take three, each replacing the one before, the calibration created on the
    ''' last drops it, and all three have let go of their setups once the form is closed.
    ''' </summary>
    <Fact>
    Public Sub OneColorCalibrationReleasesEachReferenceMeasurement()
        Dim reference As Reflection.FieldInfo = GetType(OneColorCalibrationForm).GetField("RefMeasurement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim taken As New List(Of PMMeasurement)
        WhenShown(Of OneColorCalibrationForm)(Sub(form)
                                                  For Each button As String In {"RefreshImageButton", "RefreshColorButton", "RefreshColorButton"}
                                                      Click(form, button)
                                                      taken.Add(DirectCast(reference.GetValue(form), PMMeasurement))
                                                  Next
                                                  form.CxRiDouble.Text = "0.3127"
                                                  form.CyRiDouble.Text = "0.329"
                                                  form.BrightnessRiDouble.Text = "100"
                                                  Click(form, "CreateCalibrationButton")
                                              End Sub)
        Assert.NotEqual(0, Calibrations.ShowOneColorCalibration(CentreSetup()))

        Assert.Equal(3, taken.Distinct.Count)
        Assert.All(taken, Sub(measurement) Assert.Null(measurement.ApplyMeasurementSetup))
    End Sub

    ''' <summary>
    ''' The four-color calibration keeps a matrix for each of the green, red, blue and XB filters
    ''' alone (Y from green, X from red, Z from blue, X from XB), each mapping its reading onto the
    ''' reference; a measurement through any one of the filters alone reads the reference's
    ''' luminance at the point.
    ''' </summary>
    <Fact>
    Public Sub FourColorCalibrationKeepsAMatrixForEachFilter()
        CreateOnTheReference()
        Dim id As Integer = Calibrations.ShowFourColorCalibration(CentreSetup())

        Dim saved As SybeRio.ColorCalibration = DirectCast(Calibrations.ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
        Dim rows As Dictionary(Of String, Integer) = saved.ColorMatrices.ToDictionary(Function(matrix) matrix.Key, Function(matrix) Enumerable.Range(1, 3).Single(Function(row) Enumerable.Range(1, 4).Any(Function(position) matrix.Matrix(row, position) <> 0)))
        Assert.Equal(New Dictionary(Of String, Integer) From {{"100000", 2}, {"010000", 1}, {"001000", 3}, {"000100", 1}}, rows)
        Dim filterReadings()() As Single = Readings()
        For Each matrix As SybeRio.ColorMatrix In saved.ColorMatrices
            AssertMapsOnto(matrix, filterReadings, New SybeRio.CIEColor(100, 0.3127F, 0.329F, SybeRio.ColorSpace.CIE1931xy), rows(matrix.Key))
        Next
        For filter As Integer = 0 To 3
            Dim through As New MeasurementSetup With {.ColorCalID = id, .AutoAdjustExposure = True}
            through.CaptureFilter(filter) = True
            Dim y(,) As Single = mEngine.TakeMeasurement(through, "Calibrated", 0, 0, "", "").GetTristimulusArrayF(SybeRio.MeasurementBase.TristimlusType.TrisY)
            Assert.InRange(y(320, 240), 99.0F, 101.0F)
        Next
    End Sub

    ''' <summary>
    ''' The flat field wizard records an image through each color filter and, finished, saves a
    ''' flat field calibration that is listed.
    ''' </summary>
    <Fact>
    Public Sub FlatFieldWizardSavesAListedCalibration()
        WhenShown(Of CalibrationWizardDialog)(Sub(dialog)
                                                  Click(dialog, "NextButton")
                                                  Click(dialog, "butRecordImage")
                                                  Click(dialog, "NextButton")
                                                  Click(dialog, "RIPushButton")
                                              End Sub)
        Dim id As Integer = Calibrations.ShowFlatFieldCalibrationWizard(New MeasurementSetup)

        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetFlatFieldCalibrationList(list)
        Assert.Equal({id}, IDs(list))
        ' The green filter's flat field is its frame relative to the centre: 1 there, and half that in
        ' the corners, where the simulated camera's light falls to half.
        Dim flat(,) As Single = New FlatFieldCalibrationClass(id).GetCalibrationImage(1, 0).GetImageArray
        Assert.InRange(flat(320, 240), 0.99F, 1.01F)
        Assert.InRange(flat(0, 0), 0.48F, 0.53F)
        ' Applied to a new frame of the green filter, it evens the frame out.
        Dim setup As New MeasurementSetup With {.FlatFieldID = id}
        Dim frame As New PMMeasurement(setup.Clone)
        frame.DoMeasurement()
        Dim raw As New SybeRio.RiImage(frame.GetImage(0)) With {.FilterPosition = 1}
        Dim corrected(,) As Single = Calibrations.ApplyFlatFieldCalibration(raw, setup).GetImageArray
        Assert.InRange(corrected(5, 5) / corrected(320, 240), 0.98F, 1.02F)
    End Sub

    ''' <summary>
    ''' An image scaling calibration's scale is the size entered over the pixels it covers, and a
    ''' measurement of the setup has pixels of that size, in meters: 640 pixels of 2.5 microns
    ''' are 1.6 mm wide.
    ''' </summary>
    <Fact>
    Public Sub ImageScalingFollowsTheSizeEntered()
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        WhenShown(Of ImageScalingCalibrationForm)(Sub(form)
                                                      CType(form.Controls("MicronsNumericUpDown"), NumericUpDown).Value = 500
                                                      CType(form.Controls("PixelsNumericUpDown"), NumericUpDown).Value = 200
                                                      Click(form, "SaveButton")
                                                  End Sub)
        Dim id As Integer = Calibrations.ShowImageScalingCalibrationForm(setup, True)

        Assert.Equal(id, setup.ImageScalingCalibrationID)
        Assert.Equal(2.5F, Calibrations.ScaleFactorCol(setup))
        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetImageScalingCalibrationList(list)
        Assert.Equal({id}, IDs(list))
        Dim m As PMMeasurement = mEngine.TakeMeasurement(setup, "Scaled", 0, 0, "", "")
        Assert.Equal(0.0000025F, m.ScaleFactorRow, 0.0000000001F)
        Assert.Equal(0.0016F, m.PhysicalWidth, 0.0000001F)
    End Sub

    ''' <summary>
    ''' The multi-color calibration measures its three colors and computes a matrix, for the green,
    ''' red and blue filters without ND filter, that takes each color's readings to its reference
    ''' X, Y and Z; a measurement with the start's setup the form leaves finds it.
    ''' </summary>
    <Fact>
    Public Sub MultiColorCalibrationMapsEachColorOntoItsReference()
        Dim measured As New List(Of String)
        Dim references As New List(Of SybeRio.ColorXYY)
        WhenShown(Of MultiColorCalibrationForm)(Sub(form)
                                                    Click(form, "RefreshColorButton")
                                                    Click(form, "Calibrate4FilterButton")
                                                    measured.AddRange(form.ColorDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(row) CStr(row.Cells("MeasCompleteColumn").Value)))
                                                    references.AddRange(Enumerable.Range(0, 3).Select(Function(color) form.ColorCalibration.GridRef(color)))
                                                End Sub)
        Dim setup As MeasurementSetup = CentreSetup()
        Dim id As Integer = Calibrations.ShowMultiColorCalibration(setup)

        Assert.Equal({"True", "True", "True"}, measured.ToArray)
        Dim saved As SybeRio.ColorCalibration = DirectCast(Calibrations.ReadColorCalibrationFromDatabase(id), SybeRio.ColorCalibration)
        Assert.Equal("111000", saved.ColorMatrices.Single.Key)
        Dim filterReadings()() As Single = Readings()
        For Each reference As SybeRio.ColorXYY In references
            AssertMapsOnto(saved.ColorMatrices.Single, filterReadings, New SybeRio.CIEColor(reference.ZBar, reference.XBar, reference.YBar, SybeRio.ColorSpace.CIE1931xy))
        Next
        AssertAMeasurementFindsItsMatrix(setup)
    End Sub

    ''' <summary>
    ''' A one-color calibration's row, double-clicked in the color calibrations list, opens the color
    ''' matrix viewer, where each coefficient box stands on the form in the row of its channel (Ch1
    ''' to Ch4) and the column of its label (Cx, Cy, Cz), and shows its coefficient (Y from green in
    ''' Ch1, X from red in Ch2, Z from blue in Ch3, X from XB in Ch4).
    ''' </summary>
    <Fact>
    Public Sub ColorMatrixViewerShowsEachCoefficientUnderItsLabel()
        CreateOnTheReference()
        Dim calibration As SybeRio.ColorCalibration = DirectCast(Calibrations.ReadColorCalibrationFromDatabase(Calibrations.ShowOneColorCalibration(CentreSetup())), SybeRio.ColorCalibration)
        Dim expected As New List(Of String)
        Dim shown As New List(Of String)
        WhenShown(Of CalibrationListForm)(Sub(list) GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.Controls.Find("CalibrationDataGridView", False).Single, {New DataGridViewCellEventArgs(1, 0)}))
        WhenShown(Of ColorMatrixViewerForm)(Sub(viewer)
                                                For row As Integer = 0 To 2
                                                    For channel As Integer = 1 To 4
                                                        Dim box As Control = viewer.Controls.Find("XYZ"(row) & channel & "RiDouble", False).Single
                                                        expected.Add(String.Format("{0} {1} {2}", viewer.Controls.Find("XYZ"(row) & "Label", False).Single.Left, viewer.Controls.Find("Label" & channel, False).Single.Top, FormatNumber(calibration.Coeffs(row, channel - 1), 2)))
                                                        shown.Add(String.Format("{0} {1} {2}", If(box.Visible, box.Left, -1), box.Top, box.Text))
                                                    Next
                                                Next
                                            End Sub)
        Calibrations.ShowLuminanceScalingCalibrationList()

        Assert.Equal(12, shown.Count)
        Assert.Equal(expected, shown)
    End Sub

    ''' <summary>
    ''' The stand-in licence grants no colors: the adaptive calibration stops at once and makes none.
    ''' </summary>
    <Fact>
    Public Sub AdaptiveCalibrationStopsWithoutALicence()
        WhenShown(Of AdaptiveSelectColorCalibrationForm)(Nothing)
        Dim id As Integer = Calibrations.ShowAdaptiveSelectColorCalibration(New MeasurementSetup)

        Assert.Equal(0, id)
        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetColorCalibrationList(list)
        Assert.Empty(list)
    End Sub

    ''' <summary>
    ''' A rectangle dragged with the Rectangle tool on the image of a measurement is an area of a
    ''' multi-area calibration, calibrated by one multi-color calibration and the rest by another
    ''' (the base); saved, it reads back with that rectangle and is shown again when reopened, and a
    ''' measurement through it is the area's calibration's inside the rectangle and the base's
    ''' elsewhere.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaCalibrationAppliesEachAreasCalibrationInItsArea()
        Dim baseCal As Integer = MultiColorCalibration(1)
        Dim areaCal As Integer = MultiColorCalibration(2)
        Dim setup As New MeasurementSetup
        For filter As Integer = 0 To 2
            setup(filter) = True
            setup.ExposureTime(filter) = 10
        Next
        setup.ColorCalID = baseCal
        Dim throughBase As PMMeasurement = mEngine.TakeMeasurement(setup, "Base", 0, 0, "", "")
        setup.ColorCalID = areaCal
        Dim throughArea As PMMeasurement = mEngine.TakeMeasurement(setup, "Area", 0, 0, "", "")

        Dim drawn As SybeRio.POIGeomR = Nothing
        WhenShown(Of MultiAreaColorCalibrationForm)(Sub(form)
                                                        form.RectangleToolStripButton.PerformClick()
                                                        Dim image As Control = form.RiBitmapCtl1.Controls.Find("ImageCtl", True).Single
                                                        Dim side As Integer = image.ClientSize.Height
                                                        For Each mouse As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                                                            Dim at As Integer = If(mouse = "OnMouseDown", side \ 5, side \ 2)
                                                            GetType(Control).GetMethod(mouse, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(image, {New MouseEventArgs(MouseButtons.Left, 1, at, at, 0)})
                                                        Next
                                                        Dim area As DataGridViewRow = form.POIDataGridView.Rows.Cast(Of DataGridViewRow).Single
                                                        drawn = DirectCast(area.Tag, SybeRio.POIGeomR)
                                                        area.Cells("ColorCalColumn").Value = CStr(areaCal)
                                                        form.BaseToolStripComboBox.Text = CStr(baseCal)
                                                        form.SaveToolStripButton.PerformClick()
                                                    End Sub)
        Dim id As Integer = Calibrations.ShowMultiAreaColorCalibration(throughBase)
        Dim reopened As Integer
        WhenShown(Of MultiAreaColorCalibrationForm)(Sub(form) reopened = form.POIDataGridView.Rows.Count)
        Calibrations.ShowMultiAreaColorCalibration(throughBase)

        Assert.Equal(1, reopened)
        Dim saved As SybeRio.MultiAreaColorCalibration = DirectCast(Calibrations.ReadColorCalibrationFromDatabase(id), SybeRio.MultiAreaColorCalibration)
        Dim rectangle As SybeRio.POIGeomR = saved.ColorCalRectangles.Single
        Assert.Equal({drawn.CenterLocationX, drawn.CenterLocationY, drawn.Width, drawn.Height}, {rectangle.CenterLocationX, rectangle.CenterLocationY, rectangle.Width, rectangle.Height})
        Assert.Equal({areaCal, baseCal}, {saved.ColorCalibrationIDs.Single, saved.BaseColorCalID})
        setup.ColorCalID = id
        Dim y(,) As Single = mEngine.TakeMeasurement(setup, "Areas", 0, 0, "", "").GetTristimulusArrayF(SybeRio.MeasurementBase.TristimlusType.TrisY)
        Dim inside As Rectangle = saved(0, throughBase)
        Dim centre As New Point(inside.X + inside.Width \ 2, inside.Y + inside.Height \ 2)
        Dim outside As New Point(639 - centre.X, 479 - centre.Y)
        Assert.False(inside.Contains(outside))
        Dim areaY As Single = throughArea.GetTristimulusArrayF(SybeRio.MeasurementBase.TristimlusType.TrisY)(centre.X, centre.Y)
        Dim baseY As Single = throughBase.GetTristimulusArrayF(SybeRio.MeasurementBase.TristimlusType.TrisY)(outside.X, outside.Y)
        Assert.InRange(y(centre.X, centre.Y), areaY * 0.99F, areaY * 1.01F)
        Assert.InRange(y(outside.X, outside.Y), baseY * 0.99F, baseY * 1.01F)
    End Sub

    ''' <summary>
    ''' A point counts as inside a rectangular point of interest of the multi-area calibration's
    ''' measurement only within its bounds: from 10 to 30 across and down.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaCalibrationFindsAPointOnlyInsideItsRectangle()
        Dim m As New SybeRio.Measurement(Nothing, New Short(49, 49) {}, Nothing, 1)
        m.POIs.Add(New SybeRio.PointOfInterest With {.GeometryType = SybeRio.GeometryTypeConstants.RectGeometry, .GeometryArgument1 = 10, .GeometryArgument2 = 20})
        Using form As New MultiAreaColorCalibrationForm(m)
            Dim inside As Reflection.MethodInfo = GetType(MultiAreaColorCalibrationForm).GetMethod("IsPointInsideofPOI", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal({0, -1, -1}, {New Point(20, 20), New Point(5, 5), New Point(40, 20)}.Select(Function(p) CInt(inside.Invoke(form, {p, m}))).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' A point of interest of another shape (geometry 1) lies at the measurement's location: on a
    ''' measurement centred at 25, 25, a width of 20 (argument 2) and a height of 10 (argument 1)
    ''' span 25 to 45 across and 25 to 35 down, so 30, 30 is inside and 5, 5 outside.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaCalibrationFindsAPointInsideAnAreaOfAnotherShape()
        Dim m As New SybeRio.Measurement(Nothing, New Short(49, 49) {}, Nothing, 1) With {.CenterCol = 25, .CenterRow = 25}
        m.POIs.Add(New SybeRio.PointOfInterest With {.GeometryType = CType(1, SybeRio.GeometryTypeConstants), .GeometryArgument1 = 10, .GeometryArgument2 = 20})
        Using form As New MultiAreaColorCalibrationForm(m)
            Dim inside As Reflection.MethodInfo = GetType(MultiAreaColorCalibrationForm).GetMethod("IsPointInsideofPOI", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal({0, -1}, {New Point(30, 30), New Point(5, 5)}.Select(Function(p) CInt(inside.Invoke(form, {p, m}))).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' First and Second saved and the form reopened on First, an area is drawn and Second chosen,
    ''' the prompt to save the area answered with Answer, and then Work runs on the form. Returns
    ''' each multi-area calibration's description and number of areas ("First 1"), sorted.
    ''' </summary>
    Private Function SwitchedAfterDrawing(ByVal Answer As DialogResult, ByVal Work As Action(Of MultiAreaColorCalibrationForm)) As String()
        Dim measurement As New SybeRio.Measurement(Nothing, New Short(49, 49) {}, Nothing, 1)
        WhenShown(Of MultiAreaColorCalibrationForm)(Sub(form)
                                                        For Each description As String In {"First", "Second"}
                                                            form.NewToolStripButton.PerformClick()
                                                            form.DescriptionToolStripComboBox.Text = description
                                                            form.SaveToolStripButton.PerformClick()
                                                        Next
                                                    End Sub, Answer)
        Calibrations.ShowMultiAreaColorCalibration(measurement)
        WhenShown(Of MultiAreaColorCalibrationForm)(Sub(form)
                                                        form.RectangleToolStripButton.PerformClick()
                                                        Dim image As Control = form.RiBitmapCtl1.Controls.Find("ImageCtl", True).Single
                                                        For Each mouse As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                                                            Dim at As Integer = If(mouse = "OnMouseDown", 10, 40)
                                                            GetType(Control).GetMethod(mouse, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(image, {New MouseEventArgs(MouseButtons.Left, 1, at, at, 0)})
                                                        Next
                                                        form.DescriptionToolStripComboBox.ComboBox.SelectedIndex = 1
                                                        Work(form)
                                                    End Sub, Answer)
        Calibrations.ShowMultiAreaColorCalibration(measurement)
        Assert.Equal({"Save the changes to this Calibration?"}, mMessages)
        Return TelriLor.Calibrations.FillDescriptionComboBox(0).Select(Function(entry) DirectCast(Calibrations.ReadColorCalibrationFromDatabase(entry.Value), SybeRio.MultiAreaColorCalibration)) _
                                                                .Select(Function(calibration) calibration.Description & " " & calibration.NbrAreas).OrderBy(Function(text) text).ToArray
    End Function

    ''' <summary>
    ''' A switch cancelled leaves the edits unsaved and their description shown: the area drawn on
    ''' First and the switch to Second cancelled, the edits still count as changes, so closing asks
    ''' to save them; Save then saves the area to First under its own description, so First has one
    ''' area and Second none.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaCalibrationShowsTheEditedDescriptionWhenASwitchIsCancelled()
        Dim changesMade As Reflection.FieldInfo = GetType(MultiAreaColorCalibrationForm).GetField("ChangesMade", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal({"First 1", "Second 0"}, SwitchedAfterDrawing(DialogResult.Cancel, Sub(form)
                                                                                            Assert.True(CBool(changesMade.GetValue(form)))
                                                                                            form.SaveToolStripButton.PerformClick()
                                                                                        End Sub))
    End Sub

    ''' <summary>
    ''' Edits saved on a switch stay with the calibration they were made on: the area drawn on
    ''' First and the switch to Second answered Yes, the area is saved to First under its own
    ''' description and Second (no area) is shown, so First has one area and Second none.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaCalibrationSavesEditsUnderTheirDescriptionWhenSwitching()
        Assert.Equal({"First 1", "Second 0"}, SwitchedAfterDrawing(DialogResult.Yes, Sub(form) Assert.Equal(0, form.POIDataGridView.Rows.Count)))
    End Sub

    ''' <summary>
    ''' The luminance scaling offers the database's color calibrations; the one chosen is the
    ''' setup's color calibration once the dialog closes.
    ''' </summary>
    <Fact>
    Public Sub LuminanceScalingSetsTheColorCalibrationChosen()
        Dim colorCal As New SybeRio.ColorCalibration With {.Description = "Luminance"}
        colorCal.Add(New SybeRio.ColorMatrix)
        Calibrations.WriteColorCalibrationToDatabase(colorCal)
        Dim setup As New MeasurementSetup
        WhenShown(Of LuminanceScalingForm)(Sub(form) CType(form.Controls.Find("ColorCalComboBox", True).Single, ComboBox).SelectedIndex = 0, DialogResult.OK)

        Assert.Equal(colorCal.ID, Calibrations.ShowLuminanceScalingDialog(setup))
        Assert.Equal(colorCal.ID, setup.ColorCalID)
    End Sub

    ''' <summary>
    ''' ND filters changed while the luminance scaling dialog is open are set back to the ones the
    ''' setup had when it opened, once it closes.
    ''' </summary>
    <Fact>
    Public Sub LuminanceScalingPutsBackTheNDFiltersItOpenedWith()
        Dim setup As New MeasurementSetup
        setup.NDPosition(1) = True
        WhenShown(Of LuminanceScalingForm)(Sub(form)
                                                setup.NDPosition(1) = False
                                                setup.NDPosition(3) = True
                                            End Sub, DialogResult.OK)

        Calibrations.ShowLuminanceScalingDialog(setup)
        Assert.Equal({False, True, False, False}, Enumerable.Range(0, 4).Select(Function(i) setup.NDPosition(i)).ToArray)
    End Sub

    ''' <summary>
    ''' The calibration photometer picked in the configuration dialog shows on the luminance
    ''' scaling's photometer button as assigned.
    ''' </summary>
    <Fact>
    Public Sub LuminanceScalingShowsThePhotometerPicked()
        Dim shown As Color
        WhenShown(Of LuminanceScalingForm)(Sub(form)
                                                WhenShown(Of SystemConfigurationForm)(Sub(dialog)
                                                                                          dialog.Devices = {New TelriLor.ListItem With {.Label = "Photometer", .Item = 3}}
                                                                                          dialog.Controls.OfType(Of ListBox).Single.SelectedIndex = 0
                                                                                          CType(dialog.AcceptButton, Button).PerformClick()
                                                                                      End Sub)
                                                Click(form, "PhotometerButton")
                                                shown = form.Controls.Find("PhotometerButton", True).Single.BackColor
                                            End Sub, DialogResult.OK)

        Calibrations.ShowLuminanceScalingDialog(New MeasurementSetup)
        Assert.Equal(Color.Lime, shown)
    End Sub

    ''' <summary>
    ''' The lens distortion form finds the dots of a dot grid image, and saves their distortion
    ''' coefficients as a listed calibration.
    ''' </summary>
    <Fact>
    Public Sub LensDistortionCalibrationSavesTheDotsCoefficients()
        WhenShown(Of LensDistortion.LensDistortionCalibrationForm)(Sub(form)
                                                                      form.GetType.GetField("riImagesF", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, New SybeRio.RiImageF() {DotGrid(4, 3)})
                                                                      form.GetType.GetField("FirstFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, 0)
                                                                      Click(form, "DotsAnalyzeButton")
                                                                      Click(form, "SavetoDatabaseButton")
                                                                  End Sub)
        Dim setup As New MeasurementSetup
        Dim id As Integer = Calibrations.ShowLensDistortionCalibrationForm(setup)

        Assert.True(id > 0, String.Join(" | ", mMessages))
        Assert.Equal(id, setup.LensDistortionID)
        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetLensDistortionCalibrationList(list)
        Assert.Equal({id}, IDs(list))
    End Sub

    ''' <summary>
    ''' Dots found and not extrapolated, at a short exposure, keep their own positions as the
    ''' undistorted ones (only the dot itself lies within its circle): no dot shows a shift.
    ''' </summary>
    <Fact>
    Public Sub LensDistortionDotsNotExtrapolatedKeepTheirPositions()
        Dim coefficients(,) As LensDistortion.LensDistortionManager.DistortionCoefficients = Nothing
        WhenShown(Of LensDistortion.LensDistortionCalibrationForm)(Sub(form)
                                                                      form.GetType.GetField("riImagesF", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, New SybeRio.RiImageF() {DotGrid(4, 3)})
                                                                      form.GetType.GetField("FirstFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, 0)
                                                                      Click(form, "DotsAnalyzeButton")
                                                                      coefficients = CType(form.GetType.GetField("mDistCoefs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), LensDistortion.LensDistortionManager.DistortionCoefficients(,))
                                                                  End Sub)
        Calibrations.ShowLensDistortionCalibrationForm(New MeasurementSetup)

        Assert.True(coefficients IsNot Nothing, String.Join(" | ", mMessages))
        Assert.Equal({3, 2}, {coefficients.GetUpperBound(0), coefficients.GetUpperBound(1)})
        Assert.All(coefficients.Cast(Of LensDistortion.LensDistortionManager.DistortionCoefficients)(), Sub(dot) Assert.Equal({0.0, 0.0}, {dot.x09, dot.y09}))
    End Sub

    ''' <summary>
    ''' A color shift correction of 16 by 20 dots whose red filter's dots (1) lie 3 pixels right of
    ''' and 1 below the green (reference) filter's (0).
    ''' </summary>
    Private Shared Function RedShiftedCorrection() As ColorShiftCorrection
        Dim green(15, 19) As PointF
        Dim red(15, 19) As PointF
        For column As Integer = 0 To 15
            For row As Integer = 0 To 19
                green(column, row) = New PointF(10 + 40 * column, 10 + 24 * row)
                red(column, row) = New PointF(green(column, row).X + 3, green(column, row).Y + 1)
            Next
        Next
        Dim correction As New ColorShiftCorrection
        correction.DotPositions(0) = green
        correction.DotPositions(1) = red
        Return correction
    End Function

    ''' <summary>
    ''' A measurement of a setup naming a color shift correction has it applied: where the red
    ''' filter's dots lie 3 pixels right of and 1 below the green (reference) filter's, each pixel
    ''' of the red image is the one 3 right and 1 below it in the image taken without the
    ''' correction; the blue image, not shifted, stays as it is.
    ''' </summary>
    <Fact>
    Public Sub AMeasurementTakesItsColorShiftCorrection()
        Dim correction As ColorShiftCorrection = RedShiftedCorrection()
        correction.Description = "Red 3 right, 1 down"
        correction.DotPositions(2) = correction.DotPositions(0)
        correction.WritetoDatabase()
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        Dim plain As PMMeasurement = mEngine.TakeMeasurement(setup, "Plain", 0, 0, "", "")

        setup.ColorShiftCorrectionID = correction.ID
        Dim corrected As PMMeasurement = mEngine.TakeMeasurement(setup, "Corrected", 0, 0, "", "")

        Assert.Equal(plain.GetImage(1).GetPixel(103, 51), corrected.GetImage(1).GetPixel(100, 50))
        Assert.Equal(plain.GetImage(2).GetPixel(100, 50), corrected.GetImage(2).GetPixel(100, 50))
    End Sub

    ''' <summary>
    ''' A filter's correction array holds, at each dot of the 16 by 20 grid, the reference dot's X
    ''' and how far the filter's dot lies below it; a filter without dots has none.
    ''' </summary>
    <Fact>
    Public Sub ColorShiftCorrectionArrayHoldsTheFiltersShift()
        Dim correction As ColorShiftCorrection = RedShiftedCorrection()

        Dim shift(,) As PointF = correction(1)

        Assert.Equal({15, 19}, {shift.GetUpperBound(0), shift.GetUpperBound(1)})
        Assert.Equal(New PointF(10, 1), shift(0, 0))
        Assert.Equal(New PointF(610, 1), shift(15, 19))
        Assert.Null(correction(2))
    End Sub

    ''' <summary>
    ''' The color shift correction measures the frames through the green, red and blue filters
    ''' when it is left and saves the correction, with its 16 by 20 dots.
    ''' </summary>
    <Fact>
    Public Sub ColorShiftCorrectionIsSavedWhenTheFormIsLeft()
        WhenShown(Of ColorShiftCorrectionForm)(Sub(form) Return)
        Dim setup As New MeasurementSetup
        Dim id As Integer = Calibrations.ShowColorShiftCorrectionForm(setup)

        Assert.Equal(id, setup.ColorShiftCorrectionID)
        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetColorShiftCorrectionList(list)
        Assert.Equal({id}, IDs(list))
    End Sub

    ''' <summary>
    ''' Multi-point and stray light calibrations are recorded apart, each in its own list.
    ''' </summary>
    <Fact>
    Public Sub MultiPointAndStrayLightCalibrationsAreListedApart()
        Dim setup As New MeasurementSetup
        Dim multiPoint As Integer = Calibrations.ShowMultiPointCalibration(setup)
        Dim strayLight As Integer = Calibrations.ShowStraylightCalibration(setup)

        Dim list() As SybeRio.ListItem = Nothing
        Calibrations.GetMultiPointCalibrationList(list)
        Assert.Equal({multiPoint}, IDs(list))
        Calibrations.GetStrayLightCalibrationList(list)
        Assert.Equal({strayLight}, IDs(list))
        Assert.Equal({multiPoint, strayLight}, {setup.MultiPointID, setup.StrayLightID})
    End Sub

#End Region

#Region "Rules the calibrations rest on"

    ''' <summary>
    ''' Three colors read through three filters: the least-squares matrix gives back each color's
    ''' X, Y and Z; scaled to the second color's luminance, that one comes out exactly.
    ''' </summary>
    <Fact>
    Public Sub MultiColorMatrixFitsTheReferenceColors()
        Dim setup As New MeasurementSetup
        For filter As Integer = 0 To 2
            setup.CaptureFilter(filter) = True
        Next
        Dim readings(,) As Single = {{0, 10, 2, 1}, {0, 3, 12, 2}, {0, 1, 2, 9}}
        Dim references() As SybeRio.ColorXYY = {New SybeRio.ColorXYY With {.XBar = 0.4F, .YBar = 0.4F, .ZBar = 20},
                                                New SybeRio.ColorXYY With {.XBar = 0.3F, .YBar = 0.5F, .ZBar = 30},
                                                New SybeRio.ColorXYY With {.XBar = 0.2F, .YBar = 0.2F, .ZBar = 10}}
        Dim colorCal As New SybeRio.ColorCalibration
        colorCal.AddMultiColorCalibration(readings, references, 1, setup)

        Dim matrix(,) As Single = colorCal.ColorMatrices.Single.Matrix
        For color As Integer = 0 To 2
            Dim y As Single = references(color).ZBar / references(color).YBar
            Dim expected() As Single = {references(color).XBar * y, references(color).ZBar, (1 - references(color).XBar - references(color).YBar) * y}
            For row As Integer = 1 To 3
                Dim value As Single = matrix(row, 1) * readings(color, 1) + matrix(row, 2) * readings(color, 2) + matrix(row, 3) * readings(color, 3)
                Assert.InRange(value, expected(row - 1) - 0.01F, expected(row - 1) + 0.01F)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The dots of a dot grid come back as a grid: 4 columns by 3 rows, by column along X and by
    ''' row along Y, each at its dot's centre; a bright image has none.
    ''' </summary>
    <Fact>
    Public Sub DotsAreOrderedIntoTheirGrid()
        Dim found As List(Of SybeRioCS.Defect) = Nothing
        Dim dots(,) As PointF = Calibrations.PutDotsintoOrderedArray(DotGrid(4, 3), 1, 2, 128, found)

        Assert.Equal(12, found.Count)
        Assert.Equal({4, 3}, {dots.GetLength(0), dots.GetLength(1)})
        Assert.Equal(New PointF(40, 40), dots(0, 0))
        Assert.Equal(New PointF(160, 120), dots(3, 2))
        Assert.Empty(Calibrations.PutDotsintoOrderedArray(DotGrid(0, 0), 1, 2, 128, found))
    End Sub

    ''' <summary>
    ''' A camera on the screen's normal needs no keystone correction; one beside it sees the
    ''' screen's near half larger than its far half.
    ''' </summary>
    <Fact>
    Public Sub KeystoneCorrectionFollowsTheCameraOffset()
        Dim straight(,) As PointF = New KeystoneCorrection().GetKeystoneCorrectionArray(New FlatFieldCalibrationClass With {.HorzBinLevel = 1, .VertBinLevel = 1})
        Assert.Equal(New PointF(100, 50), straight(100, 50))

        Dim beside(,) As PointF = New KeystoneCorrection().GetKeystoneCorrectionArray(New FlatFieldCalibrationClass With {.HorzBinLevel = 1, .VertBinLevel = 1, .CamOffsetHoriz = 50})
        Assert.Equal(New PointF(320, 240), beside(320, 240))
        Assert.True(320 - beside(0, 240).X < beside(639, 240).X - 320)
    End Sub

    ''' <summary>
    ''' Editing a flat field calibration in its list changes its description and notes only.
    ''' </summary>
    <Fact>
    Public Sub FlatFieldEditChangesOnlyDescriptionAndNotes()
        Dim flatField As New FlatFieldCalibrationClass With {.CalibrationDesc = "Before", .HorzBinLevel = 2}
        Dim id As Integer
        flatField.SaveCalibrationDB(id)
        Using adapter As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
            adapter.UpdateFFCalibrationEditableFields("After", "Notes", id)
        End Using

        Dim saved As New FlatFieldCalibrationClass(id)
        Assert.Equal({"After", "Notes"}, {saved.CalibrationDesc, saved.CalibrationNotes})
        Assert.Equal(2, saved.HorzBinLevel)
    End Sub

    ''' <summary>
    ''' A setup fits its color calibration when it takes the calibration's filters, no others, with
    ''' ND filters the calibration has a matrix for.
    ''' </summary>
    <Fact>
    Public Sub SetupMustTakeItsColorCalibrationsFilters()
        Dim setup As New MeasurementSetup
        For filter As Integer = 0 To 2
            setup.CaptureFilter(filter) = True
        Next
        Dim colorCal As New SybeRio.ColorCalibration
        colorCal.AddOneColorCalibrationPoint({100}, {100}, {100}, {0}, New SybeRio.CIEColor(50, 60, 70), 1, 1, setup, 0, 0)
        Calibrations.WriteColorCalibrationToDatabase(colorCal)
        setup.ColorCalID = colorCal.ID
        Assert.Equal(TelriLor.Calibrations.ColorCalConsistencyEnum.Valid, Calibrations.CheckMeasurementSetupForColorCalConsistency(setup))

        setup.NDFilterPosition(0) = 1
        Assert.Equal(TelriLor.Calibrations.ColorCalConsistencyEnum.NDFiltersDontMatch, Calibrations.CheckMeasurementSetupForColorCalConsistency(setup))
        setup.CaptureFilter(3) = True
        Assert.Equal(TelriLor.Calibrations.ColorCalConsistencyEnum.ColorFiltersExceedCalFilters, Calibrations.CheckMeasurementSetupForColorCalConsistency(setup))
        setup.CaptureFilter(3) = False
        setup.CaptureFilter(2) = False
        Assert.Equal(TelriLor.Calibrations.ColorCalConsistencyEnum.ColorFiltersDontMatch, Calibrations.CheckMeasurementSetupForColorCalConsistency(setup))
    End Sub

#End Region

    ''' <summary>
    ''' A bright image with Columns by Rows dark dots of 5 by 5 pixels, 40 pixels apart.
    ''' </summary>
    Private Shared Function DotGrid(ByVal Columns As Integer, ByVal Rows As Integer) As SybeRio.RiImageF
        Dim pixels(40 * (Columns + 1) - 1, 40 * (Rows + 1) - 1) As Single
        For x As Integer = 0 To pixels.GetUpperBound(0)
            For y As Integer = 0 To pixels.GetUpperBound(1)
                Dim dot As Boolean = x >= 38 AndAlso y >= 38 AndAlso (x - 38) Mod 40 < 5 AndAlso (y - 38) Mod 40 < 5 AndAlso (x - 38) \ 40 < Columns AndAlso (y - 38) \ 40 < Rows
                pixels(x, y) = If(dot, 10, 1000)
            Next
        Next
        Return New SybeRio.RiImageF(pixels) With {.Exposure = 10}
    End Function

End Class
