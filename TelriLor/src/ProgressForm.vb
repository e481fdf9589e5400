''' <summary>
''' Shows the progress of a long task. Caption, ProgressValue and ProgressLabel read and write the
''' form title, ProgressBar1 and ProgressLabel1 directly, so ProgressValue must stay within the
''' bar's range. The cancel button only raises Cancel, and the caller must stop the work. On load
''' the form makes itself topmost.
''' </summary>
Public Class ProgressForm
    Public Event Cancel(ByVal sender As System.Object)

    Public Property Caption As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property
    Public Property ProgressValue As Integer
        Get
            Return ProgressBar1.Value
        End Get
        Set(value As Integer)
            ProgressBar1.Value = value
        End Set
    End Property

    Public Property ProgressLabel As String
        Get
            Return ProgressLabel1.Text
        End Get
        Set(value As String)
            ProgressLabel1.Text = value
        End Set
    End Property

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        RaiseEvent Cancel(Me)
    End Sub

    Private Sub ProgressForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not TopMost Then
            TopMost = True
        End If
    End Sub
End Class
