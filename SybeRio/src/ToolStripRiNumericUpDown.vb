' Hosts a standard NumericUpDown as an item for tool strips and status strips. The shared
' CreateControl factory supplies the control to the base constructor. Properties are forwarded to
' that control through NumericUpDownControl. The control's ValueChanged is wired and unwired in
' the subscribe overrides and re-raised as this item's own event.
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

<ToolStripItemDesignerAvailability( _
    ToolStripItemDesignerAvailability.ToolStrip Or _
    ToolStripItemDesignerAvailability.StatusStrip)> _
Public Class ToolStripRiNumericUpDown
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Carries the inner NumericUpDown as sender, not this tool strip item, because
    ''' ValueChangedInternal forwards the original sender.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Shared Function CreateControl() As Control
        Return New NumericUpDown
    End Function

    Private Sub ValueChangedInternal(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ValueChanged(sender, e)
    End Sub

    Public Sub New()
        MyBase.New(CreateControl())
        ' Turning AutoSize off keeps the size assigned to the item instead of sizing it from the
        ' hosted control.
        MyBase.AutoSize = False
    End Sub

    Public Property DecimalPlaces() As Integer
        Get
            Return NumericUpDownControl.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            NumericUpDownControl.DecimalPlaces = value
        End Set
    End Property


    Public Property Increment() As Decimal
        Get
            Return NumericUpDownControl.Increment
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Increment = value
        End Set
    End Property


    Public Property Maximum() As Decimal
        Get
            Return NumericUpDownControl.Maximum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Maximum = value
        End Set
    End Property


    Public Property Minimum() As Decimal
        Get
            Return NumericUpDownControl.Minimum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Minimum = value
        End Set
    End Property


    Public Property TextAlign() As HorizontalAlignment
        Get
            Return NumericUpDownControl.TextAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            NumericUpDownControl.TextAlign = value
        End Set
    End Property


    Public Property Value() As Decimal
        Get
            Return NumericUpDownControl.Value
        End Get
        Set(ByVal value As Decimal)
            ' Clamped before assignment because NumericUpDown.Value rejects out-of-range values
            ' with an exception. With range 0–10, assigning 15 stores 10.
            If value < Minimum Then value = Minimum
            If value > Maximum Then value = Maximum
            NumericUpDownControl.Value = value
        End Set
    End Property

    Public ReadOnly Property NumericUpDownControl() As NumericUpDown
        Get
            ' The cast holds because the hosted control is the NumericUpDown created by
            ' CreateControl.
            Return CType(Control, NumericUpDown)
        End Get

    End Property

    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        MyBase.OnSubscribeControlEvents(control)

        ' Attached alongside the base class's event wiring so that ValueChanged follows the host's
        ' subscription lifecycle.
        AddHandler NumericUpDownControl.ValueChanged, AddressOf ValueChangedInternal

    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        MyBase.OnUnsubscribeControlEvents(control)

        ' Mirrors the subscription above, so the handler is removed when the host unwires the
        ' control.
        RemoveHandler NumericUpDownControl.ValueChanged, AddressOf ValueChangedInternal

    End Sub

    ''' <summary>
    ''' Forwards to the inner control, so the menu opens from clicks on the NumericUpDown itself.
    ''' </summary>
    Public Property ContextMenuStrip() As ContextMenuStrip
        Get
            Return NumericUpDownControl.ContextMenuStrip
        End Get
        Set(ByVal value As ContextMenuStrip)
            NumericUpDownControl.ContextMenuStrip = value
        End Set
    End Property

End Class
