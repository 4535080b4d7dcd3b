Partial Class FlowAlarmPanel
    Inherits TaskPanelBase

    ' SCAFFOLD: the controls the parsers write, until the panels helper builds the panel.
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents lblFAlarmStatus As System.Windows.Forms.Label

End Class
