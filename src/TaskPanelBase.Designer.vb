<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPanelBase
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Private WithEvents DescriptionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MethodNameLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ExececuteMethodButton As System.Windows.Forms.Button
    Friend WithEvents ResetValuesButton As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.DescriptionGroupBox = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.MethodNameLabel = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ExececuteMethodButton = New System.Windows.Forms.Button()
        Me.ResetValuesButton = New System.Windows.Forms.Button()
        Me.DescriptionGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionGroupBox
        '
        Me.DescriptionGroupBox.Controls.Add(Me.MethodNameLabel)
        Me.DescriptionGroupBox.Controls.Add(Me.DescriptionTextBox)
        Me.DescriptionGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.DescriptionGroupBox.Name = "DescriptionGroupBox"
        Me.DescriptionGroupBox.Size = New System.Drawing.Size(415, 108)
        Me.DescriptionGroupBox.TabIndex = 0
        Me.DescriptionGroupBox.TabStop = False
        Me.DescriptionGroupBox.Text = "Description"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(393, 20)
        Me.DescriptionTextBox.TabIndex = 0
        '
        'MethodNameLabel
        '
        Me.MethodNameLabel.AutoSize = True
        Me.MethodNameLabel.Location = New System.Drawing.Point(11, 88)
        Me.MethodNameLabel.Name = "MethodNameLabel"
        Me.MethodNameLabel.Size = New System.Drawing.Size(0, 13)
        Me.MethodNameLabel.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ExececuteMethodButton)
        Me.GroupBox2.Controls.Add(Me.ResetValuesButton)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 114)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(415, 316)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(18, 272)
        Me.ExececuteMethodButton.Name = "ExececuteMethodButton"
        Me.ExececuteMethodButton.Size = New System.Drawing.Size(108, 30)
        Me.ExececuteMethodButton.TabIndex = 40
        Me.ExececuteMethodButton.Text = "Set Values"
        Me.ExececuteMethodButton.UseVisualStyleBackColor = True
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(288, 272)
        Me.ResetValuesButton.Name = "ResetValuesButton"
        Me.ResetValuesButton.Size = New System.Drawing.Size(108, 30)
        Me.ResetValuesButton.TabIndex = 41
        Me.ResetValuesButton.Text = "Read Values"
        Me.ResetValuesButton.UseVisualStyleBackColor = True
        '
        'TaskPanelBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DescriptionGroupBox)
        Me.Name = "TaskPanelBase"
        Me.Size = New System.Drawing.Size(424, 433)
        Me.DescriptionGroupBox.ResumeLayout(False)
        Me.DescriptionGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
