<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RiPrintPreviewForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RiPrintPreviewForm))
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.PrintDialogToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetupToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MovePreviousToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PageToolStripRiNumericUpDown = New SybeRio.ToolStripRiNumericUpDown()
        Me.MoveNextToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SinglePageToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MultiPagesToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomOutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomInToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewControl1
        '
        resources.ApplyResources(Me.PrintPreviewControl1, "PrintPreviewControl1")
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintDialogToolStripButton, Me.ToolStripSeparator4, Me.PrintToolStripButton, Me.ToolStripSeparator2, Me.PageSetupToolStripButton, Me.ToolStripSeparator3, Me.MovePreviousToolStripButton, Me.PageToolStripRiNumericUpDown, Me.MoveNextToolStripButton, Me.ToolStripSeparator5, Me.SinglePageToolStripButton, Me.MultiPagesToolStripButton, Me.ZoomOutToolStripButton, Me.ZoomInToolStripButton, Me.ZoomToolStripComboBox, Me.ToolStripSeparator1, Me.ToolStripButton1})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'PrintDialogToolStripButton
        '
        Me.PrintDialogToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.PrintDialogToolStripButton, "PrintDialogToolStripButton")
        Me.PrintDialogToolStripButton.Name = "PrintDialogToolStripButton"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PrintToolStripButton, "PrintToolStripButton")
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'PageSetupToolStripButton
        '
        Me.PageSetupToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PageSetupToolStripButton, "PageSetupToolStripButton")
        Me.PageSetupToolStripButton.Name = "PageSetupToolStripButton"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'MovePreviousToolStripButton
        '
        Me.MovePreviousToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MovePreviousToolStripButton, "MovePreviousToolStripButton")
        Me.MovePreviousToolStripButton.Name = "MovePreviousToolStripButton"
        '
        'PageToolStripRiNumericUpDown
        '
        resources.ApplyResources(Me.PageToolStripRiNumericUpDown, "PageToolStripRiNumericUpDown")
        Me.PageToolStripRiNumericUpDown.ContextMenuStrip = Nothing
        Me.PageToolStripRiNumericUpDown.DecimalPlaces = 0
        Me.PageToolStripRiNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PageToolStripRiNumericUpDown.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.PageToolStripRiNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PageToolStripRiNumericUpDown.Name = "PageToolStripRiNumericUpDown"
        Me.PageToolStripRiNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.PageToolStripRiNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MoveNextToolStripButton
        '
        Me.MoveNextToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MoveNextToolStripButton, "MoveNextToolStripButton")
        Me.MoveNextToolStripButton.Name = "MoveNextToolStripButton"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'SinglePageToolStripButton
        '
        Me.SinglePageToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.SinglePageToolStripButton, "SinglePageToolStripButton")
        Me.SinglePageToolStripButton.Name = "SinglePageToolStripButton"
        '
        'MultiPagesToolStripButton
        '
        Me.MultiPagesToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MultiPagesToolStripButton, "MultiPagesToolStripButton")
        Me.MultiPagesToolStripButton.Name = "MultiPagesToolStripButton"
        '
        'ZoomOutToolStripButton
        '
        Me.ZoomOutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ZoomOutToolStripButton, "ZoomOutToolStripButton")
        Me.ZoomOutToolStripButton.Name = "ZoomOutToolStripButton"
        '
        'ZoomInToolStripButton
        '
        Me.ZoomInToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ZoomInToolStripButton, "ZoomInToolStripButton")
        Me.ZoomInToolStripButton.Name = "ZoomInToolStripButton"
        '
        'ZoomToolStripComboBox
        '
        Me.ZoomToolStripComboBox.Items.AddRange(New Object() {resources.GetString("ZoomToolStripComboBox.Items"), resources.GetString("ZoomToolStripComboBox.Items1"), resources.GetString("ZoomToolStripComboBox.Items2"), resources.GetString("ZoomToolStripComboBox.Items3"), resources.GetString("ZoomToolStripComboBox.Items4"), resources.GetString("ZoomToolStripComboBox.Items5"), resources.GetString("ZoomToolStripComboBox.Items6"), resources.GetString("ZoomToolStripComboBox.Items7"), resources.GetString("ZoomToolStripComboBox.Items8"), resources.GetString("ZoomToolStripComboBox.Items9")})
        Me.ZoomToolStripComboBox.Name = "ZoomToolStripComboBox"
        resources.ApplyResources(Me.ZoomToolStripComboBox, "ZoomToolStripComboBox")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'RiPrintPreviewForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RiPrintPreviewForm"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PageSetupToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents ZoomInToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomOutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SinglePageToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MultiPagesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MovePreviousToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialogToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageToolStripRiNumericUpDown As SybeRio.ToolStripRiNumericUpDown
    Friend WithEvents MoveNextToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
End Class
