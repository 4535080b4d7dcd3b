Partial Class CopyFilePanel
    Inherits TaskPanelBase

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblModelNumber As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMeterFullScale As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFunction As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblTPOption As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblFlowingFluid As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblModelNumber = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMeterFullScale = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblDeviceFunction = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTPOption = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblFlowingFluid = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = "Reads the identity of the meter: serial and model numbers, full scale flow, device function, T/P option and the flowing fluid of the current gas table. Click ""Read Values"" to read them again."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFlowingFluid)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblTPOption)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lblDeviceFunction)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblMeterFullScale)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblModelNumber)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblSerialNumber)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblSerialNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblModelNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblMeterFullScale, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDeviceFunction, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTPOption, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblFlowingFluid, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial Number:"
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSerialNumber.Location = New System.Drawing.Point(190, 30)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(180, 20)
        Me.lblSerialNumber.TabIndex = 2
        Me.lblSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Model Number:"
        '
        'lblModelNumber
        '
        Me.lblModelNumber.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblModelNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModelNumber.Location = New System.Drawing.Point(190, 64)
        Me.lblModelNumber.Name = "lblModelNumber"
        Me.lblModelNumber.Size = New System.Drawing.Size(180, 20)
        Me.lblModelNumber.TabIndex = 4
        Me.lblModelNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Full Scale Flow, L/min:"
        '
        'lblMeterFullScale
        '
        Me.lblMeterFullScale.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblMeterFullScale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMeterFullScale.Location = New System.Drawing.Point(190, 98)
        Me.lblMeterFullScale.Name = "lblMeterFullScale"
        Me.lblMeterFullScale.Size = New System.Drawing.Size(180, 20)
        Me.lblMeterFullScale.TabIndex = 6
        Me.lblMeterFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Device Function:"
        '
        'lblDeviceFunction
        '
        Me.lblDeviceFunction.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblDeviceFunction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeviceFunction.Location = New System.Drawing.Point(190, 132)
        Me.lblDeviceFunction.Name = "lblDeviceFunction"
        Me.lblDeviceFunction.Size = New System.Drawing.Size(180, 20)
        Me.lblDeviceFunction.TabIndex = 8
        Me.lblDeviceFunction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "T/P Option:"
        '
        'lblTPOption
        '
        Me.lblTPOption.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblTPOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTPOption.Location = New System.Drawing.Point(190, 166)
        Me.lblTPOption.Name = "lblTPOption"
        Me.lblTPOption.Size = New System.Drawing.Size(180, 20)
        Me.lblTPOption.TabIndex = 10
        Me.lblTPOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Flowing Fluid:"
        '
        'lblFlowingFluid
        '
        Me.lblFlowingFluid.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblFlowingFluid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowingFluid.Location = New System.Drawing.Point(190, 200)
        Me.lblFlowingFluid.Name = "lblFlowingFluid"
        Me.lblFlowingFluid.Size = New System.Drawing.Size(180, 20)
        Me.lblFlowingFluid.TabIndex = 12
        Me.lblFlowingFluid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CopyFilePanel
        '
        Me.Name = "CopyFilePanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
