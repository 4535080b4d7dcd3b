Partial Class SEM_Panel
    Inherits TaskPanelBase

    Friend chkMask() As System.Windows.Forms.CheckBox

End Class
