Partial Class FindDirectoriesPanel
    Inherits TaskPanelBase

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUDUfactor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbTimeBase As System.Windows.Forms.ComboBox
    Friend WithEvents chbUseDensity As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbKFMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numInternalIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKFIIName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUDKfactor As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbVolUnits = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUDUfactor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbTimeBase = New System.Windows.Forms.ComboBox()
        Me.chbUseDensity = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbKFMode = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numInternalIndex = New System.Windows.Forms.NumericUpDown()
        Me.lblKFIIName = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUDKfactor = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.numInternalIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = "Sets / reads the volumetric flow units, with K-factor, time base and use of density for the user defined unit ""UD"", and the K-factor: disabled, internal (chosen by index) or user defined. Click ""Set Values"" to upload, ""Read Values"" to read again."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.cmbVolUnits)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbVolUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Volumetric Flow Units:"
        '
        'cmbVolUnits
        '
        Me.cmbVolUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolUnits.FormattingEnabled = True
        Me.cmbVolUnits.Location = New System.Drawing.Point(160, 22)
        Me.cmbVolUnits.Name = "cmbVolUnits"
        Me.cmbVolUnits.Size = New System.Drawing.Size(100, 21)
        Me.cmbVolUnits.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chbUseDensity)
        Me.GroupBox3.Controls.Add(Me.cmbTimeBase)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtUDUfactor)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 52)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(390, 82)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User Defined Unit (UD)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Unit K-Factor:"
        '
        'txtUDUfactor
        '
        Me.txtUDUfactor.Location = New System.Drawing.Point(150, 21)
        Me.txtUDUfactor.Name = "txtUDUfactor"
        Me.txtUDUfactor.Size = New System.Drawing.Size(80, 20)
        Me.txtUDUfactor.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Time Base:"
        '
        'cmbTimeBase
        '
        Me.cmbTimeBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeBase.FormattingEnabled = True
        Me.cmbTimeBase.Location = New System.Drawing.Point(150, 49)
        Me.cmbTimeBase.Name = "cmbTimeBase"
        Me.cmbTimeBase.Size = New System.Drawing.Size(80, 21)
        Me.cmbTimeBase.TabIndex = 7
        '
        'chbUseDensity
        '
        Me.chbUseDensity.AutoSize = True
        Me.chbUseDensity.Location = New System.Drawing.Point(260, 23)
        Me.chbUseDensity.Name = "chbUseDensity"
        Me.chbUseDensity.Size = New System.Drawing.Size(90, 17)
        Me.chbUseDensity.TabIndex = 8
        Me.chbUseDensity.Text = "Use Density"
        Me.chbUseDensity.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtUDKfactor)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.lblKFIIName)
        Me.GroupBox4.Controls.Add(Me.numInternalIndex)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.cmbKFMode)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 140)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(390, 122)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "K-Factor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "K-Factor Mode:"
        '
        'cmbKFMode
        '
        Me.cmbKFMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKFMode.FormattingEnabled = True
        Me.cmbKFMode.Location = New System.Drawing.Point(150, 21)
        Me.cmbKFMode.Name = "cmbKFMode"
        Me.cmbKFMode.Size = New System.Drawing.Size(110, 21)
        Me.cmbKFMode.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Internal K-Factor Index:"
        '
        'numInternalIndex
        '
        Me.numInternalIndex.Location = New System.Drawing.Point(150, 56)
        Me.numInternalIndex.Name = "numInternalIndex"
        Me.numInternalIndex.Maximum = New Decimal(New Integer() {29, 0, 0, 0})
        Me.numInternalIndex.Size = New System.Drawing.Size(50, 20)
        Me.numInternalIndex.TabIndex = 13
        '
        'lblKFIIName
        '
        Me.lblKFIIName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblKFIIName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKFIIName.Location = New System.Drawing.Point(210, 56)
        Me.lblKFIIName.Name = "lblKFIIName"
        Me.lblKFIIName.Size = New System.Drawing.Size(170, 20)
        Me.lblKFIIName.TabIndex = 14
        Me.lblKFIIName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "User Defined K-Factor:"
        '
        'txtUDKfactor
        '
        Me.txtUDKfactor.Location = New System.Drawing.Point(150, 90)
        Me.txtUDKfactor.Name = "txtUDKfactor"
        Me.txtUDKfactor.Size = New System.Drawing.Size(80, 20)
        Me.txtUDKfactor.TabIndex = 16
        '
        'FindDirectoriesPanel
        '
        Me.Name = "FindDirectoriesPanel"
        CType(Me.numInternalIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
