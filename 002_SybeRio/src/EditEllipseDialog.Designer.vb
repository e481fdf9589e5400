<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditEllipseDialog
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
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RegionUnitLabel As System.Windows.Forms.Label
    Friend WithEvents WidthRiDouble As RiDouble
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents YLocationRiDouble As RiDouble
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XLocationRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents RegionUnitLabel2 As System.Windows.Forms.Label
    Friend WithEvents HeightRiDouble As RiDouble
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GeometryDistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ApplyToAllEllipsesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDependencyReference As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDependencyType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkUseDependency As System.Windows.Forms.CheckBox
End Class
