<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ' SCAFFOLD: declarations only, replaced by the real designer.
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnPILogControl As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel16 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel17 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatus_TQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TempSensorCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PressSensorCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents txtEvRegister As System.Windows.Forms.TextBox
    Friend WithEvents lblPIData As System.Windows.Forms.Label
    Friend WithEvents lblDEventsList As System.Windows.Forms.Label
    Friend WithEvents cmdResetDER As System.Windows.Forms.Button
    Friend WithEvents tmrTxQueue As System.Windows.Forms.Timer
    Friend WithEvents tmrRxTimeOut As System.Windows.Forms.Timer
    Friend WithEvents tmrPIRead As System.Windows.Forms.Timer
    Friend WithEvents tmrAllPIRead As System.Windows.Forms.Timer
    Friend WithEvents tmrSincAll As System.Windows.Forms.Timer

    Friend RS232 As Boolean
    Friend RunPIupdateActive As Boolean
    Friend RunAllPIupdateActive As Boolean
    Friend SyncAllActive As Boolean
    Friend SyncCurrentActive As Boolean
    Friend AllDevSynchronized As Boolean
    Friend AllPIallRead As Boolean
    Friend CurDevIndexTmp As Integer
    Friend AllDev As Integer
    Friend PI_Current_TimerTimeOut As Integer
    Friend FAlarmStatusHold As String
    Friend EventCodeHold As Integer
    Friend EU_Hold As String
    Friend RS485BusTable As DataTable
    Friend TableExsist As Boolean
    Friend PITable As DataTable

    Friend Function GetAllPITable() As DataTable
        Return Nothing
    End Function
    Friend Sub DisplayDeviceAddresses()
    End Sub
    Friend Sub AccessForm(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)
    End Sub
    Friend Sub SyncAllActiveDev()
    End Sub
    Friend Function GetTotalUnitsAllPI(ByVal devIndex As Integer) As String
        Return ""
    End Function
End Class
