''' <summary>
''' Base of the settings panels that MeterSettingsDialog swaps into its right pane. GroupBox2 holds
''' the panel's own controls and the two buttons: ExececuteMethodButton sends the changed values,
''' ResetValuesButton reads them again from the meter.
''' </summary>
Public Class TaskPanelBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub TaskPanelBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Under Mono a multiline text box keeps the line breaks of the width it had when its text
        ' was set; wrapping again fits the description to the size the panel's designer gave it.
        DescriptionTextBox.WordWrap = False
        DescriptionTextBox.WordWrap = True
    End Sub

End Class
