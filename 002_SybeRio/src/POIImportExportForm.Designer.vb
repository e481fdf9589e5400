<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class POIImportExportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CurrentPOIDBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImportPOIDBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenImportPOIDBButton As System.Windows.Forms.Button
    Friend WithEvents CurrentPOISetDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteCurrentPOISetButton As System.Windows.Forms.Button
    Friend WithEvents DeleteImportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents ExportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents ImportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents CurrentPOIDBLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentPOISetsLabel As System.Windows.Forms.Label
    Friend WithEvents ImportPOISetsLabel As System.Windows.Forms.Label
    Friend WithEvents ImportPOIDBLabel As System.Windows.Forms.Label
    Friend WithEvents OpenCurrentPOIDBButton As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportPOISetDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
