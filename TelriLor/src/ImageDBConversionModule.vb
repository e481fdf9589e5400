Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlServerCe

Friend Module ImageDBConversionModule
    ''' <summary>
    ''' The database file path is appended straight after "Data Source=", so each prefix must end
    ''' with it. The Jet provider opens the older databases through OLE DB.
    ''' </summary>
    Friend Const DBPROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    ''' <summary>
    ''' Max Database Size is in megabytes, so files opened with this string can grow to about 4 GB.
    ''' </summary>
    Friend Const CEPROVIDER As String = "Max Database Size=4090;Data Source="
    Friend Const PM_MEASUREMENTDB_TEMPLATE As String = "PMMeasurement_Master.pmx"
    Private Const ORIGINALDBVERSION As Long = 20060501
    Private Const CURRENTDBVERSION As Long = 20060501
    Friend ConversionPMMeasurement As New PMMeasurement
    Private bBMP() As Byte
    ''' <summary>
    ''' WithEvents is required for the Handles clause below; assigning a new form moves the Cancel
    ''' handler to it.
    ''' </summary>
    Private WithEvents ProgressForm As ProgressForm
    Private CancelConversion As Boolean = False

    ''' <summary>
    ''' Converts an Access measurement database into a measurement database of the current format
    ''' beside it, through the conversion form; True when it was written.
    ''' </summary>
    Friend Function ConvertMeasurementDB(ByVal DatabaseName As String) As Boolean
        Using form As New MeasurementDBConversionForm With {.Database = DatabaseName}
            Return form.ShowDialog() = DialogResult.OK
        End Using
    End Function

    Private Function CheckDBVersion(ByVal DatabaseName As String) As Long
        Return 0
    End Function
    ''' <summary>
    ''' Has the database service convert an old Access calibration database into a calibration
    ''' database (.calx) beside it, showing its progress; a failure is reported and gives False.
    ''' </summary>
    Friend Function ConvertOldPMDB(ByVal DatabaseName As String) As Boolean
        ProgressForm = New ProgressForm With {.Caption = "Database conversion", .ProgressLabel = "Converting " & DatabaseName}
        ProgressForm.Show()
        Try
            Dim manager As New RiOleDbEngine.OleDbManager
            manager.UpdateOleDatabase(RiOleDbEngine.OleDbType.Calibration, DatabaseName, IO.Path.ChangeExtension(DatabaseName, ".calx"), New String() {})
            Return Not CancelConversion
        Catch ex As Exception
            MessageBox.Show("The database " & DatabaseName & " was not converted: " & ex.Message, "Database conversion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ProgressForm.Close()
        End Try
    End Function
    Private Function GetPhotometricTermType(ByVal LightContentType As Integer) As SybeRio.PhotometricTermType
        Return SybeRio.PhotometricTermType.Luminance
    End Function
    Private Function GetPhotometricUnitType(ByVal LightContentUnit As Integer, ByVal PhotometricTerm As SybeRio.PhotometricTermType) As SybeRio.PhotometricUnitType
        Return SybeRio.PhotometricUnitType.Luminance_CandelaPerMeter
    End Function
    Private Function GetOldPMDBImages(ByVal MeasurementID As Long, ByVal NbrColors As Integer, ByVal ColorMatrix(,) As Single, ByRef cm As OleDbCommand) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Nothing in this module sets CancelConversion back to False, so once cancelled it stays True
    ''' for the life of the process.
    ''' </summary>
    Private Sub ProgressForm_Cancel() Handles ProgressForm.Cancel
        CancelConversion = True
    End Sub
End Module
