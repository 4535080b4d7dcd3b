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


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip1 = New ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.btnPILogControl = New System.Windows.Forms.Button()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel16 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel17 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatus_TQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TempSensorCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PressSensorCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.txtEvRegister = New System.Windows.Forms.TextBox()
        Me.lblPIData = New System.Windows.Forms.Label()
        Me.lblDEventsList = New System.Windows.Forms.Label()
        Me.cmdResetDER = New System.Windows.Forms.Button()
        Me.tmrTxQueue = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRxTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSincAll = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ToolStrip1.Items.Add(Me.ToolStripComboBox1)
        Me.MenuStrip1.Items.Add(Me.TempSensorCalibrationToolStripMenuItem)
        Me.MenuStrip1.Items.Add(Me.PressSensorCalibrationToolStripMenuItem)
        ReDim DeviceNum(64), TagName(64), SetPoint(64), FlowRate(64), Totalizer(64), FlowAlarm(64), Tot1OnOff(64), AlmOnOff(64), Tot1Panel(64), AlmPanel(64), cboEngUnit(64), EUCondition(64), TempReading(64), PressReading(64)
        ReDim TAlmOnOff(64), TAlmPanel(64), PAlmOnOff(64), PAlmPanel(64), TempAlarm(64), PressAlarm(64)
        ReDim AllPIDevIndexes(64), myDeviceName(64)
    End Sub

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
    Private ReceiveBuffer As String = ""
    Friend Sub AccessForm(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)
        If InvokeRequired Then
            BeginInvoke(New AccessFormMarshalDelegate(AddressOf AccessForm), action, textToAdd, textColor)
            Return
        End If
        Select Case action
            Case "AppendToReceiveCommandBufer"
                ReceiveBuffer &= textToAdd
                Dim p As Integer = InStr(ReceiveBuffer, vbCr)
                Do While p > 0
                    Dim reply As String = Replace(Strings.Left(ReceiveBuffer, p - 1), vbLf, "")
                    ReceiveBuffer = Mid(ReceiveBuffer, p + 1)
                    If reply.Length > 0 Then
                        tmrRxTimeOut.Stop()
                        UserPort1.ProcessRxMessage(reply)
                        UserPort1.ReadyToTransmit = True
                    End If
                    p = InStr(ReceiveBuffer, vbCr)
                Loop
        End Select
    End Sub
    Friend Sub SyncAllActiveDev()
    End Sub
    Friend Function GetTotalUnitsAllPI(ByVal devIndex As Integer) As String
        Return ""
    End Function
End Class
