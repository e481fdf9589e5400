Imports System.Data.SqlServerCe
Imports SybeRio

''' <summary>
''' What the calibration routines share: the calibration lists read from the system master
''' database, the color calibrations written to it and read back, the forms run for a color
''' calibration, and the readings of the reference through each filter.
''' </summary>
Partial Public Class Calibrations

#Region "Lists"

    ''' <summary>
    ''' The ID and description of each row the query gives (first and second column).
    ''' </summary>
    Private Shared Function ReadList(ByVal Sql As String, ByVal ParamArray Parameters() As Object) As SybeRio.ListItem()
        Dim items As New List(Of SybeRio.ListItem)
        Using connection As New SqlCeConnection(My.MySettings.Default.PMSystem_MasterConnectionString),
              command As New SqlCeCommand With {.CommandText = Sql, .Connection = connection}
            For i As Integer = 0 To Parameters.Length - 1
                command.Parameters.AddWithValue("@p" & CStr(i), Parameters(i))
            Next
            connection.Open()
            Using reader As SqlCeDataReader = command.ExecuteReader()
                While reader.Read()
                    items.Add(New SybeRio.ListItem(CInt(reader.GetValue(0)), If(reader.IsDBNull(1), "", CStr(reader.GetValue(1)))))
                End While
            End Using
        End Using
        Return items.ToArray
    End Function

    Private Shared Function NameInList(ByVal List() As SybeRio.ListItem, ByVal ID As Integer) As String
        Dim item As SybeRio.ListItem = If(List, {}).FirstOrDefault(Function(entry) entry.ID = ID)
        Return If(item Is Nothing, Nothing, item.Description)
    End Function

    ''' <summary>
    ''' True when a calibration of the list has the description; ID is then its ID.
    ''' </summary>
    Private Shared Function FindInList(ByVal List() As SybeRio.ListItem, ByVal Description As String, ByRef ID As Integer) As Boolean
        Dim item As SybeRio.ListItem = If(List, {}).FirstOrDefault(Function(entry) entry.Description = Description)
        If item IsNot Nothing Then ID = item.ID
        Return item IsNot Nothing
    End Function

    Private Shared Sub LoadList(ByVal ComboBox As ComboBox, ByVal List() As SybeRio.ListItem)
        ComboBox.DataSource = If(List, {})
        ComboBox.DisplayMember = "Description"
        ComboBox.ValueMember = "ID"
    End Sub

    Private Shared Function MultiPointListSql(ByVal StrayLight As Boolean) As String
        Return "SELECT [MultiPointCalID], [Description], [CalibrationDate], [CameraID], [BinningX], [BinningY], [NbrPoints], [LensDistortionID] FROM [MultiPointCal] WHERE [StrayLight] = " & If(StrayLight, "1", "0") & " ORDER BY [MultiPointCalID]"
    End Function

    Private Shared Function GetImageScalingIDs() As IEnumerable(Of Integer)
        Return ReadList("SELECT [ID], [Description] FROM [ImageScalingCalibration]").Select(Function(item) item.ID)
    End Function

#End Region

#Region "Multi-point, stray light and luminance scaling"

    ''' <summary>
    ''' A multi-point (or stray light) calibration of the setup: the camera's sensitivity images
    ''' (SLC) at the setup's binning, built anew by the multi-point calibration manager from the
    ''' multi-point calibration database, recorded in the system master database with the setup's
    ''' binning, image scaling and lens distortion; the setup then uses it. Its ID.
    ''' </summary>
    Private Function MakeMultiPointCalibration(ByVal MeasurementSetup As MeasurementSetup, ByVal Type As Calibration.MultiPointCalibration.MPCCalType) As Integer
        Dim strayLight As Boolean = Type = Calibration.MultiPointCalibration.MPCCalType.StrayLight
        Dim binning As New Point(Math.Max(1, MeasurementSetup.BinningX), Math.Max(1, MeasurementSetup.BinningY))
        Dim slc As MeasurementF = Calibration.MultiPointCalibration.MPCSLCManager.GetInstance.CreateCalibrationMeasurement(CameraInfo.CameraID, RadiantImaging.Camera.CameraBase.GetDefaultCamera, binning, True)
        Dim id As Integer
        Using adapter As New PMSystem_MasterDataSetTableAdapters.MultiPointCalTableAdapter
            adapter.Insert(If(strayLight, "Stray light calibration ", "Multi-point calibration ") & Format(Now, "yyyy.MM.dd.HH.mm.ss"), Now, strayLight, CameraInformationCls.GetInstance.CameraID,
                           ScaleFactorCol(MeasurementSetup), ScaleFactorRow(MeasurementSetup), 0, 0, binning.X, binning.Y, CShort(slc.NbrImages), MeasurementSetup.LensDistortionID, True, True, True)
            id = CInt(adapter.GetLastMultiPointCalID)
        End Using
        If strayLight Then
            MeasurementSetup.StrayLightID = id
            RefreshStrayLightList()
        Else
            MeasurementSetup.MultiPointID = id
            RefreshMultiPointList()
        End If
        Return id
    End Function

    ''' <summary>
    ''' The luminance scaling dialog on the setup, choosing among the color calibrations of the
    ''' database; the setup then uses the one chosen. Its ID.
    ''' </summary>
    Private Function RunLuminanceScaling(ByVal MeasurementSetup As MeasurementSetup, ByVal ScaleLumWithIllum As Boolean, ByRef PhotometerDistance As Single) As Integer
        Dim configured As ColorCalibrations = Configurator.PESystemConfigurator.ColorCalibrations
        configured.Clear()
        RefreshColorCalList()
        For Each item As SybeRio.ListItem In mColorCalibrationList
            Dim colorCal As SybeRio.ColorCalibration = TryCast(ReadColorCalibrationFromDatabase(item.ID), SybeRio.ColorCalibration)
            If colorCal IsNot Nothing Then configured.Add(colorCal)
        Next
        Using form As New LuminanceScalingForm(MeasurementSetup) With {.ScaleLuminanceWithIlluminance = ScaleLumWithIllum}
            If ScaleLumWithIllum Then form.PhotometerDistance = PhotometerDistance
            form.ShowDialog()
            PhotometerDistance = form.PhotometerDistance
        End Using
        If MeasurementSetup.ColorCalibration Is Nothing Then Return 0
        MeasurementSetup.ColorCalID = MeasurementSetup.ColorCalibration.ID
        Return MeasurementSetup.ColorCalID
    End Function

#End Region

#Region "Color calibrations in the database"

    ''' <summary>
    ''' The rows of the ColorMatrices table hold a matrix's key (colorMatrixName), its X, Y and Z
    ''' rows (a1n to a3n) and its row 0, the monochromatic coefficients (a4n), for filter positions 1
    ''' to 5 (n) and the calibration (pmccID).
    ''' </summary>
    Private Const MatrixRows As Integer = 3
    Private Const MatrixColumns As Integer = 5

    ''' <summary>
    ''' The ColorMatrices column of a matrix's Row (0 to 3) and filter position.
    ''' </summary>
    Private Shared Function MatrixColumn(ByVal Row As Integer, ByVal Filter As Integer) As String
        Return "a" & CStr(If(Row = 0, MatrixRows + 1, Row)) & CStr(Filter)
    End Function

    ''' <summary>
    ''' The color calibration made by a calibration form (Nothing, or one without matrices, when none
    ''' was made) written to the database; the setup then uses it. Its ID, or 0.
    ''' </summary>
    Private Function SaveNewColorCalibration(ByVal ColorCalibration As SybeRio.ColorCalibration, ByVal MeasurementSetup As MeasurementSetup) As Integer
        If ColorCalibration Is Nothing OrElse Not ColorCalibration.ColorMatrices.Any Then Return 0
        WriteColorCalibrationToDatabase(ColorCalibration)
        MeasurementSetup.ColorCalID = ColorCalibration.ID
        Return ColorCalibration.ID
    End Function

    ''' <summary>
    ''' The one-color calibration form on the setup; the calibration made is saved.
    ''' </summary>
    Private Function RunOneColorCalibration(ByVal MeasurementSetup As MeasurementSetup, ByVal UsePixelSum As Boolean, ByVal FourFilter As Boolean, ByVal ShowAdjustND As Boolean,
                                            ByVal ScaleLumWithIllum As Boolean, ByRef PhotometerDistance As Single) As Integer
        Using form As New OneColorCalibrationForm(MeasurementSetup) With {.UsePixelSum = UsePixelSum, .FourFilterCalibration = FourFilter, .ShowAdjustND = ShowAdjustND, .ScaleLuminanceWithIlluminance = ScaleLumWithIllum}
            If ScaleLumWithIllum Then form.PhotometerDistance = PhotometerDistance
            form.ShowDialog()
            If ScaleLumWithIllum Then PhotometerDistance = form.PhotometerDistance
            Return SaveNewColorCalibration(form.ColorCalibration, MeasurementSetup)
        End Using
    End Function

    ''' <summary>
    ''' The calibration's row of the ColorCalibrations table, or Nothing.
    ''' </summary>
    Private Shared Function ColorCalibrationRow(ByVal ColorCalibrationID As Long) As DataRow
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
            Return adapter.GetData().Rows.Find(CInt(ColorCalibrationID))
        End Using
    End Function

#End Region

#Region "Readings through the filters"

    ''' <summary>
    ''' Takes, with the setup's binning and sub frame, an image through each filter in Filters at
    ''' each ND filter position of the camera, each with the exposure that brings its brightest
    ''' pixel to 90% of saturation (or the exposure given for that filter and ND position).
    ''' Images(filter)(ND position).
    ''' </summary>
    Private Shared Function TakeFilterImages(ByVal Setup As MeasurementSetup, ByVal Filters() As Boolean, ByVal ExposureTimes()() As Single) As RiImageF()()
        Dim result(Filters.Length - 1)() As RiImageF
        Dim positions As Integer = MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length
        For filter As Integer = 0 To Filters.Length - 1
            If Not Filters(filter) Then Continue For
            ReDim result(filter)(positions - 1)
            For nd As Integer = 0 To positions - 1
                Dim one As MeasurementSetup = Setup.Clone
                one.NumFilters = filter + 1
                one.CaptureFilter(filter) = True
                one.NDFilterPosition(filter) = nd
                Dim given As Single = 0
                If ExposureTimes IsNot Nothing AndAlso filter < ExposureTimes.Length AndAlso ExposureTimes(filter) IsNot Nothing AndAlso nd < ExposureTimes(filter).Length Then given = ExposureTimes(filter)(nd)
                If given > 0 Then
                    Dim times() As Single = one.Exposure
                    times(filter) = given
                    one.Exposure = times
                Else
                    one.SetOptimumExposureSettings(False)
                    If one.NDFilterPosition(filter) <> nd Then Continue For
                End If
                Dim only(Filters.Length - 1) As Boolean
                only(filter) = True
                Dim saturated() As Boolean = Nothing
                result(filter)(nd) = one.CaptureImages(only, filter, saturated)(filter)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' The filters the setup takes (filter positions below its number of filters).
    ''' </summary>
    Private Shared Function UsedFilters(ByVal Setup As MeasurementSetup) As Boolean()
        Dim used() As Boolean = Setup.Filters
        For filter As Integer = Setup.NumFilters To used.Length - 1
            used(filter) = False
        Next
        Return used
    End Function

    ''' <summary>
    ''' For each ND filter position, whether any filter's image was taken with it.
    ''' </summary>
    Private Shared Function NDPositionsTaken(ByVal Images()() As RiImageF) As Boolean()
        Dim taken(MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length - 1) As Boolean
        For Each filterImages As RiImageF() In Images.Where(Function(filterList) filterList IsNot Nothing)
            For nd As Integer = 0 To Math.Min(filterImages.Length, taken.Length) - 1
                If filterImages(nd) IsNot Nothing Then taken(nd) = True
            Next
        Next
        Return taken
    End Function

    ''' <summary>
    ''' The reading of an image on the detector, per millisecond of exposure: the sum of the pixels
    ''' in the detector's area (UsePixelSums) or their average. The area is Width by Height pixels
    ''' (a circle of Diameter) centred on Center.
    ''' </summary>
    Friend Shared Function DetectorReading(ByVal Image As RiImageF, ByVal Center As PointF, ByVal Diameter As Single, ByVal Width As Single, ByVal Height As Single, ByVal Circle As Boolean, ByVal UsePixelSums As Boolean) As Single
        If Image Is Nothing OrElse Image.Exposure <= 0 Then Return 0
        Dim pixels(,) As Single = Image.GetImageArray
        Dim sum As Double = 0
        Dim count As Integer = 0
        Dim halfWidth As Single = If(Circle, Diameter, Width) / 2
        Dim halfHeight As Single = If(Circle, Diameter, Height) / 2
        For col As Integer = Math.Max(0, CInt(Math.Ceiling(Center.X - halfWidth))) To Math.Min(pixels.GetUpperBound(0), CInt(Math.Ceiling(Center.X + halfWidth)) - 1)
            For row As Integer = Math.Max(0, CInt(Math.Ceiling(Center.Y - halfHeight))) To Math.Min(pixels.GetUpperBound(1), CInt(Math.Ceiling(Center.Y + halfHeight)) - 1)
                If Circle AndAlso (col - Center.X) ^ 2 + (row - Center.Y) ^ 2 > halfWidth ^ 2 Then Continue For
                sum += pixels(col, row)
                count += 1
            Next
        Next
        If count = 0 Then Return 0
        Return CSng(If(UsePixelSums, sum, sum / count) / Image.Exposure)
    End Function

#End Region

End Class
