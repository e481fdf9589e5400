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

    ''' <summary>
    ''' The POI sets behind every points-of-interest entry and behind the image views' define-POI
    ''' button. Points() makes them on first use, so this stays Nothing until a POI job runs, and
    ''' all later POI jobs then share the one object.
    ''' </summary>
    Private mPOISets As POISets
    ''' <summary>
    ''' Nothing until "Start the engine" makes it, and Nothing again after "Shut down the engine".
    ''' Engine() turns Nothing into an InvalidOperationException that Entry reports, so a camera or
    ''' database job run before the engine starts refuses with a message instead of failing deeper
    ''' in.
    ''' </summary>
    Private mEngine As TelriLor.PMEngine
    ''' <summary>
    ''' A setup exists from the start, so the camera dialogs and the filter shift tool have one
    ''' before any engine runs. Starting the engine replaces it with the engine's own setup, as does
    ''' reading the latest setup. The setup dialogs change it in place. The measurements and
    ''' calibrations all read it.
    ''' </summary>
    Private mSetup As New TelriLor.MeasurementSetup
    ''' <summary>
    ''' The engine of the source model opened last; opening another model replaces it. The ray and
    ''' spectrum entries reach it through SourceEngine(), which refuses while it is Nothing. "Write
    ''' several ray files" opens its own engine on this engine's file.
    ''' </summary>
    Private mRayEngine As RayGenerator.RayEngine
    ''' <summary>
    ''' What GenerateRays recorded about the last ray set: colour and spectral type, angular range,
    ''' fluxes, and the requested and actual counts. WriteRays passes it to the writer together with
    ''' the temporary ray file, so the two always come from the same generation.
    ''' </summary>
    Private mRaySetInfo As RayGenerator.RayWriterBase.cRaySetInfo
    ''' <summary>
    ''' The temporary file of generic binary ray records from the last generation. It is Nothing
    ''' until rays have been generated once, and WriteRays checks this before it asks for a target
    ''' file.
    ''' </summary>
    Private mRaySetFile As String

    ''' <summary>
    ''' Builds the MDI main window with one top menu per library plus a Window menu. Every job in
    ''' those menus opens its results as child windows of this form, and most jobs work on the
    ''' measurement of the active child.
    ''' </summary>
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
        ' Setting MdiWindowListItem makes Windows Forms list the open child windows at the end of
        ' the Window menu. A window can then be brought forward from there as well as through Tile
        ' and Cascade.
        menu.MdiWindowListItem = windows
        MainMenuStrip = menu
        Controls.Add(menu)
        ' A failure inside a library's window (a camera job of an engine the licence keeps closed, say) is reported, not fatal.
        AddHandler Application.ThreadException, Sub(s, e)
                                                   ' Handles exceptions that escape on the UI thread
                                                   ' outside Entry's own Try, such as those raised
                                                   ' inside a library window. The full exception goes
                                                   ' to standard error; the user sees only its type and
                                                   ' message as a warning. The application keeps
                                                   ' running instead of closing.
                                                   Console.Error.WriteLine(e.Exception.ToString())
                                                   MessageBox.Show(Me, e.Exception.GetType().Name & ": " & e.Exception.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                               End Sub
    End Sub

#Region "Hosting"

    ''' <summary>A menu entry running one job; a failure is reported, not fatal.</summary>
    Private Function Entry(ByVal text As String, ByVal job As Action) As ToolStripMenuItem
        ' Every job runs inside this handler. OpenFile and SaveFile throw
        ' OperationCanceledException when a dialog is cancelled, and catching it here ends the job
        ' without a message. Any other exception is written to standard error under the entry's
        ' text and shown as a warning, so one failing job leaves the menus usable.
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

    ''' <summary>
    ''' Builds a sub-menu from entries or from further sub-menus. The ParamArray lets the menu
    ''' functions below nest Menu and Entry calls in a single expression.
    ''' </summary>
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
        ' Every child window starts at the same size, parented to this MDI form, with the content
        ' filling it. The form is returned so that a caller can resize it, as the vertical film
        ' strip does.
        Dim child As New Form With {.MdiParent = Me, .Text = title, .Size = New Size(800, 560)}
        content.Dock = DockStyle.Fill
        child.Controls.Add(content)
        child.Show()
        Return child
    End Function

    ''' <summary>Shows a measurement in a new window, in the library's image view.</summary>
    Private Function ShowMeasurement(ByVal m As MeasurementBase, ByVal title As String) As RiBitmapCtl
        ' Wires the view's events to this form's jobs: printing its window, defining points of
        ' interest on the current measurement, copying the control to the clipboard, and running
        ' FindPixelDefects on this same view from its custom button.
        Dim view As New RiBitmapCtl
        view.DBSettings = Settings()
        AddHandler view.PrintForm, Sub(s, e) PrintWindow(view.FindForm())
        AddHandler view.DefinePOIButtonClicked, Sub(s, e) Points().ShowDefinePOIForm(CurrentMeasurement())
        AddHandler view.CopyControlToClipBoard, Sub(s, e) PrintCopyFormClass.CopyControl(view)
        AddHandler view.CustomButtonClicked, Sub(s, e) FindPixelDefects(view)
        ' The window is shown before it gets the measurement. From this point the new window is
        ' the active child, so a later Title() or Current() reads this window. That is why callers
        ' take the source window's title and measurement before calling this.
        ShowChild(view, title)
        view.Measurement = m
        Return view
    End Function

    ''' <summary>The image view of the active window.</summary>
    Private Function ActiveView() As RiBitmapCtl
        Dim view As RiBitmapCtl = Nothing
        ' Only the first RiBitmapCtl of the active child counts. A window without one (a list,
        ' graph, chart or film strip), or a view that has no measurement yet, makes the job fail
        ' with the message below, which Entry then shows.
        If ActiveMdiChild IsNot Nothing Then view = ActiveMdiChild.Controls.OfType(Of RiBitmapCtl)().FirstOrDefault()
        If view Is Nothing OrElse view.Measurement Is Nothing Then Throw New InvalidOperationException("No measurement window is active: make, open or read a measurement first.")
        Return view
    End Function

    Private Function Current() As MeasurementBase
        Return ActiveView().Measurement
    End Function

    ''' <summary>
    ''' A Measurement is returned as it stands. A MeasurementF is converted into a new Measurement
    ''' on each call, and that Measurement is not put back into the window, unlike
    ''' CurrentPMMeasurement.
    ''' </summary>
    Private Function CurrentMeasurement() As Measurement
        Dim m As MeasurementBase = Current()
        If TypeOf m Is Measurement Then Return DirectCast(m, Measurement)
        Return New Measurement(DirectCast(m, MeasurementF), 0)
    End Function

    ''' <summary>
    ''' The opposite conversion, for the jobs that need a MeasurementF. A Measurement in the window
    ''' yields a new MeasurementF on each call, and the window keeps its own.
    ''' </summary>
    Private Function CurrentMeasurementF() As MeasurementF
        Dim m As MeasurementBase = Current()
        If TypeOf m Is MeasurementF Then Return DirectCast(m, MeasurementF)
        Return New MeasurementF(DirectCast(m, Measurement))
    End Function

    ''' <summary>
    ''' The active window's title, used to name result windows. It changes as soon as a new child is
    ''' shown, so jobs that show a window and then name another read it into a variable first.
    ''' </summary>
    Private Function Title() As String
        Return ActiveView().FindForm().Text
    End Function

    ''' <summary>
    ''' Cancelling throws instead of returning an empty name, so a caller never receives a missing
    ''' file name. Entry swallows the exception, so the job simply stops at the dialog. The dialog
    ''' is disposed on both paths.
    ''' </summary>
    Private Function OpenFile(ByVal filter As String) As String
        Using dialog As New OpenFileDialog With {.Filter = filter}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Throw New OperationCanceledException()
            Return dialog.FileName
        End Using
    End Function

    ''' <summary>
    ''' Same rule for saving. A cancelled save dialog stops the job before anything is written, for
    ''' example before the ray writers or the export are created.
    ''' </summary>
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
        ' Made once per run; later calls return the same DBSettings. After "Open settings
        ' database..." replaces SharedSettings, this returns that database instead, and the
        ' libraries see the same one.
        If DBSettings.SharedSettings Is Nothing Then
            Dim folder As String = CommonFunctions.AppDataFolder(CommonFunctions.CurrentApplicationName.ToString())
            Directory.CreateDirectory(folder)
            Dim file As String = folder & "\Settings.sdf"
            ' The master shipped beside the executable is copied only when no copy exists yet, so
            ' settings changed in an earlier run survive. CreateDirectory does nothing when the
            ' folder is already there.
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
        ' Builds the print document from the window's contents, then lets the user choose the
        ' printer in the print dialog.
        Dim printing As New FormPrinting(window)
        printing.GeneratePrintDocument()
        printing.PrintDialog()
    End Sub

    ''' <summary>Writes lines through the library's export of the given type.</summary>
    Private Sub Export(ByVal type As ExportType, ByVal lines As IEnumerable(Of String), Optional ByVal file As String = "")
        ' With no file given the export is opened without one, as the clipboard export is. Only
        ' the two Excel types are saved and then shown before closing; every other type is closed
        ' right after the last line is added.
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
        ' The list box export writes into a list box made here, which then fills a new child
        ' window. No file is involved, and the lines appear in the order given.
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
        ' A 320 x 240 image. The display area covers columns 40 to 279 and rows 30 to 209; every
        ' pixel outside it keeps the background luminance of 20.
        Const Cols As Integer = 320, Rows As Integer = 240
        Dim x(Cols - 1, Rows - 1) As Short
        Dim y(Cols - 1, Rows - 1) As Short
        Dim z(Cols - 1, Rows - 1) As Short
        For c As Integer = 0 To Cols - 1
            For r As Integer = 0 To Rows - 1
                Dim lum As Double = 20
                If c >= 40 AndAlso c < 280 AndAlso r >= 30 AndAlso r < 210 Then
                    Dim dx As Double = (c - 160) / 120.0, dy As Double = (r - 120) / 90.0
                    ' dx and dy run from -1 at the display edges to about 1. The factor 1 -
                    ' 0.25(dx² + dy²) is therefore 1 at the centre and 0.5 at the corners. The
                    ' sine adds a ±3 % ripple with a period of 7 pixels along c + r. Example: at
                    ' column 160, row 120, dx = dy = 0 and the sine is of 80π, which is 0, so lum
                    ' = 2000.
                    lum = 2000 * (1 - 0.25 * (dx * dx + dy * dy)) * (1 + 0.03 * Math.Sin((c + r) * 2 * Math.PI / 7))
                    ' i and j are the nearest grid index for dot centres at columns 64 + 48i (64
                    ' to 256) and rows 51 + 46j (51 to 189). A pixel within distance 3 of its
                    ' centre (squared distance at most 9) becomes 3500. Example: at column 160,
                    ' row 120, i = 2 and j = 1.5 rounds to 2, but the centre (160, 143) is 23 rows
                    ' away, so no dot.
                    Dim i As Integer = CInt(Math.Round((c - 64) / 48.0)), j As Integer = CInt(Math.Round((r - 51) / 46.0))
                    If i >= 0 AndAlso i < 5 AndAlso j >= 0 AndAlso j < 4 AndAlso (c - 64 - 48 * i) ^ 2 + (r - 51 - 46 * j) ^ 2 <= 9 Then lum = 3500
                End If
                ' redness goes from 0 at column 0 to 1 at column 319. X runs from 1.15 to 0.85 of
                ' Y and Z from 0.85 to 1.35, which makes the left reddish and the right bluish.
                ' Example: column 160 with lum 2000 gives X 1999 and Z 2202 after CShort rounds.
                ' The largest value, 3500 × 1.35 = 4725, fits a Short.
                Dim redness As Double = c / (Cols - 1.0)
                y(c, r) = CShort(lum)
                x(c, r) = CShort(lum * (1.15 - 0.3 * redness))
                z(c, r) = CShort(lum * (0.85 + 0.5 * redness))
            Next
        Next
        ' Written after the loop so they override the image. Three dark pixels at 100 lie inside
        ' the display area, and the next line sets one bright pixel at 6000. All three filter
        ' images get the same value, so the defects show in Y as well as in colour.
        For Each p As Point In {New Point(100, 80), New Point(200, 150), New Point(150, 170)}
            x(p.X, p.Y) = 100 : y(p.X, p.Y) = 100 : z(p.X, p.Y) = 100
        Next
        x(230, 60) = 6000 : y(230, 60) = 6000 : z(230, 60) = 6000
        ' The three arrays become the X, Y and Z images. The centre is set to the middle of the
        ' image (160, 120) with no binning.
        Dim m As New Measurement(x, y, z, 0.1F)
        m.Description = "Test measurement"
        m.MeasurementDateTime = Now
        m.BinLevelCol = 1
        m.BinLevelRow = 1
        m.CenterCol = Cols \ 2
        m.CenterRow = Rows \ 2
        ' Each filter image gets its own statistics, at ImageStats indices 1 to 3, with filter
        ' positions 1 to 3 and a 100 ms exposure.
        m.ImageStats(1) = New RiImageStats(x) With {.FilterPosition = 1, .FilterPositionDescr = "X filter", .ExposureMS = 100}
        m.ImageStats(2) = New RiImageStats(y) With {.FilterPosition = 2, .FilterPositionDescr = "Y filter", .ExposureMS = 100}
        m.ImageStats(3) = New RiImageStats(z) With {.FilterPosition = 3, .FilterPositionDescr = "Z filter", .ExposureMS = 100}
        Return m
    End Function

    ''' <summary>
    ''' The SybeRio top menu. Its entries run the library's image processing on the current
    ''' measurement and show each result as a new measurement window titled after the source window.
    ''' Title() is evaluated as an argument, before ShowMeasurement opens the new window.
    ''' </summary>
    Private Function SybeRioMenu() As ToolStripMenuItem
        Return Menu("SybeRio",
            Menu("Measurement",
                Entry("New test measurement", Sub() ShowMeasurement(TestMeasurement(), "Test measurement")),
                Entry("Open measurement...", Sub()
                                                 ' A cancelled dialog stops here. The file name
                                                 ' becomes the window title.
                                                 Dim file As String = OpenFile("Measurement (*.xyz)|*.xyz")
                                                 ShowMeasurement(New Measurement(file), Path.GetFileName(file))
                                             End Sub),
                Entry("Save measurement...", Sub()
                                                 Dim m As Measurement = CurrentMeasurement()
                                                 m.Save(SaveFile("Measurement (*.xyz)|*.xyz"))
                                             End Sub),
                Entry("Open picture as measurement...", Sub()
                                                            Dim file As String = OpenFile("Pictures (*.png;*.bmp;*.jpg)|*.png;*.bmp;*.jpg")
                                                            ' The picture is read into a Bitmap only to build
                                                            ' the measurement; Using disposes the Bitmap once
                                                            ' the window is shown.
                                                            Using picture As New Bitmap(file)
                                                                ShowMeasurement(New Measurement(picture), Path.GetFileName(file))
                                                            End Using
                                                        End Sub),
                Entry("Film strip of the open measurements", Sub()
                                                                 ' One thumbnail per measurement view in the open
                                                                 ' windows, drawn as a true-colour sRGB (D65) bitmap.
                                                                 ' The tag is the index into children, the array
                                                                 ' taken here. Double-clicking a thumbnail therefore
                                                                 ' activates the window it came from.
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
                                           ' The cross-section, iso plot, histogram and chart
                                           ' windows all keep one order: read the current
                                           ' measurement while its window is still active, show
                                           ' the new window, then hand it the measurement. Reading
                                           ' it after ShowChild would find the new, empty window
                                           ' and refuse.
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
                                              ' The colour chart takes a Measurement, so a
                                              ' MeasurementF window is converted first.
                                              Dim chart As New CIEColorChartCtl With {.DBSettings = Settings()}
                                              Dim m As Measurement = CurrentMeasurement()
                                              ShowChild(chart, "CIE chart of " & Title())
                                              chart.Measurement = m
                                          End Sub),
                Entry("Spectral graph of a white LED", Sub()
                                                           ' A stand-alone child form rather than one made
                                                           ' through ShowChild. Its measurement is the
                                                           ' library's built-in white LED spectrum, so no open
                                                           ' window is needed.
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
                                                                     ' The filter is built at the transform size the
                                                                     ' library computes for the image, which can differ
                                                                     ' from the image size. Multiplying it with the
                                                                     ' measurement applies it; the result opens in a new
                                                                     ' window.
                                                                     Dim m As MeasurementF = CurrentMeasurementF()
                                                                     Dim size As Size = FourierTransform.CalculateFFTSize(New Size(m.NbrCols, m.NbrRows))
                                                                     Dim filter As New ButterworthFilter(size, Fourier.FrequencyFilters.ButterworthFilters.LowPass, 2, 30)
                                                                     ShowMeasurement(filter * m, "Low-pass of " & Title())
                                                                 End Sub),
                Entry("Remove moiré", Sub()
                                          ' An empty frequency mask and default moiré parameters
                                          ' are handed to RemoveMoire.
                                          Dim mask As New FrequencyFilter
                                          ShowMeasurement(CurrentMeasurementF().RemoveMoire(mask, New MoireParameters), "Moiré removed from " & Title())
                                      End Sub),
                Entry("Moiré test", Sub()
                                        ' The measurement is read before the window opens, for the
                                        ' reason given under Cross-section. RefreshBitmaps draws
                                        ' the test images once the measurement is set.
                                        Dim test As New MoireTestCtl With {.MoireParameters = New MoireParameters, .RADAParameters = New RADAParams}
                                        Dim m As MeasurementF = CurrentMeasurementF()
                                        ShowChild(test, "Moiré test of " & Title())
                                        test.Measurement = m
                                        test.RefreshBitmaps()
                                    End Sub),
                Entry("Find pixel defects", Sub() FindPixelDefects(ActiveView())),
                Entry("Register active display area", Sub()
                                                          ' The corners found during registration are drawn on
                                                          ' the source view, and the registered measurement
                                                          ' opens in a new window. The view is fetched first,
                                                          ' while it is still the active one.
                                                          Dim view As RiBitmapCtl = ActiveView()
                                                          Dim corners() As RegionOfInterest = Nothing
                                                          Dim registered As Measurement = CurrentMeasurement().RegisterActiveDisplayArea(20, New AdditionalClipping(), SybeRio.RegisterActiveDisplayArea.ModeEnum.CorrectDistortion, corners)
                                                          view.ROIArray = corners
                                                          ShowMeasurement(registered, "Registered " & Title())
                                                      End Sub),
                Entry("Register dot grid (5 x 4, pitch 48 x 46 pixels)", Sub()
                                                       Dim view As RiBitmapCtl = ActiveView()
                                                       Dim m As Measurement = CurrentMeasurement()
                                                       ' Pitch and dot size are converted from pixels into
                                                       ' the measurement's scale units, using
                                                       ' ScaleFactorCol and ScaleFactorRow. The 5 x 4 grid,
                                                       ' the 48 x 46 pitch and the 7-pixel dot size match
                                                       ' the test measurement, whose dots are discs of
                                                       ' radius 3, seven pixels across.
                                                       Dim registration As New DotRegistration With {.GridSize = New Size(5, 4), .Pitch = New SizeF(48 * m.ScaleFactorCol, 46 * m.ScaleFactorRow),
                                                           .DotSize = New SizeF(7 * m.ScaleFactorCol, 7 * m.ScaleFactorRow), .CropThreshold = 20, .CentroidThreshold = 250, .DotFoundThreshold = 250, .MinDotSize = 5}
                                                       view.ROIArray = registration.RegisterGrid(m)
                                                       Report("Dot grid", registration.NumberFoundDots & " dots found, " & registration.NumberMissingDots & " missing.")
                                                   End Sub),
                Entry("Find corners", Sub()
                                          Dim view As RiBitmapCtl = ActiveView()
                                          ' Each corner becomes a 10-pixel marker at its location.
                                          ' The markers replace the view's regions and the count
                                          ' is reported.
                                          Dim corners As List(Of PointF) = New CornerDetector().ProcessImage(CurrentMeasurement())
                                          view.ROIArray = corners.Select(Function(p) CType(New ROIMarker(DistanceScaleType.Pixels, 10) With {.Location = p}, RegionOfInterest)).ToArray()
                                          Report("Corners", corners.Count & " corners found in " & Title() & ".")
                                      End Sub)),
            Menu("Points of interest",
                Entry("Define points of interest...", Sub() Points().ShowDefinePOIForm(CurrentMeasurement())),
                Entry("Open POI database...", Sub() Points().SetPOIDatabase(OpenFile("POI database (*.sdf)|*.sdf"))),
                Entry("POI import and export...", Sub()
                                                      ' The import and export form works on the POI
                                                      ' database that Points() currently holds.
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
                Entry("Print the active window...", Sub() PrintWindow(ActiveWindow())),
                Entry("Print preview of the active window", Sub()
                                                                ' Same as printing, except that the preview is shown
                                                                ' instead of the print dialog.
                                                                Dim printing As New FormPrinting(ActiveWindow())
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
                                                                     ' Toggles the logo of the shared UserMaintenance and
                                                                     ' reports the new state.
                                                                     Users().LogoVisible = Not Users().LogoVisible
                                                                     Report("Log in", If(Users().LogoVisible, "The login form shows the logo.", "The login form shows no logo."))
                                                                 End Sub),
                Entry("Log out", Sub() Users().LogoutCurrentUser()),
                Entry("Licence check", Sub()
                                           ' The licence check combines the engine's fixed licence
                                           ' settings with the camera's serial number and checks
                                           ' them against the settings database. The result code
                                           ' is put into words by LicenceState.
                                           Dim check As New STYClass With {.EngineSTYSetting = EngineLicence(), .CameraDBSerialNbr = CameraSerialNumber()}
                                           Report("Licence", LicenceState(check.IsSecurityOK(Settings())))
                                       End Sub)),
            Menu("Dialogs",
                Entry("Road lines...", Sub()
                                           ' The dialog starts with the left, centre and right
                                           ' lines at -3.5, 0 and 3.5; only OK reports the chosen
                                           ' values.
                                           Using dialog As New RoadDialog(-3.5F, 0, 3.5F)
                                               If dialog.ShowDialog(Me) = DialogResult.OK Then Report("Road", "Left " & dialog.LeftLine & ", centre " & dialog.CenterLine & ", right " & dialog.RightLine)
                                           End Using
                                       End Sub),
                Entry("L*a*b* reference colour...", Sub()
                                                        ' Unlike ActiveView, this does not refuse without a
                                                        ' measurement window. It takes the active
                                                        ' measurement's average colour when there is one and
                                                        ' otherwise the fixed reference colour on the next
                                                        ' line.
                                                        Dim view As RiBitmapCtl = If(ActiveMdiChild Is Nothing, Nothing, ActiveMdiChild.Controls.OfType(Of RiBitmapCtl)().FirstOrDefault())
                                                        Dim reference As CIEColor = If(view Is Nothing OrElse view.Measurement Is Nothing, New CIEColor(95.047F, 100.0F, 108.883F), view.Measurement.GetAverageColor())
                                                        Using dialog As New LABReferenceDialog(reference)
                                                            If dialog.ShowDialog(Me) = DialogResult.OK Then Report("L*a*b* reference", "Lv " & dialog.RefCIEColor.Lv & ", x " & dialog.RefCIEColor.Cx & ", y " & dialog.RefCIEColor.Cy)
                                                        End Using
                                                    End Sub),
                Entry("Choose a character...", Sub()
                                                   ' Offers the four characters listed and reports the
                                                   ' chosen one only on OK.
                                                   Using f As New ChooseCharacterForm()
                                                       f.CharacterList = New List(Of String)({"°", "µ", "Ω", "±"})
                                                       If f.ShowDialog(Me) = DialogResult.OK Then Report("Character", "Chosen: " & f.SelectedCharacter)
                                                   End Using
                                               End Sub)),
            DefectsMenu(), CorrectionsMenu(), WindowsMenu(), MaintenanceMenu())
    End Function

    ''' <summary>
    ''' The pixels of the view's measurement that differ from all their neighbours by more than 50 cd/m² in Y,
    ''' drawn on the view.
    ''' </summary>
    Private Sub FindPixelDefects(ByVal view As RiBitmapCtl)
        ' TryCast returns Nothing for a MeasurementF, which is then converted. Both searches use a
        ' threshold of 50 in Y. The dark and bright defects are joined into one list, whose
        ' regions replace the view's regions.
        Dim m As Measurement = If(TryCast(view.Measurement, Measurement), New Measurement(DirectCast(view.Measurement, MeasurementF), 0))
        Dim found As New List(Of ROIDefect)
        found.AddRange(ImageProcess.FindDarkNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY))
        found.AddRange(ImageProcess.FindBrightNeighborDefects(m, 50, MeasurementBase.TristimlusType.TrisY))
        view.ROIArray = found.Select(Function(d) d.RegionOfInterest).ToArray()
        Report("Defects", found.Count & " pixel defects found in " & view.FindForm().Text & ".")
    End Sub

    ''' <summary>The active window, for printing.</summary>
    Private Function ActiveWindow() As Form
        ' Printing needs any active child, not only a measurement window.
        If ActiveMdiChild Is Nothing Then Throw New InvalidOperationException("No window is active: open a window to print first.")
        Return ActiveMdiChild
    End Function

    Private mUsers As UserMaintenance
    Private Function Users() As UserMaintenance
        ' Made on first use with three permission levels. The permission-level entries can change
        ' this later.
        If mUsers Is Nothing Then mUsers = New UserMaintenance(UserMaintenance.NbrPermissionLevels.ThreeLevels)
        Return mUsers
    End Function

    ''' <summary>The engine's licence settings: product code and calculation parameters of the measurement engine.</summary>
    Private Shared Function EngineLicence() As STYSettings
        ' Fixed licence settings of the measurement engine; only the licence check entry reads
        ' them.
        Return New STYSettings With {.ApplicationTitle = "PMEngine", .Version = 1, .ProductCode = 94002,
                                     .ParmA = 41231, .ParmB = 1.734F, .ParmC = 0.618F, .ParmD = 1.25F, .ParmE = 2711}
    End Function

    Private Shared Function LicenceState(ByVal result As Long) As String
        ' 0 means licensed; -2 and -3 mean no camera serial number; every other code counts as not
        ' licensed. The same wording serves the licence check and the engine start.
        Select Case result
            Case 0 : Return "Licensed."
            Case -2, -3 : Return "Not licensed: no camera serial number."
            Case Else : Return "Not licensed."
        End Select
    End Function

    Private Shared Function CameraSerialNumber() As Integer
        ' Val reads the leading number of the serial text and gives 0 when the text does not start
        ' with a number. A camera without a serial number therefore passes 0 to the licence check.
        Return CInt(Val(TelriLor.CameraInformationCls.GetInstance().CameraSerialNumber))
    End Function

    ''' <summary>
    ''' The display test points of a standard, 10 mm detectors, on the current measurement: shown on
    ''' its image, with the colour of each and their average.
    ''' </summary>
    Private Sub ShowTestPoints(ByVal standard As TestStandard)
        ' The view is fetched once, so the points drawn and the colours listed come from the same
        ' window.
        Dim view As RiBitmapCtl = ActiveView()
        Dim m As MeasurementBase = view.Measurement
        Dim points As TestPoints
        Select Case standard
            ' The fixed layouts use 10 mm detectors. Any other standard falls back to the whole
            ' image as its one region.
            Case TestStandard.CenterPoint : points = New CenterPoint(m, 10)
            Case TestStandard.VESA9 : points = New VESA9Points(m, 10)
            Case TestStandard.ANSI9 : points = New ANSI9Points(m, 10)
            Case TestStandard.ANSI13 : points = New ANSI13Points(m, 10)
            Case TestStandard.ANSI16 : points = New ANSI16Points(m, 10)
            Case Else : points = New EntireImage(m)
        End Select
        view.ROIArray = points.ROIArray
        ' Tab-separated lines: a title, a header, one line per point numbered from 1, then the
        ' average. Lv is shown to five significant digits and x and y to four decimals.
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
        ' The measurement is read before anything else, while its window is active.
        Dim m As MeasurementBase = Current()
        Dim sets(-1) As ListItem
        ' GetPOISetList fills the empty array. The latest set is the one with the highest ID, and
        ' an empty database stops the job with a message.
        Points().GetPOISetList(sets, False)
        If sets.Length = 0 Then Throw New InvalidOperationException("The POI database holds no POI set: define one first.")
        Dim latest As POISet = Points().GetPOISet(sets.Max(Function(s) s.ID))
        ' Each point gives one line with its colour alone when it has no evaluations. Otherwise it
        ' gives one line per evaluation, repeating the colour, followed by the evaluation type,
        ' value, unit and pass. If(results, {}) makes a Nothing result loop zero times.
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

#Region "SybeRio: defects, corrections, windows, maintenance"

    ''' <summary>The pixel level below which a pixel counts as outside the device: 5 % of the mean Y.</summary>
    Private Shared Function DeviceEdgeValue(ByVal m As Measurement) As Integer
        ' GetAvgValue's low and high outputs are not used; only the mean matters. Example: a mean
        ' Y of 2000 gives 100, so a background of 20 counts as outside the device.
        Dim low, high As Short
        Return CInt(0.05 * SybeRioCS.UnSafe.GetAvgValue(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), low, high))
    End Function

    ''' <summary>The regions that show the defects found on a view: each one's circle, rectangle or ellipse.</summary>
    Private Shared Function DefectRegions(ByVal defects As IEnumerable(Of DefectBase)) As RegionOfInterest()
        ' A Nothing list gives no regions. Each defect adds the region of every defect class it
        ' belongs to: circle for dots, rectangle for lines, ellipse for ROIDefect.
        Dim regions As New List(Of RegionOfInterest)
        For Each d As DefectBase In If(defects, New List(Of DefectBase))
            If TypeOf d Is ROIDotDefect Then regions.Add(DirectCast(d, ROIDotDefect).ROICircle)
            If TypeOf d Is ROILineDefect Then regions.Add(DirectCast(d, ROILineDefect).ROIRectangle)
            If TypeOf d Is ROIDefect Then regions.Add(DirectCast(d, ROIDefect).ROIEllipse)
        Next
        Return regions.ToArray()
    End Function

    Private Shared Function DotReport(ByVal dots As List(Of ROIDotDefect), ByVal name As String) As String
        ' A negative Value counts as dark and zero or above as bright. Only the first 30 locations
        ' are listed, so a long list does not overflow the message box.
        Return dots.Where(Function(d) d.Value < 0).Count() & " dark and " & dots.Where(Function(d) d.Value >= 0).Count() & " bright defects in " & name & " (column, row: contrast):" & vbNewLine &
               String.Join(vbNewLine, dots.Take(30).Select(Function(d) d.PixelLocation.X.ToString("F0") & ", " & d.PixelLocation.Y.ToString("F0") & ": " & d.Value.ToString("F0") & " %"))
    End Function

    Private Shared Function LineReport(ByVal lines As List(Of ROILineDefect)) As String
        If lines Is Nothing OrElse lines.Count = 0 Then Return "No line defects."
        ' Value is a fraction shown as a percentage with one decimal; example: 0.052 appears as
        ' "5.2 %".
        Return lines.Count & " line defects:" & vbNewLine & String.Join(vbNewLine, lines.Select(Function(d) d.Orientation.ToString() & " at " & d.Rect.ToString() & ", " & (100 * d.Value).ToString("F1") & " %"))
    End Function

    Private Function DefectsMenu() As ToolStripMenuItem
        Return Menu("Defects",
            Entry("Pixel defects by local contrast (9 x 9 median, ±20 %)", Sub()
                                                                              ' The title is taken before ShowMeasurement makes
                                                                              ' the contrast window active; after that Title()
                                                                              ' would return the new window's title.
                                                                              Dim m As Measurement = CurrentMeasurement(), name As String = Title()
                                                                              Dim contrast As MeasurementF = ImageProcess.FindPixelDefects(m, TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, ImageProcessUnSafe.AverageFilter.Median,
                                                                                                                                          20, New Size(9, 9), Rectangle.Empty, DeviceEdgeValue(m), False)
                                                                              ' The contrast image found above is turned into a
                                                                              ' list of dot defects. Their regions are drawn on
                                                                              ' the window that ShowMeasurement returns, not on
                                                                              ' the source view.
                                                                              Dim dots As List(Of ROIDotDefect) = ImageProcess.GetROIDotDefectList(contrast, False, 1, 1, Rectangle.Empty, 0)
                                                                              ShowMeasurement(contrast, "Pixel defect contrast of " & name).ROIArray = DefectRegions(dots)
                                                                              Report("Pixel defects", DotReport(dots, name))
                                                                          End Sub),
            Entry("All pixel defects, interior and edge (9 x 9, ±20 %)", Sub()
                                                                             Dim view As RiBitmapCtl = ActiveView()
                                                                             Dim m As Measurement = CurrentMeasurement()
                                                                             ' A 9-pixel border is left out of the search area;
                                                                             ' example: 320 x 240 gives the rectangle (9, 9, 302,
                                                                             ' 222).
                                                                             Dim interior As New Rectangle(9, 9, m.NbrCols - 18, m.NbrRows - 18)
                                                                             Dim dots As List(Of ROIDotDefect) = ImageProcess.FindAllPixelDefects(m, TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 20, 20, New Size(9, 9),
                                                                                                                                                  interior, False, 5, Color.Blue, Color.Red)
                                                                             view.ROIArray = DefectRegions(dots)
                                                                             Report("Pixel defects", DotReport(dots, Title()))
                                                                         End Sub),
            Entry("Remove pixel defects (9 x 9 median, ±20 %)", Sub()
                                                                    Dim m As Measurement = CurrentMeasurement(), name As String = Title()
                                                                    Dim dark, bright As Integer
                                                                    ' dark and bright are set by the call to the numbers
                                                                    ' replaced. The message says they are counted in
                                                                    ' each of X, Y and Z.
                                                                    Dim repaired As Measurement = ImageProcess.RemovePixelDefects(m, TristimType.Both, ImageProcessUnSafe.PixelDefectMode.BothDefects, ImageProcessUnSafe.AverageFilter.Median,
                                                                                                                                  20, New Size(9, 9), Rectangle.Empty, DeviceEdgeValue(m), False, dark, bright)
                                                                    ShowMeasurement(repaired, "Defects removed from " & name)
                                                                    Report("Pixel defects", dark & " dark and " & bright & " bright pixel defects replaced in " & name & " (counted in each of X, Y and Z).")
                                                                End Sub),
            Entry("Blemishes (Sobel ringing, 1.5 x mean)", Sub()
                                                               ' The name is taken before the result window opens.
                                                               Dim name As String = Title()
                                                               ShowMeasurement(ImageProcess.FindBlemishes(CurrentMeasurementF(), TristimType.Y, ImageProcessUnSafe.FilterMask.LowerCone, ImageProcessUnSafe.FilterMask.UpperCone,
                                                                                                          New Size(5, 5), 1.5, 1, New Size(3, 3), Rectangle.Empty), "Blemishes of " & name)
                                                           End Sub),
            Entry("Local standard deviation (7 x 7, % of local mean)", Sub()
                                                                           Dim name As String = Title()
                                                                           ' Luminance standard deviation over 7 x 7
                                                                           ' neighbourhoods, in percent of the local mean as
                                                                           ' the entry says.
                                                                           ShowMeasurement(ImageProcess.LocalStdDev(CurrentMeasurementF(), TristimType.Luminance, New Size(7, 7), True), "Local deviation of " & name)
                                                                       End Sub),
            Entry("Smoothness (31 x 31 blocks, cubic)", Sub()
                                                            Dim name As String = Title()
                                                            Dim fit As MeasurementF = Nothing
                                                            ' SmoothnessEvaluation also returns the fitted
                                                            ' background through fit. Both images are shown, and
                                                            ' name is taken before the first window opens so
                                                            ' that both titles name the source window.
                                                            Dim smoothness As MeasurementF = ImageProcess.SmoothnessEvaluation(CurrentMeasurementF(), TristimType.Y,
                                                                New SmoothnessParams(New Size(31, 31), 4, 3, ImageProcess.DirectionType.Magnitude, 30, 20, False), Rectangle.Empty, fit)
                                                            ShowMeasurement(fit, "Smooth background of " & name)
                                                            ShowMeasurement(smoothness, "Smoothness of " & name)
                                                        End Sub),
            Entry("Line defects (rows and columns, 5 %)", Sub()
                                                              Dim view As RiBitmapCtl = ActiveView()
                                                              ' The lines are found on the current measurement and
                                                              ' drawn on the source view; LineReport describes
                                                              ' them.
                                                              Dim lines As List(Of ROILineDefect) = ImageProcess.FindLineDefects(CurrentMeasurement(), TristimType.Y, ImageProcess.LineDefectType.Both, 0.05, Rectangle.Empty)
                                                              view.ROIArray = DefectRegions(lines)
                                                              Report("Line defects", LineReport(lines))
                                                          End Sub),
            Entry("Row defects (brighter or darker, 5 %, 4 rows)", Sub()
                                                                       Dim view As RiBitmapCtl = ActiveView()
                                                                       ' Row and column defects use the same 5 % threshold
                                                                       ' and 4-line size as the entry names. The results
                                                                       ' are drawn on the source view.
                                                                       Dim lines As List(Of ROILineDefect) = ImageProcess.FindRowDefects(CurrentMeasurement(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 0.05, 4, Rectangle.Empty)
                                                                       view.ROIArray = DefectRegions(lines)
                                                                       Report("Row defects", LineReport(lines))
                                                                   End Sub),
            Entry("Column defects (brighter or darker, 5 %, 4 columns)", Sub()
                                                                             Dim view As RiBitmapCtl = ActiveView()
                                                                             Dim lines As List(Of ROILineDefect) = ImageProcess.FindColDefects(CurrentMeasurement(), TristimType.Y, ImageProcessUnSafe.PixelDefectMode.BothDefects, 0.05, 4, Rectangle.Empty)
                                                                             view.ROIArray = DefectRegions(lines)
                                                                             Report("Column defects", LineReport(lines))
                                                                         End Sub),
            Entry("Mura (local quadratic fit, 101 x 101)", Sub()
                                                             Dim name As String = Title()
                                                             ' Luminance over 101 x 101 neighbourhoods with 16 x
                                                             ' 16 steps; the result opens in a new window.
                                                             ShowMeasurement(ImageProcess.Mura(CurrentMeasurementF(), TristimType.Luminance, 2, New Size(101, 101), New Size(16, 16)), "Mura of " & name)
                                                         End Sub),
            Entry("Colour mura blobs (u'v', 0.01)", Sub()
                                                        Dim view As RiBitmapCtl = ActiveView()
                                                        Dim m As MeasurementF = CurrentMeasurementF(), name As String = Title()
                                                        ' reference, colours and blobs are filled by
                                                        ' FindColorMuraBlobs. The reference is the image's
                                                        ' average colour, and the eight thresholds are all
                                                        ' 0.01 in u'v'.
                                                        Dim reference As CIEColor = Nothing
                                                        Dim colours As List(Of ImageProcess.BlobColorEnum) = Nothing
                                                        Dim blobs As List(Of DefectBase) = Nothing
                                                        Dim difference As MeasurementF = ImageProcess.FindColorMuraBlobs(m, New Rectangle(0, 0, m.NbrCols - 1, m.NbrRows - 1), 20, 5, ImageProcess.CIEColorSpace.CIE76uv, Nothing, ImageProcess.ReferenceEnum.Average, reference,
                                                                                                                        ImageProcess.ColorMuraSpace.CIE76uv, Enumerable.Repeat(0.01F, 8).ToArray(), colours, blobs, 1, 0, 100)
                                                        view.ROIArray = DefectRegions(blobs)
                                                        ShowMeasurement(difference, "Colour difference of " & name)
                                                        ' The numbered blob image can be Nothing, in which
                                                        ' case only the difference image is shown. The
                                                        ' report treats Nothing blobs as none.
                                                        Dim numbered As MeasurementF = ImageProcess.MakeBlobMeasurement(blobs, m, ImageProcess.BlobUnitEnum.BlobNumber)
                                                        If numbered IsNot Nothing Then ShowMeasurement(numbered, "Colour mura blobs of " & name)
                                                        Report("Colour mura", If(blobs, New List(Of DefectBase)).Count & " colour blobs in " & name & " against u'v' " & reference.u.ToString("F4") & ", " & reference.v.ToString("F4") & ".")
                                                    End Sub))
    End Function

    Private Function CorrectionsMenu() As ToolStripMenuItem
        Return Menu("Corrections",
            Entry("Histogram equalization", Sub()
                                                Dim name As String = Title()
                                                ' Histogram equalization of both colour and
                                                ' luminance over the whole image.
                                                ShowMeasurement(ImageProcess.HistoEqualize(CurrentMeasurement(), TristimType.Both, Rectangle.Empty), "Equalized " & name)
                                            End Sub),
            Entry("Gaussian filter (9 x 9, scale 4 pixels)", Sub()
                                                                 Dim name As String = Title()
                                                                 ShowMeasurement(New GaussianFilter(New Size(9, 9), New SizeF(4, 4), True) * CurrentMeasurementF(), "Gaussian filtered " & name)
                                                             End Sub),
            Entry("Photopic (luminance only)", Sub()
                                                   Dim name As String = Title()
                                                   ShowMeasurement(ImageProcess.MakePhotopic(CurrentMeasurement()), "Photopic " & name)
                                               End Sub),
            Entry("Colour temperature as a measurement", Sub()
                                                             Dim name As String = Title()
                                                             ShowMeasurement(ImageProcess.BuildQuantityMeasurement(CurrentMeasurement(), QuantityEnum.CCT), "CCT of " & name)
                                                         End Sub),
            Entry("Colour error against the mean (u'v' ellipse 0.004, 8 x 8 blocks)", Sub()
                                                                                         Dim m As Measurement = CurrentMeasurement(), name As String = Title()
                                                                                         ' The colour error is measured against the
                                                                                         ' measurement's own average colour, with a 0.004
                                                                                         ' u'v' ellipse over 8 x 8 blocks. The error image
                                                                                         ' becomes the Y image of a new Measurement that has
                                                                                         ' no X or Z.
                                                                                         Dim errors As RiImage = ImageProcess.CalcColorError(m, New ColorErrorParams(m.GetAverageColor(), 0.004, 0.004, 0, New Size(8, 8), ColorLuminanceDifferenceType.GlobalCLD), Rectangle.Empty)
                                                                                         ShowMeasurement(New Measurement(Nothing, errors.ImageArray, Nothing, errors.LuminanceScaleFactor), "Colour error of " & name)
                                                                                     End Sub),
            Entry("Road illumination from a 20 m screen at 25 m...", Sub()
                                                                         ' The active measurement taken as the illuminance on a screen 20 m wide, 25 m from the lamp.
                                                                         Dim screen As Measurement = CurrentMeasurement().Clone()
                                                                         ' The active measurement is taken as the illuminance
                                                                         ' on a screen 20 m wide, 25 m from the lamp. Working
                                                                         ' on a clone leaves the shown measurement unchanged.
                                                                         Dim name As String = Title()
                                                                         screen.PhotometricTerm = PhotometricTermType.Illuminance
                                                                         screen.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
                                                                         screen.DUTDistance = 25
                                                                         ' Square pixels across the 20 m width; example: 320
                                                                         ' columns give 0.0625 m per pixel.
                                                                         screen.ScaleFactorCol = 20.0F / screen.NbrCols
                                                                         screen.ScaleFactorRow = screen.ScaleFactorCol
                                                                    Using dialog As New RoadDialog(-3.5F, 0, 3.5F)
                                                                        ' A cancelled dialog ends the job after the clone,
                                                                        ' with nothing shown.
                                                                        If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
                                                                        ' Max and Min order the two outer lines whatever
                                                                        ' side the dialog reports them on; example: the
                                                                        ' defaults -3.5 and 3.5 pass 3.5, then -3.5.
                                                                        ShowMeasurement(ImageProcess.CreateRoadIlluminationMeasurement(screen, dialog.CenterLine, dialog.CenterLine, 0.75, -1, Math.Max(dialog.LeftLine, dialog.RightLine), Math.Min(dialog.LeftLine, dialog.RightLine), 100,
                                                                                        New Size(200, 60), ImageProcess.RoadIlluminationType.Luminance), "Road illumination of " & name)
                                                                    End Using
                                                                End Sub))
    End Function

    ''' <summary>
    ''' Fills the 3-D iso view with the luminance of every tenth row of a measurement, one line each, and sets its
    ''' colour legend to the range of the luminance.
    ''' </summary>
    Private Shared Sub FillIsoView(ByVal view As Xceed3dIsoControl, ByVal legend As Legend2, ByVal m As MeasurementBase)
        Dim low, high As Single
        ' The library's range is replaced by the true minimum and maximum of the luminance values,
        ' so the legend spans exactly the plotted data.
        Dim values(,) As Single = m.BuildQuantityArray(QuantityEnum.Luminance, low, high)
        low = values.Cast(Of Single)().Min() : high = values.Cast(Of Single)().Max()
        ' The first chart is reused when the control already has one.
        Dim chart As Xceed.Chart.Core.Chart = If(view.Charts.Count > 0, view.Charts(0), view.Charts.Add())
        ' The step is a tenth of the rows, at least 1. Example: 240 rows give step 24 and ten
        ' lines (rows 0 to 216); 5 rows give step 1 and all 5. values is indexed column first, so
        ' each line is one row's profile.
        For row As Integer = 0 To m.NbrRows - 1 Step Math.Max(1, m.NbrRows \ 10)
            Dim line As Xceed.Chart.Core.LineSeries = DirectCast(chart.Series.Add(Xceed.Chart.Core.SeriesType.Line), Xceed.Chart.Core.LineSeries)
            Dim profile As New List(Of Single)
            For col As Integer = 0 To m.NbrCols - 1
                profile.Add(values(col, row))
            Next
            line.Values.FillFromEnumerable(profile)
        Next
        legend.MinValue = low
        legend.MaxValue = high
        legend.Title = "Luminance"
        legend.RefreshLegend()
    End Sub

    Private Function WindowsMenu() As ToolStripMenuItem
        Return Menu("Windows",
            Entry("Iso plot with isometric analysis", Sub()
                                                          ' Like the plain iso plot, with isometric analysis
                                                          ' switched on.
                                                          Dim plot As New IsoPlot2dCtl With {.DBSettings = Settings(), .EnableIsometricAnalysis = True}
                                                          AddHandler plot.PrintForm, Sub(s, e) PrintWindow(plot.FindForm())
                                                          Dim m As MeasurementBase = Current()
                                                          ShowChild(plot, "Iso plot of " & Title())
                                                          plot.Measurement = m
                                                      End Sub),
            Entry("3-D iso view with its colour legend", Sub()
                                                             Dim m As MeasurementBase = Current()
                                                             ' The view fills the panel and the legend docks to
                                                             ' its right. The panel is shown before it is filled,
                                                             ' and the view is refreshed after.
                                                             Dim view As New Xceed3dIsoControl With {.Dock = DockStyle.Fill}
                                                             Dim legend As New Legend2 With {.Dock = DockStyle.Right}
                                                             Dim panel As New Panel
                                                             panel.Controls.Add(view)
                                                             panel.Controls.Add(legend)
                                                             ShowChild(panel, "3-D iso view of " & Title())
                                                             FillIsoView(view, legend, m)
                                                             view.Refresh()
                                                         End Sub),
            Entry("Vertical film strip of the open measurements", Sub()
                                                                      Dim strip As New VFilmStrip
                                                                      Dim children() As Form = Nothing
                                                                      ' fill re-reads MdiChildren on each reload, so the
                                                                      ' tags (index + 1) stay in step with the array that
                                                                      ' the double-click handler uses, which subtracts 1.
                                                                      Dim fill As Action = Sub()
                                                                                               children = MdiChildren
                                                                                               strip.Clear()
                                                                                               For i As Integer = 0 To children.Length - 1
                                                                                                   For Each view As RiBitmapCtl In children(i).Controls.OfType(Of RiBitmapCtl)()
                                                                                                       If view.Measurement Is Nothing Then Continue For
                                                                                                       Dim gray(,) As Byte = Nothing
                                                                                                       strip.Add(view.Measurement.CreateBitmapTrueColor(MeasurementBase.TransformMethod.sRGB_D65, {1, 1, 1}, False, 1, False, gray), children(i).Text, i + 1)
                                                                                                   Next
                                                                                               Next
                                                                                           End Sub
                                                                      fill()
                                                                      AddHandler strip.ReloadRequested, Sub(s, e) fill()
                                                                      AddHandler strip.ImageDoubleClicked, Sub(s, e) children(CInt(e.Tag) - 1).Activate()
                                                                      ' The returned form is resized to a tall, narrow
                                                                      ' window that suits the vertical strip.
                                                                      ShowChild(strip, "Film strip").Size = New Size(200, 600)
                                                                  End Sub),
            Entry("Window tabs", Sub()
                                     ' Only one tab strip is ever added. The active child is
                                     ' activated again once the strip is in place.
                                     If Controls.OfType(Of MDITabstrip)().Any() Then Return
                                     Controls.Add(New MDITabstrip With {.ShowOnlyMaximized = False, .NbrTabsForVisible = 1, .Dock = DockStyle.Top})
                                     If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Activate()
                                 End Sub),
            Entry("Download a file...", Sub()
                                            ' Both files are chosen before the form opens. The
                                            ' source path is passed as a file URI.
                                            Dim source As String = OpenFile("Any file (*.*)|*.*")
                                            Dim target As String = SaveFile("Any file (*.*)|*.*")
                                            Using form As New DownloadingFileForm("Downloading " & Path.GetFileName(source), New Uri(source).AbsoluteUri, target, 0, "Download", False)
                                                form.ShowDialog(Me)
                                                ' The size reported is read from the target file
                                                ' once the form says the download succeeded.
                                                Report("Download", If(form.DownloadedOK, "Downloaded to " & target & " (" & New FileInfo(target).Length & " bytes).", "Not downloaded."))
                                            End Using
                                        End Sub),
            Entry("Message with a link to a web page", Sub()
                                                           ' The README three folders above the startup folder,
                                                           ' passed as a file URI. The message names the
                                                           ' version of the SybeRio assembly in use.
                                                           Dim readme As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "README.md"))
                                                           Using box As New MessageBoxWithClickableLinkToWebPage("The libraries, the start and their stand-ins are described in the README." & vbNewLine &
                                                                                                                 "SybeRio " & GetType(Measurement).Assembly.GetName().Version.ToString(), "About the libraries", New Uri(readme).AbsoluteUri)
                                                               box.ShowDialog(Me)
                                                           End Using
                                                       End Sub))
    End Function

    Private Function MaintenanceMenu() As ToolStripMenuItem
        Return Menu("Maintenance",
            Entry("Compact and repair the settings database", Sub() CommonFunctions.CompactAndRepairCEDatabase(Settings().Database)),
            Entry("Compact and repair an Access database...", Sub() CommonFunctions.CompactAndRepairDatabase(OpenFile("Access database (*.mdb)|*.mdb"))),
            Entry("Update and convert an Access measurement database...", Sub()
                                                                              Dim source As String = OpenFile("Access database (*.mdb)|*.mdb")
                                                                              ' The converted database is named after the source
                                                                              ' and placed in the |DataDirectory| folder.
                                                                              CommonFunctions.UpdateAndConvertDatabaseToSqlCE(RiOleDbEngine.OleDbType.Measurement, source, "|DataDirectory|\" & Path.GetFileNameWithoutExtension(source) & ".sdf")
                                                                          End Sub),
            Entry("Convert a database to Access...", Sub()
                                                         Dim source As String = OpenFile("Database (*.sdf)|*.sdf")
                                                         ' The Access copy is written next to the source with
                                                         ' the .mdb extension.
                                                         CommonFunctions.ConvertDatabaseToOLE(source, "", "", "", Path.ChangeExtension(source, ".mdb"))
                                                     End Sub))
    End Function

#End Region

#Region "TelriLor"

    ''' <summary>
    ''' Every TelriLor job goes through this, so it refuses before the engine starts and after it is
    ''' shut down.
    ''' </summary>
    Private Function Engine() As TelriLor.PMEngine
        If mEngine Is Nothing Then Throw New InvalidOperationException("Start the engine first.")
        Return mEngine
    End Function

    ''' <summary>
    ''' Engine() checks the engine first; a missing Calibration stops the job with its own message.
    ''' </summary>
    Private Function Calibrations() As TelriLor.Calibrations
        Dim calibration As TelriLor.Calibrations = Engine().Calibration
        If calibration Is Nothing Then Throw New InvalidOperationException("The engine returned no calibrations.")
        Return calibration
    End Function

    ''' <summary>The ID of the latest measurement of the engine's measurement database.</summary>
    Private Function LatestMeasurementID() As Integer
        ' GetMeasurementList fills the empty array. The latest measurement is the highest ID, and
        ' an empty database stops the job.
        Dim list(-1) As TelriLor.ListItem
        Engine().GetMeasurementList(list, False)
        If list.Length = 0 Then Throw New InvalidOperationException("The measurement database holds no measurement.")
        Return list.Max(Function(item) CInt(item.Item))
    End Function

    ''' <summary>
    ''' A PMMeasurement is returned as it is. Anything else is converted and put back into the
    ''' window, so the next call returns the same object along with its information and database ID.
    ''' </summary>
    Private Function CurrentPMMeasurement() As TelriLor.PMMeasurement
        Dim m As Measurement = CurrentMeasurement()
        If TypeOf m Is TelriLor.PMMeasurement Then Return DirectCast(m, TelriLor.PMMeasurement)
        ' The window keeps the converted measurement, so its information and database ID stay with it.
        Dim converted As New TelriLor.PMMeasurement(m)
        ActiveView().Measurement = converted
        Return converted
    End Function

    ''' <summary>The current measurement as a PMMeasurement made from its image, whose intensity table is the image's.</summary>
    Private Function IntensityMeasurement() As TelriLor.PMMeasurement
        ' A new PMMeasurement on each call, not put back into the window. The analyses below use
        ' it for the intensity table that is built from the image.
        Return New TelriLor.PMMeasurement(CurrentMeasurement())
    End Function

    ''' <summary>
    ''' Combines the active window's measurement with the first other open measurement window's (active op other) and
    ''' shows the result.
    ''' </summary>
    Private Sub Combine(ByVal name As String, ByVal operation As Func(Of TelriLor.PMMeasurement, TelriLor.PMMeasurement, TelriLor.PMMeasurement))
        ' The active measurement is always the left operand. The other one comes from the first
        ' other child window in MdiChildren order that has a measurement; a MeasurementF there is
        ' converted first. Example: Difference shows active minus other.
        Dim first As TelriLor.PMMeasurement = IntensityMeasurement()
        Dim other As RiBitmapCtl = MdiChildren.Where(Function(child) child IsNot ActiveMdiChild).SelectMany(Function(child) child.Controls.OfType(Of RiBitmapCtl)()).FirstOrDefault(Function(view) view.Measurement IsNot Nothing)
        If other Is Nothing Then Throw New InvalidOperationException("Open a second measurement window.")
        Dim second As MeasurementBase = other.Measurement
        If TypeOf second Is MeasurementF Then second = New Measurement(DirectCast(second, MeasurementF), 0)
        ShowMeasurement(operation(first, New TelriLor.PMMeasurement(DirectCast(second, Measurement))), name & " of " & Title() & " and " & other.FindForm().Text)
    End Sub

    ''' <summary>
    ''' The ECE R20 passing-beam points fitted to the current measurement, taken at its distance (the headlamp setting is
    ''' set to it), written to the POI database and evaluated on the measurement: each point's value and limits, pass or fail.
    ''' </summary>
    Private Sub EvaluateECEPoints()
        Dim m As MeasurementBase = Current()
        ' The headlamp setting takes the distance in millimetres, written with the invariant
        ' culture so the decimal point does not depend on the locale. Example: 25 gives "25000".
        Settings().SaveSetting("ECERegulation", "RH_DUTDistance_mm", (m.DUTDistance * 1000).ToString(Globalization.CultureInfo.InvariantCulture))
        Dim eceSet As POISet = Nothing
        ' The last argument scales with the distance: 0.065 at 25 m, 0.13 at 50 m. The set is
        ' written to the POI database before it is evaluated.
        TelriLor.ECERegPassingBeam.adjustECERegPOISetSimple(eceSet, m, TelriLor.ECERegPassingBeam.ECERegHeadLampClass.classA,
            TelriLor.ECERegPassingBeam.ECERegulationType.ECEReg20RightHandTraffic, TelriLor.ECERegPassingBeam.ECEPatternType.Elbow, 0.065F * m.DUTDistance / 25)
        eceSet.POISetDescription = "ECE R20 passing beam"
        Points().WritePOISet(eceSet)
        ' Only points whose first evaluation type is in lux are listed. Each shows its first
        ' evaluation's value, the minimum and maximum of its limits, and pass or FAIL.
        ShowLines(eceSet.POIs.Where(Function(point) point.EvaluationTypes(0).ScalarUnits = Limit_Scalar_Units.Lux).Select(Function(point)
                      Dim result As EvaluationClass = point.GetEvaluations(m)(0)
                      Return point.Description & vbTab & result.Value.ToString("G5") & " lx" & vbTab & "min " & result.EvaluationCriteria.Minimum & ", max " & result.EvaluationCriteria.Maximum & vbTab & If(result.Passing, "pass", "FAIL")
                  End Function).ToList(), "ECE R20 points of " & Title())
    End Sub

    ''' <summary>Chooses the goniometer type of the measurement setup (and of the engine when it runs).</summary>
    Private Sub ChooseGoniometerType()
        ' A small dialog built here. The library fills the combo box with the goniometer type
        ' names, and the setup's current type is preselected.
        Using form As New Form With {.Text = "Goniometer type", .FormBorderStyle = FormBorderStyle.FixedDialog, .ClientSize = New Size(250, 44)}
            Dim types As New ComboBox With {.Name = "GoniometerTypeComboBox", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(10, 10)}
            TelriLor.PMEngineFunctions.LoadGoniometerTypeComboBox(types)
            types.SelectedItem = mSetup.GoniometerType.ToString()
            Dim ok As New Button With {.Name = "OKButton", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(160, 9)}
            form.Controls.AddRange({types, ok})
            form.AcceptButton = ok
            ' Cancel or no selection leaves everything unchanged. The chosen name is parsed back
            ' into the enum, and the engine is updated only when one is running.
            If form.ShowDialog(Me) <> DialogResult.OK OrElse types.SelectedItem Is Nothing Then Return
            mSetup.GoniometerType = CType([Enum].Parse(GetType(GoniometerType), CStr(types.SelectedItem)), GoniometerType)
            If mEngine IsNot Nothing Then mEngine.GoniometerType = mSetup.GoniometerType
            Report("Goniometer type", "Goniometer type " & mSetup.GoniometerType.ToString() & ".")
        End Using
    End Sub

    ''' <summary>
    ''' The TelriLor top menu: engine start and stop, camera and spectrometer, measuring, the
    ''' measurement database, calibrations and analyses. Every job that needs the engine reaches it
    ''' through Engine().
    ''' </summary>
    Private Function TelriLorMenu() As ToolStripMenuItem
        Return Menu("TelriLor",
            Entry("Start the engine", Sub()
                                          ' The shared settings database is made before the engine
                                          ' is created. The engine's own setup then replaces
                                          ' mSetup, so the later jobs measure with the engine's
                                          ' setup.
                                          Settings()
                                          mEngine = New TelriLor.PMEngine()
                                          Dim result As Integer = mEngine.InitializeCamera()
                                          mSetup = mEngine.MeasurementSetup
                                          Dim camera As TelriLor.CameraInformationCls = mEngine.CameraInformation
                                          ' A non-zero camera result is put into words by
                                          ' LicenceState. The engine stays usable but its camera
                                          ' stays closed.
                                          Report("Engine", "Camera " & camera.CameraDescription & ", serial " & camera.CameraSerialNumber & vbCrLf & "Calibration database " & mEngine.CalibrationDatabaseName & vbCrLf &
                                                 If(result = 0, "Licensed: the camera is ready.", LicenceState(result) & " The camera stays closed: the engine's camera jobs and the calibrations' images refuse."))
                                      End Sub),
            Entry("Shut down the engine", Sub()
                                              ' After shutdown the field is cleared, so the next
                                              ' engine job asks for a new start.
                                              Engine().Shutdown()
                                              mEngine = Nothing
                                          End Sub),
            Entry("Open calibration database...", Sub() Engine().SetCalibrationDatabase(OpenFile("Calibration database (*.calx;*.mdb)|*.calx;*.mdb"))),
            Entry("Compact the calibration database", Sub() Engine().CompactAndRepairCalibrationDatabase()),
            Menu("Camera",
                Entry("Camera...", Sub() TelriLor.UI.Forms.CameraDialog.ShowFavoriteCameraDialog(TelriLor.CameraInformationCls.GetInstance())),
                Entry("Camera settings...", Sub() TelriLor.CameraInformationCls.GetInstance().ShowCameraSettingsDialog()),
                Entry("Camera maintenance", Sub() TelriLor.CameraInformationCls.ShowCameraMaintenanceViewer()),
                Entry("Filter shift adjustment", Sub() TelriLor.CameraInformationCls.GetInstance().ShowFilterShiftAdjustTool(mSetup)),
                Entry("Initialize the spectrometer", Sub()
                                                         Engine().InitializeSpectrometer()
                                                         ' From now on the setup carries a spectrometer
                                                         ' setup, which "Spectrometer exposure" reads and
                                                         ' which makes measurements take a spectrum.
                                                         mSetup.SpectrometerMeasurementSetup = New MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup
                                                         Report("Spectrometer", Engine().Spectrometer.Name & ": measurements now take its spectrum too.")
                                                     End Sub),
                Entry("Spectrometer setup...", Sub()
                                                   Using form As New TelriLor.SpectrometerSetupForm(TelriLor.CameraInformationCls.GetInstance().SpectrometerName)
                                                       form.ShowDialog(Me)
                                                   End Using
                                               End Sub),
                Entry("Spectrometer exposure", Sub() Report("Spectrometer exposure", Engine().SpectrometerExposureAdjust(mSetup.SpectrometerMeasurementSetup).ToString("F2") & " ms")),
                Entry("Spectrometer calibration (standard lamp)", Sub()
                                                                       Engine().SpectrometerCalibration()
                                                                       Report("Spectrometer calibration", "Calibrated on the standard lamp (illuminant A).")
                                                                   End Sub),
                Entry("Load a spectrometer calibration file...", Sub()
                                                                      Dim file As String = OpenFile("Spectral distribution (*.txt;*.spd)|*.txt;*.spd|All files|*.*")
                                                                      Engine().LoadSpectrometerCalibrationFile(file)
                                                                      Report("Spectrometer calibration", "Calibration loaded from " & file & ".")
                                                                  End Sub)),
            Menu("Measure",
                Entry("Photometer setup...", Sub()
                                                 Using form As New TelriLor.PhotometerSetupForm(mSetup)
                                                     ' Only OK copies the chosen distance into the setup.
                                                     If form.ShowDialog(Me) = DialogResult.OK Then mSetup.DUTDistance = form.PhotometerDistance
                                                 End Using
                                             End Sub),
                Entry("Sub-frame...", Sub()
                                          ' The region is passed in and read back, then stored in
                                          ' the setup.
                                          Dim region As Rectangle = mSetup.SubFrameRegion
                                          Engine().ShowSubFrameDialog(mSetup, region)
                                          mSetup.SubFrameRegion = region
                                      End Sub),
                Entry("Focus mode", Sub() Engine().ShowFocusModeForm(mSetup)),
                Entry("Focus mode (cross-section, gradient, points, 2 x 2)", Sub() Engine().ShowFocusModeForm(mSetup, True, True, True, New Size(2, 2))),
                Entry("Adjust exposure...", Sub() Engine().ShowAdjustExposureForm(mSetup)),
                Entry("Auto exposure", Sub()
                                           Dim results() As TelriLor.CameraInformationCls.AdjustExposureResult = Nothing
                                           ' results holds one entry per filter. Only filter
                                           ' positions for which mSetup(i) is True are listed,
                                           ' each numbered from 1 with its exposure time and
                                           ' result.
                                           Dim adjusted As Boolean = Engine().AutoAdjustExposure(mSetup, results)
                                           Report("Auto exposure", If(adjusted, "Exposure adjusted: ", "Exposure not adjusted: ") &
                                                  String.Join(", ", Enumerable.Range(0, results.Length).Where(Function(i) mSetup(i)).Select(Function(i) "filter " & (i + 1) & " " & mSetup.ExposureTime(i).ToString("F1") & " ms (" & results(i).ToString() & ")")))
                                       End Sub),
                Entry("Take a measurement", Sub()
                                                ' The description carries the current date and time,
                                                ' and the user name is the technician. A Nothing
                                                ' result stops the job.
                                                Dim m As TelriLor.PMMeasurement = Engine().TakeMeasurement(mSetup, "Measurement " & Now.ToString("g"), 0, 0, Environment.UserName, "")
                                                If m Is Nothing Then Throw New InvalidOperationException("The engine returned no measurement.")
                                                ShowMeasurement(m, m.Description)
                                            End Sub),
                Entry("Spectrum of the measurement", Sub()
                                                         ' A measurement made before the spectrometer was
                                                         ' initialized has no spectrum; the job stops with
                                                         ' that message.
                                                         Dim spectrum As SpectrometerMeasurement = CurrentPMMeasurement().SpectrometerMeasurement
                                                         If spectrum Is Nothing Then Throw New InvalidOperationException("The measurement holds no spectrum: initialize the spectrometer before measuring.")
                                                         Dim graph As New SpectrometerGraph With {.DBSettings = Settings()}
                                                         ShowChild(graph, "Spectrum of " & Title())
                                                         graph.Measurement = spectrum
                                                         graph.GenerateGraph()
                                                     End Sub),
                Entry("Measurement information...", Sub() CurrentPMMeasurement().ShowMeasurementInformationForm(Engine())),
                Entry("Measurement operations...", Sub()
                                                       Engine().ShowMeasurementOperationsForm(CurrentPMMeasurement(), True, Settings())
                                                       ' When the operations form leaves the engine with a
                                                       ' different current measurement, that one opens as a
                                                       ' result window.
                                                       If Engine().CurrentMeasurement IsNot Nothing AndAlso Engine().CurrentMeasurement IsNot Current() Then ShowMeasurement(Engine().CurrentMeasurement, "Result of " & Title())
                                                   End Sub),
                Entry("Define points of interest...", Sub() Engine().ShowDefinePointsofInterestDialog(CurrentPMMeasurement())),
                Entry("Save the measurement setup", Sub()
                                                        Engine().WriteMeasurementSetuptoDatabase(mSetup)
                                                        Report("Measurement setup", "Saved as measurement setup " & mSetup.MeasurementSetupID & ".")
                                                    End Sub),
                Entry("Measurement setups", Sub()
                                                Dim list(-1) As TelriLor.ListItem
                                                ' One tab-separated line per setup: its ID and
                                                ' label.
                                                Engine().GetMeasurementSetupList(list)
                                                ShowLines(list.Select(Function(item) CStr(item.Item) & vbTab & item.Label), "Measurement setups in " & Engine().MeasurementDatabaseName)
                                            End Sub),
                Entry("Read the latest measurement setup", Sub()
                                                               Dim list(-1) As TelriLor.ListItem
                                                               Engine().GetMeasurementSetupList(list)
                                                               If list.Length = 0 Then Throw New InvalidOperationException("The measurement database holds no measurement setup.")
                                                               ' The latest setup is the highest ID, and it
                                                               ' replaces mSetup for the following jobs.
                                                               mSetup = Engine().ReadMeasurementSetupfromDatabase(list.Max(Function(item) CInt(item.Item)))
                                                               Report("Measurement setup", "Measuring with setup " & mSetup.MeasurementSetupID & " '" & mSetup.Description & "'.")
                                                           End Sub),
                Entry("Delete the measurement setup", Sub() Engine().DeleteMeasurementSetup(mSetup.MeasurementSetupID))),
            Menu("Measurement database",
                Entry("New measurement database...", Sub() Report("Measurement database", If(Engine().CreateNewMeasurementDatabase(SaveFile("Measurement database (*.pmx)|*.pmx")), "Created.", "Not created."))),
                Entry("Open measurement database...", Sub() Engine().MeasurementDatabaseName = OpenFile("Measurement database (*.pmx;*.mdb)|*.pmx;*.mdb")),
                Entry("List the measurements", Sub()
                                                   Dim list(-1) As TelriLor.ListItem
                                                   Engine().GetMeasurementList(list, True, True, True)
                                                   ' A Nothing list is treated as empty.
                                                   ShowLines(If(list, {}).Select(Function(item) CStr(item.Item) & vbTab & item.ToString()), "Measurements in " & Engine().MeasurementDatabaseName)
                                               End Sub),
                Entry("Measurement table", Sub()
                                               ' The grid is bound directly to the engine's
                                               ' measurement table; "Save the measurement table"
                                               ' writes changes back.
                                               Dim grid As New DataGridView With {.DataSource = Engine().MeasurementListDataSet().Measurement}
                                               ShowChild(grid, "Measurement table of " & Engine().MeasurementDatabaseName)
                                           End Sub),
                Entry("Save the measurement table", Sub() Engine().UpdateMeasurementTableAdapter()),
                Entry("Read the latest measurement", Sub()
                                                         ' Reads the measurement with the highest ID.
                                                         Dim m As TelriLor.PMMeasurement = Engine().ReadMeasurementfromDatabase(LatestMeasurementID())
                                                         ShowMeasurement(m, m.Description)
                                                     End Sub),
                Entry("Information of the latest measurement", Sub()
                                                                   ' Only the information is read, not the images.
                                                                   Dim m As TelriLor.PMMeasurement = Engine().ReadMeasurementInfofromDatabase(LatestMeasurementID())
                                                                   Report("Measurement " & m.DatabaseID, m.Name & vbCrLf & "Taken " & m.MeasurementDateTime.ToString("g") & " by " & m.Technician & vbCrLf &
                                                                          "Setup " & m.MeasurementSetupDescription & ", model " & m.ModelNumber & vbCrLf & "Notes " & m.Notes)
                                                               End Sub),
                Entry("Read a measurement by description...", Sub()
                                                                  ' A description that matches no measurement stops
                                                                  ' the job.
                                                                  Dim m As TelriLor.PMMeasurement = Engine().ReadMeasurementByDescription(InputBox("Description", "Read a measurement by description"))
                                                                  If m Is Nothing Then Throw New InvalidOperationException("No measurement has that description.")
                                                                  ShowMeasurement(m, m.Description)
                                                              End Sub),
                Entry("Write the measurement to the database", Sub()
                                                                   Engine().WriteMeasurementToDatabase(CurrentPMMeasurement(), False)
                                                                   ' The highest ID in the database is reported as the
                                                                   ' one just written.
                                                                   Report("Measurement database", "Written as measurement " & LatestMeasurementID() & ".")
                                                               End Sub),
                Entry("Delete the measurement from the database", Sub() Report("Delete", If(Engine().DeleteMeasurement(Current().DatabaseID), "Deleted.", "Not deleted."))),
                Entry("Copy the measurement to another database...", Sub() Engine().CopyMeasurementToDB(CurrentPMMeasurement(), SaveFile("Measurement database (*.pmx)|*.pmx"))),
                Entry("Export measurement data...", Sub()
                                                        Dim list(-1) As TelriLor.ListItem
                                                        Engine().GetMeasurementList(list, False)
                                                        ' Every measurement ID in the database is offered to
                                                        ' the export form.
                                                        Engine().ShowExportMeasurementDataForm(If(list, {}).Select(Function(item) CInt(item.Item)).ToList())
                                                    End Sub),
                Entry("Compact the measurement database", Sub() Engine().CompactAndRepairMeasurementDatabase())),
            CalibrationMenu(),
            Menu("Analyse",
                Entry("Image histogram", Sub()
                                             Dim form As New TelriLor.ImageHistogramForm With {.Measurement = CurrentMeasurement(), .MdiParent = Me}
                                             form.Show()
                                         End Sub),
                Entry("Moiré analysis", Sub()
                                            Dim form As New TelriLor.MoireAnalysisForm(CurrentMeasurementF(), Settings()) With {.MdiParent = Me}
                                            form.Show()
                                        End Sub),
                Entry("ECE R20 passing-beam points", AddressOf EvaluateECEPoints),
                Entry("Total luminous flux", Sub() Report("Total flux", TelriLor.PMEngineFunctions.TotalIntegratedFlux(IntensityMeasurement(), 0).ToString("G5") & " lm")),
                Entry("Threshold area (intensity at least half the maximum)", Sub()
                                                                                   Dim m As TelriLor.PMMeasurement = IntensityMeasurement()
                                                                                   ' Half the highest intensity of the table. Example:
                                                                                   ' a peak of 1000 cd gives 500 cd, and the solid
                                                                                   ' angle above it is reported.
                                                                                   Dim half As Single = m.IZ.Cast(Of Single)().Max() / 2
                                                                                   Report("Threshold area", TelriLor.PMEngineFunctions.ThresholdArea(m, half).ToString("G5") & " sr where the intensity is at least " & half.ToString("G5") & " cd.")
                                                                               End Sub),
                Entry("Write an IES file", Sub()
                                               ' Fixed report values; the file name reported,
                                               ' RI-L1_B1.ies, is built from the catalogue numbers
                                               ' set here, under the current folder.
                                               Dim parameters As New TelriLor.IESParams With {.TestReportNbr = "1", .Manufacturer = "Start", .LuminaireCatNbr = "L1",
                                                                                           .LuminaireDescript = Title(), .LampCatNbr = "B1", .LampDescript = "Lamp"}
                                               Dim m As TelriLor.PMMeasurement = IntensityMeasurement()
                                               TelriLor.PMEngineFunctions.WriteLuminousIntensityDataToIESFile(m, parameters)
                                               Report("IES file", "Written: " & Path.GetFullPath("RI-L1_B1.ies") & " (" & m.NumberOfVerticalAngles & " intensities at each of " & m.NumberOfHorizontalAngles & " azimuths, " & m.IZ(0, 0).ToString("G5") & " cd on the axis).")
                                           End Sub),
                Entry("Crop to the middle half", Sub()
                                                     Dim m As TelriLor.PMMeasurement = IntensityMeasurement()
                                                     ' The middle half of each side; example: 320 x 240
                                                     ' gives the rectangle (80, 60, 160, 120).
                                                     ShowMeasurement(m.CropOut(New Rectangle(m.NbrCols \ 4, m.NbrRows \ 4, m.NbrCols \ 2, m.NbrRows \ 2)), "Cropped " & Title())
                                                 End Sub),
                Entry("Threshold at 50 % of the maximum", Sub() ShowMeasurement(IntensityMeasurement().Threshold(50, ImageProcess.ThresholdMethod.PercentOfMax, Rectangle.Empty), "Threshold of " & Title())),
                Menu("Combine with the other open measurement",
                    Entry("Difference", Sub() Combine("Difference", Function(a, b) a - b)),
                    Entry("Sum", Sub() Combine("Sum", Function(a, b) a + b)),
                    Entry("Product", Sub() Combine("Product", Function(a, b) a * b)),
                    Entry("Ratio", Sub() Combine("Ratio", Function(a, b) a / b))),
                Entry("Measurement information, owned by the main window...", Sub() CurrentPMMeasurement().ShowMeasurementInformationForm(Me, Engine())),
                Entry("Goniometer type...", AddressOf ChooseGoniometerType)))
    End Function

    ''' <summary>
    ''' The calibrations: each makes its calibration with the current measurement setup on the engine's camera, saves it
    ''' and says under which ID, and the setup takes it (the calibrations set its ID in the setup they are given; the
    ''' color calibrations the setup is not given to, its ColorCalID here); each list shows the calibrations saved.
    ''' </summary>
    Private Function CalibrationMenu() As ToolStripMenuItem
        ' A calibration ID of 0 is reported as no calibration made.
        Dim saved As Action(Of String, Integer) = Sub(kind, id) Report(kind, If(id = 0, "No calibration was made.", "Saved as calibration " & id & "."))
        ' For colour calibrations a non-zero ID is also stored as the setup's ColorCalID, so later
        ' measurements use it; 0 leaves the setup unchanged.
        Dim savedColor As Action(Of String, Integer) = Sub(kind, id)
                                                           If id <> 0 Then mSetup.ColorCalID = id
                                                           saved(kind, id)
                                                       End Sub
        Return Menu("Calibrate",
            Entry("Flat field wizard...", Sub() saved("Flat field calibration", Calibrations().ShowFlatFieldCalibrationWizard(mSetup))),
            Entry("Flat field calibrations...", Sub() Calibrations().ShowFlatFieldCalibrationList()),
            Entry("One colour calibration...", Sub() saved("One colour calibration", Calibrations().ShowOneColorCalibration(mSetup))),
            Entry("Four colour calibration...", Sub() saved("Four colour calibration", Calibrations().ShowFourColorCalibration(mSetup))),
            Entry("Multi colour calibration...", Sub() saved("Multi colour calibration", Calibrations().ShowMultiColorCalibration(mSetup))),
            Entry("Adaptive colour calibration...", Sub() savedColor("Adaptive colour calibration", Calibrations().ShowAdaptiveSelectColorCalibration(mSetup))),
            Entry("Multi-area colour calibration...", Sub() savedColor("Multi-area colour calibration", Calibrations().ShowMultiAreaColorCalibration(CurrentMeasurement()))),
            Entry("Luminance scaling...", Sub() saved("Luminance scaling", Calibrations().ShowLuminanceScalingDialog(mSetup))),
            Entry("Colour calibrations...", Sub() Calibrations().ShowLuminanceScalingCalibrationList()),
            Entry("Lens distortion calibration...", Sub() saved("Lens distortion calibration", Calibrations().ShowLensDistortionCalibrationForm(mSetup))),
            Entry("Lens distortion calibrations...", Sub() Calibrations().ShowLensDistortionCalibrationList()),
            Entry("Image scaling calibration...", Sub() saved("Image scaling calibration", Calibrations().ShowImageScalingCalibrationForm(mSetup, True))),
            Entry("Image scaling calibrations...", Sub() Calibrations().ShowImageScalingCalibrationList()),
            Entry("Colour shift correction...", Sub() saved("Colour shift correction", Calibrations().ShowColorShiftCorrectionForm(mSetup))),
            Entry("Colour shift corrections...", Sub() Calibrations().ShowColorShiftCorrectionList()),
            Entry("Multi-point calibration...", Sub() saved("Multi-point calibration", Calibrations().ShowMultiPointCalibration(mSetup))),
            Entry("Multi-point calibrations...", Sub() Calibrations().ShowMultiPointCalibrationList(mSetup)),
            Entry("Stray light calibration...", Sub() saved("Stray light calibration", Calibrations().ShowStraylightCalibration(mSetup))),
            Entry("Stray light calibrations...", Sub() Calibrations().ShowStraylightCalibrationList(mSetup)))
    End Function

#End Region

#Region "RayGenerator"

    ''' <summary>
    ''' One writer entry per ray format. Each entry keeps its own format, since the For Each
    ''' variable is new on each pass.
    ''' </summary>
    Private Function RayGeneratorMenu() As ToolStripMenuItem
        Dim writers As ToolStripMenuItem = Menu("Write ray file")
        For Each format As RayGenerator.RayWriterBase.RayFormatEnum In [Enum].GetValues(GetType(RayGenerator.RayWriterBase.RayFormatEnum))
            writers.DropDownItems.Add(Entry(format.ToString() & "...", Sub() WriteRays(RayGenerator.RayWriterMultiple.getRayWriter(format))))
        Next
        Return Menu("RayGenerator",
            Entry("Open a source model...", Sub()
                                                ' A new engine on the chosen file replaces the
                                                ' previous one only after the model opens without
                                                ' error.
                                                Dim file As String = OpenFile("Source model (*.rsm)|*.rsm")
                                                Dim engine As New RayGenerator.RayEngine()
                                                engine.RSMOpenAndConnect(file, New System.Data.SqlServerCe.SqlCeConnection("Max Database Size=4090;Data Source=" & file))
                                                mRayEngine = engine
                                                ' the host's source generator hands the open model on (illuminance on a plane)
                                                SourceGenerator.SourceModelFileName = file
                                                ' A summary of the model as the engine reports it
                                                ' after opening.
                                                Report("Source model", file & ": " & engine.NumberOfMeasurements & " measurements, flux " & engine.MeasuredFlux.ToString("0.###") &
                                                       " lm (rated " & engine.RatedFlux & " lm), " & engine.MachineType.ToString() & ", scanned " & engine.DateScanned.ToString("yyyy-MM-dd") &
                                                       ", spectra: " & If(engine.SpectralDataIncluded, "yes, dominant wavelength " & engine.DominantWavelength & " nm", "no") &
                                                       ", largest image " & engine.MaxImageSize.Width & " x " & engine.MaxImageSize.Height & ", inclinations to " & engine.MaxMeasuredInclinationAngle & " degrees")
                                            End Sub),
            Entry("Generate 10000 rays", Sub() GenerateRays(10000)),
            writers,
            Entry("Write several ray files (10000 and 1000 rays, every format)...", AddressOf WriteSeveralRayFiles),
            Entry("Spectrum of the source model", Sub()
                                                      ' The integrated spectrum of the open model; a model
                                                      ' without one stops the job.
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
                                             ' Without an open model, or without a spectrum from
                                             ' it, the library's incandescent lamp is shown and
                                             ' the title says so.
                                             Dim form As New RayGenerator.SpectrometerForm With {.MdiParent = Me}
                                             If spectrum Is Nothing Then
                                                 spectrum = New SpectrometerMeasurement(SpectrometerMeasurement.LightSourceEnum.Incandescent)
                                                 form.Text &= " - incandescent lamp"
                                             End If
                                             form.Show()
                                             form.Measurement = spectrum
                                         End Sub),
            Entry("Illuminance on a plane", Sub()
                                                ' A 20 x 20 plane at 25 with 200 x 200 cells, so
                                                ' each cell is 0.1 x 0.1 in the same unit. The
                                                ' result arrives through the ByRef argument and is
                                                ' Nothing when nothing was generated.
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
        ' Rays follow the Y intensity.
        Dim engine As RayGenerator.RayEngine = SourceEngine()
        engine.NbrOfRaysToGenerate = count
        engine.RayColorType = RayGenerator.RayEngine.RayColorTypeEnum.TrisY
        ' The engine says why it generates nothing (the licence check) through its status.
        Dim said As String = Nothing
        ' The handler is attached only around InitializeRaySet, so said holds the engine's last
        ' message from initialization, such as its licence refusal. Zero expected rays reports
        ' that message, or a default when the engine said nothing.
        Dim listen As RayGenerator.RayEngine.StatusUpdateEventHandler = Sub(sender, message) said = message
        AddHandler engine.StatusUpdate, listen
        Dim expected As Long = engine.InitializeRaySet()
        RemoveHandler engine.StatusUpdate, listen
        If expected = 0 Then
            Report("Rays", If(said, "The source model gives no rays."))
            Return
        End If
        Dim status As New RayGenerator.StatusForm
        status.Show(Me)
        ' The same temporary file is overwritten on each generation. The ray set information is
        ' filled from the engine before the first ray is pulled.
        mRaySetFile = Path.Combine(Path.GetTempPath(), "Start_rays.bin")
        mRaySetInfo = New RayGenerator.RayWriterBase.cRaySetInfo With {.rayColorType = engine.RayColorType, .spectralType = engine.SpectralType,
            .sourceRSMFileName = engine.RSM_FileName, .requestedRayCount = CInt(count), .distanceUnit = engine.DistanceUnit,
            .azimuthXBegDeg = engine.AzimuthXBegDeg, .azimuthXEndDeg = engine.AzimuthXEndDeg, .inclinationBegDeg = engine.InclinationBegDeg,
            .inclinationEndDeg = engine.InclinationEndDeg, .raySetFlux = engine.RaySetFlux, .sourceFlux = engine.SourceFlux}
        Dim generated As Integer = 0
        Using bw As New BinaryWriter(File.Create(mRaySetFile))
            Dim ray As SybeRio.Ray = engine.GetNextRay()
            While ray IsNot Nothing
                ' Each ray is written as a generic binary record and counted in the set
                ' information. The progress bar moves every 1000 rays, against the expected count
                ' (at least 1).
                RayGenerator.RayWriterBase.SharedWriteGenericRayBinary(bw, ray, engine.RayColorType, 1)
                mRaySetInfo.TakeRay(ray)
                generated += 1
                If generated Mod 1000 = 0 Then status.UpdateStatusAll("Generating rays", "", 0, CInt(Math.Max(expected, 1)), generated)
                ray = engine.GetNextRay()
            End While
            ' A NaN marks the end of the records for the readers.
            bw.Write(Double.NaN)
        End Using
        status.Close()
        ' The actual count is set only after the loop; WriteRays uses it as the record count.
        mRaySetInfo.actualRayCount = generated
        Report("Rays", generated & " of " & count & " rays generated (expected " & expected & ").")
    End Sub

    ''' <summary>
    ''' RayWriterMultiple generates 10000 rays from the open source model on its own engine and writes them, and every
    ''' tenth of them, in every format, as base_count_format.extension.
    ''' </summary>
    Private Sub WriteSeveralRayFiles()
        Dim model As String = SourceEngine().RSM_FileName
        ' The directory and name without extension form the base of every file. Cancelling stops
        ' here, before the writer or its engine is made.
        Dim baseName As String = SaveFile("Base name of the ray files (*.*)|*.*")
        Dim formats As New List(Of RayGenerator.RayWriterBase.RayFormatEnum)([Enum].GetValues(GetType(RayGenerator.RayWriterBase.RayFormatEnum)).Cast(Of RayGenerator.RayWriterBase.RayFormatEnum))
        Dim multiple As New RayGenerator.RayWriterMultiple(Path.Combine(Path.GetDirectoryName(baseName), Path.GetFileNameWithoutExtension(baseName)),
                                                           New List(Of Integer) From {10000, 1000}, formats, RayGenerator.RayEngine.RayColorTypeEnum.TrisY)
        ' The writer's own engine opens the same model file as the open engine.
        multiple.RayEngine.RSMOpenAndConnect(model, New System.Data.SqlServerCe.SqlCeConnection("Max Database Size=4090;Data Source=" & model))
        Dim engineStatus As String = ""
        ' Keeps the engine's last status message, with a leading space, to add to the report when
        ' writing does not complete.
        AddHandler multiple.RayEngine.StatusUpdate, Sub(sender As Object, message As String) engineStatus = " " & message
        Dim result As RayGenerator.RayWriterMultiple.eReturnVals = multiple.WriteRayFiles()
        Report("Ray files", If(result = RayGenerator.RayWriterMultiple.eReturnVals.RV_Success,
                               "Written: " & formats.Count & " formats at 10000 and 1000 rays, " & Path.GetFileNameWithoutExtension(baseName) & "_<count>_<format>.* in " & Path.GetDirectoryName(baseName),
                               "Not completed (" & result.ToString() & ")." & engineStatus))
    End Sub

    ''' <summary>Writes the generated ray set through a ray writer, the status form showing the progress.</summary>
    Private Sub WriteRays(ByVal writer As RayGenerator.RayWriterBase)
        ' Needs a generation from this session; otherwise it stops before asking for a file.
        If mRaySetFile Is Nothing Then Throw New InvalidOperationException("Generate rays first.")
        Dim file As String = SaveFile("Ray file (*.*)|*.*")
        Dim status As New RayGenerator.StatusForm
        status.Show(Me)
        Using br As New BinaryReader(IO.File.OpenRead(mRaySetFile))
            ' The writer reads the temporary records through cGenericBinaryRaySetIO, starting at 0
            ' with at least 1 as the count. The status form shows its progress.
            writer.WriteRayFile(New RayGenerator.RayWriterBase.cGenericBinaryRaySetIO(mRaySetInfo, br, 0, Math.Max(1, mRaySetInfo.actualRayCount), status), file)
        End Using
        status.Close()
        ' RayGenSuccessful decides how the report words the written file.
        Report("Ray file", If(writer.RayGenSuccessful, "Written: ", "Not completed: ") & file)
    End Sub

#End Region

End Class
