''' <summary>
''' Base of the settings panels that MeterSettingsDialog swaps into its right pane. GroupBox2 holds
''' the panel's own controls and the two buttons: ExececuteMethodButton sends the changed values,
''' ResetValuesButton reads them again from the meter.
''' </summary>
Public Class TaskPanelBase

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
