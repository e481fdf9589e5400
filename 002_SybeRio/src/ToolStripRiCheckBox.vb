' Wraps a RiCheckBox so it can sit on a ToolStrip or StatusStrip as an ordinary item. The
' constructor gets the control from a shared factory. The wrapper properties read and write
' straight through to that hosted control. The host's subscribe and unsubscribe hooks attach a
' handler that re-raises the box's CheckedChanged as this item's CheckChanged. Every wrapper goes
' through the CheckBox property, so they all depend on the hosted control being a RiCheckBox.
Imports System.Windows.Forms
Imports System.Windows.Forms.ToolStripControlHost
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing

<System.Windows.Forms.Design.ToolStripItemDesignerAvailability( _
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.ToolStrip Or _
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.StatusStrip)> _
Public Class ToolStripRiCheckBox
    Inherits ToolStripControlHost

    Public Event CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        ' MyBase.New must run first and cannot touch instance members, which is why the control
        ' comes from a Shared function.
        MyBase.New(CreateControl())
    End Sub

    Private Overloads Shared Function CreateControl() As Control
        Return New RiCheckBox
    End Function

    ''' <summary>
    ''' Uses this item as the sender instead of the inner box, so handlers can tell which strip item
    ''' changed.
    ''' </summary>
    Private Sub CheckChangedInternal(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CheckChanged(Me, e)
    End Sub

#Region "Wrapper Properties"

    Public Overrides Property Text() As String
        Get
            Return CheckBox.Text
        End Get
        Set(ByVal value As String)
            CheckBox.Text = value
        End Set
    End Property

    Public Overloads Property CheckAlign() As ContentAlignment
        Get
            Return CheckBox.CheckAlign
        End Get
        Set(ByVal value As ContentAlignment)
            CheckBox.CheckAlign = value
        End Set
    End Property

    Public Overloads Property ThreeState() As Boolean
        Get
            Return CheckBox.ThreeState
        End Get
        Set(ByVal value As Boolean)
            CheckBox.ThreeState = value
        End Set
    End Property

    Public Overloads Property TextAlign() As ContentAlignment
        Get
            Return CheckBox.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            CheckBox.TextAlign = value
        End Set
    End Property

    Public Overloads Property Checked() As Boolean
        Get
            Return CheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' TryCast yields Nothing if the hosted control is not a RiCheckBox. Each wrapper property
    ''' would then fail with a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property CheckBox() As CheckBox
        Get
            Return TryCast(Me.Control, RiCheckBox)
        End Get
    End Property

#End Region

#Region "Events"

    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        MyBase.OnSubscribeControlEvents(control)
        AddHandler DirectCast(control, CheckBox).CheckedChanged, AddressOf CheckChangedInternal
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        MyBase.OnUnsubscribeControlEvents(control)
        RemoveHandler DirectCast(control, CheckBox).CheckedChanged, AddressOf CheckChangedInternal
    End Sub

#End Region

End Class
