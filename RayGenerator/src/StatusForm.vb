''' <summary>
''' Shows progress for a long ray-engine run: a status label, a colour label and a progress bar that
''' callers set together through UpdateStatusAll or one at a time through the other update methods.
''' Its button only raises Cancelled; the owner decides what cancelling means, as the generators do
''' by setting their own flag.
''' </summary>
Public Class StatusForm

    Public Event Cancelled(ByVal sender As Object, ByVal e As System.EventArgs)
    Private mStatusEvent As RayStatusEventArg
    Private mCancelled As Boolean

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RaiseEvent Cancelled(Me, System.EventArgs.Empty)
    End Sub

    Public Property StatusEvent() As RayStatusEventArg
        Get
            Return mStatusEvent
        End Get
        Set(ByVal Value As RayStatusEventArg)
            mStatusEvent = Value
        End Set
    End Property

    Public Sub UpdateStatusAll(ByVal labelStr As String, ByVal colorLabelStr As String, ByVal progressMin As Integer, ByVal progressMax As Integer, ByVal curProgress As Integer)
        'Update the main label
        StatusLabel.Text = labelStr

        'Update the color label
        ColorLabel.Text = colorLabelStr

        ProgressBar.Maximum = progressMax
        ProgressBar.Minimum = progressMin
        ' WinForms throws ArgumentOutOfRangeException when Value lies outside Minimum to Maximum,
        ' so callers must pass curProgress within the range.
        ProgressBar.Value = curProgress

    End Sub

    Public Sub UpdateStatusLabel(ByVal labelStr As String)
        'Update the label
        StatusLabel.Text = labelStr
    End Sub

    Public Sub UpdateStatusColorLabel(ByVal colorLabelStr As String)
        'Update the color label
        ColorLabel.Text = colorLabelStr
    End Sub

    Public Sub UpdateStatusProgress(ByVal progressMin As Integer, ByVal progressMax As Integer, ByVal curProgress As Integer)
        'Update the progress bar
        ProgressBar.Maximum = progressMax
        ProgressBar.Minimum = progressMin
        ProgressBar.Value = curProgress
    End Sub

End Class
