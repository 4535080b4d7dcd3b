Partial Class FlowAlarmPanel
    Inherits TaskPanelBase


End Class
