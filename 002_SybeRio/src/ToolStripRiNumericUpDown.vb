' Wraps a RiNumericUpDown as a ToolStrip or StatusStrip item. A Shared factory supplies the
' control to the base constructor. The wrapper properties pass straight through to it via
' NumericUpDownControl. The subscribe hooks turn the control's ValueChanged into this item's
' ValueChanged, with the item as sender. ContextMenuStrip is forwarded too, so a menu set on the
' item is attached to the spin box itself.
Imports System.Windows.Forms
Imports System.Windows.Forms.ToolStripControlHost
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing

<System.Windows.Forms.Design.ToolStripItemDesignerAvailability( _
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.ToolStrip Or _
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.StatusStrip)> _
Public Class ToolStripRiNumericUpDown
    Inherits ToolStripControlHost

    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        MyBase.New(CreateControl())
    End Sub

    Private Overloads Shared Function CreateControl() As Control
        Return New RiNumericUpDown
    End Function

    Private Sub ValueChangedInternal(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

#Region "Wrapper Properties"

    Public Overloads Property DecimalPlaces() As Integer
        Get
            Return NumericUpDownControl.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            NumericUpDownControl.DecimalPlaces = value
        End Set
    End Property

    Public Overloads Property Increment() As Decimal
        Get
            Return NumericUpDownControl.Increment
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Increment = value
        End Set
    End Property

    ''' <summary>
    ''' The range values are Decimal like Value, so a range of 0 to 0.5 with Increment 0.1 steps
    ''' exactly, with no binary rounding drift.
    ''' </summary>
    Public Overloads Property Maximum() As Decimal
        Get
            Return NumericUpDownControl.Maximum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Maximum = value
        End Set
    End Property

    Public Overloads Property Minimum() As Decimal
        Get
            Return NumericUpDownControl.Minimum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDownControl.Minimum = value
        End Set
    End Property

    Public Overloads Property TextAlign() As HorizontalAlignment
        Get
            Return NumericUpDownControl.TextAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            NumericUpDownControl.TextAlign = value
        End Set
    End Property

    Public Overloads Property Value() As Decimal
        Get
            Return NumericUpDownControl.Value
        End Get
        Set(ByVal value As Decimal)
            ' NumericUpDown rejects a Value outside Minimum..Maximum with
            ' ArgumentOutOfRangeException, so set the range before the value when configuring the
            ' item.
            NumericUpDownControl.Value = value
        End Set
    End Property

    Public ReadOnly Property NumericUpDownControl() As NumericUpDown
        Get
            ' Returns Nothing when the hosted control is not a RiNumericUpDown. In that case every
            ' wrapper and the ContextMenuStrip property throw NullReferenceException.
            Return TryCast(Me.Control, RiNumericUpDown)
        End Get
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' The base calls these hooks when a control is attached or detached, so the handler stays
    ''' paired with whichever control is hosted. Removing it on detach keeps a discarded control
    ''' from still raising this item's event.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        MyBase.OnSubscribeControlEvents(control)
        AddHandler DirectCast(control, NumericUpDown).ValueChanged, AddressOf ValueChangedInternal
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        MyBase.OnUnsubscribeControlEvents(control)
        RemoveHandler DirectCast(control, NumericUpDown).ValueChanged, AddressOf ValueChangedInternal
    End Sub

#End Region

#Region "Properties"

    Public Overloads Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip
        Get
            Return Me.NumericUpDownControl.ContextMenuStrip
        End Get
        Set(ByVal value As System.Windows.Forms.ContextMenuStrip)
            Me.NumericUpDownControl.ContextMenuStrip = value
        End Set
    End Property

#End Region

End Class
