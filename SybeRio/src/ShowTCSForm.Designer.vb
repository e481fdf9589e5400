<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowTCSForm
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
        Me.ShowTCSFormGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumericColumn1 = New NumericColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TCSNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCSValueColumn = New NumericColumn()
        CType(Me.ShowTCSFormGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShowTCSFormGridView
        '
        Me.ShowTCSFormGridView.AllowUserToAddRows = False
        Me.ShowTCSFormGridView.AllowUserToDeleteRows = False
        Me.ShowTCSFormGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ShowTCSFormGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ShowTCSFormGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TCSNameColumn, Me.TCSValueColumn})
        Me.ShowTCSFormGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShowTCSFormGridView.GridColor = System.Drawing.Color.Silver
        Me.ShowTCSFormGridView.Location = New System.Drawing.Point(0, 0)
        Me.ShowTCSFormGridView.Name = "ShowTCSFormGridView"
        Me.ShowTCSFormGridView.RowHeadersVisible = False
        Me.ShowTCSFormGridView.Size = New System.Drawing.Size(170, 470)
        Me.ShowTCSFormGridView.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "TCS Index"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 3
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 250
        '
        'NumericColumn1
        '
        Me.NumericColumn1.HeaderText = "CRI"
        Me.NumericColumn1.Name = "NumericColumn1"
        Me.NumericColumn1.Width = 200
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-34, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 30)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "TCS Values"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 470)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(170, 50)
        Me.Panel1.TabIndex = 2
        '
        'TCSNameColumn
        '
        Me.TCSNameColumn.HeaderText = "TCS Name"
        Me.TCSNameColumn.ReadOnly = True
        Me.TCSNameColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TCSNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TCSNameColumn.Width = 250
        '
        'TCSValueColumn
        '
        Me.TCSValueColumn.HeaderText = "CRI"
        Me.TCSValueColumn.Name = "TCSValueColumn"
        Me.TCSValueColumn.Width = 200
        '
        'ShowTCSForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(170, 520)
        Me.Controls.Add(Me.ShowTCSFormGridView)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = Global.SybeRio.My.Resources.Resources.MelroLia
        Me.KeyPreview = True
        Me.Name = "ShowTCSForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TCS Color Range Index (TCS CRI)"
        CType(Me.ShowTCSFormGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShowTCSFormGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumericColumn1 As NumericColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TCSNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TCSValueColumn As NumericColumn
End Class
