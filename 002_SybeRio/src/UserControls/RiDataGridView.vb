Imports SybeRio.SybeRio

Namespace UserControls
''' <summary>
''' Grid that raises OnPasteComplete on a Ctrl+V key-up and calls DrawRowNumbers after each row
''' paints.
''' </summary>
Public Class RiDataGridView
    Inherits DataGridView


    ''' <summary>
    ''' Handler of the OnPaste Complete Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="RiDataGridViewEventArgs"></param>
    Public Delegate Sub OnPasteEventHandler(ByVal sender As RiDataGridView, _
                                            ByVal RiDataGridViewEventArgs As RiDataGridViewEventArgs)

    ''' <summary>
    ''' Define OnPaste Complete Event
    ''' </summary>
    Public Event OnPasteComplete As OnPasteEventHandler

    Private mAllowPasteDataFromClipBoard As Boolean

    ''' <summary>
    ''' Monitor the KeyUp event
    ''' Fire PasteEvent After Ctrl+V shortcut is applied
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)

        Dim paste_starting_point As Point
        Dim paste_region_end_point As Point

        ' With no selected cells nothing is raised.
        If (Me.SelectedCells.Count > 0) Then

            Dim ctrl_key_detected As Boolean = (Control.ModifierKeys = Keys.Control) Or (Control.ModifierKeys = Keys.ControlKey)
            Dim shift_key_detected As Boolean = (Control.ModifierKeys = Keys.Shift) Or (Control.ModifierKeys = Keys.ShiftKey)

            ' Raised only when the released key is V with e.Control set, while ModifierKeys at
            ' key-up is exactly Ctrl and not exactly Shift.
            If (ctrl_key_detected AndAlso Not (shift_key_detected)) Then

                'check for ctrl + v after key up
                If e.KeyValue = Keys.V AndAlso e.Control Then

                    'find the selected pasted data region
                    paste_starting_point = DirectCast( _
                                        Me.SelectedCells(0).Tag, Point)

                    paste_region_end_point = DirectCast( _
                                Me.SelectedCells(Me.SelectedCells.Count - 1).Tag, Point)

                    RaiseEvent OnPasteComplete(Me, New RiDataGridViewEventArgs( _
                                               paste_starting_point, paste_region_end_point))
                End If

            End If

        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

    End Sub

    Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)

        ' Runs after the base row painting, so DrawRowNumbers draws over it.
        DrawRowNumbers(e)

    End Sub

    Public Property AllowPasteDataFromClipboard() As Boolean
        Get
            Return mAllowPasteDataFromClipBoard
        End Get
        Set(ByVal value As Boolean)
            mAllowPasteDataFromClipBoard = value
        End Set
    End Property

End Class
End Namespace
