<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemperatureSensorCal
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblToffset = New System.Windows.Forms.Label()
        Me.lblTscale = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblADCOffset = New System.Windows.Forms.Label()
        Me.lblADCSpan = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnStartCal1 = New System.Windows.Forms.Button()
        Me.NumTempOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumTempSpan = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.NumTempOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumTempSpan, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Please Wait..."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblToffset)
        Me.Panel1.Controls.Add(Me.lblTscale)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblADCOffset)
        Me.Panel1.Controls.Add(Me.lblADCSpan)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnStartCal1)
        Me.Panel1.Controls.Add(Me.NumTempOffset)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.NumTempSpan)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(17, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(448, 227)
        Me.Panel1.TabIndex = 4
        '
        'lblToffset
        '
        Me.lblToffset.BackColor = System.Drawing.Color.White
        Me.lblToffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblToffset.Location = New System.Drawing.Point(349, 73)
        Me.lblToffset.Name = "lblToffset"
        Me.lblToffset.Size = New System.Drawing.Size(79, 19)
        Me.lblToffset.TabIndex = 16
        '
        'lblTscale
        '
        Me.lblTscale.BackColor = System.Drawing.Color.White
        Me.lblTscale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTscale.Location = New System.Drawing.Point(349, 30)
        Me.lblTscale.Name = "lblTscale"
        Me.lblTscale.Size = New System.Drawing.Size(79, 19)
        Me.lblTscale.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(286, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Index 36"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(286, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Index 35"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(346, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "EEPROM Values"
        '
        'lblADCOffset
        '
        Me.lblADCOffset.BackColor = System.Drawing.Color.White
        Me.lblADCOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblADCOffset.Location = New System.Drawing.Point(182, 74)
        Me.lblADCOffset.Name = "lblADCOffset"
        Me.lblADCOffset.Size = New System.Drawing.Size(79, 19)
        Me.lblADCOffset.TabIndex = 11
        '
        'lblADCSpan
        '
        Me.lblADCSpan.BackColor = System.Drawing.Color.White
        Me.lblADCSpan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblADCSpan.Location = New System.Drawing.Point(182, 30)
        Me.lblADCSpan.Name = "lblADCSpan"
        Me.lblADCSpan.Size = New System.Drawing.Size(79, 19)
        Me.lblADCSpan.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(165, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "ADC Reading [Counts]"
        '
        'btnStartCal1
        '
        Me.btnStartCal1.Location = New System.Drawing.Point(332, 183)
        Me.btnStartCal1.Name = "btnStartCal1"
        Me.btnStartCal1.Size = New System.Drawing.Size(102, 32)
        Me.btnStartCal1.TabIndex = 8
        Me.btnStartCal1.Text = "Start Calibration"
        Me.btnStartCal1.UseVisualStyleBackColor = True
        '
        'NumTempOffset
        '
        Me.NumTempOffset.Location = New System.Drawing.Point(61, 73)
        Me.NumTempOffset.Maximum = New Decimal(New Integer() {70, 0, 0, 0})
        Me.NumTempOffset.Name = "NumTempOffset"
        Me.NumTempOffset.Size = New System.Drawing.Size(53, 20)
        Me.NumTempOffset.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Temperature [deg. C]"
        '
        'NumTempSpan
        '
        Me.NumTempSpan.Location = New System.Drawing.Point(61, 30)
        Me.NumTempSpan.Maximum = New Decimal(New Integer() {260, 0, 0, 0})
        Me.NumTempSpan.Name = "NumTempSpan"
        Me.NumTempSpan.Size = New System.Drawing.Size(53, 20)
        Me.NumTempSpan.TabIndex = 5
        Me.NumTempSpan.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Offset:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Span:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(20, 245)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(445, 14)
        Me.ProgressBar1.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(336, 265)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(129, 33)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'TemperatureSensorCal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 303)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Name = "TemperatureSensorCal"
        Me.Text = "Temperature Sensor Calibration"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumTempOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumTempSpan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents NumTempOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumTempSpan As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnStartCal1 As System.Windows.Forms.Button
    Friend WithEvents lblToffset As System.Windows.Forms.Label
    Friend WithEvents lblTscale As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblADCOffset As System.Windows.Forms.Label
    Friend WithEvents lblADCSpan As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
