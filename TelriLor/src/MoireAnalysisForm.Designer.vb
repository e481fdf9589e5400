<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoireAnalysisForm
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
        Me.MoireTestCtl1 = New SybeRio.MoireTestCtl()
        Me.SuspendLayout()
        '
        'MoireTestCtl1
        '
        Me.MoireTestCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoireTestCtl1.Name = "MoireTestCtl1"
        '
        'MoireAnalysisForm
        '
        Me.ClientSize = New System.Drawing.Size(1116, 923)
        Me.Controls.Add(Me.MoireTestCtl1)
        Me.Name = "MoireAnalysisForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MoireTestCtl1 As SybeRio.MoireTestCtl
End Class
