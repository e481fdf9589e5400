Imports System.Windows.Forms.DataGridView

' Implements NumericUpDown control
' to be hosted in a DataGridView
''' <summary>
''' DataGridView editing control based on NumericUpDown. Its interface members return fixed values
''' rather than the control's state.
''' </summary>
Class NumericUpDownEditingControl
    ' NumericUpDown control used for DataGridView.
    Inherits NumericUpDown
    Implements System.Windows.Forms.IDataGridViewEditingControl

    ' DataGridView that hosts this control
    Private dataGridViewControl As DataGridView

    ' Stores whether the value has been changed or not
    Private valueIsChanged As Boolean
    ' Stores the index num of the row
    Private rowIndexNum As Integer

    Public Property EditingControlFormattedValue() As System.Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' Always 5, whatever Value holds; assignments are dropped.
            Return 5
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue

        ' The same fixed 5 for every error context.
        Return 5
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl

    End Sub

    Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property
    ''' <summary>
    ''' Claims every key, so the grid leaves navigation keys to the control while editing.
    ''' </summary>
    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        Return True
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub

    ''' <summary>
    ''' Asks the grid to reposition the control after each value change.
    ''' </summary>
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return True
        End Get
    End Property

    Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            ' Always Nothing; the assigned grid is kept only for internal use.
            Return Nothing
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            ' Always True; assignments are dropped.
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Nothing
        End Get
    End Property

    ' Handle the valueChanged event of the NumericUpDown control.
    Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)

        ' Record the change, tell the grid the cell is dirty and raise ValueChanged.
        valueIsChanged = True
        If dataGridViewControl IsNot Nothing Then
            dataGridViewControl.NotifyCurrentCellDirty(True)
        End If
        MyBase.OnValueChanged(eventargs)

    End Sub 'ValueChanged

End Class
