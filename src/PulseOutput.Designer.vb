<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PulseOutput
    Inherits TaskPanelBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PulseOutput))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.lblPoutQueue = New System.Windows.Forms.Label
        Me.lblTVEU = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblLFU = New System.Windows.Forms.Label
        Me.lblHFU = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAlarmLFL = New System.Windows.Forms.TextBox
        Me.txtAlarmHFL = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtStartFlow = New System.Windows.Forms.TextBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 73)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtStartFlow)
        Me.GroupBox2.Controls.Add(Me.lblPoutQueue)
        Me.GroupBox2.Controls.Add(Me.lblTVEU)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblLFU)
        Me.GroupBox2.Controls.Add(Me.lblHFU)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLFL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHFL)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmHFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmLFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHFU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLFU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTVEU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblPoutQueue, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtStartFlow, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 38)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(96, 76)
        Me.GroupBox3.TabIndex = 21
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
        Me.RadioButton1.Location = New System.Drawing.Point(16, 22)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lblPoutQueue
        '
        Me.lblPoutQueue.BackColor = System.Drawing.Color.White
        Me.lblPoutQueue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPoutQueue.Location = New System.Drawing.Point(252, 186)
        Me.lblPoutQueue.Name = "lblPoutQueue"
        Me.lblPoutQueue.Size = New System.Drawing.Size(81, 20)
        Me.lblPoutQueue.TabIndex = 56
        '
        'lblTVEU
        '
        Me.lblTVEU.AutoSize = True
        Me.lblTVEU.Location = New System.Drawing.Point(339, 187)
        Me.lblTVEU.Name = "lblTVEU"
        Me.lblTVEU.Size = New System.Drawing.Size(37, 13)
        Me.lblTVEU.TabIndex = 55
        Me.lblTVEU.Text = "pulses"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(142, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Pulse Output Queue:"
        '
        'lblLFU
        '
        Me.lblLFU.AutoSize = True
        Me.lblLFU.Location = New System.Drawing.Point(339, 136)
        Me.lblLFU.Name = "lblLFU"
        Me.lblLFU.Size = New System.Drawing.Size(22, 13)
        Me.lblLFU.TabIndex = 53
        Me.lblLFU.Text = "mS"
        '
        'lblHFU
        '
        Me.lblHFU.AutoSize = True
        Me.lblHFU.Location = New System.Drawing.Point(339, 92)
        Me.lblHFU.Name = "lblHFU"
        Me.lblHFU.Size = New System.Drawing.Size(34, 13)
        Me.lblHFU.TabIndex = 52
        Me.lblHFU.Text = "%F.S."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(153, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Pulse Active Time:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Unit Per Pulse:"
        '
        'txtAlarmLFL
        '
        Me.txtAlarmLFL.BackColor = System.Drawing.Color.White
        Me.txtAlarmLFL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarmLFL.Location = New System.Drawing.Point(254, 133)
        Me.txtAlarmLFL.Name = "txtAlarmLFL"
        Me.txtAlarmLFL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmLFL.TabIndex = 51
        '
        'txtAlarmHFL
        '
        Me.txtAlarmHFL.BackColor = System.Drawing.Color.White
        Me.txtAlarmHFL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarmHFL.Location = New System.Drawing.Point(254, 89)
        Me.txtAlarmHFL.Name = "txtAlarmHFL"
        Me.txtAlarmHFL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmHFL.TabIndex = 50
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(339, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "%F.S."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(137, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Start PO @ Flow:"
        '
        'txtStartFlow
        '
        Me.txtStartFlow.BackColor = System.Drawing.Color.White
        Me.txtStartFlow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStartFlow.Location = New System.Drawing.Point(254, 38)
        Me.txtStartFlow.Name = "txtStartFlow"
        Me.txtStartFlow.Size = New System.Drawing.Size(79, 20)
        Me.txtStartFlow.TabIndex = 58
        '
        'PulseOutput
        '
        Me.Name = "PulseOutput"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStartFlow As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblPoutQueue As System.Windows.Forms.Label
    Friend WithEvents lblTVEU As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblLFU As System.Windows.Forms.Label
    Friend WithEvents lblHFU As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
End Class
