Imports System.Runtime.InteropServices

Public Class MessageBoxWithClickableLinkToWebPage
    Private mMsgText As String
    Private mTitleText As String
    Private mClickableText As String

    <DllImport("user32", EntryPoint:="GetScrollInfo", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function GetScrollInfo( _
    ByVal hWnd As System.IntPtr, _
    ByVal nBar As Integer, _
    ByRef lpScrollInfo As SCROLLINFO _
    ) As Boolean
    End Function

    ''' <summary>
    ''' Values are only stored here; the Load handler copies them into the controls when the form is
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal msgText As String, ByVal titleText As String, ByVal clickableText As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mMsgText = msgText
        Me.mTitleText = titleText
        Me.mClickableText = clickableText

    End Sub

    Private Sub MessageBoxWithClickableLinkToWebPage_Load( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs _
    ) Handles MyBase.Load
        ' Set up the form's title and message
        Me.Text = Me.mTitleText
        Me.MessageTextBox.Text = Me.mMsgText
        Me.ClickableLinkToWeb.Text = Me.mClickableText

    End Sub

    Private Sub OK_Button_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs _
    ) Handles OK_Button.Click
        ' Exit and close this form.
        Me.Close()
    End Sub

    Private Sub ClickableLinkToWeb_LinkClicked( _
    ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs _
    ) Handles ClickableLinkToWeb.LinkClicked
        ' Open a browser window with the link.
        Me.ClickableLinkToWeb.LinkVisited = True
        ' The link text itself is handed to the shell, so it must be a URL or path the shell can
        ' open; http links go to the default browser.
        System.Diagnostics.Process.Start(Me.mClickableText)
    End Sub

End Class
