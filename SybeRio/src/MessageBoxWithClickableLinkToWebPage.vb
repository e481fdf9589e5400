' Shows a message in a text box with an optional link below it, sized to fit its text. On load the
' form takes its title and link text and hides the link when that text is empty. It then asks
' Win32 for the text box's vertical scroll range, grows the form by the lines that would be hidden
' (at most 20), and centers itself.
Imports System.Runtime.InteropServices

Public Class MessageBoxWithClickableLinkToWebPage
    Private mMsgText As String
    Private mTitleText As String
    Private mClickableText As String

    Public Sub New(ByVal msgText As String, ByVal titleText As String, ByVal clickableText As String)
        InitializeComponent()
        mMsgText = msgText
        mTitleText = titleText
        mClickableText = clickableText
    End Sub

    ' grow the form to fit the message text (up to 20 lines)
    Private Sub MessageBoxWithClickableLinkToWebPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = mTitleText
        ClickableLinkToWeb.Text = mClickableText
        Dim Sinfo As SCROLLINFO
        If mClickableText = "" Then
            ClickableLinkToWeb.Visible = False
        End If

        Me.MessageTextBox.Text = mMsgText
        ' The scroll bar is on while measuring and is removed once the height is set, unless the text is over 20 lines.
        Me.MessageTextBox.ScrollBars = ScrollBars.Vertical
        ' Win32 requires cbSize to be set before GetScrollInfo will fill in the structure.
        Sinfo.cbSize = Marshal.SizeOf(Sinfo)
        Sinfo.fMask = (SIF_DISABLENOSCROLL Or SIF_RANGE Or SIF_PAGE Or SIF_POS Or SIF_TRACKPOS)
        If GetScrollInfo(MessageTextBox.Handle, SB_VERT, Sinfo) Then
            Dim UsedLines As Integer = Sinfo.nMax
            If (UsedLines > 20) Then
                UsedLines = 20
            End If
            ' This counts the lines beyond the visible page: for example, nMax 12 and nPage 8 give
            ' 5, so the form grows by five font heights.
            Dim HideLines As Integer = (UsedLines - Sinfo.nPage + 1)
            If (HideLines > 0) Then
                ' Increase the height of the form.
                Me.Height += (HideLines * MessageTextBox.Font.Height)
            End If
        End If
        If (Sinfo.nMax <= 20) Then
            MessageTextBox.ScrollBars = ScrollBars.None
        End If
        Me.CenterToScreen()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ClickableLinkToWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ClickableLinkToWeb.LinkClicked
        ' The displayed link text is itself what the shell is asked to open, so the label must
        ' hold the target.
        Process.Start(ClickableLinkToWeb.Text)
    End Sub
End Class
