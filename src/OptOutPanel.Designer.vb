Partial Class OptOutPanel
    Inherits TaskPanelBase

    ' SCAFFOLD: the controls the parsers write, until the panels helper builds the panel.
    Friend WithEvents cmbOutput1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOutput2 As System.Windows.Forms.ComboBox

End Class
