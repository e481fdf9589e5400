Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Column for NumericUpDownCell. Limits are whole numbers, while DecimalPlaces still controls the
''' editor's precision.
''' </summary>
Public Class NumericUpDownColumn : Inherits DataGridViewColumn

    Private mMaximum As Integer
    Private mMinimum As Integer
    Private mDecimalPlaces As Integer

    Public Sub New()

        MyBase.New(New NumericUpDownCell)
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell

        Get

            Return MyBase.CellTemplate
        End Get
        Set(ByVal Value As DataGridViewCell)

            If Not (Value Is Nothing) AndAlso Not GetType(NumericUpDownCell).IsAssignableFrom(Value.GetType) Then

                Throw New InvalidCastException("Must be a NumericUpDownCell")
            End If
            MyBase.CellTemplate = Value
        End Set
    End Property

    Public Property Maximum() As Integer

        Get

            Return mMaximum
        End Get
        Set(ByVal Value As Integer)

            mMaximum = Value
        End Set
    End Property

    Public Property Minimum() As Integer

        Get

            Return mMinimum
        End Get
        Set(ByVal Value As Integer)

            mMinimum = Value
        End Set
    End Property

    Public Property DecimalPlaces() As Integer

        Get

            Return mDecimalPlaces
        End Get
        Set(ByVal Value As Integer)

            mDecimalPlaces = Value
        End Set
    End Property

End Class

Public Class NumericUpDownCell : Inherits DataGridViewTextBoxCell


    ''' <summary>
    ''' Minimum and Maximum are set before Value, because NumericUpDown.Value throws
    ''' ArgumentOutOfRangeException outside that range. The cell value must lie within the column's
    ''' limits.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)

        Dim editingControl As NumericUpDownEditingControl
        Dim col As NumericUpDownColumn

        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' Mono's text box cell puts its own plain text box in the grid in that call; the cell is
        ' then edited as text.
        editingControl = TryCast(Me.DataGridView.EditingControl, NumericUpDownEditingControl)
        If editingControl Is Nothing Then Return
        col = DirectCast(Me.OwningColumn, NumericUpDownColumn)
        editingControl.Minimum = New Decimal(col.Minimum)
        editingControl.Maximum = New Decimal(col.Maximum)
        editingControl.DecimalPlaces = col.DecimalPlaces
        ' The cell displays the same number of places as the editor; "N2" shows 1234.5 as
        ' "1,234.50".
        Me.Style.Format = "N" & col.DecimalPlaces
        If Not IsDBNull(Me.Value) Then editingControl.Value = CDec(Me.Value)
    End Sub

    Public Overrides ReadOnly Property EditType() As System.Type
        Get

            Return GetType(NumericUpDownEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get

            ' Decimal, matching the type of NumericUpDown.Value.
            Return GetType(Decimal)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get

            Return 0
        End Get
    End Property

End Class

Friend Class NumericUpDownEditingControl : Inherits NumericUpDown : Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()

        MyBase.New()
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue

        Get
            ' This property returns the formatted version of the VALUE property of the class.

            Return Me.Value.ToString("N" & DecimalPlaces)
        End Get
        Set(ByVal value As Object)
            ' This method should parse the formatted value and set the VALUE property.
            ' The formatted value might simply set the text of the base class, but here
            ' the numeric value set as text must be converted back to its Decimal value.
            ' This will handle the formatting and general interpretation required to be sure
            ' that the VALUE property is synced with the data type/format of the text displayed.

            If TypeOf value Is Decimal Then
                ' Only Decimal values are applied; a value of any other type leaves the editor
                ' unchanged.
                Me.Value = Decimal.Parse(value)
            End If

        End Set
    End Property

    ''' <summary>
    ''' With 3 decimal places, 2.5 becomes "2.500"; group separators follow the culture.
    ''' </summary>
    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Value.ToString("N" & DecimalPlaces)
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
        Me.BackColor = dataGridViewCellStyle.BackColor
        If dataGridViewCellStyle.Alignment = DataGridViewContentAlignment.BottomRight Or dataGridViewCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Or dataGridViewCellStyle.Alignment = DataGridViewContentAlignment.TopRight Then
            Me.TextAlign = HorizontalAlignment.Right
            ' Else: the default text alignment is Left, works for the other alignment choices
        End If
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            'This property is used by the hosting DataGridView to set or retrieve the row context for this editing control. To avoid error checking in the property procedures, store the value in a module-level Integer variable. You'll need the row index later when setting the cell value.

            Return rowIndexNum
        End Get
        Set(ByVal Value As Integer)

            rowIndexNum = Value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the NumericUpDown handle the arrow and navigation keys; all other keys go to the grid.

        Select Case key And Keys.KeyCode
            ' Modifiers are masked off by Keys.KeyCode, and the grid's own preference in
            ' dataGridViewWantsInputKey is not consulted.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done in this case.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get

            ' Value changes never make the grid move or resize the editor.
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            ' The simplest possible implementation for an override that must keep track
            ' of its owning DataGridView.
            Return dataGridViewControl
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            ' The simplest possible implementation for an override that must keep track
            ' of its owning DataGridView.
            dataGridViewControl = value
        End Set
    End Property

    ''' <summary>
    ''' Set by OnValueChanged; the grid reads this flag and resets it through this setter.
    ''' </summary>
    Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal Value As Boolean)
            valueIsChanged = Value
        End Set
    End Property
    Public ReadOnly Property EditingPanelCursor() As Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell have changed.

        valueIsChanged = True
        ' Marking the cell dirty on every spin lets the grid commit the spinner value as its new
        ' cell value.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
