Public Class DownloadingFileForm
    Private mURIStr As String
    Private mLocalFileName As String
    Private mUserCanceled As Boolean = False
    Private mDownloadedOK As Boolean = False
    Private mMillisecondsToDelayUI As Integer
    Private mTimeToShowUI As Boolean = False
    Private mCanceled As Boolean = False
    Private mFormTitle As String
    Private mFailSilently As Boolean
    Private mWebClient As New System.Net.WebClient
    Private mCompleted As Boolean = False
    Public ReadOnly Property Completed() As Boolean
        Get
            Return mCompleted
        End Get
    End Property

    ''' <summary>
    ''' A millisecondsToDelayUI of zero shows the dialog at once; otherwise it stays hidden until
    ''' that time passes or the download ends.
    ''' </summary>
    Public Sub New(ByVal labelStr As String, ByVal URIStr As String, ByVal localFileName As String, ByVal millisecondsToDelayUI As Integer, ByVal formTitle As String, ByVal failSilently As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Label1.Text = labelStr
        mURIStr = URIStr
        mLocalFileName = localFileName
        mMillisecondsToDelayUI = millisecondsToDelayUI
        mFormTitle = formTitle
        Me.Text = formTitle
        mFailSilently = failSilently
    End Sub

    Private Sub LicenseFileDownloadingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler mWebClient.DownloadFileCompleted, AddressOf Me.DownloadCompletedCallback
        AddHandler mWebClient.DownloadProgressChanged, AddressOf Me.DownloadProgressCallback

        Dim source As New Uri(mURIStr)

        ' this needed to prevent startup delay? (because downloading is done in another process and is in effect running a process from another computer 
        ' - which if not disabled causes a computer to talk to itself first?)
        mWebClient.Proxy = Nothing

        mWebClient.DownloadFileAsync(source, mLocalFileName)
        ' Load blocks here pumping messages until the download ends or the timer ticks, so a short
        ' download never shows the dialog.
        If mMillisecondsToDelayUI <> 0 Then
            StartupTimer.Interval = mMillisecondsToDelayUI
            StartupTimer.Enabled = True
            While Not mCompleted And Not mTimeToShowUI
                System.Windows.Forms.Application.DoEvents()
            End While
            If mCompleted Then
                ' Transparent so nothing is drawn while the form closes from inside Load.
                Opacity = 0
                Close()
            End If
        End If
    End Sub

    Private Sub StartupTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartupTimer.Tick
        StartupTimer.Enabled = False
        mTimeToShowUI = True
    End Sub

    Private Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ' TotalBytesToReceive is -1 when the server sends no length.
        Me.ProgressLabel.Text = e.BytesReceived.ToString("N0") & " of " & e.TotalBytesToReceive.ToString("N0")
    End Sub

    ' The event that is raised by the WebClient is therefore executed on the same thread on which the service request was made.
    Private Sub DownloadCompletedCallback(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Stop the timer so a late tick cannot set mTimeToShowUI after completion.
        StartupTimer.Enabled = False
        ' Errors are reported only for downloads that were not cancelled; a cancel deletes the
        ' local file instead.
        If ((Not e.Cancelled) And (e.Error IsNot Nothing)) Then
            If (Not mFailSilently) Then
                Dim msg As String = My.Resources.DownloadingFailedBecauseString
                Dim ex2 As Exception = e.Error
                ' One line per exception in the inner chain, outermost first, then the address.
                Do Until ex2 Is Nothing
                    msg &= Environment.NewLine & "  - " & ex2.Message
                    ex2 = ex2.InnerException    ' so loop
                Loop
                msg &= Environment.NewLine & "  (" & mURIStr & ")"
                MessageBox.Show(msg, mFormTitle)
            End If
        Else
            If e.Cancelled Then     ' this works at the moment but is non-intuitive and likely to fail in the future as behavior is changed
                IO.File.Delete(mLocalFileName)
            Else
                mDownloadedOK = True
            End If
        End If
        ' Must be set before Close, or the FormClosing loop never exits.
        mCompleted = True
        Me.Close()
    End Sub

    Public ReadOnly Property UserCanceled() As Boolean
        Get
            Return mUserCanceled
        End Get
    End Property

    Public ReadOnly Property DownloadedOK() As Boolean
        Get
            Return mDownloadedOK
        End Get
    End Property

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click, Cancel_Button.Click
        If mWebClient.IsBusy Then mWebClient.CancelAsync()
        mUserCanceled = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ' prevent aborting via closing form when download in progress
    Private Sub DownloadingFileForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing waits until the completion callback has run, so the file is finished or deleted
        ' before the form goes.
        While Not mCompleted
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub
End Class
