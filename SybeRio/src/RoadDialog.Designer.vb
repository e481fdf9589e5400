<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoadDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoadDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UnitsLabel1 = New System.Windows.Forms.Label()
        Me.UnitsLabel2 = New System.Windows.Forms.Label()
        Me.UnitsLabel3 = New System.Windows.Forms.Label()
        Me.RightLineRiDouble = New Global.SybeRio.RiDouble(Me.components)
        Me.CenterLineRiDouble = New Global.SybeRio.RiDouble(Me.components)
        Me.LeftLineRiDouble = New Global.SybeRio.RiDouble(Me.components)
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
        'UnitsLabel1
        '
        resources.ApplyResources(Me.UnitsLabel1, "UnitsLabel1")
        Me.UnitsLabel1.Name = "UnitsLabel1"
        '
        'UnitsLabel2
        '
        resources.ApplyResources(Me.UnitsLabel2, "UnitsLabel2")
        Me.UnitsLabel2.Name = "UnitsLabel2"
        '
        'UnitsLabel3
        '
        resources.ApplyResources(Me.UnitsLabel3, "UnitsLabel3")
        Me.UnitsLabel3.Name = "UnitsLabel3"
        '
        'RightLineRiDouble
        '
        Me.RightLineRiDouble.AllowInvalidValues = False
        Me.RightLineRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.RightLineRiDouble, "RightLineRiDouble")
        Me.RightLineRiDouble.Maximum = 1.0E+30R
        Me.RightLineRiDouble.Minimum = -1.0E+30R
        Me.RightLineRiDouble.Name = "RightLineRiDouble"
        Me.RightLineRiDouble.NoCommaSeparators = False
        Me.RightLineRiDouble.TimerEnabled = False
        Me.RightLineRiDouble.TimerInterval = 5000
        Me.RightLineRiDouble.Value = 0.0R
        '
        'CenterLineRiDouble
        '
        Me.CenterLineRiDouble.AllowInvalidValues = False
        Me.CenterLineRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.CenterLineRiDouble, "CenterLineRiDouble")
        Me.CenterLineRiDouble.Maximum = 1.0E+30R
        Me.CenterLineRiDouble.Minimum = -1.0E+30R
        Me.CenterLineRiDouble.Name = "CenterLineRiDouble"
        Me.CenterLineRiDouble.NoCommaSeparators = False
        Me.CenterLineRiDouble.TimerEnabled = False
        Me.CenterLineRiDouble.TimerInterval = 5000
        Me.CenterLineRiDouble.Value = 0.0R
        '
        'LeftLineRiDouble
        '
        Me.LeftLineRiDouble.AllowInvalidValues = False
        Me.LeftLineRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LeftLineRiDouble, "LeftLineRiDouble")
        Me.LeftLineRiDouble.Maximum = 1.0E+30R
        Me.LeftLineRiDouble.Minimum = -1.0E+30R
        Me.LeftLineRiDouble.Name = "LeftLineRiDouble"
        Me.LeftLineRiDouble.NoCommaSeparators = False
        Me.LeftLineRiDouble.TimerEnabled = False
        Me.LeftLineRiDouble.TimerInterval = 5000
        Me.LeftLineRiDouble.Value = 0.0R
        '
        'RoadDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.UnitsLabel3)
        Me.Controls.Add(Me.UnitsLabel2)
        Me.Controls.Add(Me.UnitsLabel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RightLineRiDouble)
        Me.Controls.Add(Me.CenterLineRiDouble)
        Me.Controls.Add(Me.LeftLineRiDouble)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RoadDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LeftLineRiDouble As RiDouble
    Friend WithEvents CenterLineRiDouble As RiDouble
    Friend WithEvents RightLineRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel3 As System.Windows.Forms.Label

End Class
