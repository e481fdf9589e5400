' Converts a measurement database to the single-file schema on a BackgroundWorker while a progress
' bar follows the job. When the form is shown it starts a FileSystemWatcher on the source file and
' then starts the worker. The watcher's Changed events measure how far the file has grown past its
' starting size and set the bar on the UI thread. When the worker completes, the watcher is shut
' down and DialogResult reports success or failure.
Imports System.IO
Imports System.ComponentModel
Imports RiOleDbEngine
Imports System.Data.OleDb

Friend Class MeasurementDBConversionForm
    ''' <summary>
    ''' Full path of the source database; it must be set before the form is shown, because the
    ''' watcher and the worker both read it.
    ''' </summary>
    Private mDatabase As String
    ''' <summary>
    ''' Starting size in bytes of the source file; it stays 0 when the file is missing at setup.
    ''' </summary>
    Private mFileSize As Long

    Friend Property Database() As String
        Get
            Return mDatabase
        End Get
        Set(ByVal value As String)
            mDatabase = value
        End Set
    End Property

    Private Sub MeasurementDBConversionForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Text = "Measurement database conversion"
        Label1.Text = "Converting " & Database
        ' The watcher is set up before the worker starts, so writes from the very beginning of the
        ' conversion are seen.
        SetupFileSystemWatcher()
        StartBackgroundWorker()
    End Sub

    ''' <summary>
    ''' Closes the form when the conversion ends: OK when the new database was written, else the
    ''' failure is reported.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Events are switched off first, then the handler is removed and the watcher disposed, so
        ' progress updates stop once the work has ended.
        DatabaseSizeWatcher.EnableRaisingEvents = False
        RemoveHandler DatabaseSizeWatcher.Changed, AddressOf FileSizeChangedHandler
        DatabaseSizeWatcher.Dispose()
        ' e.Error holds any exception thrown in DoWork, such as one from the conversion.
        If e.Error IsNot Nothing Then
            MessageBox.Show(Me, "The database " & Database & " was not converted: " & e.Error.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.Abort
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub StartBackgroundWorker()

        BackgroundWorker1.WorkerSupportsCancellation = True
        BackgroundWorker1.WorkerReportsProgress = True

        ' DoWork runs on a thread-pool thread, and RunWorkerCompleted is raised back on the UI
        ' thread that called this from Shown.
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    Private Sub BackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim OleDb As OleDbAccess
        Dim NewDatabase As String

        ' The new file sits beside the source under the same base name: dir\m.xyz gives dir\m
        ' followed by PrimaryFileExtension.
        NewDatabase = Path.Combine(Path.GetDirectoryName(Database), Path.GetFileNameWithoutExtension(Database) & Sql4MeasurementDB.PrimaryFileExtension)
        OleDb = New OleDbAccess(Database, Sql4MeasurementDB.VersionFromFileName(Database))

        OleDb.ConvertToSingleFileSchema(NewDatabase)

        e.Result = NewDatabase
    End Sub

    Private Sub SetupFileSystemWatcher()
        Dim databaseDir As String
        Dim databaseFileName As String

        databaseDir = Path.GetDirectoryName(Database)
        databaseFileName = Path.GetFileName(Database)

        DatabaseSizeWatcher = New FileSystemWatcher()
        DatabaseSizeWatcher.Path = databaseDir
        DatabaseSizeWatcher.Filter = databaseFileName
        ' The size when the conversion starts is the baseline the growth is measured from.
        If File.Exists(Database) Then mFileSize = New FileInfo(Database).Length

        'Watch for changes in LastWrite times, and 
        ' renaming of files or folders. 
        DatabaseSizeWatcher.NotifyFilter = (System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.DirectoryName)

        'Raise an event when a file is modified. 
        AddHandler DatabaseSizeWatcher.Changed, AddressOf FileSizeChangedHandler

        DatabaseSizeWatcher.EnableRaisingEvents = True
    End Sub

    Private Sub UpdateProgressBar(ByVal Percentage As Integer)

        ' No SynchronizingObject is set on the watcher, so Changed arrives on a pool thread, and
        ' Invoke runs the update on the UI thread and waits for it.
        If (Me.InvokeRequired) Then

            Me.Invoke(New MethodInvoker(Function()
                                            Me.ProgressBar1.Value = Percentage
                                            Return Nothing
                                        End Function))
        Else
            Me.ProgressBar1.Value = Percentage
        End If
    End Sub

    Private Sub FileSizeChangedHandler(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim fileSize As Long
        Dim percentage As Integer

        Try
            ' FullPath is the watched directory joined with the changed name, so the match needs
            ' Database spelled the same way.
            If (e.FullPath() = Database) Then
                fileSize = New FileInfo(e.FullPath).Length
                ' Only growth moves the bar, and this test also keeps fileSize above zero for the
                ' division.
                If (mFileSize < fileSize) Then
                    ' The share of the file written since the start, in percent: a file grown from
                    ' 100 to 400 bytes gives 75.
                    percentage = 100 * (fileSize - mFileSize) / fileSize
                    ' The value lies in 0..100; with a zero baseline any growth gives 100, and the
                    ' Double from / is rounded into the Integer.
                    UpdateProgressBar(percentage)
                End If
            End If
        Catch ex As Exception
            ' Errors, such as the file vanishing before FileInfo reads it, are only printed, so
            ' nothing propagates out of the watcher's event.
            Debug.Print(ex.Message)
        End Try
    End Sub

End Class
