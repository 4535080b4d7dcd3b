Partial Class TempAlarmPanel
    Inherits TaskPanelBase

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtAlarmLTL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHTL As System.Windows.Forms.TextBox
    Friend WithEvents lblLTU As System.Windows.Forms.Label
    Friend WithEvents lblHTU As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTAlarmStatus As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TempAlarmPanel))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtAlarmLTL = New System.Windows.Forms.TextBox()
        Me.txtAlarmHTL = New System.Windows.Forms.TextBox()
        Me.lblLTU = New System.Windows.Forms.Label()
        Me.lblHTU = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTAlarmStatus = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblTAlarmStatus)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblLTU)
        Me.GroupBox2.Controls.Add(Me.lblHTU)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLTL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHTL)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmHTL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmLTL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTAlarmStatus, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(67, 187)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Low Temperature Limit:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(65, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "High Temperature Limit:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(96, 76)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mode"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(16, 43)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Disabled"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(16, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtAlarmLTL
        '
        Me.txtAlarmLTL.Location = New System.Drawing.Point(190, 184)
        Me.txtAlarmLTL.Name = "txtAlarmLTL"
        Me.txtAlarmLTL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmLTL.TabIndex = 19
        '
        'txtAlarmHTL
        '
        Me.txtAlarmHTL.Location = New System.Drawing.Point(190, 141)
        Me.txtAlarmHTL.Name = "txtAlarmHTL"
        Me.txtAlarmHTL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmHTL.TabIndex = 18
        '
        'lblLTU
        '
        Me.lblLTU.AutoSize = True
        Me.lblLTU.Location = New System.Drawing.Point(279, 187)
        Me.lblLTU.Name = "lblLTU"
        Me.lblLTU.Size = New System.Drawing.Size(38, 13)
        Me.lblLTU.TabIndex = 24
        Me.lblLTU.Text = "deg. C"
        '
        'lblHTU
        '
        Me.lblHTU.AutoSize = True
        Me.lblHTU.Location = New System.Drawing.Point(279, 144)
        Me.lblHTU.Name = "lblHTU"
        Me.lblHTU.Size = New System.Drawing.Size(38, 13)
        Me.lblHTU.TabIndex = 23
        Me.lblHTU.Text = "deg. C"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(137, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Temperature Alarm Status:"
        '
        'lblTAlarmStatus
        '
        Me.lblTAlarmStatus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTAlarmStatus.BackColor = System.Drawing.Color.White
        Me.lblTAlarmStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAlarmStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTAlarmStatus.Location = New System.Drawing.Point(295, 46)
        Me.lblTAlarmStatus.Name = "lblTAlarmStatus"
        Me.lblTAlarmStatus.Size = New System.Drawing.Size(38, 23)
        Me.lblTAlarmStatus.TabIndex = 26
        Me.lblTAlarmStatus.Text = "D"
        Me.lblTAlarmStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TempAlarmPanel
        '
        Me.Name = "TempAlarmPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
