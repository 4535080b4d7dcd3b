<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mixture
    Inherits System.Windows.Forms.Form

    Friend MixtureConfLoaded As Boolean
    Friend MixDevInd As Integer
    Friend numDevNum() As System.Windows.Forms.NumericUpDown

End Class
