<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CameraSettingsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CameraSettingsDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CameraTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.DatabaseSerialNumberTextBox = New System.Windows.Forms.TextBox()
        Me.CameraSetTempRiDouble = New SybeRio.RiDouble()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DiscardedBottomRowsRiInt = New SybeRio.RiInt()
        Me.DiscardedLabel1 = New System.Windows.Forms.Label()
        Me.DiscardedLabel2 = New System.Windows.Forms.Label()
        Me.DiscardedLabel3 = New System.Windows.Forms.Label()
        Me.DiscardedLabel4 = New System.Windows.Forms.Label()
        Me.DiscardedTopRowsRiInt = New SybeRio.RiInt()
        Me.DiscardedLeftColsRiInt = New SybeRio.RiInt()
        Me.DiscardedRightColsRiInt = New SybeRio.RiInt()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PMSystem_MasterDataSet = New TelriLor.PMSystem_MasterDataSet()
        Me.FilterNDBindingSource = New System.Windows.Forms.BindingSource()
        Me.FilterNDDataGridView = New System.Windows.Forms.DataGridView()
        Me.FilterBindingSource = New System.Windows.Forms.BindingSource()
        Me.FilterDataGridView = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CameraSerialNumberTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MaximumExposureRiDouble = New SybeRio.RiDouble()
        Me.SaturationLevelRiDouble = New SybeRio.RiDouble()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PercentHotPixelsLimitRiDouble = New SybeRio.RiDouble()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.WarnonerrorCheckBox = New System.Windows.Forms.CheckBox()
        Me.WarnonMissingCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowTriggerInCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowTriggerOutCheckBox = New System.Windows.Forms.CheckBox()
        Me.FilterIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterTypeValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterTypeDescriptColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterInstalledDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.XShiftDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YShiftDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MagnificationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NDFilterIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NDDescriptDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NDInstalledDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NDTransmissionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NDXShiftDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NDYShiftDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpectrometerComboBox = New System.Windows.Forms.ComboBox()
        Me.SpectrometerInstallLabel = New System.Windows.Forms.Label()
        Me.SpectrometerGroupBox = New System.Windows.Forms.GroupBox()
        Me.SpectrometerInstallComboBox = New System.Windows.Forms.ComboBox()
        Me.SpectrometerTypeLabel = New System.Windows.Forms.Label()
        Me.ConfigureButton = New System.Windows.Forms.Button()
        Me.SoftwareFocusControlCapableCheckBox = New System.Windows.Forms.CheckBox()
        Me.btnUploadLensData = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PMSystem_MasterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterNDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterNDDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpectrometerGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 0, 0)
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
        'CameraTypeComboBox
        '
        Me.CameraTypeComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.CameraTypeComboBox, "CameraTypeComboBox")
        Me.CameraTypeComboBox.Name = "CameraTypeComboBox"
        '
        'DatabaseSerialNumberTextBox
        '
        resources.ApplyResources(Me.DatabaseSerialNumberTextBox, "DatabaseSerialNumberTextBox")
        Me.DatabaseSerialNumberTextBox.Name = "DatabaseSerialNumberTextBox"
        '
        'CameraSetTempRiDouble
        '
        resources.ApplyResources(Me.CameraSetTempRiDouble, "CameraSetTempRiDouble")
        Me.CameraSetTempRiDouble.Name = "CameraSetTempRiDouble"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'DiscardedBottomRowsRiInt
        '
        resources.ApplyResources(Me.DiscardedBottomRowsRiInt, "DiscardedBottomRowsRiInt")
        Me.DiscardedBottomRowsRiInt.Name = "DiscardedBottomRowsRiInt"
        '
        'DiscardedLabel1
        '
        resources.ApplyResources(Me.DiscardedLabel1, "DiscardedLabel1")
        Me.DiscardedLabel1.Name = "DiscardedLabel1"
        '
        'DiscardedLabel2
        '
        resources.ApplyResources(Me.DiscardedLabel2, "DiscardedLabel2")
        Me.DiscardedLabel2.Name = "DiscardedLabel2"
        '
        'DiscardedLabel3
        '
        resources.ApplyResources(Me.DiscardedLabel3, "DiscardedLabel3")
        Me.DiscardedLabel3.Name = "DiscardedLabel3"
        '
        'DiscardedLabel4
        '
        resources.ApplyResources(Me.DiscardedLabel4, "DiscardedLabel4")
        Me.DiscardedLabel4.Name = "DiscardedLabel4"
        '
        'DiscardedTopRowsRiInt
        '
        resources.ApplyResources(Me.DiscardedTopRowsRiInt, "DiscardedTopRowsRiInt")
        Me.DiscardedTopRowsRiInt.Name = "DiscardedTopRowsRiInt"
        '
        'DiscardedLeftColsRiInt
        '
        resources.ApplyResources(Me.DiscardedLeftColsRiInt, "DiscardedLeftColsRiInt")
        Me.DiscardedLeftColsRiInt.Name = "DiscardedLeftColsRiInt"
        '
        'DiscardedRightColsRiInt
        '
        resources.ApplyResources(Me.DiscardedRightColsRiInt, "DiscardedRightColsRiInt")
        Me.DiscardedRightColsRiInt.Name = "DiscardedRightColsRiInt"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'FilterNDBindingSource
        '
        '
        'FilterNDDataGridView
        '
        Me.FilterNDDataGridView.AllowUserToAddRows = False
        Me.FilterNDDataGridView.AllowUserToDeleteRows = False
        Me.FilterNDDataGridView.AllowUserToResizeRows = False
        Me.FilterNDDataGridView.AutoGenerateColumns = False
        Me.FilterNDDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FilterNDDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NDFilterIDDataGridViewTextBoxColumn, Me.NDDescriptDataGridViewTextBoxColumn, Me.NDInstalledDataGridViewCheckBoxColumn, Me.NDTransmissionDataGridViewTextBoxColumn, Me.NDXShiftDataGridViewTextBoxColumn, Me.NDYShiftDataGridViewTextBoxColumn})
        resources.ApplyResources(Me.FilterNDDataGridView, "FilterNDDataGridView")
        Me.FilterNDDataGridView.MultiSelect = False
        Me.FilterNDDataGridView.Name = "FilterNDDataGridView"
        Me.FilterNDDataGridView.RowHeadersVisible = False
        Me.TableLayoutPanel1.SetRowSpan(Me.FilterNDDataGridView, 3)
        Me.FilterNDDataGridView.ShowCellToolTips = False
        Me.FilterNDDataGridView.ShowRowErrors = False
        Me.FilterNDDataGridView.VirtualMode = True
        '
        'FilterBindingSource
        '
        '
        'FilterDataGridView
        '
        Me.FilterDataGridView.AllowUserToAddRows = False
        Me.FilterDataGridView.AllowUserToDeleteRows = False
        Me.FilterDataGridView.AllowUserToResizeRows = False
        Me.FilterDataGridView.AutoGenerateColumns = False
        Me.FilterDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FilterDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilterIDDataGridViewTextBoxColumn, Me.FilterTypeValueColumn, Me.FilterTypeDescriptColumn, Me.FilterInstalledDataGridViewCheckBoxColumn, Me.XShiftDataGridViewTextBoxColumn, Me.YShiftDataGridViewTextBoxColumn, Me.MagnificationDataGridViewTextBoxColumn})
        resources.ApplyResources(Me.FilterDataGridView, "FilterDataGridView")
        Me.FilterDataGridView.MultiSelect = False
        Me.FilterDataGridView.Name = "FilterDataGridView"
        Me.FilterDataGridView.RowHeadersVisible = False
        Me.TableLayoutPanel1.SetRowSpan(Me.FilterDataGridView, 3)
        Me.FilterDataGridView.ShowCellToolTips = False
        Me.FilterDataGridView.ShowRowErrors = False
        Me.FilterDataGridView.VirtualMode = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'CameraSerialNumberTextBox
        '
        resources.ApplyResources(Me.CameraSerialNumberTextBox, "CameraSerialNumberTextBox")
        Me.CameraSerialNumberTextBox.Name = "CameraSerialNumberTextBox"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'MaximumExposureRiDouble
        '
        resources.ApplyResources(Me.MaximumExposureRiDouble, "MaximumExposureRiDouble")
        Me.MaximumExposureRiDouble.Name = "MaximumExposureRiDouble"
        '
        'SaturationLevelRiDouble
        '
        resources.ApplyResources(Me.SaturationLevelRiDouble, "SaturationLevelRiDouble")
        Me.SaturationLevelRiDouble.Name = "SaturationLevelRiDouble"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'PercentHotPixelsLimitRiDouble
        '
        resources.ApplyResources(Me.PercentHotPixelsLimitRiDouble, "PercentHotPixelsLimitRiDouble")
        Me.PercentHotPixelsLimitRiDouble.Name = "PercentHotPixelsLimitRiDouble"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'WarnonerrorCheckBox
        '
        resources.ApplyResources(Me.WarnonerrorCheckBox, "WarnonerrorCheckBox")
        Me.WarnonerrorCheckBox.Name = "WarnonerrorCheckBox"
        Me.WarnonerrorCheckBox.UseVisualStyleBackColor = True
        '
        'WarnonMissingCheckBox
        '
        resources.ApplyResources(Me.WarnonMissingCheckBox, "WarnonMissingCheckBox")
        Me.WarnonMissingCheckBox.Name = "WarnonMissingCheckBox"
        Me.WarnonMissingCheckBox.UseVisualStyleBackColor = True
        '
        'ShowTriggerInCheckBox
        '
        resources.ApplyResources(Me.ShowTriggerInCheckBox, "ShowTriggerInCheckBox")
        Me.ShowTriggerInCheckBox.Name = "ShowTriggerInCheckBox"
        Me.ShowTriggerInCheckBox.UseVisualStyleBackColor = True
        '
        'ShowTriggerOutCheckBox
        '
        resources.ApplyResources(Me.ShowTriggerOutCheckBox, "ShowTriggerOutCheckBox")
        Me.ShowTriggerOutCheckBox.Name = "ShowTriggerOutCheckBox"
        Me.ShowTriggerOutCheckBox.UseVisualStyleBackColor = True
        '
        'FilterIDDataGridViewTextBoxColumn
        '
        Me.FilterIDDataGridViewTextBoxColumn.DataPropertyName = "FilterID"
        resources.ApplyResources(Me.FilterIDDataGridViewTextBoxColumn, "FilterIDDataGridViewTextBoxColumn")
        Me.FilterIDDataGridViewTextBoxColumn.Name = "FilterIDDataGridViewTextBoxColumn"
        '
        'FilterTypeValueColumn
        '
        Me.FilterTypeValueColumn.DataPropertyName = "FilterTypeValue"
        resources.ApplyResources(Me.FilterTypeValueColumn, "FilterTypeValueColumn")
        Me.FilterTypeValueColumn.Name = "FilterTypeValueColumn"
        '
        'FilterTypeDescriptColumn
        '
        Me.FilterTypeDescriptColumn.DataPropertyName = "FilterTypeDescript"
        resources.ApplyResources(Me.FilterTypeDescriptColumn, "FilterTypeDescriptColumn")
        Me.FilterTypeDescriptColumn.Name = "FilterTypeDescriptColumn"
        Me.FilterTypeDescriptColumn.ToolTipText = resources.GetString("FilterTypeDescriptColumn.ToolTipText")
        '
        'FilterInstalledDataGridViewCheckBoxColumn
        '
        Me.FilterInstalledDataGridViewCheckBoxColumn.FalseValue = "0"
        Me.FilterInstalledDataGridViewCheckBoxColumn.IndeterminateValue = "0"
        resources.ApplyResources(Me.FilterInstalledDataGridViewCheckBoxColumn, "FilterInstalledDataGridViewCheckBoxColumn")
        Me.FilterInstalledDataGridViewCheckBoxColumn.Name = "FilterInstalledDataGridViewCheckBoxColumn"
        Me.FilterInstalledDataGridViewCheckBoxColumn.TrueValue = "1"
        '
        'XShiftDataGridViewTextBoxColumn
        '
        Me.XShiftDataGridViewTextBoxColumn.DataPropertyName = "XShift"
        resources.ApplyResources(Me.XShiftDataGridViewTextBoxColumn, "XShiftDataGridViewTextBoxColumn")
        Me.XShiftDataGridViewTextBoxColumn.Name = "XShiftDataGridViewTextBoxColumn"
        '
        'YShiftDataGridViewTextBoxColumn
        '
        Me.YShiftDataGridViewTextBoxColumn.DataPropertyName = "YShift"
        resources.ApplyResources(Me.YShiftDataGridViewTextBoxColumn, "YShiftDataGridViewTextBoxColumn")
        Me.YShiftDataGridViewTextBoxColumn.Name = "YShiftDataGridViewTextBoxColumn"
        '
        'MagnificationDataGridViewTextBoxColumn
        '
        Me.MagnificationDataGridViewTextBoxColumn.DataPropertyName = "Magnification"
        resources.ApplyResources(Me.MagnificationDataGridViewTextBoxColumn, "MagnificationDataGridViewTextBoxColumn")
        Me.MagnificationDataGridViewTextBoxColumn.Name = "MagnificationDataGridViewTextBoxColumn"
        '
        'NDFilterIDDataGridViewTextBoxColumn
        '
        Me.NDFilterIDDataGridViewTextBoxColumn.DataPropertyName = "FilterID"
        resources.ApplyResources(Me.NDFilterIDDataGridViewTextBoxColumn, "NDFilterIDDataGridViewTextBoxColumn")
        Me.NDFilterIDDataGridViewTextBoxColumn.Name = "NDFilterIDDataGridViewTextBoxColumn"
        '
        'NDDescriptDataGridViewTextBoxColumn
        '
        Me.NDDescriptDataGridViewTextBoxColumn.DataPropertyName = "FilterDescript"
        resources.ApplyResources(Me.NDDescriptDataGridViewTextBoxColumn, "NDDescriptDataGridViewTextBoxColumn")
        Me.NDDescriptDataGridViewTextBoxColumn.Name = "NDDescriptDataGridViewTextBoxColumn"
        Me.NDDescriptDataGridViewTextBoxColumn.ToolTipText = resources.GetString("NDDescriptDataGridViewTextBoxColumn.ToolTipText")
        '
        'NDInstalledDataGridViewCheckBoxColumn
        '
        Me.NDInstalledDataGridViewCheckBoxColumn.FalseValue = "0"
        Me.NDInstalledDataGridViewCheckBoxColumn.IndeterminateValue = "0"
        resources.ApplyResources(Me.NDInstalledDataGridViewCheckBoxColumn, "NDInstalledDataGridViewCheckBoxColumn")
        Me.NDInstalledDataGridViewCheckBoxColumn.Name = "NDInstalledDataGridViewCheckBoxColumn"
        Me.NDInstalledDataGridViewCheckBoxColumn.TrueValue = "1"
        '
        'NDTransmissionDataGridViewTextBoxColumn
        '
        Me.NDTransmissionDataGridViewTextBoxColumn.DataPropertyName = "Transmission"
        resources.ApplyResources(Me.NDTransmissionDataGridViewTextBoxColumn, "NDTransmissionDataGridViewTextBoxColumn")
        Me.NDTransmissionDataGridViewTextBoxColumn.Name = "NDTransmissionDataGridViewTextBoxColumn"
        '
        'NDXShiftDataGridViewTextBoxColumn
        '
        Me.NDXShiftDataGridViewTextBoxColumn.DataPropertyName = "XShift"
        resources.ApplyResources(Me.NDXShiftDataGridViewTextBoxColumn, "NDXShiftDataGridViewTextBoxColumn")
        Me.NDXShiftDataGridViewTextBoxColumn.Name = "NDXShiftDataGridViewTextBoxColumn"
        '
        'NDYShiftDataGridViewTextBoxColumn
        '
        Me.NDYShiftDataGridViewTextBoxColumn.DataPropertyName = "YShift"
        resources.ApplyResources(Me.NDYShiftDataGridViewTextBoxColumn, "NDYShiftDataGridViewTextBoxColumn")
        Me.NDYShiftDataGridViewTextBoxColumn.Name = "NDYShiftDataGridViewTextBoxColumn"
        '
        'SpectrometerComboBox
        '
        Me.SpectrometerComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.SpectrometerComboBox, "SpectrometerComboBox")
        Me.SpectrometerComboBox.Name = "SpectrometerComboBox"
        '
        'SpectrometerInstallLabel
        '
        resources.ApplyResources(Me.SpectrometerInstallLabel, "SpectrometerInstallLabel")
        Me.SpectrometerInstallLabel.Name = "SpectrometerInstallLabel"
        '
        'SpectrometerGroupBox
        '
        Me.SpectrometerGroupBox.Controls.Add(Me.SpectrometerInstallComboBox)
        Me.SpectrometerGroupBox.Controls.Add(Me.SpectrometerTypeLabel)
        Me.SpectrometerGroupBox.Controls.Add(Me.SpectrometerComboBox)
        Me.SpectrometerGroupBox.Controls.Add(Me.SpectrometerInstallLabel)
        resources.ApplyResources(Me.SpectrometerGroupBox, "SpectrometerGroupBox")
        Me.SpectrometerGroupBox.Name = "SpectrometerGroupBox"
        Me.SpectrometerGroupBox.TabStop = False
        '
        'SpectrometerInstallComboBox
        '
        Me.SpectrometerInstallComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.SpectrometerInstallComboBox, "SpectrometerInstallComboBox")
        Me.SpectrometerInstallComboBox.Name = "SpectrometerInstallComboBox"
        '
        'SpectrometerTypeLabel
        '
        resources.ApplyResources(Me.SpectrometerTypeLabel, "SpectrometerTypeLabel")
        Me.SpectrometerTypeLabel.Name = "SpectrometerTypeLabel"
        '
        'ConfigureButton
        '
        resources.ApplyResources(Me.ConfigureButton, "ConfigureButton")
        Me.ConfigureButton.Name = "ConfigureButton"
        Me.ConfigureButton.UseVisualStyleBackColor = True
        '
        'SoftwareFocusControlCapableCheckBox
        '
        resources.ApplyResources(Me.SoftwareFocusControlCapableCheckBox, "SoftwareFocusControlCapableCheckBox")
        Me.SoftwareFocusControlCapableCheckBox.Name = "SoftwareFocusControlCapableCheckBox"
        Me.SoftwareFocusControlCapableCheckBox.UseVisualStyleBackColor = True
        '
        'btnUploadLensData
        '
        resources.ApplyResources(Me.btnUploadLensData, "btnUploadLensData")
        Me.btnUploadLensData.Name = "btnUploadLensData"
        Me.btnUploadLensData.UseVisualStyleBackColor = True
        '
        'CameraSettingsDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.btnUploadLensData)
        Me.Controls.Add(Me.SoftwareFocusControlCapableCheckBox)
        Me.Controls.Add(Me.ConfigureButton)
        Me.Controls.Add(Me.SpectrometerGroupBox)
        Me.Controls.Add(Me.ShowTriggerOutCheckBox)
        Me.Controls.Add(Me.ShowTriggerInCheckBox)
        Me.Controls.Add(Me.PercentHotPixelsLimitRiDouble)
        Me.Controls.Add(Me.SaturationLevelRiDouble)
        Me.Controls.Add(Me.MaximumExposureRiDouble)
        Me.Controls.Add(Me.CameraSerialNumberTextBox)
        Me.Controls.Add(Me.FilterDataGridView)
        Me.Controls.Add(Me.DiscardedRightColsRiInt)
        Me.Controls.Add(Me.DiscardedLeftColsRiInt)
        Me.Controls.Add(Me.DiscardedTopRowsRiInt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CameraSetTempRiDouble)
        Me.Controls.Add(Me.DiscardedBottomRowsRiInt)
        Me.Controls.Add(Me.CameraTypeComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.WarnonerrorCheckBox)
        Me.Controls.Add(Me.WarnonMissingCheckBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DiscardedLabel4)
        Me.Controls.Add(Me.DiscardedLabel3)
        Me.Controls.Add(Me.FilterNDDataGridView)
        Me.Controls.Add(Me.DiscardedLabel2)
        Me.Controls.Add(Me.DiscardedLabel1)
        Me.Controls.Add(Me.DatabaseSerialNumberTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "CameraSettingsDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PMSystem_MasterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterNDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterNDDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpectrometerGroupBox.ResumeLayout(False)
        Me.SpectrometerGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents OK_Button As System.Windows.Forms.Button
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents CameraTypeComboBox As System.Windows.Forms.ComboBox
    Private WithEvents DatabaseSerialNumberTextBox As System.Windows.Forms.TextBox
    Private WithEvents CameraSetTempRiDouble As SybeRio.RiDouble
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents DiscardedBottomRowsRiInt As SybeRio.RiInt
    Private WithEvents DiscardedLabel1 As System.Windows.Forms.Label
    Private WithEvents DiscardedLabel2 As System.Windows.Forms.Label
    Private WithEvents DiscardedLabel3 As System.Windows.Forms.Label
    Private WithEvents DiscardedLabel4 As System.Windows.Forms.Label
    Private WithEvents DiscardedTopRowsRiInt As SybeRio.RiInt
    Private WithEvents DiscardedLeftColsRiInt As SybeRio.RiInt
    Private WithEvents DiscardedRightColsRiInt As SybeRio.RiInt
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents PMSystem_MasterDataSet As PMSystem_MasterDataSet
    Private WithEvents FilterNDBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents FilterNDDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents FilterBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents FilterDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents CameraSerialNumberTextBox As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents MaximumExposureRiDouble As SybeRio.RiDouble
    Private WithEvents SaturationLevelRiDouble As SybeRio.RiDouble
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents PercentHotPixelsLimitRiDouble As SybeRio.RiDouble
    Private WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents WarnonerrorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WarnonMissingCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents ShowTriggerInCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents ShowTriggerOutCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FilterIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterTypeValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterTypeDescriptColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterInstalledDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents XShiftDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YShiftDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MagnificationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NDFilterIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NDDescriptDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NDInstalledDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NDTransmissionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NDXShiftDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NDYShiftDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents SpectrometerComboBox As System.Windows.Forms.ComboBox
    Private WithEvents SpectrometerInstallLabel As System.Windows.Forms.Label
    Friend WithEvents SpectrometerGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents SpectrometerInstallComboBox As System.Windows.Forms.ComboBox
    Private WithEvents SpectrometerTypeLabel As System.Windows.Forms.Label
    Private WithEvents ConfigureButton As System.Windows.Forms.Button

    Private WithEvents SoftwareFocusControlCapableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents btnUploadLensData As System.Windows.Forms.Button
End Class
