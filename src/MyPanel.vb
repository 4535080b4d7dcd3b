''' <summary>
''' Shared field, so every caller sees the same panel reference.
''' </summary>
Public Class MyPanel
    Inherits TaskPanelBase

    '' Single panel instance
    Private Shared panelInstance As MyPanel

End Class
