Partial Class GasTablePanel
    Inherits TaskPanelBase

    Friend WithEvents lbGasStdDensity As System.Windows.Forms.Label
    Friend WithEvents lbCalibrationGas As System.Windows.Forms.Label
    Friend WithEvents lblDateCalibrated As System.Windows.Forms.Label
    Friend WithEvents lbDateCalibrationDue As System.Windows.Forms.Label
    Friend WithEvents lbGasTableName As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown

End Class
