Partial Class CopyFilePanel
    Inherits TaskPanelBase

    Friend WithEvents lblMeterFullScale As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFunction As System.Windows.Forms.Label
    Friend WithEvents lblTPOption As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblFlowingFluid As System.Windows.Forms.Label

End Class
