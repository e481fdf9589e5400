Imports System.Net
Imports System.ComponentModel

''' <summary>
''' After closing, callers read Completed, UserCanceled and DownloadedOK to learn how the download
''' ended.
''' </summary>
Public Class DownloadingFileForm
    Private mURIStr As String
    Private mLocalFileName As String
    Private mUserCanceled As Boolean
    Private mDownloadedOK As Boolean
    Private mMillisecondsToDelayUI As Integer
    Private mTimeToShowUI As Boolean
    Private mCanceled As Boolean
    Private mFormTitle As String
    Private mFailSilently As Boolean
    Private mWebClient As WebClient
    Private mCompleted As Boolean
    Public ReadOnly Property Completed() As Boolean
        Get
            Return Me.mCompleted
        End Get
    End Property

    Public Sub New(ByVal labelStr As String, ByVal URIStr As String, ByVal localFileName As String, ByVal millisecondsToDelayUI As Integer, ByVal formTitle As String, ByVal failSilently As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Label1.Text = labelStr
        Me.mURIStr = URIStr
        Me.mLocalFileName = localFileName
        ' This becomes the timer interval, and Windows Forms timers reject an interval below 1, so
        ' it must be at least 1.
        Me.mMillisecondsToDelayUI = millisecondsToDelayUI
        Me.mFormTitle = formTitle
        Me.mFailSilently = failSilently
    End Sub

    Private Sub LicenseFileDownloadingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the form title
        Me.Text = Me.mFormTitle
        Me.Cancel_Button.Visible = False

        ' Set up the timer to wait before showing the UI
        Me.StartupTimer.Interval = Me.mMillisecondsToDelayUI
        Me.StartupTimer.Enabled = True

        ' Begin downloading in another thread
        mWebClient = New WebClient
        AddHandler mWebClient.DownloadProgressChanged, AddressOf Me.DownloadProgressCallback
        AddHandler mWebClient.DownloadFileCompleted, AddressOf Me.DownloadCompletedCallback
        Dim uri As New Uri(mURIStr)
        ' Started from the UI thread, WebClient raises its events on that thread, so the callbacks
        ' can update controls directly.
        mWebClient.DownloadFileAsync(uri, mLocalFileName)

    End Sub

    Private Sub StartupTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartupTimer.Tick

        ' One-shot: the delay has passed, so details are shown from here on.
        Me.StartupTimer.Enabled = False
        mTimeToShowUI = True

        ' Update the progress UI
        Me.ProgressLabel.Text = "Contacting server."
        ' Now if user cancel button was pressed we will exit here. 
        If Me.mCanceled Then
            Me.mUserCanceled = True
            Me.Close()
            Return
        End If
        Me.Cancel_Button.Visible = True
    End Sub
    Private Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        ' Displays the download progress if the corresponding timer tick already
        ' passed (if the download time is longer than the timer interval):
        If mTimeToShowUI Then
            ' TotalBytesToReceive is -1 when the server sends no length, e.g. "512 of -1 bytes."
            ProgressLabel.Text = e.BytesReceived.ToString & " of " & e.TotalBytesToReceive.ToString & " bytes."
        End If

        ' Now if user cancel button was pressed we will exit here. 
        If Me.mCanceled Then
            ' Cancel also stops the request; this handles a progress event that arrives before the
            ' cancel completes.
            mWebClient.CancelAsync()
            Me.mUserCanceled = True
            Me.mCompleted = True
            Me.Close()
            Return
        End If

    End Sub
    Private Sub DownloadCompletedCallback(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        ' A cancel reports nothing and leaves DownloadedOK False; silent mode only hides the error.
        If e.Cancelled OrElse Me.mUserCanceled Then
        ElseIf Not e.Error Is Nothing Then
            If Not Me.mFailSilently Then MessageBox.Show("Error: " & e.Error.Message)
        Else
            ' download completed without errors
            Me.mDownloadedOK = True
        End If
        Me.mCompleted = True
        Me.Close()
    End Sub
    Public ReadOnly Property UserCanceled() As Boolean
        Get
            Return Me.mUserCanceled
        End Get
    End Property
    Public ReadOnly Property DownloadedOK() As Boolean
        Get
            Return Me.mDownloadedOK
        End Get
    End Property
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Triggers the cancel process
        Me.mCanceled = True
        Me.mUserCanceled = True
        mWebClient.CancelAsync()
    End Sub
    Private Sub DownloadingFileForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Once Cancel is pressed, closing is refused until a callback sets mCompleted.
        If Me.mCanceled AndAlso Not Me.mCompleted Then
            e.Cancel = True
        End If
    End Sub
    Private Sub DownloadingFileForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If mWebClient IsNot Nothing Then
            RemoveHandler mWebClient.DownloadProgressChanged, AddressOf Me.DownloadProgressCallback
            RemoveHandler mWebClient.DownloadFileCompleted, AddressOf Me.DownloadCompletedCallback
            mWebClient.CancelAsync()
            mWebClient.Dispose()
        End If
    End Sub
End Class
