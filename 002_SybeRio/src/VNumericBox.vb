Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Drawing.Design

Imports SybeRio.utilities

' Specialized column type for data entry controls for numeric values.
Public Class NumericColumn
    Inherits DataGridViewColumn
    Implements INotifyPropertyChanged

    ' Data members.

    Private mMaximum As Double
    Private mMinimum As Double
    Private mDecimalPlaces As Integer
    Private mNoCommaSeparators As Boolean

    ' Events.

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ' Returns a copy of this instance as an object, for cloning. Properties
    ' of this column are copied to the newly created object.
    Public Overrides Function Clone() As Object

        ' Fields are copied directly, bypassing the setters, so nothing is pushed to the
        ' clone's template cell or rows here.
        Dim c As NumericColumn = CType(MyBase.Clone(), NumericColumn)
        c.mMaximum = Maximum
        c.mMinimum = Minimum
        c.mDecimalPlaces = DecimalPlaces
        c.mNoCommaSeparators = NoCommaSeparators

        Return c
    End Function

    ' Gets or sets the template cell to clone for every cell in the column.
    ' The template must be a NumericCell.
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Only a cell whose exact type is NumericCell passes; Nothing and derived types
            ' both throw.
            If value Is Nothing OrElse _
                Not value.GetType() Is GetType(NumericCell) Then
                Throw New InvalidCastException _
                ("Value provided for CellTemplate must be of type " & _
                "NumericUpDownWinForm_CommaSeparators.NumericCell " & _
                "or derive from it.")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ' Gets or sets the maximum value for this column's numeric data entry
    ' controls. Setting this property updates the value of this property on
    ' the template cell and on the cells of the column.
    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Double)
            ' Assigning the current value does nothing, so cells changed on their own are not
            ' brought back in line by reassigning it.
            If mMaximum <> value Then
                mMaximum = value
                ' The CellTemplate setter admits only NumericCell, so this cast holds whenever
                ' a template is set.
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericCell).Maximum = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection _
                        = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        ' SharedRow reads the row without unsharing it; a shared cell changed
                        ' here changes every row that shares it.
                        Dim dataGridViewRow As DataGridViewRow _
                            = dataGridViewRows.SharedRow(rowIndex)
                        ' TryCast skips rows whose cell in this column is not a NumericCell
                        ' instead of throwing.
                        Dim dataGridViewCell As NumericCell _
                            = TryCast(dataGridViewRow.Cells(Me.Index), NumericCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.Maximum = value
                        End If
                    Next
                End If
            End If
        End Set
    End Property
    ' Gets or sets the minimum value for this column's numeric data entry
    ' controls. Setting this property updates the value of this property on
    ' the template cell and on the cells of the column.
    Public Property Minimum() As Double
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Double)
            ' Same propagation as Maximum: field, then template, then every row's cell. No
            ' check against Maximum, so Minimum may exceed it.
            If mMinimum <> value Then
                mMinimum = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericCell).Minimum = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection _
                        = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow _
                            = dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericCell _
                            = TryCast(dataGridViewRow.Cells(Me.Index), NumericCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.Minimum = value
                        End If
                    Next
                End If
            End If
        End Set
    End Property
    ' Gets or sets the value of the DecimalPlaces for this column's numeric 
    ' data entry controls. Setting this property updates the value of this 
    ' property on the template cell and on the cells of the column.
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            ' Same order as Maximum: field, template, then each row's cell; unchanged values
            ' return early.
            If mDecimalPlaces <> value Then
                mDecimalPlaces = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericCell).DecimalPlaces _
                        = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection _
                        = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow _
                            = dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericCell _
                            = TryCast(dataGridViewRow.Cells(Me.Index), NumericCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.DecimalPlaces = value
                        End If
                    Next
                End If
            End If
        End Set
    End Property

    ' Gets or sets the value of the NoCommaSeparators for this column's numeric 
    ' data entry controls. Setting this property updates the value of this 
    ' property on the template cell and on the cells of the column.
    Public Property NoCommaSeparators() As Boolean
        Get
            Return mNoCommaSeparators
        End Get
        Set(ByVal value As Boolean)
            ' Stored and propagated like the other limits; the editor, though, is always given
            ' True in InitializeEditingControl.
            If mNoCommaSeparators <> value Then
                mNoCommaSeparators = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericCell).NoCommaSeparators _
                        = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection _
                        = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow _
                            = dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericCell _
                            = TryCast(dataGridViewRow.Cells(Me.Index), NumericCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.NoCommaSeparators = value
                        End If
                    Next
                End If
            End If
        End Set
    End Property

End Class


Partial Public Class NumericCell
    Inherits DataGridViewTextBoxCell

    ' Sets up the editing control with the limits of this cell and its
    ' current value.
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal _
        initialFormattedValue As Object, ByVal dataGridViewCellStyle As _
        DataGridViewCellStyle)
        ' Set the value of the editing control to the current cell value.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, _
            dataGridViewCellStyle)
        ' EditType names NumericEditingControl, which the grid uses to create the editor, so
        ' the cast matches that type.
        Dim ctl As NumericEditingControl = _
            DirectCast(DataGridView.EditingControl, NumericEditingControl)

        ' Limits are copied at every edit start, since one editor instance may be reused for
        ' cells with other limits.
        ctl.Maximum = Maximum
        ctl.Minimum = Minimum
        ctl.DecimalPlaces = DecimalPlaces
        ' Always True, whatever this cell's NoCommaSeparators holds.
        ctl.NoCommaSeparators = True
        ' Nothing and DBNull both open an empty editor; a new row holds Nothing, see
        ' DefaultNewRowValue.
        If Me.Value Is Nothing OrElse IsDBNull(Me.Value) Then
            ctl.Text = Nothing
        Else
            ' Format "0." plus DecimalPlaces zeros, with no group separator: 1234.5 with
            ' DecimalPlaces 2 gives "1234.50". Uses the invariant culture's decimal separator.
            ctl.Text = CType(Me.Value, Double).ToString("0." & StrDup(Me.DecimalPlaces, "0"), NumberFormatInfo.InvariantInfo)
        End If

    End Sub

    ' Gets the value of the cell.
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
        Dim result As Object = Nothing
        result = MyBase.GetValue(rowIndex)

        Return result
    End Function

    ' Returns the type of the editing control that NumericCell uses.
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(NumericEditingControl)
        End Get
    End Property

    ' Returns the type of the cell's value.
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' The grid converts the parsed edit text to Double before storing it in the cell.
            Return GetType(Double)
        End Get
    End Property

    ' Returns the default value to be used when a new row is created.
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' Nothing rather than 0, so a new row shows and edits as empty.
            Return Nothing
        End Get
    End Property
End Class

Partial Class NumericEditingControl
    Inherits DataGridViewTextBoxEditingControl
    Implements INotifyPropertyChanged

    ' Data members.

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean
    Private rowIndexNum As Integer
    Private mMaximum As Double
    Private mMinimum As Double
    Private mDecimalPlaces As Integer
    ''' <summary>
    ''' isEntering is set on every preview key and cleared only in ValueEnteringFinished; while
    ''' False, OnKeyDown swallows Up and Down.
    ''' </summary>
    Private isEntering As Boolean
    Private isEditing As Boolean

    ''' <summary>
    ''' Snapshot written by SaveTextInfo and read by RestoreTextInfo; it holds the state from
    ''' before the latest key or after the latest enter or click.
    ''' </summary>
    Private savedText As String
    Private savedSelStart As Integer
    Private savedSelLength As Integer
    Private mNoCommaSeparators As Boolean

    ' Events.

    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
        ' No code here.
    End Sub

    ' Property setting to return the maximum value, as a Double.
    Public Property Maximum() As Double
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Double)
            ' No range check: Maximum may be set below Minimum, and the text is not
            ' re-checked.
            mMaximum = value
        End Set
    End Property
    ' Property setting to return the minimum value, as a Double.
    Public Property Minimum() As Double
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Double)
            mMinimum = value
        End Set
    End Property
    ' Property setting to return the decimal places value as an Integer.
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            ' Resizes the column only on a real change while a parent cell exists, so repeated
            ' set-up with the same value costs nothing.
            If Value <> mDecimalPlaces Then
                mDecimalPlaces = Value
                If Me.ParentCell IsNot Nothing Then
                    Me.DataGridView.AutoResizeColumn(Me.ParentCell.ColumnIndex)
                End If
            End If
        End Set
    End Property
    ' Property setting to return the NBrValue as a Double.
    Public Property NBrValue As Double
        Get
            ' Empty text gives 0; text that fails to parse also gives 0, since TryParse zeroes
            ' its output. Invariant culture with NumberStyles.Number: "1,234.5" gives 1234.5,
            ' commas read as group separators. No clamping to Minimum or Maximum.
            Dim returnValue As Double = 0.0R
            If Me.Text = "" Then
                returnValue = 0.0R
            Else
                Double.TryParse(Me.Text, NumberStyles.Number, NumberFormatInfo.InvariantInfo, returnValue)
            End If
            Return returnValue
        End Get
        Set(ByVal value As Double)
            ' Written in invariant form without grouping or rounding to DecimalPlaces: 1234.5
            ' becomes "1234.5".
            Me.Text = value.ToString(NumberFormatInfo.InvariantInfo)
        End Set
    End Property

    ' Gets or sets whether the editing control shows its value without
    ' comma separators.
    Public Property NoCommaSeparators() As Boolean
        Get
            Return Me.mNoCommaSeparators
        End Get
        Set(ByVal value As Boolean)
            Me.mNoCommaSeparators = value
        End Set
    End Property

    ' Saves the text and the selection of the editing control.
    Protected Sub SaveTextInfo()
        savedText = Me.Text

        savedSelStart = Me.SelectionStart
        savedSelLength = Me.SelectionLength
    End Sub

    ' Restores the saved text and selection of the editing control.
    Protected Sub RestoreTextInfo()
        ' Text is restored before the selection, because assigning Text resets the caret.
        Me.Text = savedText
        Me.SelectionStart = savedSelStart
        Me.SelectionLength = savedSelLength
    End Sub

    ' Suppress the up and down arrow keys unless a value is being entered.
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Snapshot is taken before the base handles the key, so RestoreTextInfo returns to the
        ' text as it was before this key.
        Me.isEditing = True
        SaveTextInfo()
        ' Up and Down are swallowed, and isEditing reset, only while isEntering is False.
        If (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up) _
            AndAlso (Not (Me.isEntering)) Then
            Me.isEditing = False
            e.Handled = True
        Else
            MyBase.OnKeyDown(e)
        End If

    End Sub

    ' Marks that the user is entering a value.
    Protected Overrides Sub OnPreviewKeyDown(ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        ' PreviewKeyDown comes before KeyDown for the same key, so the flag is already set
        ' when OnKeyDown reads it.
        Me.isEntering = True
        MyBase.OnPreviewKeyDown(e)
    End Sub

    ' Saves the text hosted by the editing control when the user clicks into
    ' the control to enter data.
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        ' Base first, so Enter handlers run before the snapshot is taken.
        MyBase.OnEnter(e)
        SaveTextInfo()
    End Sub

    ' Saves the text hosted by the editing control when the mouse is clicked.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Me.isEditing = True
        ' Snapshot after the base call, so it reflects any change made by MouseDown handlers.
        MyBase.OnMouseDown(e)
        SaveTextInfo()
    End Sub

    ' Raises TextChanged only while the control is hosted in a grid.
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' TextChanged handlers only run while a grid hosts the control; text set before
        ' attachment raises nothing.
        Dim dco As DataGridView = Me.EditingControlDataGridView
        If dco IsNot Nothing Then
            MyBase.OnTextChanged(e)
        End If
    End Sub

    ' Reset the edit states and save the entry text.
    Private Sub ValueEnteringFinished()
        ' Clears both flags, so Up and Down are swallowed again until the next key, and makes
        ' the current text the restore point.
        Me.isEntering = False
        Me.isEditing = False
        SaveTextInfo()
    End Sub

    ' Validates the control.
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)

    End Sub

    ' Parses the text of the editing control as a number; empty text
    ' counts as zero.
    Public Function Validate(ByVal text As String) As Double
        ' Unlike NBrValue, unparsable text throws FormatException here and too large a value
        ' throws OverflowException; only empty text becomes 0. Same invariant rules: "1,234.5"
        ' gives 1234.5.
        If text = "" Then text = "0"
        Dim uX As Double
        uX = Double.Parse(text, NumberStyles.Number, NumberFormatInfo.InvariantInfo)
        Return uX
    End Function

End Class

' Column that hosts NumericUpDownCell cells.
Public Class NumericUpDownColumn
    Inherits DataGridViewColumn

    ' Data members.

    Private mMaximum As Integer
    Private mMinimum As Integer
    Private mDecimalPlaces As Integer

    ' Override the CellTemplate property.
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is accepted here, unlike NumericColumn; the property setters then skip
            ' the template.
            If value IsNot Nothing AndAlso _
                Not GetType(NumericUpDownCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a NumericUpDownCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ' Cloning of the column.
    Public Overrides Function Clone() As Object
        ' Assigned through the properties, so each value that differs from the clone's current
        ' one also reaches its template cell.
        Dim c As NumericUpDownColumn = _
            CType(MyBase.Clone(), NumericUpDownColumn)
        c.Maximum = Maximum
        c.Minimum = Minimum
        c.DecimalPlaces = DecimalPlaces
        Return c
    End Function

    ' Maximum integer value that can appear in a numeric changerow
    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Integer)
            ' Same propagation as NumericColumn: field, template, then each shared row's cell;
            ' an unchanged value returns early.
            If mMaximum <> value Then
                mMaximum = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericUpDownCell).Maximum = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow = _
                            dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericUpDownCell = TryCast( _
                            dataGridViewRow.Cells(Me.Index), NumericUpDownCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.Maximum = value
                        End If
                    Next rowIndex
                End If
            End If
        End Set
    End Property

    ' Minimum integer value that can appear in a numeric changerow
    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Integer)
            If mMinimum <> value Then
                mMinimum = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericUpDownCell).Minimum = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericUpDownCell = TryCast( _
                            dataGridViewRow.Cells(Me.Index), NumericUpDownCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.Minimum = value
                        End If
                    Next rowIndex
                End If
            End If
        End Set
    End Property

    ' Define the number of decimail places the number will recognize
    Public Property DecimalPlaces() As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            If mDecimalPlaces <> value Then
                mDecimalPlaces = value
                If CellTemplate IsNot Nothing Then
                    DirectCast(CellTemplate, NumericUpDownCell).DecimalPlaces = value
                End If
                If Me.DataGridView IsNot Nothing Then
                    Dim dataGridViewRows As DataGridViewRowCollection = Me.DataGridView.Rows
                    For rowIndex As Integer = 0 To dataGridViewRows.Count - 1
                        Dim dataGridViewRow As DataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                        Dim dataGridViewCell As NumericUpDownCell = TryCast( _
                            dataGridViewRow.Cells(Me.Index), NumericUpDownCell)
                        If dataGridViewCell IsNot Nothing Then
                            dataGridViewCell.DecimalPlaces = value
                        End If
                    Next rowIndex
                End If
            End If
        End Set
    End Property

End Class

Partial Public Class NumericUpDownCell
    Inherits DataGridViewTextBoxCell

    ' Override the InitializeEditingControl() method on the inherited DataGridViewTextBoxCell class. 
    Public Overrides Sub InitializeEditingControl( _
        ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, _
        ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, _
            dataGridViewCellStyle)
        Dim ctl As NumericUpDownEditingControl = TryCast(DataGridView.EditingControl, NumericUpDownEditingControl)
        ' Limits reach the editor only when the cell style's Format is not Nothing; otherwise
        ' the editor keeps its earlier limits.
        If dataGridViewCellStyle.Format IsNot Nothing Then
            ctl.Maximum = Maximum
            ctl.Minimum = Minimum
            ctl.DecimalPlaces = DecimalPlaces
        End If
    End Sub

    ' Return the type of the editing contol that DataGridView hosts
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(NumericUpDownEditingControl)
        End Get
    End Property

    ' Return the type of the value that NumericUpDownCell contains
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Parsed edit text is converted to Integer before it is stored.
            Return GetType(Integer)
        End Get
    End Property

    ' Return default value to use when user enters a new row
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' Nothing rather than 0, so a new row starts empty.
            Return Nothing
        End Get
    End Property

End Class
