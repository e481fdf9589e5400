Option Compare Binary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LABReferenceDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LABReferenceDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LVRiDouble = New RiDouble(Me.components)
        Me.CxRiDouble = New RiDouble(Me.components)
        Me.CyRiDouble = New RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'LVRiDouble
        '
        Me.LVRiDouble.AllowInvalidValues = False
        Me.LVRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LVRiDouble, "LVRiDouble")
        Me.LVRiDouble.Maximum = 1.7976931348623157E+308R
        Me.LVRiDouble.Minimum = 0R
        Me.LVRiDouble.Name = "LVRiDouble"
        Me.LVRiDouble.NoCommaSeparators = False
        Me.LVRiDouble.TimerEnabled = False
        Me.LVRiDouble.TimerInterval = 5000
        Me.LVRiDouble.Value = 0R
        '
        'CxRiDouble
        '
        Me.CxRiDouble.AllowInvalidValues = False
        Me.CxRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.CxRiDouble, "CxRiDouble")
        Me.CxRiDouble.Maximum = 0.8R
        Me.CxRiDouble.Minimum = 0R
        Me.CxRiDouble.Name = "CxRiDouble"
        Me.CxRiDouble.NoCommaSeparators = False
        Me.CxRiDouble.TimerEnabled = False
        Me.CxRiDouble.TimerInterval = 5000
        Me.CxRiDouble.Value = 0R
        '
        'CyRiDouble
        '
        Me.CyRiDouble.AllowInvalidValues = False
        Me.CyRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.CyRiDouble, "CyRiDouble")
        Me.CyRiDouble.Maximum = 0.9R
        Me.CyRiDouble.Minimum = 0R
        Me.CyRiDouble.Name = "CyRiDouble"
        Me.CyRiDouble.NoCommaSeparators = False
        Me.CyRiDouble.TimerEnabled = False
        Me.CyRiDouble.TimerInterval = 5000
        Me.CyRiDouble.Value = 0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'LABReferenceDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CyRiDouble)
        Me.Controls.Add(Me.CxRiDouble)
        Me.Controls.Add(Me.LVRiDouble)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LABReferenceDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LVRiDouble As RiDouble
    Friend WithEvents CxRiDouble As RiDouble
    Friend WithEvents CyRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
