Partial Class FindDirectoriesPanel
    Inherits TaskPanelBase

    Friend WithEvents numInternalIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtUDKfactor As System.Windows.Forms.TextBox
    Friend WithEvents txtUDUfactor As System.Windows.Forms.TextBox
    Friend WithEvents cmbTimeBase As System.Windows.Forms.ComboBox
    Friend WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKFMode As System.Windows.Forms.ComboBox
    Friend WithEvents chbUseDensity As System.Windows.Forms.CheckBox
    Friend WithEvents lblKFIIName As System.Windows.Forms.Label
    Friend Shared KF_II_Name() As String

End Class
