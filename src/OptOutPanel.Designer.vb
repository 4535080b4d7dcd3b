Partial Class OptOutPanel
    Inherits TaskPanelBase


End Class
