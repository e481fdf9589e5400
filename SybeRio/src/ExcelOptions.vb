Imports System.Windows.Forms

''' <summary>
''' Dialog for choosing the starting cell and optional columns of a spreadsheet export. Column and
''' Row read back what the OK handler stored.
''' </summary>
Public Class ExcelOptions

    Private mColumn As Integer
    Private mRow As Integer
    Private mSelectedColumns As String
    Private mColumnNames As String()

    Public ReadOnly Property Column As Integer
        Get
            Return mColumn
        End Get
    End Property

    Public ReadOnly Property Row As Integer
        Get
            Return mRow
        End Get
    End Property

    Public ReadOnly Property SelectedColumns As String
        Get
            Return mSelectedColumns
        End Get
    End Property

    Public WriteOnly Property ColumnNames As String()
        Set(value As String())
            mColumnNames = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the starting cell (the column letter as its 1-based number, e.g. "D" is 4) and one
    ''' "1" or "0" a column box for SelectedColumns, then closes the dialog with OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        mColumn = Me.ColumnComboBox.Items.IndexOf(Me.ColumnComboBox.Text) + 1
        mRow = Me.RowRiInt.Value
        mSelectedColumns = ""
        For Each Box As CheckBox In ColumnCheckBoxes()
            mSelectedColumns &= If(Box.Checked, "1", "0")
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The optional column boxes in the order they stand on the form: the left column top to
    ''' bottom, then the right column top to bottom, then CheckBox3 below it.
    ''' </summary>
    Private Function ColumnCheckBoxes() As CheckBox()
        Return New CheckBox() {CheckBox1, CheckBox2, CheckBox4, CheckBox5, CheckBox6, CheckBox11, CheckBox10, CheckBox9, CheckBox8, CheckBox7, CheckBox3}
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
            Me.Close()
    End Sub
    Private Sub SelectExcelCellForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Offers column labels 1 to 22, which are "A" through "V".
        For i = 1 To 22 Step 1
        Me.ColumnComboBox.Items.Add(Me.GetExcelColumnLabel(i))
        Next
        ' Each given column name labels one box, checked to start with; boxes beyond the names are
        ' hidden.
        If mColumnNames IsNot Nothing Then
            Dim Boxes As CheckBox() = ColumnCheckBoxes()
            For i = 0 To Boxes.Length - 1
                If i < mColumnNames.Length Then
                    Boxes(i).Text = mColumnNames(i)
                    Boxes(i).Checked = True
                Else
                    Boxes(i).Visible = False
                End If
            Next
        End If
    End Sub

    'Convert a 1-based column number to its corresponding Excel column letter.
    Private Function GetExcelColumnLabel(ByVal Column As Integer) As String
        Const FIRST_LETTER_ASCII As Integer = 65
        Const LETTERS_IN_ALPHABET As Integer = 26

        ' Column numbers are 1-based, so 0 or a negative number has no label.
        If (Column < 1) Then
            Throw New ArgumentOutOfRangeException(
                "ColumnNumber cannot be less than 1")
        End If

        Dim dividend As Integer = Column
        Dim columnName As String = String.Empty
        Dim modulo As Integer

        While (dividend > 0)
            ' Example: column 28 gives modulo 1 ("B"), then dividend 1 gives modulo 0 ("A"), so
            ' the label is "AB". Column 26 gives "Z".
            modulo = (dividend - 1) Mod LETTERS_IN_ALPHABET
            columnName =
                Chr(FIRST_LETTER_ASCII + modulo) & columnName
            ' dividend - modulo is always 26k + 1, so the division gives k + 1/26 and CInt rounds
            ' it down to k.
            dividend = CInt((dividend - modulo) / LETTERS_IN_ALPHABET)
        End While

        Return columnName
    End Function

End Class
