' Puts a standard CheckBox on a ToolStrip or StatusStrip by hosting it, exposing its text,
' alignment, three-state and checked properties as pass-throughs. Its CheckedChanged event is
' re-raised as CheckChanged, with the handler attached and detached as the host subscribes and
' unsubscribes control events.
Imports System.Windows.Forms.Design

<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip Or _
        ToolStripItemDesignerAvailability.StatusStrip)> _
Public Class ToolStripRiCheckBox
    Inherits System.Windows.Forms.ToolStripControlHost

    Public Event CheckChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' The control must exist before the base constructor runs, so it comes from a shared
        ' factory rather than an instance member.
        MyBase.New(CreateControl())
        Me.AutoSize = True
        MyBase.BackColor = Color.Transparent
    End Sub

    Private Shared Function CreateControl() As Control
        Return New CheckBox
    End Function

    Private Sub CheckChangedInternal(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender passed on is the hosted CheckBox, not this tool strip item.
        RaiseEvent CheckChanged(sender, e)
    End Sub

    Public Overrides Property Text() As String
        Get
            Return CheckBox.Text
        End Get
        Set(ByVal value As String)
            CheckBox.Text = value
        End Set
    End Property

    Public Property CheckAlign() As ContentAlignment
        Get
            Return CheckBox.CheckAlign
        End Get
        Set(ByVal value As ContentAlignment)
            CheckBox.CheckAlign = value
        End Set
    End Property

    Public Property ThreeState() As Boolean
        Get
            Return CheckBox.ThreeState
        End Get
        Set(ByVal value As Boolean)
            CheckBox.ThreeState = value
        End Set
    End Property

    Public Property TextAlign() As ContentAlignment
        Get
            Return CheckBox.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            CheckBox.TextAlign = value
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return CheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox.Checked = value
        End Set
    End Property

    Public ReadOnly Property CheckBox() As CheckBox
        Get
            ' Always succeeds here because the constructor only hosts a CheckBox.
            Return DirectCast(Control, CheckBox)
        End Get
    End Property

    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        MyBase.OnSubscribeControlEvents(control)
        AddHandler CheckBox.CheckedChanged, _
        New EventHandler(AddressOf CheckChangedInternal)
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        MyBase.OnUnsubscribeControlEvents(control)
        ' A new delegate to the same method still matches the one added in
        ' OnSubscribeControlEvents, so the handler is really removed.
        RemoveHandler CheckBox.CheckedChanged, _
        New EventHandler(AddressOf CheckChangedInternal)
    End Sub
End Class
