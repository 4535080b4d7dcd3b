Partial Class AOut1Panel
    Inherits TaskPanelBase

    Private Sub InitializeComponent()
        Me.lblLFU = New System.Windows.Forms.Label()
        Me.lblHFU = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAlarmLFL = New System.Windows.Forms.TextBox()
        Me.txtAlarmHFL = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbFlowAlarmPV = New System.Windows.Forms.ComboBox()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 71)
        Me.DescriptionTextBox.Text = "Sets/Reads Analog Output #1 Process Variable assignment, 4mA and 20mA Values. 4mA and 20mA values have to be entered in corresponding to Process Variable type EU." & vbCrLf & vbCrLf
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblLFU)
        Me.GroupBox2.Controls.Add(Me.lblHFU)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLFL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHFL)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbFlowAlarmPV)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbFlowAlarmPV, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmHFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmLFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHFU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLFU, 0)
        '
        'lblLFU
        '
        Me.lblLFU.AutoSize = True
        Me.lblLFU.Location = New System.Drawing.Point(294, 176)
        Me.lblLFU.Name = "lblLFU"
        Me.lblLFU.Size = New System.Drawing.Size(34, 13)
        Me.lblLFU.TabIndex = 35
        Me.lblLFU.Text = "%F.S."
        '
        'lblHFU
        '
        Me.lblHFU.AutoSize = True
        Me.lblHFU.Location = New System.Drawing.Point(294, 132)
        Me.lblHFU.Name = "lblHFU"
        Me.lblHFU.Size = New System.Drawing.Size(34, 13)
        Me.lblHFU.TabIndex = 34
        Me.lblHFU.Text = "%F.S."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(95, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "20.0 mA PV Value:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(92, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "4.0 mA PV Value:"
        '
        'txtAlarmLFL
        '
        Me.txtAlarmLFL.Location = New System.Drawing.Point(193, 173)
        Me.txtAlarmLFL.Name = "txtAlarmLFL"
        Me.txtAlarmLFL.Size = New System.Drawing.Size(95, 20)
        Me.txtAlarmLFL.TabIndex = 33
        '
        'txtAlarmHFL
        '
        Me.txtAlarmHFL.Location = New System.Drawing.Point(193, 129)
        Me.txtAlarmHFL.Name = "txtAlarmHFL"
        Me.txtAlarmHFL.Size = New System.Drawing.Size(95, 20)
        Me.txtAlarmHFL.TabIndex = 32
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Process Variable:"
        '
        'cmbFlowAlarmPV
        '
        Me.cmbFlowAlarmPV.FormattingEnabled = True
        Me.cmbFlowAlarmPV.Location = New System.Drawing.Point(184, 76)
        Me.cmbFlowAlarmPV.Name = "cmbFlowAlarmPV"
        Me.cmbFlowAlarmPV.Size = New System.Drawing.Size(104, 21)
        Me.cmbFlowAlarmPV.TabIndex = 29
        '
        'AOut1Panel
        '
        Me.Name = "AOut1Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblLFU As System.Windows.Forms.Label
    Friend WithEvents lblHFU As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFlowAlarmPV As System.Windows.Forms.ComboBox
End Class
