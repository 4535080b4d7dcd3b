Partial Class GasTablePanel
    Inherits TaskPanelBase

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbGasTableName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbGasStdDensity As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbCalibrationGas As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDateCalibrated As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbDateCalibrationDue As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.lbGasTableName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbGasStdDensity = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbCalibrationGas = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblDateCalibrated = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbDateCalibrationDue = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = "Shows the current gas table: its name, gas density at standard conditions, calibration gas and calibration dates. Choose another table number and click ""Set Values"" to make it current."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbDateCalibrationDue)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lblDateCalibrated)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lbCalibrationGas)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lbGasStdDensity)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lbGasTableName)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasTableName, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasStdDensity, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbCalibrationGas, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDateCalibrated, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbDateCalibrationDue, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Gas Table Number:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(190, 30)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.TabIndex = 2
        '
        'lbGasTableName
        '
        Me.lbGasTableName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbGasTableName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasTableName.Location = New System.Drawing.Point(250, 30)
        Me.lbGasTableName.Name = "lbGasTableName"
        Me.lbGasTableName.Size = New System.Drawing.Size(140, 20)
        Me.lbGasTableName.TabIndex = 3
        Me.lbGasTableName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Gas Density @ STD, g/l:"
        '
        'lbGasStdDensity
        '
        Me.lbGasStdDensity.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbGasStdDensity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasStdDensity.Location = New System.Drawing.Point(190, 75)
        Me.lbGasStdDensity.Name = "lbGasStdDensity"
        Me.lbGasStdDensity.Size = New System.Drawing.Size(200, 20)
        Me.lbGasStdDensity.TabIndex = 5
        Me.lbGasStdDensity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Calibration Gas:"
        '
        'lbCalibrationGas
        '
        Me.lbCalibrationGas.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbCalibrationGas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCalibrationGas.Location = New System.Drawing.Point(190, 109)
        Me.lbCalibrationGas.Name = "lbCalibrationGas"
        Me.lbCalibrationGas.Size = New System.Drawing.Size(200, 20)
        Me.lbCalibrationGas.TabIndex = 7
        Me.lbCalibrationGas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Date Calibrated:"
        '
        'lblDateCalibrated
        '
        Me.lblDateCalibrated.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblDateCalibrated.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDateCalibrated.Location = New System.Drawing.Point(190, 143)
        Me.lblDateCalibrated.Name = "lblDateCalibrated"
        Me.lblDateCalibrated.Size = New System.Drawing.Size(200, 20)
        Me.lblDateCalibrated.TabIndex = 9
        Me.lblDateCalibrated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Calibration Due:"
        '
        'lbDateCalibrationDue
        '
        Me.lbDateCalibrationDue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbDateCalibrationDue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDateCalibrationDue.Location = New System.Drawing.Point(190, 177)
        Me.lbDateCalibrationDue.Name = "lbDateCalibrationDue"
        Me.lbDateCalibrationDue.Size = New System.Drawing.Size(200, 20)
        Me.lbDateCalibrationDue.TabIndex = 11
        Me.lbDateCalibrationDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GasTablePanel
        '
        Me.Name = "GasTablePanel"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
