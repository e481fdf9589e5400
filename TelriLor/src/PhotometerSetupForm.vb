''' <summary>
''' Asks for the distance of the reference photometer, starting from the measurement setup's
''' distance to the device under test.
''' </summary>
Public Class PhotometerSetupForm
    Inherits Form

    Private ReadOnly mDistance As New NumericUpDown With {.DecimalPlaces = 1, .Maximum = 100000, .Location = New Point(150, 12), .Width = 100}

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        Text = "Photometer"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(270, 85)
        mDistance.Value = CDec(Math.Max(0, MeasurementSetup.DUTDistance))
        Controls.Add(New Label With {.Text = "Photometer distance", .Location = New Point(10, 15), .AutoSize = True})
        Controls.Add(mDistance)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(90, 50)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(175, 50)}
        Controls.Add(ok)
        Controls.Add(cancel)
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>
    ''' The distance entered, in the measurement setup's distance unit.
    ''' </summary>
    Public ReadOnly Property PhotometerDistance As Single
        Get
            Return CSng(mDistance.Value)
        End Get
    End Property

End Class
