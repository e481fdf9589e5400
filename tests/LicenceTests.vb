Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Windows.Forms
Imports SybeRio

''' <summary>SybeRio's licence check (STYClass) and its licence entry window.</summary>
Public Class LicenceTests

    ''' <summary>
    ''' With a camera serial number and no licence code stored, the check opens the licence window; a window closed
    ''' by its close box, with no code entered, is a refusal, as its Cancel button is.
    ''' </summary>
    <Fact>
    Public Sub LicenceWindowClosedWithoutCodeIsNotLicensed()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Settings_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.WriteAllBytes(file, New Byte() {})
        Using connection As New SqlCeConnection("Data Source=" & file)
            connection.Open()
            Dim command As SqlCeCommand = connection.CreateCommand()
            command.CommandText = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases", "Settings.sql"))
            command.ExecuteNonQuery()
        End Using
        Dim settings As New DBSettings With {.Database = file}
        Dim check As New STYClass With {.CameraDBSerialNbr = 12345,
            .EngineSTYSetting = New STYSettings With {.ApplicationTitle = "Engine", .Version = 1, .ProductCode = 1000, .ParmA = 1000, .ParmB = 1, .ParmC = 1, .ParmD = 1, .ParmE = 1}}
        Dim shown As Boolean = False
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    Dim window As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "LicenseEntryForm")
                                    If window Is Nothing Then Exit Sub
                                    closer.Stop()
                                    shown = True
                                    window.Close()
                                End Sub
        Try
            closer.Start()
            Assert.True(check.IsSecurityOK(settings) < 0)
            Assert.True(shown)
        Finally
            closer.Dispose()
        End Try
    End Sub

End Class
