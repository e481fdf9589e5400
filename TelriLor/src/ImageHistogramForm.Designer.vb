<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageHistogramForm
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
        Me.ImageHistogramCtl1 = New SybeRio.ImageHistogramCtl()
        Me.SuspendLayout()
        '
        'ImageHistogramCtl1
        '
        Me.ImageHistogramCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageHistogramCtl1.Name = "ImageHistogramCtl1"
        '
        'ImageHistogramForm
        '
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.ImageHistogramCtl1)
        Me.Name = "ImageHistogramForm"
        Me.Text = "Image Histogram"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageHistogramCtl1 As SybeRio.ImageHistogramCtl
End Class
