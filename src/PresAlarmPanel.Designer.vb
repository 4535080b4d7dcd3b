<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PresAlarmPanel

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblLTU As System.Windows.Forms.Label
    Friend WithEvents lblHTU As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLPL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHPL As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPAlarmStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.lblLTU = New System.Windows.Forms.Label
        Me.lblHTU = New System.Windows.Forms.Label
        Me.txtAlarmLPL = New System.Windows.Forms.TextBox
        Me.txtAlarmHPL = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPAlarmStatus = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 70)
        Me.DescriptionTextBox.Text = "Sets / reads the status of the pressure alarms. High alarm value has to be more " & _
            "than Low alarm value. Adjust desired settings and click ""Set Values"" button to up" & _
            "load new values to the meter." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPAlarmStatus)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblLTU)
        Me.GroupBox2.Controls.Add(Me.lblHTU)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLPL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHPL)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmHPL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmLPL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblPAlarmStatus, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 48)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(96, 76)
        Me.GroupBox3.TabIndex = 18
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
        'lblLTU
        '
        Me.lblLTU.AutoSize = True
        Me.lblLTU.Location = New System.Drawing.Point(287, 195)
        Me.lblLTU.Name = "lblLTU"
        Me.lblLTU.Size = New System.Drawing.Size(31, 13)
        Me.lblLTU.TabIndex = 34
        Me.lblLTU.Text = "PSIA"
        '
        'lblHTU
        '
        Me.lblHTU.AutoSize = True
        Me.lblHTU.Location = New System.Drawing.Point(287, 152)
        Me.lblHTU.Name = "lblHTU"
        Me.lblHTU.Size = New System.Drawing.Size(31, 13)
        Me.lblHTU.TabIndex = 33
        Me.lblHTU.Text = "PSIA"
        '
        'txtAlarmLPL
        '
        Me.txtAlarmLPL.Location = New System.Drawing.Point(198, 192)
        Me.txtAlarmLPL.Name = "txtAlarmLPL"
        Me.txtAlarmLPL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmLPL.TabIndex = 29
        '
        'txtAlarmHPL
        '
        Me.txtAlarmHPL.Location = New System.Drawing.Point(198, 149)
        Me.txtAlarmHPL.Name = "txtAlarmHPL"
        Me.txtAlarmHPL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmHPL.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 195)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Low Pressure Limit:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(73, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "High Pressure Limit:"
        '
        'lblPAlarmStatus
        '
        Me.lblPAlarmStatus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPAlarmStatus.BackColor = System.Drawing.Color.White
        Me.lblPAlarmStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPAlarmStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPAlarmStatus.Location = New System.Drawing.Point(303, 63)
        Me.lblPAlarmStatus.Name = "lblPAlarmStatus"
        Me.lblPAlarmStatus.Size = New System.Drawing.Size(38, 23)
        Me.lblPAlarmStatus.TabIndex = 36
        Me.lblPAlarmStatus.Text = "D"
        Me.lblPAlarmStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(145, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Pressure Alarm Status:"
        '
        'PresAlarmPanel
        '
        Me.Name = "PresAlarmPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
