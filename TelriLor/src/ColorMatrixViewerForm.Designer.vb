<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorMatrixViewerForm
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
        Me.components = New System.ComponentModel.Container()
        Me.NDFilterComboBox2 = New System.Windows.Forms.ComboBox()
        Me.X2RiDouble = New SybeRio.RiDouble(Me.components)
        Me.X1RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Y1RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Y2RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Z1RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Z2RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Z3RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Y3RiDouble = New SybeRio.RiDouble(Me.components)
        Me.X3RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NDFilterComboBox1 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DescriptLabel = New System.Windows.Forms.Label()
        Me.CalDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.ZLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NDFilterComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Z4RiDouble = New SybeRio.RiDouble(Me.components)
        Me.Y4RiDouble = New SybeRio.RiDouble(Me.components)
        Me.X4RiDouble = New SybeRio.RiDouble(Me.components)
        Me.SuspendLayout()
        '
        'NDFilterComboBox2
        '
        Me.NDFilterComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NDFilterComboBox2.FormattingEnabled = True
        Me.NDFilterComboBox2.Location = New System.Drawing.Point(69, 125)
        Me.NDFilterComboBox2.Name = "NDFilterComboBox2"
        Me.NDFilterComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.NDFilterComboBox2.TabIndex = 39
        '
        'X2RiDouble
        '
        Me.X2RiDouble.Location = New System.Drawing.Point(200, 126)
        Me.X2RiDouble.Name = "X2RiDouble"
        Me.X2RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.X2RiDouble.TabIndex = 56
        Me.X2RiDouble.ToolTipFmt = Nothing
        '
        'X1RiDouble
        '
        Me.X1RiDouble.Location = New System.Drawing.Point(200, 83)
        Me.X1RiDouble.Name = "X1RiDouble"
        Me.X1RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.X1RiDouble.TabIndex = 53
        Me.X1RiDouble.ToolTipFmt = Nothing
        '
        'Y1RiDouble
        '
        Me.Y1RiDouble.Location = New System.Drawing.Point(266, 83)
        Me.Y1RiDouble.Name = "Y1RiDouble"
        Me.Y1RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Y1RiDouble.TabIndex = 54
        Me.Y1RiDouble.ToolTipFmt = Nothing
        '
        'Y2RiDouble
        '
        Me.Y2RiDouble.Location = New System.Drawing.Point(266, 126)
        Me.Y2RiDouble.Name = "Y2RiDouble"
        Me.Y2RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Y2RiDouble.TabIndex = 57
        Me.Y2RiDouble.ToolTipFmt = Nothing
        '
        'Z1RiDouble
        '
        Me.Z1RiDouble.Location = New System.Drawing.Point(332, 83)
        Me.Z1RiDouble.Name = "Z1RiDouble"
        Me.Z1RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Z1RiDouble.TabIndex = 55
        Me.Z1RiDouble.ToolTipFmt = Nothing
        '
        'Z2RiDouble
        '
        Me.Z2RiDouble.Location = New System.Drawing.Point(332, 126)
        Me.Z2RiDouble.Name = "Z2RiDouble"
        Me.Z2RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Z2RiDouble.TabIndex = 58
        Me.Z2RiDouble.ToolTipFmt = Nothing
        '
        'Z3RiDouble
        '
        Me.Z3RiDouble.Location = New System.Drawing.Point(332, 168)
        Me.Z3RiDouble.Name = "Z3RiDouble"
        Me.Z3RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Z3RiDouble.TabIndex = 61
        Me.Z3RiDouble.ToolTipFmt = Nothing
        '
        'Y3RiDouble
        '
        Me.Y3RiDouble.Location = New System.Drawing.Point(266, 168)
        Me.Y3RiDouble.Name = "Y3RiDouble"
        Me.Y3RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Y3RiDouble.TabIndex = 60
        Me.Y3RiDouble.ToolTipFmt = Nothing
        '
        'X3RiDouble
        '
        Me.X3RiDouble.Location = New System.Drawing.Point(200, 168)
        Me.X3RiDouble.Name = "X3RiDouble"
        Me.X3RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.X3RiDouble.TabIndex = 59
        Me.X3RiDouble.ToolTipFmt = Nothing
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 20)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Ch1:"
        '
        'NDFilterComboBox1
        '
        Me.NDFilterComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NDFilterComboBox1.FormattingEnabled = True
        Me.NDFilterComboBox1.Location = New System.Drawing.Point(69, 83)
        Me.NDFilterComboBox1.Name = "NDFilterComboBox1"
        Me.NDFilterComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.NDFilterComboBox1.TabIndex = 41
        Me.X2RiDouble.ToolTipFmt = Nothing
        '
        'NDFilterComboBox3
        '
        Me.NDFilterComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NDFilterComboBox3.FormattingEnabled = True
        Me.NDFilterComboBox3.Location = New System.Drawing.Point(69, 168)
        Me.NDFilterComboBox3.Name = "NDFilterComboBox3"
        Me.NDFilterComboBox3.Size = New System.Drawing.Size(121, 21)
        Me.NDFilterComboBox3.TabIndex = 42
        Me.X2RiDouble.ToolTipFmt = Nothing
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 20)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Ch2:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 20)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Ch3:"
        '
        'DescriptLabel
        '
        Me.DescriptLabel.AutoSize = True
        Me.DescriptLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptLabel.Location = New System.Drawing.Point(20, 9)
        Me.DescriptLabel.Name = "DescriptLabel"
        Me.DescriptLabel.Size = New System.Drawing.Size(245, 20)
        Me.DescriptLabel.TabIndex = 46
        Me.DescriptLabel.Text = "Color Calibration Description:"
        '
        'CalDescriptionTextBox
        '
        Me.CalDescriptionTextBox.BackColor = System.Drawing.Color.White
        Me.CalDescriptionTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalDescriptionTextBox.Location = New System.Drawing.Point(20, 31)
        Me.CalDescriptionTextBox.Name = "CalDescriptionTextBox"
        Me.CalDescriptionTextBox.ReadOnly = True
        Me.CalDescriptionTextBox.Size = New System.Drawing.Size(280, 20)
        Me.CalDescriptionTextBox.TabIndex = 47
        '
        'XLabel
        '
        Me.XLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XLabel.Location = New System.Drawing.Point(200, 62)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(34, 20)
        Me.XLabel.TabIndex = 48
        Me.XLabel.Text = "Cx:"
        Me.XLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'YLabel
        '
        Me.YLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YLabel.Location = New System.Drawing.Point(266, 62)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(29, 20)
        Me.YLabel.TabIndex = 49
        Me.YLabel.Text = "Cy:"
        Me.YLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZLabel
        '
        Me.ZLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZLabel.Location = New System.Drawing.Point(332, 62)
        Me.ZLabel.Name = "ZLabel"
        Me.ZLabel.Size = New System.Drawing.Size(29, 20)
        Me.ZLabel.TabIndex = 50
        Me.ZLabel.Text = "Cz"
        Me.ZLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(25, 211)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 20)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Ch4:"
        '
        'NDFilterComboBox4
        '
        Me.NDFilterComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NDFilterComboBox4.FormattingEnabled = True
        Me.NDFilterComboBox4.Location = New System.Drawing.Point(69, 211)
        Me.NDFilterComboBox4.Name = "NDFilterComboBox4"
        Me.NDFilterComboBox4.Size = New System.Drawing.Size(121, 21)
        Me.NDFilterComboBox4.TabIndex = 51
        Me.X2RiDouble.ToolTipFmt = Nothing
        '
        'Z4RiDouble
        '
        Me.Z4RiDouble.Location = New System.Drawing.Point(332, 211)
        Me.Z4RiDouble.Name = "Z4RiDouble"
        Me.Z4RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Z4RiDouble.TabIndex = 64
        Me.Z4RiDouble.ToolTipFmt = Nothing
        '
        'Y4RiDouble
        '
        Me.Y4RiDouble.Location = New System.Drawing.Point(266, 211)
        Me.Y4RiDouble.Name = "Y4RiDouble"
        Me.Y4RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.Y4RiDouble.TabIndex = 63
        Me.Y4RiDouble.ToolTipFmt = Nothing
        '
        'X4RiDouble
        '
        Me.X4RiDouble.Location = New System.Drawing.Point(200, 211)
        Me.X4RiDouble.Name = "X4RiDouble"
        Me.X4RiDouble.Size = New System.Drawing.Size(60, 20)
        Me.X4RiDouble.TabIndex = 62
        Me.X4RiDouble.ToolTipFmt = Nothing
        '
        'ColorMatrixViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 342)
        Me.Controls.Add(Me.Z4RiDouble)
        Me.Controls.Add(Me.Y4RiDouble)
        Me.Controls.Add(Me.X4RiDouble)
        Me.Controls.Add(Me.Z3RiDouble)
        Me.Controls.Add(Me.Y3RiDouble)
        Me.Controls.Add(Me.X3RiDouble)
        Me.Controls.Add(Me.Z2RiDouble)
        Me.Controls.Add(Me.Y2RiDouble)
        Me.Controls.Add(Me.X2RiDouble)
        Me.Controls.Add(Me.Z1RiDouble)
        Me.Controls.Add(Me.Y1RiDouble)
        Me.Controls.Add(Me.X1RiDouble)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NDFilterComboBox4)
        Me.Controls.Add(Me.ZLabel)
        Me.Controls.Add(Me.YLabel)
        Me.Controls.Add(Me.XLabel)
        Me.Controls.Add(Me.CalDescriptionTextBox)
        Me.Controls.Add(Me.DescriptLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NDFilterComboBox3)
        Me.Controls.Add(Me.NDFilterComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NDFilterComboBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Name = "ColorMatrixViewerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Color Matrix Viewer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents NDFilterComboBox2 As System.Windows.Forms.ComboBox
    Private WithEvents X2RiDouble As SybeRio.RiDouble
    Private WithEvents X1RiDouble As SybeRio.RiDouble
    Private WithEvents Y1RiDouble As SybeRio.RiDouble
    Private WithEvents Y2RiDouble As SybeRio.RiDouble
    Private WithEvents Z1RiDouble As SybeRio.RiDouble
    Private WithEvents Z2RiDouble As SybeRio.RiDouble
    Private WithEvents Z3RiDouble As SybeRio.RiDouble
    Private WithEvents Y3RiDouble As SybeRio.RiDouble
    Private WithEvents X3RiDouble As SybeRio.RiDouble
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents NDFilterComboBox1 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox3 As System.Windows.Forms.ComboBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents DescriptLabel As System.Windows.Forms.Label
    Private WithEvents CalDescriptionTextBox As System.Windows.Forms.TextBox
    Private WithEvents XLabel As System.Windows.Forms.Label
    Private WithEvents YLabel As System.Windows.Forms.Label
    Private WithEvents ZLabel As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents NDFilterComboBox4 As System.Windows.Forms.ComboBox
    Private WithEvents Z4RiDouble As SybeRio.RiDouble
    Private WithEvents Y4RiDouble As SybeRio.RiDouble
    Private WithEvents X4RiDouble As SybeRio.RiDouble
End Class
