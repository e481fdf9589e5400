Imports System.IO
Imports SybeRio
Imports SybeRio.DataExport
Imports SybeRioCS

''' <summary>
''' The host application's part: one menu entry a job, each creating the libraries' real class and setting it going.
''' The host keeps a current measurement: the one shown in the active window.
''' </summary>
Public Class MainForm
    Inherits Form

    Private mPOISets As POISets
    Private mEngine As TelriLor.PMEngine
    Private mSetup As New TelriLor.MeasurementSetup
    Private mRayEngine As RayGenerator.RayEngine
    Private mRaySetInfo As RayGenerator.RayWriterBase.cRaySetInfo
    Private mRaySetFile As String

    Public Sub New()
        Text = "Imaging photometer"
        Size = New Size(1000, 700)
        IsMdiContainer = True
        Dim menu As New MenuStrip()
        menu.Items.Add(SybeRioMenu())
        menu.Items.Add(TelriLorMenu())
        menu.Items.Add(RayGeneratorMenu())
        Dim windows As New ToolStripMenuItem("Window")
        windows.DropDownItems.Add(Entry("Tile", Sub() CommonFunctions.TileMyWindows(Me)))
        windows.DropDownItems.Add(Entry("Cascade", Sub() CommonFunctions.CascadeMyWindows(Me)))
        menu.Items.Add(windows)
        menu.MdiWindowListItem = windows
        MainMenuStrip = menu
        Controls.Add(menu)
    End Sub

#Region "Hosting"

    ''' <summary>A menu entry running one job; a failure is reported, not fatal.</summary>
    Private Function Entry(ByVal text As String, ByVal job As Action) As ToolStripMenuItem
        Return New ToolStripMenuItem(text, Nothing, Sub(s, e)
                                                        Try
                                                            job()
                                                        Catch ex As OperationCanceledException
                                                        Catch ex As Exception
                                                            Console.Error.WriteLine(text & ": " & ex.ToString())
                                                            MessageBox.Show(Me, ex.GetType().Name & ": " & ex.Message, text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                        End Try
                                                    End Sub)
    End Function

    Private Shared Function Menu(ByVal text As String, ByVal ParamArray entries As ToolStripItem()) As ToolStripMenuItem
        Dim m As New ToolStripMenuItem(text)
        m.DropDownItems.AddRange(entries)
        Return m
    End Function

    Private Sub Report(ByVal title As String, ByVal message As String)
        MessageBox.Show(Me, message, title)
    End Sub

    ''' <summary>Shows a control in a new window inside the main window.</summary>
    Private Function ShowChild(ByVal content As Control, ByVal title As String) As Form
        Dim child As New Form With {.MdiParent = Me, .Text = title, .Size = New Size(800, 560)}
        content.Dock = DockStyle.Fill
        child.Controls.Add(content)
        child.Show()
        Return child
    End Function

    ''' <summary>Shows a measurement in a new window, in the library's image view.</summary>
    Private Function ShowMeasurement(ByVal m As MeasurementBase, ByVal title As String) As RiBitmapCtl
        Dim view As New RiBitmapCtl
        view.DBSettings = Settings()
        AddHandler view.PrintForm, Sub(s, e) PrintWindow(view.FindForm())
        AddHandler view.DefinePOIButtonClicked, Sub(s, e) Points().ShowDefinePOIForm(CurrentMeasurement())
        ShowChild(view, title)
        view.Measurement = m
        Return view
    End Function

    ''' <summary>The image view of the active window.</summary>
    Private Function ActiveView() As RiBitmapCtl
        Dim view As RiBitmapCtl = Nothing
        If ActiveMdiChild IsNot Nothing Then view = ActiveMdiChild.Controls.OfType(Of RiBitmapCtl)().FirstOrDefault()
        If view Is Nothing OrElse view.Measurement Is Nothing Then Throw New InvalidOperationException("No measurement window is active: make, open or read a measurement first.")
        Return view
    End Function

    Private Function Current() As MeasurementBase
        Return ActiveView().Measurement
    End Function

    Private Function CurrentMeasurement() As Measurement
        Dim m As MeasurementBase = Current()
        If TypeOf m Is Measurement Then Return DirectCast(m, Measurement)
        Return New Measurement(DirectCast(m, MeasurementF), 0)
    End Function

    Private Function CurrentMeasurementF() As MeasurementF
        Dim m As MeasurementBase = Current()
        If TypeOf m Is MeasurementF Then Return DirectCast(m, MeasurementF)
        Return New MeasurementF(DirectCast(m, Measurement))
    End Function

    Private Function Title() As String
        Return ActiveMdiChild.Text
    End Function

    Private Function OpenFile(ByVal filter As String) As String
        Using dialog As New OpenFileDialog With {.Filter = filter}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Throw New OperationCanceledException()
            Return dialog.FileName
        End Using
    End Function

    Private Function SaveFile(ByVal filter As String) As String
        Using dialog As New SaveFileDialog With {.Filter = filter}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Throw New OperationCanceledException()
            Return dialog.FileName
        End Using
    End Function

    ''' <summary>
    ''' The application's settings database, a copy of the shipped master in the application data folder, shared
    ''' with the libraries through DBSettings.SharedSettings.
    ''' </summary>
    Private Function Settings() As DBSettings
        If DBSettings.SharedSettings Is Nothing Then
            Dim folder As String = CommonFunctions.AppDataFolder(CommonFunctions.CurrentApplicationName.ToString())
            Directory.CreateDirectory(folder)
            Dim file As String = folder & "\Settings.sdf"
            If Not IO.File.Exists(file) Then IO.File.Copy(Path.Combine(Application.StartupPath, "Settings_Master.sdf"), file)
            DBSettings.SharedSettings = New DBSettings With {.Database = file}
        End If
        Return DBSettings.SharedSettings
    End Function

    Private Function Points() As POISets
        If mPOISets Is Nothing Then mPOISets = New POISets()
        Return mPOISets
    End Function

    Private Sub PrintWindow(ByVal window As Control)
        Dim printing As New FormPrinting(window)
        printing.GeneratePrintDocument()
        printing.PrintDialog()
    End Sub

    ''' <summary>Writes lines through the library's export of the given type.</summary>
    Private Sub Export(ByVal type As ExportType, ByVal lines As IEnumerable(Of String), Optional ByVal file As String = "")
        Dim target As IDataExport = DataExportManager.CreateExportObj(type)
        If file = "" Then target.Open() Else target.Open(file)
        For Each line As String In lines
            target.AddLine(line)
        Next
        If type = ExportType.Excel OrElse type = ExportType.Excel12 Then
            target.Save()
            target.Show()
        End If
        target.Close()
    End Sub

    ''' <summary>Shows lines in a window through the library's list box export.</summary>
    Private Sub ShowLines(ByVal lines As IEnumerable(Of String), ByVal title As String)
        Dim box As New ListBox With {.HorizontalScrollbar = True}
        Dim target As ListBoxExport = DirectCast(DataExportManager.CreateExportObj(ExportType.ListBox), ListBoxExport)
        target.ListBox = box
        target.Open()
        For Each line As String In lines
            target.AddLine(line)
        Next
        ShowChild(box, title)
    End Sub

#End Region

#Region "SybeRio"

    ''' <summary>
    ''' A small synthetic camera image: a dim background, a bright display area whose light falls off towards its
    ''' corners and shifts from reddish (left) to bluish (right), a 5 x 4 grid of brighter dots, a faint diagonal
    ''' moiré ripple, and a few dark and bright pixel defects; with the statistics of the three filter images it was made from.
    ''' </summary>
    Private Shared Function TestMeasurement() As Measurement
        Const Cols As Integer = 320, Rows As Integer = 240
        Dim x(Cols - 1, Rows - 1) As Short
        Dim y(Cols - 1, Rows - 1) As Short
        Dim z(Cols - 1, Rows - 1) As Short
        For c As Integer = 0 To Cols - 1
            For r As Integer = 0 To Rows - 1
                Dim lum As Double = 20
                If c >= 40 AndAlso c < 280 AndAlso r >= 30 AndAlso r < 210 Then
                    Dim dx As Double = (c - 160) / 120.0, dy As Double = (r - 120) / 90.0
                    lum = 2000 * (1 - 0.25 * (dx * dx + dy * dy)) * (1 + 0.03 * Math.Sin((c + r) * 2 * Math.PI / 7))
                    Dim i As Integer = CInt(Math.Round((c - 64) / 48.0)), j As Integer = CInt(Math.Round((r - 51) / 46.0))
                    If i >= 0 AndAlso i < 5 AndAlso j >= 0 AndAlso j < 4 AndAlso (c - 64 - 48 * i) ^ 2 + (r - 51 - 46 * j) ^ 2 <= 9 Then lum = 3500
                End If
                Dim redness As Double = c / (Cols - 1.0)
                y(c, r) = CShort(lum)
                x(c, r) = CShort(lum * (1.15 - 0.3 * redness))
                z(c, r) = CShort(lum * (0.85 + 0.5 * redness))
            Next
        Next
        For Each p As Point In {New Point(100, 80), New Point(200, 150), New Point(150, 170)}
            x(p.X, p.Y) = 100 : y(p.X, p.Y) = 100 : z(p.X, p.Y) = 100
        Next
        x(230, 60) = 6000 : y(230, 60) = 6000 : z(230, 60) = 6000
        Dim m As New Measurement(x, y, z, 0.1F)
        m.Description = "Test measurement"
        m.MeasurementDateTime = Now
        m.BinLevelCol = 1
        m.BinLevelRow = 1
        m.CenterCol = Cols \ 2
        m.CenterRow = Rows \ 2
        m.ImageStats(1) = New RiImageStats(x) With {.FilterPosition = 1, .FilterPositionDescr = "X filter", .ExposureMS = 100}
        m.ImageStats(2) = New RiImageStats(y) With {.FilterPosition = 2, .FilterPositionDescr = "Y filter", .ExposureMS = 100}
        m.ImageStats(3) = New RiImageStats(z) With {.FilterPosition = 3, .FilterPositionDescr = "Z filter", .ExposureMS = 100}
        Return m
    End Function

    Private Function SybeRioMenu() As ToolStripMenuItem
        Return Menu("SybeRio",
            Menu("Measurement",
                Entry("New test measurement", Sub() ShowMeasurement(TestMeasurement(), "Test measurement")),
                Entry("Open measurement...", Sub()
                                                 Dim file As String = OpenFile("Measurement (*.xyz)|*.xyz")
                                                 ShowMeasurement(New Measurement(file), Path.GetFileName(file))
                                             End Sub),
                Entry("Save measurement...", Sub()
                                                 Dim m As Measurement = CurrentMeasurement()
                                                 Dim file As String = SaveFile("Measurement (*.xyz)|*.xyz")
                                                 IO.File.WriteAllBytes(file, m.GetCompressedTristimulusArrays(CompressedFormat.JPG))
                                             End Sub),
                Entry("Open picture as measurement...", Sub()
                                                            Dim file As String = OpenFile("Pictures (*.png;*.bmp;*.jpg)|*.png;*.bmp;*.jpg")
                                                            Using picture As New Bitmap(file)
                                                                ShowMeasurement(New Measurement(picture), Path.GetFileName(file))
                                                            End Using
                                                        End Sub),
                Entry("Film strip of the open measurements", Sub()
                                                                 Dim strip As New HFilmStrip
                                                                 Dim children() As Form = MdiChildren
                                                                 For i As Integer = 0 To children.Length - 1
                                                                     For Each view As RiBitmapCtl In children(i).Controls.OfType(Of RiBitmapCtl)()
                                                                         If view.Measurement Is Nothing Then Continue For
                                                                         Dim gray(,) As Byte = Nothing
                                                                         strip.Add(view.Measurement.CreateBitmapTrueColor(MeasurementBase.TransformMethod.sRGB_D65, {1, 1, 1}, False, 1, False, gray), children(i).Text, i)
                                                                     Next
                                                                 Next
                                                                 AddHandler strip.ImageDoubleClicked, Sub(s, e) children(CInt(e.Tag)).Activate()
                                                                 ShowChild(strip, "Film strip")
                                                             End Sub)),
            Menu("View",
                Entry("Cross-section", Sub()
                                           Dim section As New RIXSection With {.DBSettings = Settings()}
                                           AddHandler section.PrintFormEvent, Sub(s, e) PrintWindow(section.FindForm())
                                           Dim m As MeasurementBase = Current()
                                           ShowChild(section, "Cross-section of " & Title())
                                           section.Measurement = m
                                       End Sub),
                Entry("Iso plot", Sub()
                                      Dim plot As New IsoPlot2dCtl With {.DBSettings = Settings()}
                                      AddHandler plot.PrintForm, Sub(s, e) PrintWindow(plot.FindForm())
                                      Dim m As MeasurementBase = Current()
                                      ShowChild(plot, "Iso plot of " & Title())
                                      plot.Measurement = m
                                  End Sub),
                Entry("Histogram", Sub()
                                       Dim histogram As New Histogram With {.DBSettings = Settings()}
                                       Dim m As MeasurementBase = Current()
                                       ShowChild(histogram, "Histogram of " & Title())
                                       histogram.Measurement = m
                                   End Sub),
                Entry("Histogram of the filter images", Sub()
                                       Dim histogram As New ImageHistogramCtl
                                       Dim m As MeasurementBase = Current()
                                       ShowChild(histogram, "Histogram of " & Title())
                                       histogram.Measurement = m
                                   End Sub),
                Entry("CIE colour chart", Sub()
                                              Dim chart As New CIEColorChartCtl With {.DBSettings = Settings()}
                                              Dim m As Measurement = CurrentMeasurement()
                                              ShowChild(chart, "CIE chart of " & Title())
                                              chart.Measurement = m
                                          End Sub),
                Entry("Spectral graph of a white LED", Sub()
                                                           Dim form As New SpectralGraph With {.MdiParent = Me, .Text = "Spectrum of a white LED"}
                                                           form.Show()
                                                           form.Measurement = New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.WhiteLED)
                                                       End Sub)),
            Menu("Process",
                Entry("Smooth (5 x 5, 2 passes)", Sub() ShowMeasurement(ImageProcess.Smooth(CurrentMeasurement(), TristimType.All, New Size(5, 5), 2, Rectangle.Empty, 0), "Smoothed " & Title())),
                Entry("Median filter (3 x 3)", Sub() ShowMeasurement(ImageProcess.MedianFilter(CurrentMeasurement(), TristimType.All, New Size(3, 3), 1, Rectangle.Empty, 0), "Median of " & Title())),
                Entry("Bin 2 x 2", Sub() ShowMeasurement(ImageProcess.Bin(CurrentMeasurement(), TristimType.All, New Size(2, 2), True), "Binned " & Title())),
                Entry("Rotate 10°", Sub() ShowMeasurement(ImageProcess.Rotate(CurrentMeasurement(), 10), "Rotated " & Title())),
                Entry("Rotate 90°", Sub() ShowMeasurement(ImageProcess.RotateSpecial(CurrentMeasurement(), ImageProcessUnSafe.RotateAngle.Rot90Grad), "Rotated " & Title())),
                Entry("Threshold at 50 % of maximum", Sub() ShowMeasurement(ImageProcess.Threshold(CurrentMeasurementF(), TristimType.All, ImageProcess.ThresholdMethod.PercentOfMax, 50, True, Rectangle.Empty), "Threshold of " & Title())),
                Entry("Sobel edges", Sub() ShowMeasurement(ImageProcess.Sobel(CurrentMeasurement(), TristimType.Y, ImageProcessUnSafe.SobelMask.Horizontal), "Edges of " & Title())),
                Entry("Interpolate to double size (cubic spline)", Sub() ShowMeasurement(ImageProcess.Interpolate(CurrentMeasurement(), TristimType.All, 2.0F, ImageProcess.InterpolationMethod.CubicSpline), "Interpolated " & Title())),
                Entry("Fit a polynomial surface (degree 4)", Sub() ShowMeasurement(ImageProcess.FitMeasurement(CurrentMeasurementF(), 4), "Surface fit of " & Title())),
                Entry("Fourier transform (magnitude)", Sub() ShowMeasurement(CurrentMeasurementF().FourierTransform(Fourier.PaddingMethod.ZeroPadding).Magnitude(), "Spectrum of " & Title())),
                Entry("Low-pass frequency filter (Butterworth)", Sub()
                                                                     Dim m As MeasurementF = CurrentMeasurementF()
                                                                     Dim size As Size = FourierTransform.CalculateFFTSize(New Size(m.NbrCols, m.NbrRows))
                                                                     Dim filter As New ButterworthFilter(size, Fourier.FrequencyFilters.ButterworthFilters.LowPass, 2, 30)
                                                                     ShowMeasurement(filter * m, "Low-pass of " & Title())
                                                                 End Sub),
                Entry("Remove moiré", Sub()
                                          Dim mask As New FrequencyFilter
                                          ShowMeasurement(CurrentMeasurementF().RemoveMoire(mask, New MoireParameters), "Moiré removed from " & Title())
                                      End Sub),
                Entry("Moiré test", Sub()
                                        Dim test As New MoireTestCtl With {.MoireParameters = New MoireParameters, .RADAParameters = New RADAParams}
                                        Dim m As MeasurementF = CurrentMeasurementF()
                                        ShowChild(test, "Moiré test of " & Title())
                                        test.Measurement = m
                                        test.RefreshBitmaps()
                                    End Sub),
                Entry("Find pixel defects", Sub()
                                                Dim view As RiBitmapCtl = ActiveView()
                                                Dim m As Measurement = CurrentMeasurement()
                                                Dim found As New List(Of ROIDefect)
                                                found.AddRange(ImageProcess.FindDarkNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY))
                                                found.AddRange(ImageProcess.FindBrightNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY))
                                                view.ROIArray = found.Select(Function(d) d.RegionOfInterest).ToArray()
                                                Report("Defects", found.Count & " pixel defects found in " & Title() & ".")
                                            End Sub),
                Entry("Register active display area", Sub()
                                                          Dim view As RiBitmapCtl = ActiveView()
                                                          Dim corners() As RegionOfInterest = Nothing
                                                          Dim registered As Measurement = CurrentMeasurement().RegisterActiveDisplayArea(20, New AdditionalClipping(), SybeRio.RegisterActiveDisplayArea.ModeEnum.CorrectDistortion, corners)
                                                          view.ROIArray = corners
                                                          ShowMeasurement(registered, "Registered " & Title())
                                                      End Sub),
                Entry("Register dot grid (5 x 4, pitch 48 x 46 pixels)", Sub()
                                                       Dim view As RiBitmapCtl = ActiveView()
                                                       Dim m As Measurement = CurrentMeasurement()
                                                       Dim registration As New DotRegistration With {.GridSize = New Size(5, 4), .Pitch = New SizeF(48 * m.ScaleFactorCol, 46 * m.ScaleFactorRow),
                                                           .DotSize = New SizeF(7 * m.ScaleFactorCol, 7 * m.ScaleFactorRow), .CropThreshold = 20, .CentroidThreshold = 200, .DotFoundThreshold = 200}
                                                       view.ROIArray = registration.RegisterGrid(m)
                                                       Report("Dot grid", registration.NumberFoundDots & " dots found, " & registration.NumberMissingDots & " missing.")
                                                   End Sub),
                Entry("Find corners", Sub()
                                          Dim view As RiBitmapCtl = ActiveView()
                                          Dim corners As List(Of PointF) = New CornerDetector().ProcessImage(CurrentMeasurement())
                                          view.ROIArray = corners.Select(Function(p) CType(New ROIMarker(DistanceScaleType.Pixels, 10) With {.Location = p}, RegionOfInterest)).ToArray()
                                          Report("Corners", corners.Count & " corners found in " & Title() & ".")
                                      End Sub)),
            Menu("Points of interest",
                Entry("Define points of interest...", Sub() Points().ShowDefinePOIForm(CurrentMeasurement())),
                Entry("Open POI database...", Sub() Points().SetPOIDatabase(OpenFile("POI database (*.sdf)|*.sdf"))),
                Entry("POI import and export...", Sub()
                                                      Using form As New POIImportExportForm(Points().POIDBName)
                                                          form.ShowDialog(Me)
                                                      End Using
                                                  End Sub),
                Entry("Define points of interest with Find LEDs...", Sub()
                                                                         Using form As New DefinePOIForm(CurrentMeasurement(), Points()) With {.ShowFindLEDsButton = True}
                                                                             form.ShowDialog(Me)
                                                                         End Using
                                                                     End Sub),
                Entry("Define points of interest with area and threshold entry...", Sub()
                                                                                        Dim setID As Integer = 0
                                                                                        Points().ShowDefinePOIFormWithAreaEntry(CurrentMeasurement(), True, setID)
                                                                                    End Sub),
                Entry("Define modules of points of interest...", Sub()
                                                                     Using form As New DefinePOIForm(CurrentMeasurement(), Points()) With {.ShowDefineModuleEvaluationType = True}
                                                                         form.ShowDialog(Me)
                                                                     End Using
                                                                 End Sub),
                Entry("Mark points (marker tool)...", Sub() Points().ShowDefinePOIForm(CurrentMeasurement(), True)),
                Entry("Merge a POI database into the current one...", Sub() Points().MergePOIDBIntoCurrent(OpenFile("POI database (*.sdf)|*.sdf"))),
                Menu("Display test points", [Enum].GetValues(GetType(TestStandard)).Cast(Of TestStandard)().Select(Function(standard) CType(Entry(standard.ToString(), Sub() ShowTestPoints(standard)), ToolStripItem)).ToArray()),
                Entry("Evaluate the latest POI set", Sub() ShowLines(POIResults(), "POI results of " & Title())),
                Entry("Export POI results to a text file...", Sub() Export(ExportType.Text, POIResults(), SaveFile("Text (*.txt)|*.txt"))),
                Entry("Copy POI results to the clipboard", Sub() Export(ExportType.Clipboard, POIResults())),
                Entry("Export POI results to an Excel file...", Sub() Export(ExportType.Excel, POIResults(), SaveFile("Excel workbook (*.xls)|*.xls"))),
                Entry("Export POI results to an Excel 2007 file...", Sub() Export(ExportType.Excel12, POIResults(), SaveFile("Excel workbook (*.xlsx)|*.xlsx"))),
                Entry("Export POI results to a binary file...", Sub() Export(ExportType.Binary, POIResults(), SaveFile("Binary (*.bin)|*.bin")))),
            Menu("Print",
                Entry("Print the active window...", Sub() PrintWindow(ActiveMdiChild)),
                Entry("Print preview of the active window", Sub()
                                                                Dim printing As New FormPrinting(ActiveMdiChild)
                                                                printing.GeneratePrintDocument()
                                                                printing.PrintPreview()
                                                            End Sub)),
            Menu("Settings and users",
                Entry("Open settings database...", Sub() DBSettings.SharedSettings = New DBSettings With {.Database = OpenFile("Settings database (*.sdf)|*.sdf")}),
                Entry("Colour gamuts...", Sub()
                                              Using form As New ColorGamutMaintForm
                                                  form.ShowDialog(Me)
                                              End Using
                                          End Sub),
                Entry("Log in...", Sub() Report("Log in", If(Users().ShowLoginForm(), "Logged in as " & Users().CurrentUserName & ".", "Not logged in."))),
                Entry("Change password...", Sub() Users().ShowChangePasswordForm()),
                Entry("User maintenance...", Sub() Users().ShowUserMaintenanceForm()),
                Menu("Permission levels",
                    Entry("One (administrator)", Sub() Users().SetNbrPermissionLevels(UserMaintenance.NbrPermissionLevels.OneLevel)),
                    Entry("Two (administrator, operator)", Sub() Users().SetNbrPermissionLevels(UserMaintenance.NbrPermissionLevels.TwoLevels)),
                    Entry("Three (administrator, engineer, operator)", Sub() Users().SetNbrPermissionLevels(UserMaintenance.NbrPermissionLevels.ThreeLevels))),
                Entry("Show or hide the logo on the login form", Sub()
                                                                     Users().LogoVisible = Not Users().LogoVisible
                                                                     Report("Log in", If(Users().LogoVisible, "The login form shows the logo.", "The login form shows no logo."))
                                                                 End Sub),
                Entry("Log out", Sub() Users().LogoutCurrentUser()),
                Entry("Licence check", Sub()
                                           Dim check As New STYClass With {.EngineSTYSetting = EngineLicence(), .CameraDBSerialNbr = CameraSerialNumber()}
                                           Report("Licence", LicenceState(check.IsSecurityOK(Settings())))
                                       End Sub)),
            Menu("Dialogs",
                Entry("Road lines...", Sub()
                                           Using dialog As New RoadDialog(-3.5F, 0, 3.5F)
                                               If dialog.ShowDialog(Me) = DialogResult.OK Then Report("Road", "Left " & dialog.LeftLine & ", centre " & dialog.CenterLine & ", right " & dialog.RightLine)
                                           End Using
                                       End Sub),
                Entry("L*a*b* reference colour...", Sub()
                                                        Dim view As RiBitmapCtl = If(ActiveMdiChild Is Nothing, Nothing, ActiveMdiChild.Controls.OfType(Of RiBitmapCtl)().FirstOrDefault())
                                                        Dim reference As CIEColor = If(view Is Nothing OrElse view.Measurement Is Nothing, New CIEColor(95.047F, 100.0F, 108.883F), view.Measurement.GetAverageColor())
                                                        Using dialog As New LABReferenceDialog(reference)
                                                            If dialog.ShowDialog(Me) = DialogResult.OK Then Report("L*a*b* reference", "Lv " & dialog.RefCIEColor.Lv & ", x " & dialog.RefCIEColor.Cx & ", y " & dialog.RefCIEColor.Cy)
                                                        End Using
                                                    End Sub),
                Entry("Choose a character...", Sub()
                                                   Using f As New ChooseCharacterForm()
                                                       f.CharacterList = New List(Of String)({"°", "µ", "Ω", "±"})
                                                       If f.ShowDialog(Me) = DialogResult.OK Then Report("Character", "Chosen: " & f.SelectedCharacter)
                                                   End Using
                                               End Sub)))
    End Function

    Private mUsers As UserMaintenance
    Private Function Users() As UserMaintenance
        If mUsers Is Nothing Then mUsers = New UserMaintenance(UserMaintenance.NbrPermissionLevels.ThreeLevels)
        Return mUsers
    End Function

    ''' <summary>The engine's licence settings: product code and calculation parameters of the measurement engine.</summary>
    Private Shared Function EngineLicence() As STYSettings
        Return New STYSettings With {.ApplicationTitle = "PMEngine", .Version = 1, .ProductCode = 94002,
                                     .ParmA = 41231, .ParmB = 1.734F, .ParmC = 0.618F, .ParmD = 1.25F, .ParmE = 2711}
    End Function

    Private Shared Function LicenceState(ByVal result As Long) As String
        Select Case result
            Case 0 : Return "Licensed."
            Case -2, -3 : Return "Not licensed: no camera serial number."
            Case Else : Return "Not licensed."
        End Select
    End Function

    Private Shared Function CameraSerialNumber() As Integer
        Return CInt(Val(TelriLor.CameraInformationCls.GetInstance().CameraSerialNumber))
    End Function

    ''' <summary>
    ''' The display test points of a standard, 10 mm detectors, on the current measurement: shown on
    ''' its image, with the colour of each and their average.
    ''' </summary>
    Private Sub ShowTestPoints(ByVal standard As TestStandard)
        Dim view As RiBitmapCtl = ActiveView()
        Dim m As MeasurementBase = view.Measurement
        Dim points As TestPoints
        Select Case standard
            Case TestStandard.CenterPoint : points = New CenterPoint(m, 10)
            Case TestStandard.VESA9 : points = New VESA9Points(m, 10)
            Case TestStandard.ANSI9 : points = New ANSI9Points(m, 10)
            Case TestStandard.ANSI13 : points = New ANSI13Points(m, 10)
            Case TestStandard.ANSI16 : points = New ANSI16Points(m, 10)
            Case Else : points = New EntireImage(m)
        End Select
        view.ROIArray = points.ROIArray
        Dim lines As New List(Of String) From {standard.ToString() & " test points of " & Title(), "Point" & vbTab & "Lv" & vbTab & "x" & vbTab & "y"}
        Dim colors As List(Of CIEColor) = points.GetColorList()
        For i As Integer = 0 To colors.Count - 1
            lines.Add((i + 1) & vbTab & colors(i).Lv.ToString("G5") & vbTab & colors(i).Cx.ToString("F4") & vbTab & colors(i).Cy.ToString("F4"))
        Next
        Dim average As CIEColor = points.GetAverageColor()
        lines.Add("Average" & vbTab & average.Lv.ToString("G5") & vbTab & average.Cx.ToString("F4") & vbTab & average.Cy.ToString("F4"))
        ShowLines(lines, standard.ToString() & " test points of " & Title())
    End Sub

    ''' <summary>
    ''' Each point of the latest POI set evaluated on the current measurement: its colour, then each evaluation the
    ''' point carries, with the pass or fail of its limits.
    ''' </summary>
    Private Function POIResults() As List(Of String)
        Dim m As MeasurementBase = Current()
        Dim sets(-1) As ListItem
        Points().GetPOISetList(sets, False)
        If sets.Length = 0 Then Throw New InvalidOperationException("The POI database holds no POI set: define one first.")
        Dim latest As POISet = Points().GetPOISet(sets.Max(Function(s) s.ID))
        Dim lines As New List(Of String) From {latest.POISetDescription, "Point" & vbTab & "Lv" & vbTab & "x" & vbTab & "y" & vbTab & "Evaluation" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Pass"}
        For Each point As POI In latest.POIs
            Dim color As CIEColor = point.GetCIEColor(m)
            Dim line As String = point.Description & vbTab & color.Lv.ToString("G5") & vbTab & color.Cx.ToString("F4") & vbTab & color.Cy.ToString("F4")
            Dim results() As EvaluationClass = point.GetEvaluations(m, True)
            If results Is Nothing OrElse results.Length = 0 Then lines.Add(line)
            For Each result As EvaluationClass In If(results, {})
                lines.Add(line & vbTab & POISets.GetEvaluationTypeDescription(result.EvaluationCriteria.EvaluationType) & vbTab & result.FormattedValue & vbTab & result.FormattedUnit & vbTab & result.Passing)
            Next
        Next
        Return lines
    End Function

#End Region

#Region "TelriLor"

    Private Function Engine() As TelriLor.PMEngine
        If mEngine Is Nothing Then Throw New InvalidOperationException("Start the engine first.")
        Return mEngine
    End Function

    Private Function Calibrations() As TelriLor.Calibrations
        Dim calibration As TelriLor.Calibrations = Engine().Calibration
        If calibration Is Nothing Then Throw New InvalidOperationException("The engine returned no calibrations.")
        Return calibration
    End Function

    Private Function CurrentPMMeasurement() As TelriLor.PMMeasurement
        Dim m As Measurement = CurrentMeasurement()
        If TypeOf m Is TelriLor.PMMeasurement Then Return DirectCast(m, TelriLor.PMMeasurement)
        Return New TelriLor.PMMeasurement(m)
    End Function

    Private Function TelriLorMenu() As ToolStripMenuItem
        Return Menu("TelriLor",
            Entry("Start the engine", Sub()
                                          mEngine = New TelriLor.PMEngine()
                                          Dim camera As Integer = mEngine.InitializeCamera()
                                          Dim serial As String = TelriLor.CameraInformationCls.GetInstance().CameraSerialNumber
                                          If Not String.IsNullOrEmpty(serial) Then mEngine.SetCalibrationDatabase(CommonFunctions.CalDataFolder() & "\" & CommonFunctions.BuildCalibrationDBName(serial))
                                          Dim check As New STYClass With {.EngineSTYSetting = EngineLicence(), .CameraDBSerialNbr = CameraSerialNumber()}
                                          Report("Engine", "Camera " & TelriLor.CameraInformationCls.GetInstance().CameraDescription & ", serial " & serial & " (initialize: " & camera & ")." & vbCrLf & LicenceState(check.IsSecurityOK(Settings())))
                                      End Sub),
            Entry("Shut down the engine", Sub()
                                              Engine().Shutdown()
                                              mEngine = Nothing
                                          End Sub),
            Menu("Camera",
                Entry("Camera...", Sub() TelriLor.UI.Forms.CameraDialog.ShowFavoriteCameraDialog(TelriLor.CameraInformationCls.GetInstance())),
                Entry("Camera settings...", Sub() TelriLor.CameraInformationCls.GetInstance().ShowCameraSettingsDialog()),
                Entry("Camera maintenance", Sub() TelriLor.CameraInformationCls.ShowCameraMaintenanceViewer()),
                Entry("Filter shift adjustment", Sub() TelriLor.CameraInformationCls.GetInstance().ShowFilterShiftAdjustTool(mSetup)),
                Entry("Initialize the spectrometer", Sub() Engine().InitializeSpectrometer()),
                Entry("Spectrometer setup...", Sub()
                                                   Using form As New TelriLor.SpectrometerSetupForm(TelriLor.CameraInformationCls.GetInstance().SpectrometerName)
                                                       form.ShowDialog(Me)
                                                   End Using
                                               End Sub)),
            Menu("Measure",
                Entry("Photometer setup...", Sub()
                                                 Using form As New TelriLor.PhotometerSetupForm(mSetup)
                                                     If form.ShowDialog(Me) = DialogResult.OK Then mSetup.DUTDistance = form.PhotometerDistance
                                                 End Using
                                             End Sub),
                Entry("Sub-frame...", Sub()
                                          Dim region As Rectangle = mSetup.SubFrameRegion
                                          Engine().ShowSubFrameDialog(mSetup, region)
                                          mSetup.SubFrameRegion = region
                                      End Sub),
                Entry("Focus mode", Sub() Engine().ShowFocusModeForm(mSetup)),
                Entry("Adjust exposure...", Sub() Engine().ShowAdjustExposureForm(mSetup)),
                Entry("Auto exposure", Sub()
                                           Dim results() As TelriLor.CameraInformationCls.AdjustExposureResult = Nothing
                                           Report("Auto exposure", If(Engine().AutoAdjustExposure(mSetup, results), "Exposure adjusted.", "Exposure not adjusted."))
                                       End Sub),
                Entry("Take a measurement", Sub()
                                                Dim m As TelriLor.PMMeasurement = Engine().TakeMeasurement(mSetup, "Measurement " & Now.ToString("g"), 0, 0, Environment.UserName, "")
                                                If m Is Nothing Then Throw New InvalidOperationException("The engine returned no measurement.")
                                                ShowMeasurement(m, m.Description)
                                            End Sub),
                Entry("Measurement information...", Sub() CurrentPMMeasurement().ShowMeasurementInformationForm(Engine())),
                Entry("Save the measurement setup", Sub() Engine().WriteMeasurementSetuptoDatabase(mSetup))),
            Menu("Measurement database",
                Entry("New measurement database...", Sub() Report("Measurement database", If(Engine().CreateNewMeasurementDatabase(SaveFile("Measurement database (*.pmx)|*.pmx")), "Created.", "Not created."))),
                Entry("Open measurement database...", Sub() Engine().MeasurementDatabaseName = OpenFile("Measurement database (*.pmx)|*.pmx")),
                Entry("List the measurements", Sub()
                                                   Dim list(-1) As TelriLor.ListItem
                                                   Engine().GetMeasurementList(list, True, True, True)
                                                   ShowLines(If(list, {}).Select(Function(item) item.ToString()), "Measurements in " & Engine().MeasurementDatabaseName)
                                               End Sub),
                Entry("Read the latest measurement", Sub()
                                                         Dim list(-1) As TelriLor.ListItem
                                                         Engine().GetMeasurementList(list, False)
                                                         If list Is Nothing OrElse list.Length = 0 Then Throw New InvalidOperationException("The measurement database holds no measurement.")
                                                         Dim m As TelriLor.PMMeasurement = Engine().ReadMeasurementfromDatabase(list.Max(Function(item) CInt(item.Item)))
                                                         ShowMeasurement(m, m.Description)
                                                     End Sub),
                Entry("Write the measurement to the database", Sub() Engine().WriteMeasurementToDatabase(CurrentPMMeasurement(), False)),
                Entry("Delete the measurement from the database", Sub() Report("Delete", If(Engine().DeleteMeasurement(Current().DatabaseID), "Deleted.", "Not deleted."))),
                Entry("Copy the measurement to another database...", Sub() Engine().CopyMeasurementToDB(CurrentPMMeasurement(), OpenFile("Measurement database (*.pmx)|*.pmx"))),
                Entry("Export measurement data...", Sub()
                                                        Dim list(-1) As TelriLor.ListItem
                                                        Engine().GetMeasurementList(list, False)
                                                        Engine().ShowExportMeasurementDataForm(If(list, {}).Select(Function(item) CInt(item.Item)).ToList())
                                                    End Sub),
                Entry("Compact the measurement database", Sub() Engine().CompactAndRepairMeasurementDatabase())),
            Menu("Calibrate",
                Entry("Flat field wizard...", Sub() Calibrations().ShowFlatFieldCalibrationWizard(mSetup)),
                Entry("Flat field calibrations...", Sub() Calibrations().ShowFlatFieldCalibrationList()),
                Entry("One colour calibration...", Sub() Calibrations().ShowOneColorCalibration(mSetup)),
                Entry("Four colour calibration...", Sub() Calibrations().ShowFourColorCalibration(mSetup)),
                Entry("Multi colour calibration...", Sub() Calibrations().ShowMultiColorCalibration(mSetup)),
                Entry("Adaptive colour calibration...", Sub() Calibrations().ShowAdaptiveSelectColorCalibration(mSetup)),
                Entry("Luminance scaling...", Sub() Calibrations().ShowLuminanceScalingDialog(mSetup)),
                Entry("Lens distortion calibration...", Sub() Calibrations().ShowLensDistortionCalibrationForm(mSetup)),
                Entry("Image scaling calibration...", Sub() Calibrations().ShowImageScalingCalibrationForm(mSetup, True)),
                Entry("Image scaling calibrations...", Sub() Calibrations().ShowImageScalingCalibrationList()),
                Entry("Colour shift corrections...", Sub() Calibrations().ShowColorShiftCorrectionList()),
                Entry("Multi-point calibration...", Sub() Calibrations().ShowMultiPointCalibration(mSetup)),
                Entry("Stray light calibration...", Sub() Calibrations().ShowStraylightCalibration(mSetup))),
            Menu("Analyse",
                Entry("Image histogram", Sub()
                                             Dim form As New TelriLor.ImageHistogramForm With {.Measurement = CurrentMeasurement(), .MdiParent = Me}
                                             form.Show()
                                         End Sub),
                Entry("Moiré analysis", Sub()
                                            Dim form As New TelriLor.MoireAnalysisForm(CurrentMeasurementF(), Settings()) With {.MdiParent = Me}
                                            form.Show()
                                        End Sub),
                Entry("ECE R20 passing-beam points", Sub()
                                                         Dim eceSet As SybeRio.POISet = New TelriLor.ECERegPassingBeam().getECERegPOISet(Current(), TelriLor.ECERegPassingBeam.ECERegHeadLampClass.classA,
                                                             TelriLor.ECERegPassingBeam.ECERegulationType.ECEReg20RightHandTraffic, TelriLor.ECERegPassingBeam.ECEPatternType.Elbow)
                                                         Points().WritePOISet(eceSet)
                                                         Report("ECE R20", eceSet.POIs.Count & " test points written as the POI set '" & eceSet.POISetDescription & "'.")
                                                     End Sub),
                Entry("Total luminous flux", Sub() Report("Total flux", TelriLor.PMEngineFunctions.TotalIntegratedFlux(CurrentPMMeasurement(), 0).ToString("G5"))),
                Entry("Write an IES file", Sub()
                                               Dim parameters As New TelriLor.IESParams With {.TestReportNbr = "1", .Manufacturer = "Start", .LuminaireCatNbr = "L1",
                                                                                           .LuminaireDescript = Title(), .LampCatNbr = "B1", .LampDescript = "Lamp"}
                                               TelriLor.PMEngineFunctions.WriteLuminousIntensityDataToIESFile(CurrentPMMeasurement(), parameters)
                                               Report("IES file", "Written: RI-L1_B1.ies in " & Environment.CurrentDirectory)
                                           End Sub)))
    End Function

#End Region

#Region "RayGenerator"

    Private Function RayGeneratorMenu() As ToolStripMenuItem
        Dim writers As ToolStripMenuItem = Menu("Write ray file")
        For Each format As RayGenerator.RayWriterBase.RayFormatEnum In [Enum].GetValues(GetType(RayGenerator.RayWriterBase.RayFormatEnum))
            Dim writer As RayGenerator.RayWriterBase = RayWriter(format)
            If writer Is Nothing Then Continue For
            writers.DropDownItems.Add(Entry(format.ToString() & "...", Sub() WriteRays(RayWriter(format))))
        Next
        Return Menu("RayGenerator",
            Entry("Open a source model...", Sub()
                                                Dim file As String = OpenFile("Source model (*.rsm)|*.rsm")
                                                mRayEngine = New RayGenerator.RayEngine()
                                                mRayEngine.RSMOpenAndConnect(file, New System.Data.SqlServerCe.SqlCeConnection("Max Database Size=4090;Data Source=" & file))
                                                Report("Source model", file & ": " & mRayEngine.NumberOfMeasurements & " measurements, flux " & mRayEngine.MeasuredFlux)
                                            End Sub),
            Entry("Generate 10000 rays", Sub() GenerateRays(10000)),
            writers,
            Entry("Spectrum of the source model", Sub()
                                                      Dim spectrum As SpectrometerMeasurement = SourceEngine().GetIntegratedSPD()
                                                      If spectrum Is Nothing Then Throw New InvalidOperationException("The source model gave no spectrum.")
                                                      Dim graph As New SpectrometerGraph With {.DBSettings = Settings()}
                                                      ShowChild(graph, "Spectrum of " & Path.GetFileName(SourceEngine().RSM_FileName))
                                                      graph.Measurement = spectrum
                                                      graph.GenerateGraph()
                                                  End Sub),
            Entry("Spectrometer window", Sub()
                                             ' The open source model's spectrum; without one, the library's incandescent lamp.
                                             Dim spectrum As SpectrometerMeasurement = If(mRayEngine Is Nothing, Nothing, mRayEngine.GetIntegratedSPD())
                                             Dim form As New RayGenerator.SpectrometerForm With {.MdiParent = Me}
                                             If spectrum Is Nothing Then
                                                 spectrum = New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.Incandescent)
                                                 form.Text &= " - incandescent lamp"
                                             End If
                                             form.Show()
                                             form.Measurement = spectrum
                                         End Sub),
            Entry("Illuminance on a plane", Sub()
                                                Dim generator As New RayGenerator.IllumOnAPlaneGenerator With {.ShowStatusForm = True, .DistanceToPlane = 25, .PlaneWidth = 20, .PlaneHeight = 20,
                                                                                                             .PlaneResolutionX = 200, .PlaneResolutionY = 200, .IlluminanceUnit = PhotometricUnitType.Illuminance_Lux}
                                                Dim result As RayGenerator.SIGMeasurement = Nothing
                                                generator.GenerateIllumOnAPlaneMeasurement(result)
                                                If result Is Nothing Then Throw New InvalidOperationException("No illuminance measurement was generated.")
                                                ShowMeasurement(result, "Illuminance on a plane")
                                            End Sub))
    End Function

    Private Function SourceEngine() As RayGenerator.RayEngine
        If mRayEngine Is Nothing Then Throw New InvalidOperationException("Open a source model first.")
        Return mRayEngine
    End Function

    ''' <summary>
    ''' Generates rays from the open source model into the generic binary ray records (ended by the NaN marker) the
    ''' ray writers read, with the status form showing the progress.
    ''' </summary>
    Private Sub GenerateRays(ByVal count As Long)
        Dim engine As RayGenerator.RayEngine = SourceEngine()
        engine.NbrOfRaysToGenerate = count
        engine.RayColorType = RayGenerator.RayEngine.RayColorTypeEnum.TrisY
        Dim expected As Long = engine.InitializeRaySet()
        Dim status As New RayGenerator.StatusForm
        status.Show(Me)
        mRaySetFile = Path.Combine(Path.GetTempPath(), "Start_rays.bin")
        Dim generated As Integer = 0
        Using bw As New BinaryWriter(File.Create(mRaySetFile))
            Dim ray As SybeRio.Ray = engine.GetNextRay()
            While ray IsNot Nothing
                RayGenerator.RayWriterBase.SharedWriteGenericRayBinary(bw, ray, engine.RayColorType, 1)
                generated += 1
                If generated Mod 1000 = 0 Then status.UpdateStatusAll("Generating rays", "", 0, CInt(Math.Max(expected, 1)), generated)
                ray = engine.GetNextRay()
            End While
            bw.Write(Double.NaN)
        End Using
        status.Close()
        mRaySetInfo = New RayGenerator.RayWriterBase.cRaySetInfo With {.rayColorType = engine.RayColorType, .spectralType = engine.SpectralType,
            .sourceRSMFileName = engine.RSM_FileName, .requestedRayCount = CInt(count), .actualRayCount = generated, .distanceUnit = engine.DistanceUnit,
            .azimuthXBegDeg = engine.AzimuthXBegDeg, .azimuthXEndDeg = engine.AzimuthXEndDeg, .inclinationBegDeg = engine.InclinationBegDeg,
            .inclinationEndDeg = engine.InclinationEndDeg, .raySetFlux = engine.RaySetFlux, .sourceFlux = engine.SourceFlux}
        Report("Rays", generated & " of " & count & " rays generated (expected " & expected & ").")
    End Sub

    Private Shared Function RayWriter(ByVal format As RayGenerator.RayWriterBase.RayFormatEnum) As RayGenerator.RayWriterBase
        Select Case format
            Case RayGenerator.RayWriterBase.RayFormatEnum.ASCII : Return New RayGenerator.RayWriterGenericASCII
            Case RayGenerator.RayWriterBase.RayFormatEnum.ALVANOR : Return New RayGenerator.RayWriterALVANOR
            Case RayGenerator.RayWriterBase.RayFormatEnum.LightTools : Return New RayGenerator.RayWriterLightTools
            Case RayGenerator.RayWriterBase.RayFormatEnum.TracePro : Return New RayGenerator.RayWriterTracePro
            Case RayGenerator.RayWriterBase.RayFormatEnum.ASAP : Return New RayGenerator.RayWriterASAP
            Case RayGenerator.RayWriterBase.RayFormatEnum.OptiCAD : Return New RayGenerator.RayWriterOptiCad
            Case RayGenerator.RayWriterBase.RayFormatEnum.TraceProBinary : Return New RayGenerator.RayWriterTraceProBinary
            Case RayGenerator.RayWriterBase.RayFormatEnum.LUCID : Return New RayGenerator.RayWriterLucid
            Case RayGenerator.RayWriterBase.RayFormatEnum.BinaryIntegerWindows : Return New RayGenerator.RayWriterBinaryIntegerWindows
            Case RayGenerator.RayWriterBase.RayFormatEnum.SIMULUX : Return New RayGenerator.RayWriterSimulux
            Case RayGenerator.RayWriterBase.RayFormatEnum.FRED : Return New RayGenerator.RayWriterFRED
            Case RayGenerator.RayWriterBase.RayFormatEnum.OPTIS : Return New RayGenerator.RayWriterOPTIS
            Case RayGenerator.RayWriterBase.RayFormatEnum.SPECTER : Return New RayGenerator.RayWriterSpecter
            Case RayGenerator.RayWriterBase.RayFormatEnum.PHOTOPIA : Return New RayGenerator.RayWriterPhotopia
            Case RayGenerator.RayWriterBase.RayFormatEnum.Integra : Return New RayGenerator.RayWriterIntegra
            Case RayGenerator.RayWriterBase.RayFormatEnum.LightToolsBinary : Return New RayGenerator.RayWriterLightToolsBinary
            Case RayGenerator.RayWriterBase.RayFormatEnum.GenericBinary : Return New RayGenerator.RayWriterGenericBinary
            Case RayGenerator.RayWriterBase.RayFormatEnum.LightTools62 : Return New RayGenerator.RayWriterLightTools62
        End Select
        Return Nothing
    End Function

    ''' <summary>Writes the generated ray set through a ray writer, the status form showing the progress.</summary>
    Private Sub WriteRays(ByVal writer As RayGenerator.RayWriterBase)
        If mRaySetFile Is Nothing Then Throw New InvalidOperationException("Generate rays first.")
        Dim file As String = SaveFile("Ray file (*.*)|*.*")
        Dim status As New RayGenerator.StatusForm
        status.Show(Me)
        Using br As New BinaryReader(IO.File.OpenRead(mRaySetFile))
            writer.WriteRayFile(New RayGenerator.RayWriterBase.cGenericBinaryRaySetIO(mRaySetInfo, br, 0, Math.Max(1, mRaySetInfo.actualRayCount), status), file)
        End Using
        status.Close()
        Report("Ray file", If(writer.RayGenSuccessful, "Written: ", "Not completed: ") & file)
    End Sub

#End Region

End Class
