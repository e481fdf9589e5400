''' <summary>
''' Lets the user pick one of the configured devices of a kind (e.g. the calibration photometers).
''' </summary>
Public Class SystemConfigurationForm
    Inherits Form

    Private ReadOnly mList As New ListBox With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "System configuration"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 240)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 35}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        buttons.Controls.Add(cancel)
        buttons.Controls.Add(ok)
        Controls.Add(mList)
        Controls.Add(buttons)
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>
    ''' The devices offered: each entry's label is shown, its item is the device's ID.
    ''' </summary>
    Public Property Devices As ListItem()
        Get
            Return mList.Items.Cast(Of ListItem).ToArray
        End Get
        Set(ByVal value As ListItem())
            mList.Items.Clear()
            For Each device As ListItem In value
                mList.Items.Add(device)
            Next
        End Set
    End Property

    ''' <summary>
    ''' The ID of the device picked, or 0 when none is.
    ''' </summary>
    Public ReadOnly Property SelectedID As Integer
        Get
            If mList.SelectedItem Is Nothing Then Return 0
            Return CInt(DirectCast(mList.SelectedItem, ListItem).Item)
        End Get
    End Property

    ''' <summary>
    ''' The configured records offered (e.g. the calibration photometers), each shown by its caption.
    ''' </summary>
    Public Property ObjectProperties As ObjectPropertyRecords
        Get
            Dim records As New ObjectPropertyRecords
            For Each device As ListItem In mList.Items
                records.Add(New ObjectPropertyRecord(ObjectPropertyType, CInt(device.Item), device.Label))
            Next
            Return records
        End Get
        Set(ByVal value As ObjectPropertyRecords)
            Devices = value.Select(Function(record) New ListItem With {.Label = record.Caption, .Item = record.ID}).ToArray
        End Set
    End Property

    ''' <summary>
    ''' The kind of record offered.
    ''' </summary>
    Public Property ObjectPropertyType As ObjectPropertyTypes

End Class
