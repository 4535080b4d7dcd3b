<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EL_FromEE
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDacZeroCounts As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend DoZeroNow_Active As Boolean
    Friend EL_Active As Boolean
    Friend allELRecords(511) As EventLogRecord
    Friend Structure EventLogRecord
        Friend EventIndex As String
        Friend EL_Date As String
        Friend EL_Time As String
        Friend EventCode As String
        Friend EventDescription As String
    End Structure

End Class
