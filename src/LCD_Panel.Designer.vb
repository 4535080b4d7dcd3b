Partial Class LCD_Panel
    Inherits TaskPanelBase

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumLCDContrast As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumLCD_BL As System.Windows.Forms.NumericUpDown
    Friend chkMask() As System.Windows.Forms.CheckBox

End Class
