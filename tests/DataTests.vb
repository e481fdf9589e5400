Imports System.Data.SqlServerCe
Imports System.IO
Imports SybeRio

''' <summary>
''' SybeRio's data layer on databases made from the shipped schemas (Databases/*.sql beside SybeRio.dll), and a
''' TelriLor table adapter on the shipped calibration database, through SQL Server Compact's replacement over SQLite.
''' </summary>
Public Class DataTests

    ''' <summary>A new database file in the temp folder, made by running the shipped schema.</summary>
    Private Shared Function DatabaseFromSchema(ByVal schema As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), schema & "_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.WriteAllBytes(file, New Byte() {})
        Using connection As New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            connection.Open()
            Dim command As SqlCeCommand = connection.CreateCommand()
            command.CommandText = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases", schema & ".sql"))
            command.ExecuteNonQuery()
        End Using
        Return file
    End Function

    ''' <summary>A fresh copy of TelriLor's shipped calibration database in the temp folder.</summary>
    Private Shared Function CalibrationDatabaseCopy() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "PMCalibration_Master_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PMCalibration_Master.sdf"), file)
        Return file
    End Function

    Private Shared Function Scalar(ByVal file As String, ByVal sql As String) As Object
        Using connection As New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            connection.Open()
            Dim command As SqlCeCommand = connection.CreateCommand()
            command.CommandText = sql
            Return command.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub DBSettingsSavesAndReadsBackSettings()
        Dim file As String = DatabaseFromSchema("Settings")
        Dim writer As New DBSettings()
        writer.Database = file
        writer.SaveSetting("Camera", "Exposure", "12.5")
        writer.SaveSetting("Camera", "Gain", "2")
        writer.SaveSetting("Camera", "Exposure", "20")
        writer.SaveSetting("RIXSection", "MaxValue", "0.1")

        Dim reader As New DBSettings()
        reader.Database = file
        Assert.Equal("20", reader.GetSetting("Camera", "Exposure"))
        Assert.Equal(20.0F, reader.GetSingleSetting("Camera", "Exposure", 0))
        Assert.Equal(0.1, reader.GetDoubleSetting("RIXSection", "MaxValue", 0))
        Assert.Equal(New String() {"Exposure", "Gain"}, reader.GetSettings("Camera").OrderBy(Function(s) s).ToArray())
        Assert.Equal("none", reader.GetSetting("Camera", "Offset", "none"))

        reader.DeleteSetting("Camera", "Gain")
        Dim after As New DBSettings()
        after.Database = file
        Assert.Equal(New String() {"Exposure"}, after.GetSettings("Camera"))
    End Sub

    Private Shared Function CirclePOI(ByVal owner As POISet, ByVal description As String, ByVal x As Single, ByVal y As Single, ByVal diameter As Single) As POI
        Dim point As New POI(owner)
        point.Description = description
        Dim circle As New POIGeomC(diameter)
        circle.CenterLocationX = x
        circle.CenterLocationY = y
        point.POIGeometry = circle
        Return point
    End Function

    <Fact>
    Public Sub POISetIsWrittenAndReadBack()
        Dim file As String = DatabaseFromSchema("RiPoints")
        Dim sets As New POISets()
        sets.SetPOIDatabase(file)

        Dim written As New POISet()
        written.POISetDescription = "Display corners"
        written.Notes = ""
        written.POIs.Add(CirclePOI(written, "Upper left", 100, 50, 10))
        written.POIs.Add(CirclePOI(written, "Lower right", 900, 650, 12))
        Dim criteria As New EvaluationCriteria()
        criteria.EvaluationType = POISets.EvaluationType.Cx
        criteria.Minimum = 0.3
        criteria.Maximum = 0.32
        written.POIs(0).EvaluationTypes.Add(criteria)
        sets.WritePOISet(written)
        Assert.NotEqual(0, written.ID)

        ' Writing the set again replaces its points rather than adding to them.
        written.POIs(1).Description = "Lower right corner"
        sets.WritePOISet(written)

        Dim readSets As New POISets()
        readSets.SetPOIDatabase(file)
        Dim list(-1) As ListItem
        readSets.GetPOISetList(list, False)
        Assert.Equal(New String() {"Display corners"}, list.Select(Function(item) item.Description).ToArray())

        Dim read As POISet = readSets.GetPOISet(written.ID)
        Assert.Equal(New String() {"Upper left", "Lower right corner"}, read.POIs.Select(Function(p) p.Description).ToArray())
        Dim first As POIGeomC = CType(read.POIs(0).POIGeometry, POIGeomC)
        Assert.Equal(100.0F, first.CenterLocationX)
        Assert.Equal(50.0F, first.CenterLocationY)
        Assert.Equal(10.0F, first.Diameter)
        Assert.Equal(12.0F, CType(read.POIs(1).POIGeometry, POIGeomC).Diameter)
        Assert.Equal(written.POIs(0).guid, read.POIs(0).guid)
        Dim readCriteria As EvaluationCriteria = Assert.Single(read.POIs(0).EvaluationTypes)
        Assert.Equal(POISets.EvaluationType.Cx, readCriteria.EvaluationType)
        Assert.Equal(0.3F, readCriteria.Minimum)
        Assert.Equal(0.32F, readCriteria.Maximum)
        Assert.Empty(read.POIs(1).EvaluationTypes)
    End Sub

    ''' <summary>
    ''' TelriLor's multi-area colour calibration points, inserted into the shipped calibration database: point 3 of
    ''' calibration 7 at (1.5, 2.25), calibrated by calibration 12, serial number 4, reads back in its columns.
    ''' </summary>
    <Fact>
    Public Sub MultiAreaColorCalPointIsInsertedInItsColumns()
        Dim file As String = CalibrationDatabaseCopy()
        Dim inserted As New Date(2024, 5, 6, 7, 8, 9)
        Using points As New TelriLor.PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter
            points.Connection = New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            Assert.Equal(1, points.Insert(3, 7, 1.5, 2.25, 12, inserted, 4))
            Dim row As Data.DataRow = points.GetDataByColorCalID(7).Rows.Cast(Of Data.DataRow).Single
            Assert.Equal({3.0, 7.0, 1.5, 2.25, 12.0, 4.0}, {"MultiAreaPointID", "ColorCalibrationID", "X", "Y", "Value", "SerNo"}.Select(Function(column) Convert.ToDouble(row(column))))
            Assert.Equal(inserted, CDate(row("InsertDate")))
        End Using
    End Sub

    ''' <summary>
    ''' TelriLor's linearity rows by binning, digitizing speed and number of steps, and by ID: of the rows for binning
    ''' 1 and 2 (speed 0, 5 steps) and binning 1 at speed 1, each query finds its own row, and the delete removes only
    ''' binning 1's row at speed 0.
    ''' </summary>
    <Fact>
    Public Sub LinearityRowsAreFoundAndDeletedByBinningAndDigitizing()
        Dim file As String = CalibrationDatabaseCopy()
        Using linearity As New TelriLor.PMSystem_MasterDataSetTableAdapters.LinearityTableAdapter
            linearity.Connection = New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            linearity.Insert(1, 0, 5, {1}, 1, Date.Today)
            linearity.Insert(2, 0, 5, {2}, 1, Date.Today)
            linearity.Insert(1, 1, 5, {3}, 1, Date.Today)
            Dim table As New TelriLor.PMSystem_MasterDataSet.LinearityDataTable
            Assert.Equal(1, linearity.FillByBinningandDigitizing(table, 2, 0, 5))
            Assert.Equal(New Byte() {2}, CType(table.Rows(0)("Data"), Byte()))
            Assert.Equal(New Byte() {3}, CType(Assert.Single(linearity.GetDataByBinningandDigitizing(1, 1, 5).Rows.Cast(Of Data.DataRow))("Data"), Byte()))
            Dim latest As Integer = CInt(linearity.GetData().Rows(0)("ID"))
            Assert.Equal(New Byte() {2}, CType(Assert.Single(linearity.GetDataByID(latest - 1).Rows.Cast(Of Data.DataRow))("Data"), Byte()))
            Assert.Equal(1, linearity.DeleteQueryWithBinningandDigSpeed(1, 0, 5))
            Assert.Empty(linearity.GetDataByBinningandDigitizing(1, 0, 5).Rows)
            Assert.Single(linearity.GetDataByBinningandDigitizing(2, 0, 5).Rows)
        End Using
    End Sub

    ''' <summary>
    ''' TelriLor's maps: a map named Grid starting at 1 with steps 10 and 20, inserted into the shipped calibration
    ''' database, reads back in its columns; updated by its ID to start 2 with steps 30 and 40, it reads those.
    ''' </summary>
    <Fact>
    Public Sub MapIsInsertedAndUpdatedInItsColumns()
        Dim file As String = CalibrationDatabaseCopy()
        Using map As New TelriLor.PMSystem_MasterDataSetTableAdapters.MapTableAdapter
            map.Connection = New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            Assert.Equal(1, map.Insert("Grid", 1, 10, 20))
            Dim row As Data.DataRow = Assert.Single(map.GetData().Rows.Cast(Of Data.DataRow))
            Assert.Equal({"Grid", "1", "10", "20"}, {"Name", "Start", "HStep", "VStep"}.Select(Function(column) CStr(row(column))))
            Assert.Equal(1, map.Update("Grid", 2, 30, 40, CInt(row("ID"))))
            row = Assert.Single(map.GetData().Rows.Cast(Of Data.DataRow))
            Assert.Equal({"Grid", "2", "30", "40"}, {"Name", "Start", "HStep", "VStep"}.Select(Function(column) CStr(row(column))))
        End Using
    End Sub

    ''' <summary>
    ''' TelriLor's linearity and map adapters made without a connection, as the engine makes them, read the
    ''' calibration database its connection string names: a shipped database, with no rows yet.
    ''' </summary>
    <Fact>
    Public Sub LinearityAndMapAdaptersReadTheEnginesCalibrationDatabase()
        Dim file As String = CalibrationDatabaseCopy()
        Dim previous As Object = TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString")
        TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString") = "Max Database Size=4090;Data Source=" & file
        Try
            Assert.Empty(New TelriLor.PMSystem_MasterDataSetTableAdapters.LinearityTableAdapter().GetData().Rows)
            Assert.Empty(New TelriLor.PMSystem_MasterDataSetTableAdapters.MapTableAdapter().GetData().Rows)
        Finally
            TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString") = previous
        End Try
    End Sub

    ''' <summary>
    ''' RayGenerator's source alignment images and source filters saved by their table adapters' Update on a database
    ''' made from Data/PS6DataSet.sql: image 5 (filter 3) added with X offset (X) 1.5, changed to 2.5, then deleted;
    ''' each save changes one row, and the database reads 2.5, then no rows.
    ''' </summary>
    <Fact>
    Public Sub SourceAlignmentImagesAndFiltersAreAddedChangedAndDeletedByUpdate()
        Dim file As String = Path.Combine(Path.GetTempPath(), "PS6_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.WriteAllBytes(file, New Byte() {})
        Using images As New RayGenerator.PS6DataSetTableAdapters.SourceAlignmentImageTableAdapter
            images.Connection = New SqlCeConnection("Data Source=" & file)
            Dim schema As SqlCeCommand = images.Connection.CreateCommand()
            schema.Connection.Open()
            schema.CommandText = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PS6DataSet.sql"))
            schema.ExecuteNonQuery()
            schema.Connection.Close()
            Dim table As New RayGenerator.PS6DataSet.SourceAlignmentImageDataTable
            table.Rows.Add(5, 1.5F, 0.0F, 1, 2, 7)
            Assert.Equal(1, images.Update(table))
            table.Rows(0)("Xoffset") = 2.5F
            Assert.Equal(1, images.Update(table))
            Assert.Equal(2.5F, CSng(images.GetDataByImageID(5).Rows(0)("Xoffset")))
            table.Rows(0).Delete()
            Assert.Equal(1, images.Update(table))
            Assert.Empty(images.GetData().Rows)
            Using filters As New RayGenerator.PS6DataSetTableAdapters.SourceFilterTableAdapter With {.Connection = images.Connection}
                Dim filterTable As New RayGenerator.PS6DataSet.SourceFilterDataTable
                filterTable.Rows.Add(3, 1S, 1, 7, "Red", 1.5F)
                Assert.Equal(1, filters.Update(filterTable))
                filterTable.Rows(0)("X") = 2.5F
                Assert.Equal(1, filters.Update(filterTable))
                Assert.Equal(2.5F, CSng(filters.GetData().Rows(0)("X")))
                filterTable.Rows(0).Delete()
                Assert.Equal(1, filters.Update(filterTable))
                Assert.Empty(filters.GetData().Rows)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UpdaterBringsA2010RiPointsDatabaseUpToDate()
        ' The 2010 layout: no UsePixelSum on the sets, no GUID on the points, version 20100101.
        Dim file As String = DatabaseFromSchema("RiPoints")
        Using connection As New SqlCeConnection("Max Database Size=4090;Data Source=" & file)
            connection.Open()
            Dim command As SqlCeCommand = connection.CreateCommand()
            For Each sql As String In New String() {
                    "ALTER TABLE POISetTable DROP COLUMN UsePixelSum",
                    "ALTER TABLE POIPointsTable DROP COLUMN GUID",
                    "ALTER TABLE DatabaseInfo ALTER COLUMN DatabaseVer SET DEFAULT 20100101",
                    "UPDATE DatabaseInfo SET DatabaseVer = 20100101",
                    "INSERT INTO POISetTable (POISetDescription) VALUES ('Old set')",
                    "INSERT INTO POIPointsTable (POIDescription, POISetID, GeometryType, LocationDistanceScale, LocationX, LocationY) VALUES ('A', 1, 0, 0, 10, 20)",
                    "INSERT INTO POIPointsTable (POIDescription, POISetID, GeometryType, LocationDistanceScale, LocationX, LocationY) VALUES ('B', 1, 0, 0, 30, 40)"}
                command.CommandText = sql
                command.ExecuteNonQuery()
            Next
        End Using

        Dim sets As New POISets()
        sets.SetPOIDatabase(file)

        Assert.Equal("20121108", CStr(Scalar(file, "SELECT column_default FROM information_schema.columns WHERE TABLE_NAME = 'DatabaseInfo' AND COLUMN_NAME = 'DatabaseVer'")))
        Assert.Equal(20121108, Convert.ToInt32(Scalar(file, "SELECT DatabaseVer FROM DatabaseInfo")))
        ' The existing set gets UsePixelSum off, and each existing point a GUID of its own.
        Assert.False(Convert.ToBoolean(Scalar(file, "SELECT UsePixelSum FROM POISetTable WHERE POISetDescription = 'Old set'")))
        Assert.Equal(2, Convert.ToInt32(Scalar(file, "SELECT COUNT(DISTINCT GUID) FROM POIPointsTable")))
        Assert.Equal(0, Convert.ToInt32(Scalar(file, "SELECT COUNT(*) FROM POIPointsTable WHERE GUID IS NULL")))
    End Sub
End Class
