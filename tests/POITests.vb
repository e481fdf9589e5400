Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports SybeRio

''' <summary>
''' Points of interest, their databases, import and export, colour gamuts and users, as the start's
''' SybeRio menu reaches them: the faults found in use, and the jobs joined to the start.
''' </summary>
Public Class POITests

    ''' <summary>A 120 x 80 image of 1 mm pixels: Y = 100 left of column 50, 216 from there on (X and Z alike).</summary>
    Private Shared Function TwoLevelMeasurement() As Measurement
        Dim x(119, 79) As Short, y(119, 79) As Short, z(119, 79) As Short
        For c As Integer = 0 To 119
            For r As Integer = 0 To 79
                Dim level As Short = If(c < 50, 100S, 216S)
                x(c, r) = level : y(c, r) = level : z(c, r) = level
            Next
        Next
        Return New Measurement(x, y, z, 1)
    End Function

    ''' <summary>A fresh copy of the shipped master POI database.</summary>
    Private Shared Function NewPOIDatabaseFile() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "RiPoints_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PointsofInterest", "Data", "RiPoints_Master.sdf"), file)
        Return file
    End Function

    Private Shared Function OpenPOIDatabase(ByVal file As String) As POISets
        Dim sets As New POISets()
        sets.SetPOIDatabase(file)
        Return sets
    End Function

    ''' <summary>A set for the measurement's kind of image; a selected pixel circle of 10 at each centre.</summary>
    Private Shared Function NewSet(ByVal m As Measurement, ByVal description As String, ByVal ParamArray centres() As Point) As POISet
        Dim s As New POISet()
        s.POISetDescription = description
        s.SpectralResponseType = m.SpectralResponse
        s.PhotometricTermType = m.PhotometricTerm
        s.PhotometricUnitType = m.PhotometricUnit
        s.GeometryDistanceUnit = m.DistanceUnit
        s.Notes = ""
        For i As Integer = 0 To centres.Length - 1
            Dim point As New POI(s) With {.Description = "P" & (i + 1), .Selected = True}
            point.POIGeometry = New POIGeomC(10) With {.GeometryDistanceScale = DistanceScaleType.Pixels, .LocationDistanceScale = DistanceScaleType.Pixels,
                                                        .CenterLocationX = centres(i).X, .CenterLocationY = centres(i).Y, .Xcorr = 1, .Ycorr = 1, .Zcorr = 1}
            s.POIs.Add(point)
        Next
        Return s
    End Function

    ''' <summary>A group of the set's points carrying the three group evaluations.</summary>
    Private Shared Function AddGroup(ByVal s As POISet) As POI
        Dim group As New POI(s) With {.Description = "Group"}
        group.POIGeometry = New POIGeomSubset(s.POIs.ToList())
        For Each type As POISets.EvaluationType In {POISets.EvaluationType.groupMinLv, POISets.EvaluationType.groupMaxLv, POISets.EvaluationType.groupMinDivMaxLv}
            group.EvaluationTypes.Add(New EvaluationCriteria With {.EvaluationType = type})
        Next
        s.POIs.Add(group)
        Return group
    End Function

    Private Shared Function OpenForm(ByVal m As Measurement, ByVal sets As POISets, ByVal setID As Integer) As DefinePOIForm
        Dim f As New DefinePOIForm(m, sets) With {.SelectedPOIID = setID}
        f.Show()
        Return f
    End Function

    Private Shared Sub CloseForm(ByVal f As DefinePOIForm)
        f.SaveToolStripButton.PerformClick()
        f.Close()
        f.Dispose()
    End Sub

    ''' <summary>Runs act on the latest open form of type T once a modal loop shows it, then closes it.</summary>
    Private Shared Function WhenShown(Of T As Form)(ByVal act As Action(Of T)) As Timer
        Dim watcher As New Timer With {.Interval = 50}
        AddHandler watcher.Tick, Sub()
                                     Dim f As T = Application.OpenForms.OfType(Of T)().LastOrDefault()
                                     If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                     watcher.Stop()
                                     Try
                                         act(f)
                                     Finally
                                         If f.Visible Then f.Close()
                                     End Try
                                 End Sub
        watcher.Start()
        Return watcher
    End Function

    ''' <summary>Adds a user to the working user database; the caller deletes it by the ID returned.</summary>
    Private Shared Function AddUser(ByVal users As UserMaintenance, ByVal level As UserMaintenance.PermissionType) As Integer
        Dim name As String = "poi-test-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim table As New UserMaintenanceDataSet.UsersDataTable()
        Dim user As UserMaintenanceDataSet.UsersRow = table.NewUsersRow()
        user.UserName = name
        user.UserPassword = "x"
        user.UserPermissionLevel = level
        table.AddUsersRow(user)
        users.UserMaintenanceTA.Update(table)
        Return users.UserMaintenanceTA.GetDataByUserName(name)(0).UserID
    End Function

    ''' <summary>Raises the image view's RegionDrawn with the region, as a drawing on the image does.</summary>
    Private Shared Sub DrawRegion(ByVal f As DefinePOIForm, ByVal region As RegionOfInterest)
        Dim handlers As [Delegate] = CType(GetType(RiBitmapCtl).GetField("RegionDrawnEvent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f.RiBitmapCtl1), [Delegate])
        handlers.DynamicInvoke(f.RiBitmapCtl1, New RegionDrawnEventArg(region))
    End Sub

    ''' <summary>A click on a cell of the definition grid's button columns: the grid's handling of a click on its content.</summary>
    Private Shared Sub ClickCell(ByVal f As DefinePOIForm, ByVal column As String, ByVal row As Integer)
        Dim index As Integer = f.POIDataGridView.Columns(column).Index
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.POIDataGridView, New Object() {New DataGridViewCellEventArgs(index, row)})
    End Sub

#Region "Faults"

    ''' <summary>A polygon as the image view makes it is drawn as an outline, its inside left as it was.</summary>
    <Fact>
    Public Sub APolygonRegionIsDrawnWithoutABrushSet()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim polygon As New ROIPolygon(DistanceScaleType.Pixels, New List(Of PointF) From {New PointF(-20, -10), New PointF(20, -10), New PointF(0, 20)})
        polygon.Center(m) = New PointF(50, 40)
        Using picture As New Bitmap(120, 80), g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.White)
            polygon.Draw(g, Pens.Red, New Rectangle(0, 0, 120, 80), New PointF(1, 1), m)
            Assert.Equal(Color.White.ToArgb(), picture.GetPixel(50, 40).ToArgb())
        End Using
    End Sub

    ''' <summary>A polygon running past the image's right edge counts the last column, as one of its width inside the image counts its own.</summary>
    <Fact>
    Public Sub APolygonPastTheRightEdgeCountsTheLastColumn()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim count = Function(left As Single, right As Single) As Integer
                        Dim polygon As New ROIPolygon(DistanceScaleType.Pixels, New List(Of PointF) From {New PointF(left, 10), New PointF(right, 10), New PointF(right, 30), New PointF(left, 30)})
                        polygon.LocationDistanceScale = DistanceScaleType.Pixels
                        polygon.Location = New PointF(0, 0)
                        Dim pixels As Integer
                        polygon.GetPixelSum(m, pixels)
                        Return pixels
                    End Function
        Assert.Equal(count(99, 118), count(100, 140))
    End Sub

    ''' <summary>After switching to a new database, the first set saved there gets the new file's first ID.</summary>
    <Fact>
    Public Sub TheFirstSetSavedInANewDatabaseIsStored()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim sets As POISets = OpenPOIDatabase(NewPOIDatabaseFile())
        sets.WritePOISet(NewSet(m, "Old", New Point(20, 20)))

        sets.SetPOIDatabase(NewPOIDatabaseFile())
        Dim written As POISet = NewSet(m, "New", New Point(30, 30))
        sets.WritePOISet(written)

        Assert.Equal("New", sets.GetPOISet(written.ID).POISetDescription)
    End Sub

    ''' <summary>The import/export form offers conversion only for files of undefined type; a POI database is of the application.</summary>
    <Fact>
    Public Sub APOIDatabaseIsNotTakenForAnOldOne()
        Assert.Equal(DatabaseType.ApplicationOnly, CommonFunctions.GetDatabaseType(NewPOIDatabaseFile()))
    End Sub

    ''' <summary>Members at Lv 100 and 216: the group's 100 x min/max is 46.30 %.</summary>
    <Fact>
    Public Sub AGroupsMinOverMaxIsAPercentage()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim s As POISet = NewSet(m, "Group", New Point(30, 40), New Point(90, 40))
        Dim group As POI = AddGroup(s)

        Dim ratio As EvaluationClass = group.GetEvaluations(m, True)(2)

        Assert.Equal(46.296, ratio.Value, 2)
        Assert.Equal("46.30%", ratio.FormattedValue)
    End Sub

    ''' <summary>Members at Lv 100 and 216: a group of type AVERAGE gives their mean, 158.</summary>
    <Fact>
    Public Sub AnAverageGroupGivesTheMeanOfItsMembers()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim s As POISet = NewSet(m, "Group", New Point(30, 40), New Point(90, 40))
        Dim group As New POI(s) With {.Description = "Group", .POIGeometry = New POIGeomSubset(s.POIs.ToList()) With {.groupType = SubsetType.AVERAGE}}
        group.EvaluationTypes.Add(New EvaluationCriteria With {.EvaluationType = POISets.EvaluationType.Luminance})
        s.POIs.Add(group)

        Assert.Equal(158.0, group.GetEvaluations(m, True)(0).Value, 1)
    End Sub

    ''' <summary>A point not yet in a set evaluates its x colour coordinate on the plain image.</summary>
    <Fact>
    Public Sub APointWithoutASetIsEvaluated()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim point As New POI() With {.POIGeometry = New POIGeomC(10) With {.GeometryDistanceScale = DistanceScaleType.Pixels, .LocationDistanceScale = DistanceScaleType.Pixels,
                                                                            .CenterLocationX = 30, .CenterLocationY = 40, .Xcorr = 1, .Ycorr = 1, .Zcorr = 1}}
        point.EvaluationTypes.Add(New EvaluationCriteria With {.EvaluationType = POISets.EvaluationType.x})

        Assert.Equal(0.3333, point.GetEvaluations(m)(0).Value, 3)
    End Sub

    ''' <summary>A region made of circles at Lv 100 and 216 has its minimum at 100 and its maximum at 216.</summary>
    <Fact>
    Public Sub ARegionOfRegionsGivesTheSmallestMinimum()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim circles As New List(Of RegionOfInterest)
        For Each centre As PointF In {New PointF(30, 40), New PointF(90, 40)}
            Dim circle As New ROICircle(DistanceScaleType.Pixels, 10)
            circle.Center(m) = centre
            circles.Add(circle)
        Next
        Dim region As New ROISubset(circles), max, min As Single

        region.GetMaxMinInRegion(m, New ROICircle(DistanceScaleType.Pixels, 0), max, min)

        Assert.Equal({216.0F, 100.0F}, {max, min})
    End Sub

    ''' <summary>Above half the peak of a float image at Lv 100 and 216 only the 216 pixels count, so they deviate by 0, in mnit too.</summary>
    <Fact>
    Public Sub TheDeviationAboveHalfThePeakLeavesOutTheLowPixels()
        Dim m As New MeasurementF(TwoLevelMeasurement()), deviation As Single, values As List(Of Single) = Nothing

        m.GetStdDevInRectangle(New Rectangle(0, 0, 120, 80), New ROICircle(DistanceScaleType.Pixels, 0), deviation, values, ROIThresholdTypeEnum.MaxPercent, 0.5)
        Assert.Equal(0.0F, deviation)

        m.PhotometricUnit = PhotometricUnitType.Luminance_MilliNit
        m.GetStdDevInRectangle(New Rectangle(0, 0, 120, 80), New ROICircle(DistanceScaleType.Pixels, 0), deviation, values, ROIThresholdTypeEnum.MaxPercent, 0.5)
        Assert.Equal(0.0F, deviation)
    End Sub

    ''' <summary>The definition grid shows a group's min, max and 100 x min/max.</summary>
    <Fact>
    Public Sub TheGridShowsTheGroupColumns()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim sets As POISets = OpenPOIDatabase(NewPOIDatabaseFile())
        Dim s As POISet = NewSet(m, "Group", New Point(30, 40), New Point(90, 40))
        AddGroup(s)
        sets.WritePOISet(s)
        Dim f As DefinePOIForm = OpenForm(m, sets, s.ID)
        Try
            Dim row As DataGridViewRow = f.POIDataGridView.Rows(2)
            Dim min As Single = CSng(row.Cells("groupMinPOIColumn").Value), max As Single = CSng(row.Cells("groupMaxPOIColumn").Value)
            Assert.Equal(100 / 216.0, min / max, 4)
            Assert.Equal(46.296, CSng(row.Cells("groupMinDivMaxColumn").Value), 2)
            Assert.True(f.groupMinDivMaxColumn.Visible)
        Finally
            CloseForm(f)
        End Try
    End Sub

    ''' <summary>An X typed into the grid's editor moves the POI; a ticked-off point stays out of the set's selection.</summary>
    <Fact>
    Public Sub TheGridEditsLocationsAndSelections()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim file As String = NewPOIDatabaseFile()
        Dim sets As POISets = OpenPOIDatabase(file)
        Dim s As POISet = NewSet(m, "Edit", New Point(30, 40), New Point(90, 40))
        sets.WritePOISet(s)
        Dim f As DefinePOIForm = OpenForm(m, sets, s.ID)
        Try
            Dim grid As DataGridView = f.POIDataGridView
            ' A click on the first row's tick box: the grid's handling of a click on a cell's content.
            grid.CurrentCell = grid.Rows(0).Cells(f.SelectColumn.Index)
            GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, New Object() {New DataGridViewCellEventArgs(f.SelectColumn.Index, 0)})
            grid.CurrentCell = grid.Rows(0).Cells("LocationXColumn")
            grid.BeginEdit(True)
            grid.EditingControl.Text = "50"
            grid.NotifyCurrentCellDirty(True)
            grid.EndEdit()

            Application.DoEvents()
        Finally
            CloseForm(f)
        End Try

        Dim read As POISet = OpenPOIDatabase(file).GetPOISet(s.ID)
        Assert.Equal(50.0F, read.POIs(0).POIGeometry.CenterLocationX)
        Assert.Equal({False, True}, read.POIs.Select(Function(p) p.Selected).ToArray())
    End Sub

    ''' <summary>The gamut form reads and writes the working copy of the user definitions, not the master beside the program.</summary>
    <Fact>
    Public Sub TheGamutFormWorksOnTheWorkingCopy()
        Using f As New ColorGamutMaintForm()
            f.Show()
            Dim adapter As Object = GetType(ColorGamutMaintForm).GetProperty("ColorGamutTableAdapter", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
            Dim connection As Data.Common.DbConnection = CType(adapter.GetType().GetProperty("Connection", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(adapter), Data.Common.DbConnection)
            Dim working As String = CommonFunctions.AppDataFolder(CommonFunctions.CurrentApplicationName.ToString()) & "\UserDefinitions.sdf"
            Assert.Equal(working, connection.DataSource)
            f.Close()
        End Using
    End Sub

    ''' <summary>User maintenance names each user's permission level.</summary>
    <Fact>
    Public Sub UserMaintenanceNamesThePermissionLevels()
        Dim users As New UserMaintenance(UserMaintenance.NbrPermissionLevels.ThreeLevels)
        Dim id As Integer = AddUser(users, UserMaintenance.PermissionType.EngineerType)
        Try
            Using f As New UserMaintenanceForm(users)
                f.Show()
                Application.DoEvents()
                Dim row As DataGridViewRow = f.UsersDataGridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = id)
                Assert.Equal("Engineer", row.Cells(f.UserPermissionLevelColumn.Index).Value)
                f.Close()
            End Using
        Finally
            users.UserMaintenanceTA.DeletebyUserID(id)
        End Try
    End Sub

    ''' <summary>A double click on a character closes the chooser with OK and that character, which the start shows.</summary>
    <Fact>
    Public Sub TheChooserGivesTheCharacterChosen()
        Using f As New ChooseCharacterForm("°")
            f.CharacterList = New List(Of String)({"°", "µ", "Ω"})
            Using WhenShown(Of ChooseCharacterForm)(Sub(shown)
                                                        shown.CharacterListBox.SelectedIndex = 1
                                                        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(shown.CharacterListBox, New Object() {EventArgs.Empty})
                                                    End Sub)
                Assert.Equal(DialogResult.OK, f.ShowDialog())
            End Using
            Assert.Equal("µ", f.SelectedCharacter)
        End Using
    End Sub

#End Region

#Region "Jobs joined to the start"

    ''' <summary>
    ''' The definition with area and threshold entry offers Lv, a threshold and the entered area in
    ''' a rectangle's evaluation; the area typed into the grid is kept with the point.
    ''' </summary>
    <Fact>
    Public Sub TheAreaEntryFormKeepsTheAreaTyped()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim file As String = NewPOIDatabaseFile()
        Dim sets As POISets = OpenPOIDatabase(file)
        Dim s As POISet = NewSet(m, "Area")
        s.POIs.Add(New POI(s) With {.Description = "R", .POIGeometry = New POIGeomR(20, 10) With {.GeometryDistanceScale = DistanceScaleType.Pixels,
                       .LocationDistanceScale = DistanceScaleType.Pixels, .CenterLocationX = 20, .CenterLocationY = 20, .Xcorr = 1, .Ycorr = 1, .Zcorr = 1}})
        sets.WritePOISet(s)
        Dim offered() As Boolean = Nothing
        Using WhenShown(Of DefinePOIForm)(Sub(f)
                                              Using WhenShown(Of EvaluationTypeDialog)(Sub(dialog)
                                                                                           offered = {dialog.EvaluateLuminance, dialog.AllowThresholdEntry, dialog.AllowAreaEntry}
                                                                                           dialog.EvaluationTypes = New List(Of EvaluationCriteria) From {New EvaluationCriteria With {.EvaluationType = POISets.EvaluationType.Luminance}}
                                                                                           dialog.AreaEntry = True
                                                                                           dialog.DialogResult = DialogResult.OK
                                                                                       End Sub)
                                                  ClickCell(f, "EvaluationColumn", 0)
                                              End Using
                                              Dim grid As DataGridView = f.POIDataGridView
                                              grid.CurrentCell = grid.Rows(0).Cells("AreaColumn")
                                              grid.BeginEdit(True)
                                              grid.EditingControl.Text = "0.0002"
                                              grid.NotifyCurrentCellDirty(True)
                                              grid.EndEdit()
                                              f.SaveToolStripButton.PerformClick()
                                          End Sub)
            sets.ShowDefinePOIFormWithAreaEntry(m, True, s.ID)
        End Using

        Assert.Equal({True, True, True}, offered)
        Dim point As POI = OpenPOIDatabase(file).GetPOISet(s.ID).POIs(0)
        Assert.True(point.AreaEntry)
        Assert.Equal(POISets.EvaluationType.Luminance, point.EvaluationTypes.Single().EvaluationType)
        Assert.Equal(0.0002, point.AreainMeasurementUnits(m), 6)
    End Sub

    ''' <summary>The marker tool puts a marker of the size asked for where one is placed, in the focus mode set.</summary>
    <Fact>
    Public Sub TheMarkerToolPlacesMarkers()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim file As String = NewPOIDatabaseFile()
        Dim sets As POISets = OpenPOIDatabase(file)
        Dim mark As Timer = Nothing
        ' The set's properties come first, and the form opens once they are confirmed.
        Using confirm As Timer = WhenShown(Of DefinePOIPropertiesForm)(Sub(properties)
                                                                            properties.OK_Button.PerformClick()
                                                                            mark = WhenShown(Of DefinePOIForm)(Sub(f)
                                                                                                                   Dim placed As RegionOfInterest = f.RiBitmapCtl1.VirtualDetectorRegion.Clone()
                                                                                                                   placed.LocationDistanceScale = DistanceScaleType.Pixels
                                                                                                                   placed.Center(m) = New PointF(40, 30)
                                                                                                                   DrawRegion(f, placed)
                                                                                                               End Sub)
                                                                        End Sub)
            sets.ShowDefinePOIForm(m, True, 12)
        End Using
        mark.Dispose()

        Dim list(-1) As ListItem
        sets.GetPOISetList(list, False)
        Dim focus As POISet = sets.GetPOISet(list.Single(Function(item) item.Description = "Focus Mode POI Set").ID)
        Dim marker As POIGeomM = Assert.IsType(Of POIGeomM)(focus.POIs.Single().POIGeometry)
        Assert.Equal(12.0F, marker.MarkerSize)
        Assert.Equal(40.0F, marker.CenterLocationX)
    End Sub

    ''' <summary>A shifted marker or rectangle keeps its centre when its size is put into another scale.</summary>
    <Fact>
    Public Sub AShiftedShapeKeepsItsCentreOnAScaleChange()
        Dim m As Measurement = TwoLevelMeasurement()
        For Each shape As POIGeom In {New POIGeomM(4), New POIGeomR(6, 4)}
            shape.GeometryDistanceScale = DistanceScaleType.Pixels
            shape.LocationDistanceScale = DistanceScaleType.Pixels
            shape.CenterLocationX = 40
            shape.CenterLocationY = 30
            shape.Shift = New Size(3, 2)

            shape.ChangeGeometryDistanceScaleType(DistanceScaleType.Physical, m)

            Assert.Equal(40.0F, shape.CenterLocationX, 3)
            Assert.Equal(30.0F, shape.CenterLocationY, 3)
        Next
    End Sub

    ''' <summary>Merging a POI database appends its sets, with their points, to the current one.</summary>
    <Fact>
    Public Sub MergingADatabaseAddsItsSets()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim other As POISets = OpenPOIDatabase(NewPOIDatabaseFile())
        other.WritePOISet(NewSet(m, "B", New Point(20, 20), New Point(40, 20)))
        Dim sets As POISets = OpenPOIDatabase(NewPOIDatabaseFile())
        sets.WritePOISet(NewSet(m, "A", New Point(30, 30)))

        sets.MergePOIDBIntoCurrent(other.POIDBName)

        Dim list(-1) As ListItem
        sets.GetPOISetList(list, False)
        Assert.Equal({"A", "B"}, list.Select(Function(item) item.Description).ToArray())
        Assert.Equal(2, sets.GetPOISet(list(1).ID).POIs.Count)
    End Sub

    ''' <summary>Opened without a database name, the import and export form copies a set of an opened database into the current list.</summary>
    <Fact>
    Public Sub ImportFormOpenedAloneCopiesASetIntoTheCurrentList()
        Dim file As String = NewPOIDatabaseFile()
        OpenPOIDatabase(file).WritePOISet(NewSet(TwoLevelMeasurement(), "Copied", New Point(20, 20)))
        OpenPOIDatabase(NewPOIDatabaseFile())
        Using form As New POIImportExportForm()
            form.Show()
            SybeRioViewsTests.AnswerFileDialog(file)
            form.OpenImportPOIDBButton.PerformClick()
            Using WhenShown(Of Form)(Sub(box) box.Hide())
                form.ImportPOISetButton.PerformClick()
            End Using
            Assert.Contains("Copied", form.CurrentPOISetDataGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        End Using
    End Sub

    ''' <summary>
    ''' With modules offered, a point's evaluation can define a module, and another evaluation then
    ''' goes to every point of the module it lies in.
    ''' </summary>
    <Fact>
    Public Sub AModulesPointsShareTheirEvaluations()
        Dim m As Measurement = TwoLevelMeasurement()
        Dim sets As POISets = OpenPOIDatabase(NewPOIDatabaseFile())
        Dim s As POISet = NewSet(m, "Modules", New Point(20, 20), New Point(30, 20), New Point(100, 60))
        s.POIs.Insert(0, New POI(s) With {.Description = "Module", .POIGeometry = New POIGeomR(50, 30) With {.GeometryDistanceScale = DistanceScaleType.Pixels,
                          .LocationDistanceScale = DistanceScaleType.Pixels, .CenterLocationX = 25, .CenterLocationY = 20, .Xcorr = 1, .Ycorr = 1, .Zcorr = 1}})
        sets.WritePOISet(s)
        Dim f As New DefinePOIForm(m, sets) With {.SelectedPOIID = s.ID, .ShowDefineModuleEvaluationType = True}
        f.Show()
        Try
            For Each choice In {New With {.Row = 0, .Type = POISets.EvaluationType.DefineModule, .ToAll = False}, New With {.Row = 1, .Type = POISets.EvaluationType.Cx, .ToAll = True}}
                Using WhenShown(Of EvaluationTypeDialog)(Sub(dialog)
                                                             dialog.EvaluationTypes = New List(Of EvaluationCriteria) From {New EvaluationCriteria With {.EvaluationType = choice.Type}}
                                                             dialog.ApplyToAllPoints = choice.ToAll
                                                             dialog.DialogResult = DialogResult.OK
                                                         End Sub)
                    ClickCell(f, "EvaluationColumn", choice.Row)
                End Using
            Next
            Assert.Equal({"Define Module", "Cx", "Cx", "None"}, f.POIDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("EvaluationColumn").Value)).ToArray())
        Finally
            CloseForm(f)
        End Try
    End Sub

    ''' <summary>
    ''' ANSI 13-point test detectors of 4 mm: the three columns of the grid lie at Y 100, 216 and 216,
    ''' the corners two at each, so the average is (5 x 100 + 8 x 216) / 13.
    ''' </summary>
    <Fact>
    Public Sub TheANSI13PointsAverageTheirDetectors()
        Dim points As New ANSI13Points(TwoLevelMeasurement(), 4)

        Assert.Equal(13, points.GetColorList().Count)
        Assert.Equal((5 * 100 + 8 * 216) / 13.0, points.GetAverageColor().Lv, 1)
    End Sub

    ''' <summary>Lines exported to an Excel 2007 file are saved in its first sheet.</summary>
    <Fact>
    Public Sub LinesExportedToExcel2007AreSaved()
        Dim file As String = Path.Combine(Path.GetTempPath(), "POI_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim target As DataExport.IDataExport = DataExport.DataExportManager.CreateExportObj(DataExport.ExportType.Excel12)
        target.Open(file)
        target.AddLine("Point 1" & vbTab & "350")
        target.Save()
        target.Close()

        Assert.Contains("Point 1" & vbTab & "350", IO.File.ReadAllText(file))
    End Sub

    ''' <summary>Lines exported to a binary file read back as the strings written.</summary>
    <Fact>
    Public Sub LinesExportedToABinaryFileReadBack()
        Dim file As String = Path.Combine(Path.GetTempPath(), "POI_" & Guid.NewGuid().ToString("N") & ".bin")
        Dim target As DataExport.IDataExport = DataExport.DataExportManager.CreateExportObj(DataExport.ExportType.Binary)
        target.Open(file)
        target.AddLine("POI set")
        target.AddLine("Point 1" & vbTab & "350")
        target.Close()

        Using reader As New BinaryReader(IO.File.OpenRead(file))
            Assert.Equal({"POI set", "Point 1" & vbTab & "350"}, {reader.ReadString(), reader.ReadString()})
        End Using
    End Sub

    ''' <summary>With two permission levels a new user is offered administrator and operator.</summary>
    <Fact>
    Public Sub ANewUserIsOfferedTheLevelsSet()
        Dim users As New UserMaintenance(UserMaintenance.NbrPermissionLevels.ThreeLevels)
        users.SetNbrPermissionLevels(UserMaintenance.NbrPermissionLevels.TwoLevels)
        Using f As New LoginForm(users, LoginForm.LoginFormType.CreateUserType)
            f.Show()
            Assert.Equal({"Administrator", "Operator"}, f.UserPermissionsComboBox.Items.Cast(Of ListItem)().Select(Function(item) item.Description).ToArray())
            f.Close()
        End Using
    End Sub

    ''' <summary>With the logo turned off the login form shows none.</summary>
    <Fact>
    Public Sub TheLoginFormLeavesTheLogoOut()
        Dim users As New UserMaintenance(UserMaintenance.NbrPermissionLevels.ThreeLevels) With {.LogoVisible = False}
        Dim id As Integer = AddUser(users, UserMaintenance.PermissionType.AdministratorType)
        Dim logoShown As Boolean = True
        Try
            Using WhenShown(Of LoginForm)(Sub(f) logoShown = f.Panel2.Visible)
                Assert.False(users.ShowLoginForm())
            End Using
        Finally
            users.UserMaintenanceTA.DeletebyUserID(id)
        End Try
        Assert.False(logoShown)
    End Sub

#End Region

End Class
