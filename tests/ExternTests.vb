Imports System.IO
Imports System.Xml.Linq
Imports SybeRio
Imports SybeRio.DataExport
Imports SybeRio.XSection

''' <summary>
''' The jobs that run on the outside libraries' stand-ins: data export to text and to Excel,
''' corner detection, and the cross-section analysis behind RIXSection.
''' </summary>
Public Class ExternTests

    Private Shared ReadOnly Ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"

    Private Shared Function TempFile(ByVal extension As String) As String
        Return Path.Combine(Path.GetTempPath(), "ExternTests_" & Guid.NewGuid().ToString("N") & extension)
    End Function

#Region "Data export"

    <Fact>
    Public Sub TextExportWritesTheLinesInOrder()
        Dim file As String = TempFile(".txt")
        Try
            Using export As IDataExport = DataExportManager.CreateExportObj(ExportType.Text)
                export.Open(file)
                export.AddLine("Luminance" & vbTab & "cd/m2")
                export.AddLine("1" & vbTab & "250.5")
                export.Close()
            End Using
            Assert.Equal(New String() {"Luminance" & vbTab & "cd/m2", "1" & vbTab & "250.5"}, IO.File.ReadAllLines(file))
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' Lines go down column A from row 1, CellData writes one cell and moves the line cursor below
    ''' it, and Save leaves a workbook file with the named sheet and those cells.
    ''' </summary>
    <Theory>
    <InlineData(ExportType.Excel)>
    <InlineData(ExportType.Excel12)>
    Public Sub ExcelExportSavesAWorkbookWithTheCells(ByVal type As ExportType)
        Dim file As String = TempFile(".xls")
        Try
            Dim export As IDataExport = DataExportManager.CreateExportObj(type)
            export.Open(file)
            export.Name = "XSection"
            export.AddLine("Position")
            export.AddLine("Luminance")
            CallByName(export, "CellData", CallType.Let, 4, 2, 12.5)
            export.AddLine("End")
            export.Save()
            export.Close()

            Dim sheet As XElement = XDocument.Load(file).Root.Elements(Ss + "Worksheet").First()
            Assert.Equal("XSection", CStr(sheet.Attribute(Ss + "Name")))
            Dim cells As New Dictionary(Of String, String)
            For Each row As XElement In sheet.Descendants(Ss + "Row")
                For Each cell As XElement In row.Elements(Ss + "Cell")
                    cells(CStr(row.Attribute(Ss + "Index")) & "," & CStr(cell.Attribute(Ss + "Index"))) = cell.Element(Ss + "Data").Value
                Next
            Next
            Assert.Equal("Position", cells("1,1"))
            Assert.Equal("Luminance", cells("2,1"))
            Assert.Equal("12.5", cells("4,2"))
            Assert.Equal("End", cells("5,1"))
            Assert.Equal(4, cells.Count)
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' Opened without a file name, the Excel 2007 export has nowhere to save: Save fails and says
    ''' so, as the older Excel export does, instead of leaving the caller thinking it saved.
    ''' </summary>
    <Fact>
    Public Sub Excel12SaveWithoutAFileNameFails()
        Dim export As IDataExport = DataExportManager.CreateExportObj(ExportType.Excel12)
        export.Open()
        export.AddLine("Position")
        Assert.Throws(Of ArgumentException)(Sub() export.Save())
        export.Close()
    End Sub

    <Fact>
    Public Sub UnknownExportTypeFallsBackToNullExport()
        Assert.IsType(Of NullExport)(DataExportManager.CreateExportObj(CType(99, ExportType)))
    End Sub

#End Region

#Region "Corner detection"

    ''' <summary>
    ''' A bright square, columns and rows 20 to 59 of an 80 × 80 luminance image, has its corners at
    ''' the four outermost pixels of the square; they come back clockwise from the top left.
    ''' </summary>
    <Fact>
    Public Sub CornerDetectorFindsTheFourCornersOfASquare()
        Dim y(79, 79) As Short
        For c As Integer = 20 To 59
            For r As Integer = 20 To 59
                y(c, r) = 1000
            Next
        Next
        Dim m As New Measurement(Nothing, y, Nothing, 1)

        Dim corners As List(Of PointF) = New CornerDetector().ProcessImage(m)

        Assert.Equal(New PointF() {New PointF(20, 20), New PointF(59, 20), New PointF(59, 59), New PointF(20, 59)}, corners.ToArray())
    End Sub

    <Fact>
    Public Sub CornerDetectorFindsNoCornerInAFlatImage()
        Dim y(59, 59) As Short
        For c As Integer = 0 To 59
            For r As Integer = 0 To 59
                y(c, r) = 500
            Next
        Next
        Assert.Empty(New CornerDetector().ProcessImage(New Measurement(Nothing, y, Nothing, 1)))
    End Sub

#End Region

#Region "Cross-section"

    ''' <summary>
    ''' A horizontal section across a step from 100 to 300 at column 20: the profile starts at the
    ''' low level and ends three times higher, the extremes are its ends, and the positions run from
    ''' the line's graph start over its length.
    ''' </summary>
    <Fact>
    Public Sub LuminanceCrossSectionFollowsAStep()
        Dim y(40, 20) As Short
        For c As Integer = 0 To 40
            For r As Integer = 0 To 20
                y(c, r) = CShort(If(c < 20, 100, 300))
            Next
        Next
        Dim m As New Measurement(y, y, y, 1)
        Dim line As New XSectionLine(DistanceScaleType.Pixels, New PointF(2, 10), New PointF(38, 10))
        line.BegGraphPositionX = 0
        line.LineLength = 36
        Dim analysis As New LuminanceXSection(m, New XSectionLine() {line, Nothing, Nothing, Nothing})
        analysis.VirtualDetector = New ROIRectangle(DistanceScaleType.Pixels, 3, 3)

        analysis.Analyze()

        Assert.Single(analysis.ChartDataSeries)
        Dim series As XSectionDataSeries = analysis.ChartDataSeries(0)
        Dim first As Single = series.Values(0)
        Dim last As Single = series.Values(series.Values.Count - 1)
        Assert.True(first > 0)
        Assert.Equal(3.0, last / first, 3)
        Assert.Equal(first, CSng(analysis.MinValueY))
        Assert.Equal(last, CSng(analysis.MaxValueY))
        Assert.Equal(0.0F, series.ValuesX(0))
        Assert.InRange(series.ValuesX(series.ValuesX.Count - 1), 35.0F, 36.0F)
        Assert.True(series.Values.Count >= 36)
    End Sub

    ''' <summary>
    ''' The first line hidden, the second shown: the tristimulus section still gives the X, Y and Z
    ''' series of the shown line.
    ''' </summary>
    <Fact>
    Public Sub TristimulusCrossSectionWithItsFirstLineHidden()
        Dim y(40, 20) As Short
        For c As Integer = 0 To 40
            For r As Integer = 0 To 20
                y(c, r) = 100
            Next
        Next
        Dim line As New XSectionLine(DistanceScaleType.Pixels, New PointF(2, 10), New PointF(38, 10))
        line.LineLength = 36
        Dim analysis As New TristimulusXSection(New Measurement(y, y, y, 1), New XSectionLine() {Nothing, line, Nothing, Nothing})
        analysis.VirtualDetector = New ROIRectangle(DistanceScaleType.Pixels, 3, 3)

        analysis.Analyze()

        Assert.Equal(3, analysis.ChartDataSeries.Count)
    End Sub

#End Region

End Class
