' Provides a grid text cell whose editor is a text box that accepts only numbers within a column's
' range and decimal places. When editing starts, the cell copies Minimum, Maximum, DecimalPlaces
' and NoCommaSeparators from its owning column into the editor, then sets NBrValue, which formats
' the text. The editor snapshots its text and selection on entry and on each key down, and
' OnTextChanged restores that snapshot when an edit breaks the rules. Pressing Return or leaving
' the editor clamps the value to the range and reformats it.
Option Explicit On
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class NumericCell
    Inherits DataGridViewTextBoxCell


    ''' <summary>
    ''' The editor is configured only when the grid's current editing control is a
    ''' NumericEditingControl; otherwise the method returns after the base call.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As _
            System.Windows.Forms.DataGridViewCellStyle)

        Dim editingControl As NumericEditingControl
        Dim numericColumn As NumericColumn

        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' Mono's text box cell puts its own plain text box in the grid in that call; the cell is
        ' then edited as text.
        editingControl = TryCast(Me.DataGridView.EditingControl, NumericEditingControl)
        If editingControl Is Nothing Then Return
        numericColumn = DirectCast(Me.OwningColumn, NumericColumn)
        editingControl.Minimum = numericColumn.Minimum
        editingControl.Maximum = numericColumn.Maximum
        editingControl.DecimalPlaces = numericColumn.DecimalPlaces
        editingControl.NoCommaSeparators = numericColumn.NoCommaSeparators
        ' A missing value is written back to the cell as 0, so the editor starts from zero.
        If Me.Value Is Nothing Then Me.Value = 0
        ' Me.Value goes through GetValue, which has already turned DBNull into Decimal 0, so
        ' DBNull never reaches CDec here.
        Dim val As Double = CDec(Me.Value)
        editingControl.NBrValue = val
    End Sub

    ''' <summary>
    ''' Maps DBNull to Decimal 0, so bound rows with null fields display and edit as zero.
    ''' </summary>
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object

        If TypeOf MyBase.GetValue(rowIndex) Is DBNull Then

            Return CDec(0)
        Else

            Return MyBase.GetValue(rowIndex)
        End If
    End Function

    Public Overrides ReadOnly Property EditType() As System.Type
        Get

            Return GetType(NumericEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get

            Return GetType(Double)
        End Get
    End Property


    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get

            Return 0
        End Get
    End Property

End Class

Friend Class NumericEditingControl : Inherits DataGridViewTextBoxEditingControl : Implements INotifyPropertyChanged

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer
    ''' <summary>
    ''' With these defaults negative input is rejected until a column sets a lower Minimum.
    ''' </summary>
    Private mMaximum As Double = Double.MaxValue
    Private mMinimum As Double = 0
    Private mDecimalPlaces As Integer = 4
    Private isEntering As Boolean = False
    Private isEditing As Boolean = False
    ''' <summary>
    ''' The snapshot taken on entry and on each key down; OnTextChanged puts it back when an edit is
    ''' rejected.
    ''' </summary>
    Private savedText As String
    Private savedSelStart As Integer
    Private savedSelLength As Integer
    Private mNoCommaSeparators As Boolean = False

    Public Property Maximum() As Double

        Get

            Return mMaximum
        End Get
        Set(ByVal Value As Double)

            mMaximum = Value
        End Set
    End Property

    Public Property Minimum() As Double

        Get

            Return mMinimum
        End Get
        Set(ByVal Value As Double)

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

    ''' <summary>
    ''' The getter replaces non-numeric text with a formatted zero, such as "0.0000" with 4 places,
    ''' and that change raises TextChanged again.
    ''' </summary>
    Public Property NBrValue() As Double

        Get
            If Not IsNumeric(Me.Text) Then

                Me.Text = FormatNumber(0, DecimalPlaces)
            End If
            Return CDbl(Me.Text)
        End Get
        Set(ByVal value As Double)
            Dim returnValue As Double
            Dim oldValueString As String

            ' If the old text cannot be converted, CDbl throws before the text is replaced, and
            ' the caught exception leaves the text as it was.
            Try
                oldValueString = Me.Text
                If oldValueString = "" Then
                    oldValueString = "0"
                End If
                Dim oldValue As Double = CDbl(oldValueString)
                If NoCommaSeparators Then
                    Me.Text = FormatNumber(value, DecimalPlaces, , , TriState.False)
                Else
                    Me.Text = FormatNumber(value, DecimalPlaces)
                End If
                returnValue = CDbl(Me.Text)
                ' The comparison uses the value after formatting, so 1.23456 with 4 places is
                ' compared as 1.2346.
                If (oldValue <> returnValue) AndAlso Not (Me.Parent Is Nothing) AndAlso Me.Parent.Created Then

                    ValueEnteringFinished()
                End If

            Catch e As Exception

            End Try
        End Set
    End Property

    Public Property NoCommaSeparators() As Boolean

        Get

            Return mNoCommaSeparators
        End Get
        Set(ByVal Value As Boolean)

            mNoCommaSeparators = Value
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric text is saved as a formatted zero, so a restore never brings invalid text back.
    ''' </summary>
    Protected Sub SaveTextInfo()

        savedText = Me.Text
        If Not IsNumeric(Me.Text) Then

            savedText = FormatNumber(0, DecimalPlaces)
        End If
        savedSelStart = Me.SelectionStart
        savedSelLength = Me.SelectionLength
    End Sub

    Protected Sub RestoreTextInfo()

        Me.Text = savedText
        Me.SelectionStart = savedSelStart
        Me.SelectionLength = savedSelLength
    End Sub

    ''' <summary>
    ''' Clearing isEntering here means a later mouse click places the caret instead of selecting
    ''' all.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)

        isEntering = False
        SaveTextInfo()
        ' With no decimal places the period key is dropped; Return commits the value and is
        ' suppressed so it does not reach the text.
        If e.KeyCode = Keys.OemPeriod And DecimalPlaces = 0 Then

            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Return Then

            ValueEnteringFinished()
            e.SuppressKeyPress = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' Return can also arrive through OnKeyDown, so the commit may run twice; the second run
    ''' reformats already formatted text to the same result.
    ''' </summary>
    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)

        If e.KeyCode = Keys.Return Then

            ValueEnteringFinished()
        End If
        MyBase.OnPreviewKeyDown(e)
    End Sub

    ''' <summary>
    ''' isEntering makes the first mouse click after entry keep the whole text selected.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)

        MyBase.OnEnter(e)
        Me.SelectAll()
        SaveTextInfo()
        isEntering = True
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)

        MyBase.OnMouseDown(e)
        If isEntering Then

            Me.SelectAll()
            isEntering = False
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

        Dim invalid As Boolean = False
        ' Partial entries such as "", "-", "+", the separator or "-" followed by the separator are
        ' accepted so the user can start typing a number.
        If Me.Text <> String.Empty AndAlso Me.Text <> "-" AndAlso Me.Text <> "+" AndAlso Me.Text <> My.Application.Culture.NumberFormat.NumberDecimalSeparator AndAlso Me.Text <> ("-" & My.Application.Culture.NumberFormat.NumberDecimalSeparator) Then

            ' The text is numeric at this point, so reading NBrValue does not rewrite it.
            If Not IsNumeric(Me.Text) OrElse NBrValue > Maximum OrElse NBrValue < Minimum Then

                invalid = True
            End If
        End If
        If invalid Then

            RestoreTextInfo()
        End If
        ' Counts digits after the separator: with 2 places, "1.234" gives 5 - 1 - 1 = 3, which is
        ' more than 2, so the snapshot is restored.
        If Me.Text.IndexOf(My.Application.Culture.NumberFormat.NumberDecimalSeparator) >= 0 Then

            If (Me.Text.Length - Me.Text.IndexOf(My.Application.Culture.NumberFormat.NumberDecimalSeparator) - 1) > DecimalPlaces Then

                RestoreTextInfo()
            End If
        End If
        isEditing = True

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Text"))
        MyBase.OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' Setting Text here runs OnTextChanged again on the clamped, formatted value.
    ''' </summary>
    Private Sub ValueEnteringFinished()

        If NoCommaSeparators Then
            Me.Text = FormatNumber(Validate(Me.Text), DecimalPlaces, , , TriState.False)
        Else
            Me.Text = FormatNumber(Validate(Me.Text), DecimalPlaces)
        End If
        If isEditing Then

            isEditing = False

        End If
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)

        ValueEnteringFinished()
        MyBase.OnValidating(e)
    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Non-numeric text counts as 0 before clamping; with range 0 to 100, "150" gives 100 and "-5"
    ''' gives 0. Maximum is applied first, so if Minimum exceeds Maximum the result is Minimum.
    ''' </summary>
    Public Function Validate(ByVal text As String) As Double

        Dim invalid As Boolean = False
        Dim value As Double
        If Not IsNumeric(text) Then

            value = 0
        Else
            value = CDbl(text)
        End If
        If value > Maximum Then

            value = Maximum
        End If
        If value < Minimum Then

            value = Minimum
        End If
        Return value
    End Function
End Class
