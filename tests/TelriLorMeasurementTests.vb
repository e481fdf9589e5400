Imports System.Drawing
Imports System.IO
Imports TelriLor

''' <summary>
''' TelriLor's measurements: the angular data of a PMMeasurement and the IES file written from it.
''' Expected values are worked out by hand.
''' </summary>
<Collection("TelriLor process settings")>
Public Class TelriLorMeasurementTests

    Private Shared Function TempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "TelriLorTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

#Region "PMMeasurement"

    ''' <summary>
    ''' Setting a property raises MeasurementInformationChanged, and a clone carries the properties.
    ''' </summary>
    <Fact>
    Public Sub PMMeasurementCloneCarriesItsInformation()
        Dim m As New PMMeasurement
        Dim changes As Integer = 0
        AddHandler m.MeasurementInformationChanged, Sub(that) changes += 1
        m.Technician = "Ann"
        m.Voltage = 12.5F
        m.Current = 0.75F
        m.ModelNumber = "H4"
        Assert.Equal(4, changes)

        Dim clone As PMMeasurement = m.Clone
        Assert.NotSame(m, clone)
        Assert.Equal("Ann", clone.Technician)
        Assert.Equal(12.5F, clone.Voltage)
        Assert.Equal(0.75F, clone.Current)
        Assert.Equal("H4", clone.ModelNumber)
    End Sub

    ''' <summary>
    ''' CropOut makes a measurement of the cells inside the region and carries the reference data.
    ''' Cell (c, r) holds 10 c + r, so the 2 by 2 region at (1, 1) holds 11, 21, 12, 22.
    ''' </summary>
    <Fact>
    Public Sub PMMeasurementCropOutKeepsTheRegion()
        Dim m As New PMMeasurement
        Dim data(3, 2) As Single
        For c As Integer = 0 To 3
            For r As Integer = 0 To 2
                data(c, r) = 10 * c + r
            Next
        Next
        m.ResetSize(4, 3)
        m.ReplaceAllFrom(data)
        m.ReferenceData(0, MeasurementContentType.Angular_Luminance) = New Single() {1.0F, 2.0F}

        Dim crop As PMMeasurement = m.CropOut(New Rectangle(1, 1, 2, 2))

        Assert.Equal(1, crop.XMax)
        Assert.Equal(1, crop.YMax)
        Assert.Equal(11.0F, crop.IL(0, 0))
        Assert.Equal(21.0F, crop.IL(1, 0))
        Assert.Equal(12.0F, crop.IL(0, 1))
        Assert.Equal(22.0F, crop.IL(1, 1))
        Assert.Equal(New Single() {1.0F, 2.0F}, crop.ReferenceData(0, MeasurementContentType.Angular_Luminance))
    End Sub

#End Region

#Region "IES file"

    ''' <summary>
    ''' The IES file of a measurement: header, the horizontal and vertical angles every 15 degrees,
    ''' the lamp line, then the intensities of column 0 with a line break after each row that is a
    ''' multiple of 10 (row 0 alone, rows 1 to 10, rows 11 and 12).
    ''' </summary>
    <Fact>
    Public Sub IESFileHoldsTheIntensityTable()
        Dim folder As String = TempFolder()
        Dim previousFolder As String = Environment.CurrentDirectory
        Dim previousSettings As SybeRio.DBSettings = SybeRio.DBSettings.SharedSettings
        Try
            Environment.CurrentDirectory = folder
            SybeRio.DBSettings.SharedSettings = New SybeRio.DBSettings

            Dim m As New PMMeasurement
            Dim table(0, 12) As Single
            For i As Integer = 0 To 12
                table(0, i) = 1.5F * i
            Next
            m.ResetSize(1, 13)
            m.ReplaceAllFrom(table)
            Dim parameters As New IESParams With {.TestReportNbr = "T1", .Manufacturer = "Acme", .LuminaireCatNbr = "L7",
                                                 .LuminaireDescript = "Lamp head", .LampCatNbr = "B2", .LampDescript = "Bulb"}

            PMEngineFunctions.WriteLuminousIntensityDataToIESFile(m, parameters)

            Dim horizontal As String = "HORIZONTAL" & vbTab & "1 " & vbTab & vbTab & "+0.00"
            For angle As Integer = -180 To 180 Step 15
                horizontal &= vbTab & angle.ToString & ".00"
            Next
            Dim vertical As String = "VERTICAL" & vbTab & "1 " & vbTab & vbTab & "+0.00"
            For angle As Integer = -90 To 90 Step 15
                vertical &= vbTab & angle.ToString & ".00"
            Next
            Dim expected() As String = {
                "IESNA:LM-63-2002", "[TEST] T1", "[MANUFAC] Acme", "[LUMCAT] L7", "[LUMINAIRE] Lamp head",
                horizontal, vertical,
                "Bulb" & vbTab & "13" & vbTab & "1m" & vbTab & "1.00" & vbTab & vbTab & "1.0",
                "0.0 0.0 0.0 ", "1.0 1.0 0.0",
                " 0.000",
                " 1.500 3.000 4.500 6.000 7.500 9.000 10.500 12.000 13.500 15.000",
                " 16.500 18.000"}
            Assert.Equal(expected, File.ReadAllLines(Path.Combine(folder, "RI-L7_B2.ies")))
        Finally
            Environment.CurrentDirectory = previousFolder
            SybeRio.DBSettings.SharedSettings = previousSettings
            Directory.Delete(folder, True)
        End Try
    End Sub

#End Region

End Class
