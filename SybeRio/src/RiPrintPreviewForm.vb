' Shows a print preview of the PrintDocument built by a FormPrinting object and lets the user
' zoom, move between pages, print, or run page setup again. Most toolbar buttons only write text
' into the zoom combo box. Its TextChanged handler is the one place that turns that text into a
' zoom factor, a whole-page fit or a two-page layout. Page setup sends the chosen settings back
' into FormPrinting, rebuilds its document and binds the preview to the new one.
Imports System.Drawing.Printing

Friend Class RiPrintPreviewForm
    ''' <summary>
    ''' Zoom steps in descending order. The zoom buttons depend on this order and only move to a
    ''' neighbouring entry.
    ''' </summary>
    Private ZoomFactors As Single() = New Single() {5, 2, 1.5F, 1, 0.75F, 0.5F, 0.25F, 0.1F}
    Private mPrintDocument As PrintDocument
    Private mFormPrinting As FormPrinting
    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub
    Private Sub PageSetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripButton.Click
        ' The dialog starts from the document's current defaults, so pressing OK without changes
        ' keeps the current layout.
        PageSetupDialog1.PageSettings = mPrintDocument.DefaultPageSettings
        If PageSetupDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            mPrintDocument.DefaultPageSettings = PageSetupDialog1.PageSettings
            mFormPrinting.PageMargins = PageSetupDialog1.PageSettings.Margins
            If PageSetupDialog1.PageSettings.Landscape Then
                mFormPrinting.Orientation = FormPrinting.OrientationENum.Lanscape
            Else
                mFormPrinting.Orientation = FormPrinting.OrientationENum.Portrait
            End If
            mFormPrinting.PaperSize = PageSetupDialog1.PageSettings.PaperSize

            ' The settings copied above only take effect once FormPrinting rebuilds its document.
            ' The new PrintDocument replaces the field, and the preview is rebound and invalidated
            ' so it draws the new pages rather than the old ones.
            mFormPrinting.GeneratePrintDocument()
            mPrintDocument = mFormPrinting.PrintDocument

            Me.PrintPreviewControl1.Document = mPrintDocument
            Me.PrintPreviewControl1.InvalidatePreview()
        End If
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        mPrintDocument.Print()
    End Sub

    Private Sub SinglePageToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SinglePageToolStripButton.Click
        Me.PrintPreviewControl1.Rows = 1
        Me.PrintPreviewControl1.Columns = 1
        ' Setting the combo text runs ZoomToolStripComboBox_TextChanged, which turns the
        ' whole-page string into AutoZoom.
        Me.ZoomToolStripComboBox.Text = My.Resources.WholePageString
    End Sub

    Private Sub ZoomToolStripComboBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripComboBox.TextChanged
        ' Both "150" and "150%" become "150" here, which gives a factor of 1.5. Appending %
        ' changes the text and re-enters this handler with "150%", which sets the same zoom.
        Dim cleanText As String = Me.ZoomToolStripComboBox.Text.TrimEnd("%"c)
        If IsNumeric(cleanText) Then
            Me.ZoomToolStripComboBox.Text = cleanText + "%"
        End If
        cleanText = cleanText.TrimEnd("%"c) 'just in case if there are two %%

        If IsNumeric(cleanText) Then
            Dim zoomFactor As Single
            zoomFactor = CType(cleanText, Single) / 100.0F
            ' A zero entry is ignored, so the control keeps its previous zoom.
            If zoomFactor <> 0 Then
                Me.PrintPreviewControl1.Zoom = zoomFactor
            End If
        ElseIf (cleanText = My.Resources.WholePageString) Then
            Me.PrintPreviewControl1.AutoZoom = True
        ElseIf (cleanText = My.Resources.TwoPagesString) Then
            Me.PrintPreviewControl1.Rows = 1
            Me.PrintPreviewControl1.Columns = 2
            Me.PrintPreviewControl1.AutoZoom = True
        End If
    End Sub

    Private Sub MultiPagesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiPagesToolStripButton.Click
        Me.PrintPreviewControl1.Rows = 2
        Me.PrintPreviewControl1.Columns = 2
        Me.ZoomToolStripComboBox.Text = My.Resources.WholePageString
    End Sub

    Private Sub ZoomInToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInToolStripButton.Click
        ' Picks the entry just before the first one that does not exceed the current zoom. At zoom
        ' 1 the match is index 3, so 150 is written. At 5 or more it stays at 500. Below 0.1
        ' nothing matches and the zoom is left unchanged.
        For index As Integer = 1 To ZoomFactors.GetUpperBound(0)
            If PrintPreviewControl1.Zoom >= ZoomFactors(index) Then
                ZoomToolStripComboBox.Text = CStr(ZoomFactors(index - 1) * 100.0F)
                Exit For
            End If
        Next
    End Sub

    Private Sub ZoomOutToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutToolStripButton.Click
        ' Works like zoom in but scans from the small end. At zoom 1, index 3 matches and 75 is
        ' written. At 0.1 it stays at 10. Above 5 nothing matches.
        For index As Integer = ZoomFactors.GetUpperBound(0) - 1 To 0 Step -1
            If PrintPreviewControl1.Zoom <= ZoomFactors(index) Then
                ZoomToolStripComboBox.Text = CStr(ZoomFactors(index + 1) * 100.0F)
                Exit For
            End If
        Next
    End Sub

    Private Sub RiPrintPreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ZoomToolStripComboBox.Text = My.Resources.WholePageString
    End Sub

    Private Sub PrintDialogToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintDialogToolStripButton.Click
        Me.Close()
        ' The preview closes first, then FormPrinting shows its own print dialog.
        Me.mFormPrinting.PrintDialog()
    End Sub

    Public Sub New(ByRef FormPrinting As FormPrinting)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mFormPrinting = FormPrinting
        ' The preview starts with the document FormPrinting holds now. Page setup replaces it
        ' later.
        Me.mPrintDocument = FormPrinting.PrintDocument
        Me.PrintPreviewControl1.Document = mPrintDocument

    End Sub

    Private Sub MoveNextToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveNextToolStripButton.Click
        Me.PageToolStripRiNumericUpDown.Value += 1
    End Sub

    Private Sub MovePreviousToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovePreviousToolStripButton.Click
        ' Stopping at 1 keeps the zero-based StartPage from going negative.
        If Me.PageToolStripRiNumericUpDown.Value <> 1 Then
            Me.PageToolStripRiNumericUpDown.Value -= 1
        End If

    End Sub

    Private Sub ToolStripRiNumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageToolStripRiNumericUpDown.ValueChanged
        PrintPreviewControl1.StartPage = CInt(PageToolStripRiNumericUpDown.Value - 1)
        ' The box counts from one and StartPage from zero. Writing StartPage back makes any change
        ' the control makes to the requested page show up in the box.
        PageToolStripRiNumericUpDown.Value = PrintPreviewControl1.StartPage + 1
    End Sub
End Class
