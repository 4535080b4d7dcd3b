Partial Class CalibrationPanel
    Inherits TaskPanelBase

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationPanel))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFSrange = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtHFcutOff = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtLowFlowCO = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdCTreset = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblCalTimer = New System.Windows.Forms.Label()
        Me.numPUDelay = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 72)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(225, 244)
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(225, 180)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.numPUDelay)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtLowFlowCO)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtHFcutOff)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtFSrange)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtFSrange, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label7, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label8, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label10, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtHFcutOff, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label9, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label11, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtLowFlowCO, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label12, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.numPUDelay, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Mated Device Full Scale Range:"
        '
        'txtFSrange
        '
        Me.txtFSrange.BackColor = System.Drawing.Color.White
        Me.txtFSrange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFSrange.Location = New System.Drawing.Point(225, 25)
        Me.txtFSrange.Name = "txtFSrange"
        Me.txtFSrange.Size = New System.Drawing.Size(74, 20)
        Me.txtFSrange.TabIndex = 52
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(305, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "litr/min"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(51, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 13)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Flow Power Up Delay:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(305, 105)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "Sec"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(305, 142)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "g/litr"
        '
        'txtHFcutOff
        '
        Me.txtHFcutOff.BackColor = System.Drawing.Color.White
        Me.txtHFcutOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHFcutOff.Location = New System.Drawing.Point(225, 139)
        Me.txtHFcutOff.Name = "txtHFcutOff"
        Me.txtHFcutOff.Size = New System.Drawing.Size(74, 20)
        Me.txtHFcutOff.TabIndex = 61
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(51, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Fluid STD Density:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(51, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Device Low Flow Cut Off:"
        '
        'txtLowFlowCO
        '
        Me.txtLowFlowCO.BackColor = System.Drawing.Color.White
        Me.txtLowFlowCO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLowFlowCO.Location = New System.Drawing.Point(225, 62)
        Me.txtLowFlowCO.Name = "txtLowFlowCO"
        Me.txtLowFlowCO.Size = New System.Drawing.Size(74, 20)
        Me.txtLowFlowCO.TabIndex = 64
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(305, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "%F.S."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdCTreset)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.lblCalTimer)
        Me.GroupBox3.Location = New System.Drawing.Point(54, 180)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(122, 92)
        Me.GroupBox3.TabIndex = 66
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Calibration Timer"
        '
        'cmdCTreset
        '
        Me.cmdCTreset.Location = New System.Drawing.Point(9, 59)
        Me.cmdCTreset.Name = "cmdCTreset"
        Me.cmdCTreset.Size = New System.Drawing.Size(84, 23)
        Me.cmdCTreset.TabIndex = 61
        Me.cmdCTreset.Text = "Reset"
        Me.cmdCTreset.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(98, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 13)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Hr"
        '
        'lblCalTimer
        '
        Me.lblCalTimer.BackColor = System.Drawing.Color.White
        Me.lblCalTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCalTimer.Location = New System.Drawing.Point(10, 27)
        Me.lblCalTimer.Name = "lblCalTimer"
        Me.lblCalTimer.Size = New System.Drawing.Size(83, 18)
        Me.lblCalTimer.TabIndex = 0
        '
        'numPUDelay
        '
        Me.numPUDelay.BackColor = System.Drawing.Color.White
        Me.numPUDelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numPUDelay.Location = New System.Drawing.Point(225, 103)
        Me.numPUDelay.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.numPUDelay.Name = "numPUDelay"
        Me.numPUDelay.Size = New System.Drawing.Size(49, 20)
        Me.numPUDelay.TabIndex = 67
        '
        'CalibrationPanel
        '
        Me.Name = "CalibrationPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtHFcutOff As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFSrange As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label13 As Label
    Friend WithEvents lblCalTimer As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtLowFlowCO As TextBox
    Friend WithEvents cmdCTreset As Button
    Friend WithEvents numPUDelay As NumericUpDown

End Class
