Option Explicit On
Option Strict On


Imports System.Windows.Forms

Namespace UserControls
''' <summary>
''' Grid that pastes comma-separated clipboard data from the current cell onward, skipping read-only
''' and button cells. It reports the filled area and draws 1-based row numbers.
''' </summary>
Public Class RiDataGridView
    Inherits DataGridView

    Public Delegate Sub OnPasteEventHandler(ByVal sender As Object, ByVal e As RiDataGridViewEventArgs)

    Public Event OnPasteComplete As OnPasteEventHandler

    Private mAllowPasteDataFromClipBoard As Boolean

    ''' <summary>
    ''' Pasting happens on Ctrl+V key up, and only when AllowPasteDataFromClipboard is True; the
    ''' flag starts False.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)

        MyBase.OnKeyUp(e)


        ' check if control + v was pressed
        If Not (e.Control And e.KeyCode = Keys.V) Then
            Exit Sub
        ElseIf Not Me.mAllowPasteDataFromClipBoard Then
            Exit Sub
        End If

        ' get the object from the clipboard
        Dim lClipboard As IDataObject = Clipboard.GetDataObject()
        ' Only the CommaSeparatedValue format is used; plain text on the clipboard pastes nothing.
        If Not lClipboard.GetDataPresent(DataFormats.CommaSeparatedValue) Then

            Exit Sub

        End If

        ' get the current cell
        Dim current_cell As DataGridViewCell = Me.CurrentCell
        If current_cell Is Nothing Then
            Exit Sub
        End If
        Dim clipboard_data As Object = lClipboard.GetData(DataFormats.CommaSeparatedValue)
        Dim row_index As Integer
        ' Mins start at Integer.MaxValue and maxes at Integer.MinValue, so the first written cell
        ' sets all four.
        Dim min_row As Integer = Integer.MaxValue, min_col As Integer = Integer.MaxValue
        Dim max_row As Integer = Integer.MinValue, max_col As Integer = Integer.MinValue

        ' check if object is a stream
        If TypeOf clipboard_data Is System.IO.Stream Then

            Dim StreamReader As New System.IO.StreamReader(CType(lClipboard.GetData(DataFormats.CommaSeparatedValue), IO.Stream))
            ' read data in csv format
            Dim line As String
            Dim line_splits() As String

            Dim col_index As Integer
            While StreamReader.Peek > 0

                line = StreamReader.ReadLine
                ' Fields are split on every comma; quotes are not interpreted.
                line_splits = line.Split(","c)

                ' if there are too many lines in the clipboard
                If row_index > Me.RowCount - current_cell.RowIndex - 1 Then

                    Exit While

                End If
                ' break each line into the individual cell values
                For col_index = 0 To line_splits.GetUpperBound(0)
                    ' check if there are too many values in the line for the number of columns

                    If row_index + current_cell.RowIndex <= Me.RowCount AndAlso col_index + current_cell.ColumnIndex < Me.ColumnCount = True Then
                        ' check if the cell is readonly and skip it if it is
                        If Me.Rows(row_index + current_cell.RowIndex).Cells(col_index + current_cell.ColumnIndex).ReadOnly = True Then

                            Continue For
                        End If
                        ' if buttoncell in grid then don't "paste"
                        If TypeOf Me.Rows(row_index + current_cell.RowIndex).Cells(col_index + current_cell.ColumnIndex) Is DataGridViewButtonCell Then

                            Continue For

                        End If
                        ' things ok, assign the values
                        Me.Rows(row_index + current_cell.RowIndex).Cells(col_index + current_cell.ColumnIndex).Value = line_splits.GetValue(col_index)
                        ' keep track of size of selection
                        min_row = Math.Min(min_row, row_index + current_cell.RowIndex)
                        ' Rows are written in increasing order, so the latest row written is also
                        ' the highest.
                        max_row = row_index + current_cell.RowIndex
                        min_col = Math.Min(min_col, col_index + current_cell.ColumnIndex)
                        max_col = Math.Max(max_col, col_index + current_cell.ColumnIndex)

                    Else

                        ' if there was a value in the clipboard for a non existent row/col then disregard
                    End If

                Next col_index

                ' increment counter
                row_index = row_index + 1

            End While

        ElseIf TypeOf clipboard_data Is String Then

            Try

                ' Rows are split on CR-LF or a lone carriage return; trailing line breaks are dropped.
                Dim rvals() As String = CStr(clipboard_data).TrimEnd(ControlChars.Cr, ControlChars.Lf).Split(New String() {ControlChars.CrLf, ControlChars.Cr}, StringSplitOptions.None)

                For r As Integer = 0 To rvals.Length - 1

                    Dim cells() As String = rvals(r).Split(","c)

                    For c As Integer = 0 To cells.Length - 1
                        ' check if cell is readonly - if it is then don't paste data
                        If r + current_cell.RowIndex < Me.RowCount AndAlso c + current_cell.ColumnIndex < Me.ColumnCount = True Then
                            ' check if the cell is readonly and skip it if it is
                            If Me.Rows(r + current_cell.RowIndex).Cells(c + current_cell.ColumnIndex).ReadOnly = True Then

                                Continue For
                            End If
                            ' if buttoncell in grid then don't "paste"
                            If TypeOf Me.Rows(r + current_cell.RowIndex).Cells(c + current_cell.ColumnIndex) Is DataGridViewButtonCell Then

                                Continue For

                            End If
                            ' things ok, assign the values
                            Me.Rows(r + current_cell.RowIndex).Cells(c + current_cell.ColumnIndex).Value = cells(c)

                            ' keep track of size of selection
                            min_row = Math.Min(min_row, r + current_cell.RowIndex)
                            max_row = r + current_cell.RowIndex
                            min_col = Math.Min(min_col, c + current_cell.ColumnIndex)
                            max_col = Math.Max(max_col, c + current_cell.ColumnIndex)


                        End If

                    Next c
                Next r

                ' catch any errors if they arise
            Catch ex As Exception

            End Try
        End If
        ' min_row still at its start value means no cell got a value, so no event is raised.
        If min_row <> Integer.MaxValue Then

            ' Points hold (column, row); pasting 2 rows by 3 columns at row 4, column 1 gives
            ' (1,4) and (3,5).
            Dim upper_left As Point = New Point(min_col, min_row)
            Dim lower_right As Point = New Point(max_col, max_row)
            Dim argv As RiDataGridViewEventArgs

            argv = New RiDataGridViewEventArgs(upper_left, lower_right)
            RaiseEvent OnPasteComplete(Me, argv)

        End If
    End Sub

    ' Catch invalid operations like sorting with no data
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Try
            MyBase.OnPaint(e)

        Catch ex As Exception

            Me.Invalidate()

        End Try
    End Sub

    Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)

        MyBase.OnRowPostPaint(e)
        Using b As New SolidBrush(Me.RowHeadersDefaultCellStyle.ForeColor)

            ' Draw the row number on the RowPostPaint event handler
            e.Graphics.DrawString(CStr(e.RowIndex + 1), Me.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + 4)
        End Using
    End Sub

    Public Property AllowPasteDataFromClipboard() As Boolean
        Get

            Return mAllowPasteDataFromClipBoard
        End Get
        Set(ByVal Value As Boolean)

            mAllowPasteDataFromClipBoard = Value
        End Set
    End Property

End Class

''' <summary>
''' Both points are grid indexes as (column, row): start is the upper-left corner and end is the
''' lower-right corner of the pasted area.
''' </summary>
Public Class RiDataGridViewEventArgs : Inherits EventArgs

    Public Property pasteStartPoint As Point
    Public Property pasteEndPoint As Point

    Public Sub New(ByVal paste_start_point As Point, ByVal paste_end_point As Point)

        Me.pasteStartPoint = paste_start_point
        Me.pasteEndPoint = paste_end_point
    End Sub
End Class
End Namespace
