Partial Class OptOutPanel
    Inherits TaskPanelBase

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbOutput1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbOutput2 As System.Windows.Forms.ComboBox

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbOutput1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbOutput2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = "Assigns a system event to each of the two relay outputs. Click ""Set Values"" button to upload new assignments, ""Read Values"" to read them again."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbOutput2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmbOutput1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbOutput1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbOutput2, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Relay Output #1:"
        '
        'cmbOutput1
        '
        Me.cmbOutput1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutput1.FormattingEnabled = True
        Me.cmbOutput1.Location = New System.Drawing.Point(160, 50)
        Me.cmbOutput1.Name = "cmbOutput1"
        Me.cmbOutput1.Size = New System.Drawing.Size(220, 21)
        Me.cmbOutput1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Relay Output #2:"
        '
        'cmbOutput2
        '
        Me.cmbOutput2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutput2.FormattingEnabled = True
        Me.cmbOutput2.Location = New System.Drawing.Point(160, 100)
        Me.cmbOutput2.Name = "cmbOutput2"
        Me.cmbOutput2.Size = New System.Drawing.Size(220, 21)
        Me.cmbOutput2.TabIndex = 4
        '
        'OptOutPanel
        '
        Me.Name = "OptOutPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
