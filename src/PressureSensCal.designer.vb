<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PressureSensCal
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
        Me.components = New System.ComponentModel.Container()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnStartCal1 = New System.Windows.Forms.Button()
        Me.lblToffset = New System.Windows.Forms.Label()
        Me.lblTscale = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblADCOffset = New System.Windows.Forms.Label()
        Me.lblADCSpan = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbPMaxRange = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmdPactStart = New System.Windows.Forms.Button()
        Me.txtLowPressure = New System.Windows.Forms.TextBox()
        Me.txtHiPressure = New System.Windows.Forms.TextBox()
        Me.lblP_Offset = New System.Windows.Forms.Label()
        Me.lblP_Scale = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblLowCounts = New System.Windows.Forms.Label()
        Me.lblHiCounts = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(12, 268)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(161, 26)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Please Wait..."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(336, 267)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(129, 33)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 247)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(445, 14)
        Me.ProgressBar1.TabIndex = 8
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(7, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(466, 229)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.btnStartCal1)
        Me.TabPage1.Controls.Add(Me.lblToffset)
        Me.TabPage1.Controls.Add(Me.lblTscale)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.lblADCOffset)
        Me.TabPage1.Controls.Add(Me.lblADCSpan)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(458, 203)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Voltage Source"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(54, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "0.0 PSIA equivalent"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(54, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "100 PSIA equivalent"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(54, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Cal. Voltage (Vdc)"
        '
        'btnStartCal1
        '
        Me.btnStartCal1.Location = New System.Drawing.Point(344, 151)
        Me.btnStartCal1.Name = "btnStartCal1"
        Me.btnStartCal1.Size = New System.Drawing.Size(102, 32)
        Me.btnStartCal1.TabIndex = 25
        Me.btnStartCal1.Text = "Start Calibration"
        Me.btnStartCal1.UseVisualStyleBackColor = True
        '
        'lblToffset
        '
        Me.lblToffset.BackColor = System.Drawing.Color.White
        Me.lblToffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblToffset.Location = New System.Drawing.Point(358, 79)
        Me.lblToffset.Name = "lblToffset"
        Me.lblToffset.Size = New System.Drawing.Size(79, 19)
        Me.lblToffset.TabIndex = 24
        '
        'lblTscale
        '
        Me.lblTscale.BackColor = System.Drawing.Color.White
        Me.lblTscale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTscale.Location = New System.Drawing.Point(358, 36)
        Me.lblTscale.Name = "lblTscale"
        Me.lblTscale.Size = New System.Drawing.Size(79, 19)
        Me.lblTscale.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(295, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Index 38"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(295, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Index 37"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(355, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "EEPROM Values"
        '
        'lblADCOffset
        '
        Me.lblADCOffset.BackColor = System.Drawing.Color.White
        Me.lblADCOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblADCOffset.Location = New System.Drawing.Point(191, 80)
        Me.lblADCOffset.Name = "lblADCOffset"
        Me.lblADCOffset.Size = New System.Drawing.Size(79, 19)
        Me.lblADCOffset.TabIndex = 19
        '
        'lblADCSpan
        '
        Me.lblADCSpan.BackColor = System.Drawing.Color.White
        Me.lblADCSpan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblADCSpan.Location = New System.Drawing.Point(191, 36)
        Me.lblADCSpan.Name = "lblADCSpan"
        Me.lblADCSpan.Size = New System.Drawing.Size(79, 19)
        Me.lblADCSpan.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(174, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "ADC Reading [Counts]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Offset:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Span:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.lbPMaxRange)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.cmdPactStart)
        Me.TabPage2.Controls.Add(Me.txtLowPressure)
        Me.TabPage2.Controls.Add(Me.txtHiPressure)
        Me.TabPage2.Controls.Add(Me.lblP_Offset)
        Me.TabPage2.Controls.Add(Me.lblP_Scale)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.lblLowCounts)
        Me.TabPage2.Controls.Add(Me.lblHiCounts)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(458, 203)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Actual Pressure"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(18, 139)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Pressure Sensor Full Scale:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(214, 139)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "PSIA"
        '
        'lbPMaxRange
        '
        Me.lbPMaxRange.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbPMaxRange.BackColor = System.Drawing.Color.White
        Me.lbPMaxRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPMaxRange.ForeColor = System.Drawing.Color.Red
        Me.lbPMaxRange.Location = New System.Drawing.Point(160, 135)
        Me.lbPMaxRange.Name = "lbPMaxRange"
        Me.lbPMaxRange.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lbPMaxRange.Size = New System.Drawing.Size(48, 20)
        Me.lbPMaxRange.TabIndex = 35
        Me.lbPMaxRange.Text = "100"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(123, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "PSIA"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(123, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "PSIG"
        '
        'cmdPactStart
        '
        Me.cmdPactStart.Location = New System.Drawing.Point(344, 153)
        Me.cmdPactStart.Name = "cmdPactStart"
        Me.cmdPactStart.Size = New System.Drawing.Size(102, 32)
        Me.cmdPactStart.TabIndex = 32
        Me.cmdPactStart.Text = "Start Calibration"
        Me.cmdPactStart.UseVisualStyleBackColor = True
        '
        'txtLowPressure
        '
        Me.txtLowPressure.Location = New System.Drawing.Point(55, 75)
        Me.txtLowPressure.Name = "txtLowPressure"
        Me.txtLowPressure.Size = New System.Drawing.Size(62, 20)
        Me.txtLowPressure.TabIndex = 31
        '
        'txtHiPressure
        '
        Me.txtHiPressure.Location = New System.Drawing.Point(55, 30)
        Me.txtHiPressure.Name = "txtHiPressure"
        Me.txtHiPressure.Size = New System.Drawing.Size(62, 20)
        Me.txtHiPressure.TabIndex = 30
        '
        'lblP_Offset
        '
        Me.lblP_Offset.BackColor = System.Drawing.Color.White
        Me.lblP_Offset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblP_Offset.Location = New System.Drawing.Point(356, 75)
        Me.lblP_Offset.Name = "lblP_Offset"
        Me.lblP_Offset.Size = New System.Drawing.Size(79, 19)
        Me.lblP_Offset.TabIndex = 29
        '
        'lblP_Scale
        '
        Me.lblP_Scale.BackColor = System.Drawing.Color.White
        Me.lblP_Scale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblP_Scale.Location = New System.Drawing.Point(356, 32)
        Me.lblP_Scale.Name = "lblP_Scale"
        Me.lblP_Scale.Size = New System.Drawing.Size(79, 19)
        Me.lblP_Scale.TabIndex = 28
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(293, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Index 38"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(293, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Index 37"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(353, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "EEPROM Values"
        '
        'lblLowCounts
        '
        Me.lblLowCounts.BackColor = System.Drawing.Color.White
        Me.lblLowCounts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLowCounts.Location = New System.Drawing.Point(189, 76)
        Me.lblLowCounts.Name = "lblLowCounts"
        Me.lblLowCounts.Size = New System.Drawing.Size(79, 19)
        Me.lblLowCounts.TabIndex = 24
        '
        'lblHiCounts
        '
        Me.lblHiCounts.BackColor = System.Drawing.Color.White
        Me.lblHiCounts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHiCounts.Location = New System.Drawing.Point(189, 32)
        Me.lblHiCounts.Name = "lblHiCounts"
        Me.lblHiCounts.Size = New System.Drawing.Size(79, 19)
        Me.lblHiCounts.TabIndex = 23
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(172, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "ADC Reading [Counts]"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(60, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Pressure "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 77)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Offset:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 33)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Span:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PressureSensCal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 303)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label7)
        Me.Name = "PressureSensCal"
        Me.Text = "Pressure Sensor Calibration"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblToffset As System.Windows.Forms.Label
    Friend WithEvents lblTscale As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblADCOffset As System.Windows.Forms.Label
    Friend WithEvents lblADCSpan As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnStartCal1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtLowPressure As System.Windows.Forms.TextBox
    Friend WithEvents txtHiPressure As System.Windows.Forms.TextBox
    Friend WithEvents lblP_Offset As System.Windows.Forms.Label
    Friend WithEvents lblP_Scale As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblLowCounts As System.Windows.Forms.Label
    Friend WithEvents lblHiCounts As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmdPactStart As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbPMaxRange As System.Windows.Forms.Label
End Class
