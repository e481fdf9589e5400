Namespace Global.MelroLia.UserControls

    ''' <summary>
    ''' A long task whose progress a message form shows.
    ''' </summary>
    Public Interface IMessage
        Event ProgressChanged(ByVal sender As Object, ByVal e As ProgressEventArgs)
    End Interface

    ''' <summary>
    ''' A progress report: how far the task is, in percent, and what it is doing.
    ''' </summary>
    Public Class ProgressEventArgs
        Inherits EventArgs

        Public Sub New(ByVal Percent As Integer, ByVal Message As String)
            Me.Percent = Percent
            Me.Message = Message
        End Sub

        Public ReadOnly Property Percent As Integer
        Public ReadOnly Property Message As String
    End Class

    ''' <summary>
    ''' A small window that stays on top and shows the messages of a long task.
    ''' </summary>
    Public Class MessageForm
        Inherits System.Windows.Forms.Form

        Public Sub New()
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            ShowInTaskbar = False
            TopMost = True
        End Sub

    End Class

End Namespace
