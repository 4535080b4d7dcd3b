<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MeterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchronizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadLiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReadFlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MeterSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchronizeAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GasMixtureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BusSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HWRS485AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSpanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeroAdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LTCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalogOutCalibrationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TempSensorCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PressSensorCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EEMemoryAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagnosticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventsLogFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cboPortName = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cboInterface = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatus_TQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel16 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel17 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.rtbMonitor = New System.Windows.Forms.RichTextBox()
        Me.lblPIData = New System.Windows.Forms.Label()
        Me.txtEvRegister = New System.Windows.Forms.TextBox()
        Me.lblDEventsList = New System.Windows.Forms.Label()
        Me.cmdResetDER = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPILogControl = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblSetPointHeader = New System.Windows.Forms.Label()
        Me.tmrTxQueue = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRxTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSincAll = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRxPoll = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeterToolStripMenuItem, Me.BusToolStripMenuItem, Me.CalibrationToolStripMenuItem, Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(664, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MeterToolStripMenuItem
        '
        Me.MeterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SynchronizeToolStripMenuItem, Me.ReadLiveToolStripMenuItem, Me.StopToolStripMenuItem, Me.ToolStripSeparator1, Me.ReadFlowToolStripMenuItem, Me.SetPointToolStripMenuItem, Me.ToolStripSeparator2, Me.MeterSettingsToolStripMenuItem})
        Me.MeterToolStripMenuItem.Name = "MeterToolStripMenuItem"
        Me.MeterToolStripMenuItem.Text = "&Meter"
        '
        'SynchronizeToolStripMenuItem
        '
        Me.SynchronizeToolStripMenuItem.Name = "SynchronizeToolStripMenuItem"
        Me.SynchronizeToolStripMenuItem.Text = "&Synchronize"
        '
        'ReadLiveToolStripMenuItem
        '
        Me.ReadLiveToolStripMenuItem.Name = "ReadLiveToolStripMenuItem"
        Me.ReadLiveToolStripMenuItem.Text = "&Read Live"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Text = "S&top"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ReadFlowToolStripMenuItem
        '
        Me.ReadFlowToolStripMenuItem.Name = "ReadFlowToolStripMenuItem"
        Me.ReadFlowToolStripMenuItem.Text = "Read &Flow"
        '
        'SetPointToolStripMenuItem
        '
        Me.SetPointToolStripMenuItem.Name = "SetPointToolStripMenuItem"
        Me.SetPointToolStripMenuItem.Text = "Set &Point"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'MeterSettingsToolStripMenuItem
        '
        Me.MeterSettingsToolStripMenuItem.Name = "MeterSettingsToolStripMenuItem"
        Me.MeterSettingsToolStripMenuItem.Text = "Meter S&ettings..."
        '
        'BusToolStripMenuItem
        '
        Me.BusToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SynchronizeAllToolStripMenuItem, Me.ReadAllToolStripMenuItem, Me.GasMixtureToolStripMenuItem, Me.ToolStripSeparator3, Me.BusSettingsToolStripMenuItem, Me.HWRS485AddressToolStripMenuItem})
        Me.BusToolStripMenuItem.Name = "BusToolStripMenuItem"
        Me.BusToolStripMenuItem.Text = "&Bus"
        '
        'SynchronizeAllToolStripMenuItem
        '
        Me.SynchronizeAllToolStripMenuItem.Name = "SynchronizeAllToolStripMenuItem"
        Me.SynchronizeAllToolStripMenuItem.Text = "&Synchronize All Meters"
        '
        'ReadAllToolStripMenuItem
        '
        Me.ReadAllToolStripMenuItem.Name = "ReadAllToolStripMenuItem"
        Me.ReadAllToolStripMenuItem.Text = "&Read All Meters Live"
        '
        'GasMixtureToolStripMenuItem
        '
        Me.GasMixtureToolStripMenuItem.Name = "GasMixtureToolStripMenuItem"
        Me.GasMixtureToolStripMenuItem.Text = "&Gas Mixture..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'BusSettingsToolStripMenuItem
        '
        Me.BusSettingsToolStripMenuItem.Name = "BusSettingsToolStripMenuItem"
        Me.BusSettingsToolStripMenuItem.Text = "&Bus Settings..."
        '
        'HWRS485AddressToolStripMenuItem
        '
        Me.HWRS485AddressToolStripMenuItem.Name = "HWRS485AddressToolStripMenuItem"
        Me.HWRS485AddressToolStripMenuItem.Text = "&H/W RS-485 Address..."
        '
        'CalibrationToolStripMenuItem
        '
        Me.CalibrationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetSpanToolStripMenuItem, Me.ZeroAdjustToolStripMenuItem, Me.LTCalibrationToolStripMenuItem, Me.AnalogOutCalibrationToolStripMenuItem1, Me.TempSensorCalibrationToolStripMenuItem, Me.PressSensorCalibrationToolStripMenuItem})
        Me.CalibrationToolStripMenuItem.Name = "CalibrationToolStripMenuItem"
        Me.CalibrationToolStripMenuItem.Text = "&Calibration"
        '
        'SetSpanToolStripMenuItem
        '
        Me.SetSpanToolStripMenuItem.Name = "SetSpanToolStripMenuItem"
        Me.SetSpanToolStripMenuItem.Text = "Set &Span..."
        '
        'ZeroAdjustToolStripMenuItem
        '
        Me.ZeroAdjustToolStripMenuItem.Name = "ZeroAdjustToolStripMenuItem"
        Me.ZeroAdjustToolStripMenuItem.Text = "&Zero Adjust..."
        '
        'LTCalibrationToolStripMenuItem
        '
        Me.LTCalibrationToolStripMenuItem.Name = "LTCalibrationToolStripMenuItem"
        Me.LTCalibrationToolStripMenuItem.Text = "&Linearizer Table Calibration..."
        '
        'AnalogOutCalibrationToolStripMenuItem1
        '
        Me.AnalogOutCalibrationToolStripMenuItem1.Name = "AnalogOutCalibrationToolStripMenuItem1"
        Me.AnalogOutCalibrationToolStripMenuItem1.Text = "&Analog Output Calibration..."
        '
        'TempSensorCalibrationToolStripMenuItem
        '
        Me.TempSensorCalibrationToolStripMenuItem.Name = "TempSensorCalibrationToolStripMenuItem"
        Me.TempSensorCalibrationToolStripMenuItem.Text = "&Temperature Sensor Calibration..."
        '
        'PressSensorCalibrationToolStripMenuItem
        '
        Me.PressSensorCalibrationToolStripMenuItem.Name = "PressSensorCalibrationToolStripMenuItem"
        Me.PressSensorCalibrationToolStripMenuItem.Text = "&Pressure Sensor Calibration..."
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EEMemoryAccessToolStripMenuItem, Me.EditConfigToolStripMenuItem, Me.ExportConfigToolStripMenuItem, Me.ImportConfigToolStripMenuItem, Me.DiagnosticToolStripMenuItem, Me.EventsLogFromFileToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'EEMemoryAccessToolStripMenuItem
        '
        Me.EEMemoryAccessToolStripMenuItem.Name = "EEMemoryAccessToolStripMenuItem"
        Me.EEMemoryAccessToolStripMenuItem.Text = "&EE Memory Access..."
        '
        'EditConfigToolStripMenuItem
        '
        Me.EditConfigToolStripMenuItem.Name = "EditConfigToolStripMenuItem"
        Me.EditConfigToolStripMenuItem.Text = "Edit &Gas Table Configuration..."
        '
        'ExportConfigToolStripMenuItem
        '
        Me.ExportConfigToolStripMenuItem.Name = "ExportConfigToolStripMenuItem"
        Me.ExportConfigToolStripMenuItem.Text = "E&xport Configuration..."
        '
        'ImportConfigToolStripMenuItem
        '
        Me.ImportConfigToolStripMenuItem.Name = "ImportConfigToolStripMenuItem"
        Me.ImportConfigToolStripMenuItem.Text = "&Import Configuration..."
        '
        'DiagnosticToolStripMenuItem
        '
        Me.DiagnosticToolStripMenuItem.Name = "DiagnosticToolStripMenuItem"
        Me.DiagnosticToolStripMenuItem.Text = "&Diagnostic..."
        '
        'EventsLogFromFileToolStripMenuItem
        '
        Me.EventsLogFromFileToolStripMenuItem.Name = "EventsLogFromFileToolStripMenuItem"
        Me.EventsLogFromFileToolStripMenuItem.Text = "Events &Log from File..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.cboPortName, Me.ToolStripLabel2, Me.cboInterface, Me.ToolStripSeparator4, Me.ToolStripLabel3, Me.ToolStripComboBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(664, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Port:"
        '
        'cboPortName
        '
        Me.cboPortName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPortName.Name = "cboPortName"
        Me.cboPortName.Size = New System.Drawing.Size(130, 25)
        Me.cboPortName.ToolTipText = "Serial port"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "Interface:"
        '
        'cboInterface
        '
        Me.cboInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterface.Items.AddRange(New Object() {"RS-485", "RS-232"})
        Me.cboInterface.Name = "cboInterface"
        Me.cboInterface.Size = New System.Drawing.Size(75, 25)
        Me.cboInterface.ToolTipText = "RS-485 bus or RS-232 point to point"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Text = "Meter:"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(200, 25)
        Me.ToolStripComboBox1.ToolTipText = "Current meter on the RS-485 bus"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatus_TQ, Me.ToolStripStatusLabel8})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 579)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(664, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Port: none"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = "Port closed"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatus_TQ
        '
        Me.ToolStripStatus_TQ.Name = "ToolStripStatus_TQ"
        Me.ToolStripStatus_TQ.Text = "TQ:0"
        Me.ToolStripStatus_TQ.ToolTipText = "Commands waiting in the transmit queue"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Text = "Total Devices: 0/0"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel10, Me.ToolStripStatusLabel11, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel13, Me.ToolStripStatusLabel14, Me.ToolStripStatusLabel15, Me.ToolStripStatusLabel16, Me.ToolStripStatusLabel17})
        Me.StatusStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 535)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(664, 44)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 9
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Text = "S/N:"
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Text = "GT:"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Text = "POD:"
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Text = "FS:"
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Text = "EU:"
        '
        'ToolStripStatusLabel14
        '
        Me.ToolStripStatusLabel14.Name = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.Text = "A-Output:"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Text = "T:"
        '
        'ToolStripStatusLabel16
        '
        Me.ToolStripStatusLabel16.Name = "ToolStripStatusLabel16"
        Me.ToolStripStatusLabel16.Text = "T/P:"
        '
        'ToolStripStatusLabel17
        '
        Me.ToolStripStatusLabel17.Name = "ToolStripStatusLabel17"
        Me.ToolStripStatusLabel17.Text = "FC:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 523)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(664, 12)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 7
        Me.ProgressBar1.Visible = False
        '
        'rtbMonitor
        '
        Me.rtbMonitor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbMonitor.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.rtbMonitor.Location = New System.Drawing.Point(0, 443)
        Me.rtbMonitor.Name = "rtbMonitor"
        Me.rtbMonitor.ReadOnly = True
        Me.rtbMonitor.Size = New System.Drawing.Size(664, 80)
        Me.rtbMonitor.TabIndex = 8
        Me.rtbMonitor.Text = ""
        Me.toolTip1.SetToolTip(Me.rtbMonitor, "Tx/Rx monitor: sent commands in red, replies in black")
        '
        'lblPIData
        '
        Me.lblPIData.AutoSize = True
        Me.lblPIData.Location = New System.Drawing.Point(12, 58)
        Me.lblPIData.Name = "lblPIData"
        Me.lblPIData.Size = New System.Drawing.Size(90, 13)
        Me.lblPIData.TabIndex = 2
        Me.lblPIData.Text = "Events Register:"
        Me.lblPIData.Visible = False
        '
        'txtEvRegister
        '
        Me.txtEvRegister.Location = New System.Drawing.Point(105, 55)
        Me.txtEvRegister.Name = "txtEvRegister"
        Me.txtEvRegister.ReadOnly = True
        Me.txtEvRegister.Size = New System.Drawing.Size(45, 20)
        Me.txtEvRegister.TabIndex = 3
        Me.txtEvRegister.Visible = False
        Me.toolTip1.SetToolTip(Me.txtEvRegister, "Diagnostic events register (hex)")
        '
        'lblDEventsList
        '
        Me.lblDEventsList.ForeColor = System.Drawing.Color.Red
        Me.lblDEventsList.Location = New System.Drawing.Point(156, 58)
        Me.lblDEventsList.Name = "lblDEventsList"
        Me.lblDEventsList.Size = New System.Drawing.Size(390, 39)
        Me.lblDEventsList.TabIndex = 4
        Me.lblDEventsList.Visible = False
        '
        'cmdResetDER
        '
        Me.cmdResetDER.Location = New System.Drawing.Point(552, 53)
        Me.cmdResetDER.Name = "cmdResetDER"
        Me.cmdResetDER.Size = New System.Drawing.Size(100, 23)
        Me.cmdResetDER.TabIndex = 5
        Me.cmdResetDER.Text = "Reset Events"
        Me.cmdResetDER.UseVisualStyleBackColor = True
        Me.cmdResetDER.Visible = False
        Me.toolTip1.SetToolTip(Me.cmdResetDER, "Reset the Diagnostic Events Register")
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Controls.Add(Me.btnPILogControl)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblSetPointHeader)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 100)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PI Data"
        Me.GroupBox1.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 30)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(600, 25)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnPILogControl
        '
        Me.btnPILogControl.Enabled = False
        Me.btnPILogControl.Location = New System.Drawing.Point(14, 60)
        Me.btnPILogControl.Name = "btnPILogControl"
        Me.btnPILogControl.Size = New System.Drawing.Size(100, 23)
        Me.btnPILogControl.TabIndex = 1
        Me.btnPILogControl.Text = "Start PI Log"
        Me.btnPILogControl.UseVisualStyleBackColor = True
        Me.toolTip1.SetToolTip(Me.btnPILogControl, "Append every read of the meters to a CSV file")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tag Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(195, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Flow Rate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(318, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Cond"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(351, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Totalizer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(514, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Alarm"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(567, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Units"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(640, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Temp"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(690, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "T-Alm"
        Me.Label11.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(693, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Press"
        Me.Label7.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(800, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "P-Alm"
        Me.Label12.Visible = False
        '
        'lblSetPointHeader
        '
        Me.lblSetPointHeader.AutoSize = True
        Me.lblSetPointHeader.Location = New System.Drawing.Point(640, 13)
        Me.lblSetPointHeader.Name = "lblSetPointHeader"
        Me.lblSetPointHeader.TabIndex = 13
        Me.lblSetPointHeader.Text = "Set Point"
        '
        'tmrTxQueue
        '
        Me.tmrTxQueue.Interval = 150
        '
        'tmrRxTimeOut
        '
        Me.tmrRxTimeOut.Interval = 2000
        '
        'tmrPIRead
        '
        Me.tmrPIRead.Interval = 1000
        '
        'tmrAllPIRead
        '
        Me.tmrAllPIRead.Interval = 200
        '
        'tmrSincAll
        '
        Me.tmrSincAll.Interval = 100
        '
        'tmrRxPoll
        '
        Me.tmrRxPoll.Interval = 50
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(664, 601)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdResetDER)
        Me.Controls.Add(Me.lblDEventsList)
        Me.Controls.Add(Me.txtEvRegister)
        Me.Controls.Add(Me.lblPIData)
        Me.Controls.Add(Me.rtbMonitor)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.Text = "TalvaTo"
        AddHandler Me.SetSpanToolStripMenuItem.Click, AddressOf Me.SetSpanToolStripMenuItem_Click
        AddHandler Me.ZeroAdjustToolStripMenuItem.Click, AddressOf Me.ZeroAdjustToolStripMenuItem_Click
        AddHandler Me.AnalogOutCalibrationToolStripMenuItem1.Click, AddressOf Me.AnalogOutCalibrationToolStripMenuItem1_Click
        AddHandler Me.EEMemoryAccessToolStripMenuItem.Click, AddressOf Me.EEMemoryAccessToolStripMenuItem_Click
        AddHandler Me.HWRS485AddressToolStripMenuItem.Click, AddressOf Me.HWRS485AddressToolStripMenuItem_Click
        AddHandler Me.ReadFlowToolStripMenuItem.Click, AddressOf Me.ReadFlowToolStripMenuItem_Click
        AddHandler Me.TempSensorCalibrationToolStripMenuItem.Click, AddressOf Me.TempSensorCalibrationToolStripMenuItem_Click
        AddHandler Me.PressSensorCalibrationToolStripMenuItem.Click, AddressOf Me.PressSensorCalibrationToolStripMenuItem_Click
        AddHandler Me.SetPointToolStripMenuItem.Click, AddressOf Me.SetPointToolStripMenuItem_Click
        AddHandler Me.GasMixtureToolStripMenuItem.Click, AddressOf Me.GasMixtureToolStripMenuItem_Click
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MeterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchronizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadLiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReadFlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MeterSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchronizeAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GasMixtureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BusSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HWRS485AddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetSpanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeroAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LTCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalogOutCalibrationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TempSensorCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PressSensorCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EEMemoryAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagnosticToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EventsLogFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboPortName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboInterface As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatus_TQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel16 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel17 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents rtbMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents lblPIData As System.Windows.Forms.Label
    Friend WithEvents txtEvRegister As System.Windows.Forms.TextBox
    Friend WithEvents lblDEventsList As System.Windows.Forms.Label
    Friend WithEvents cmdResetDER As System.Windows.Forms.Button
    Friend WithEvents btnPILogControl As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSetPointHeader As System.Windows.Forms.Label
    Friend WithEvents tmrTxQueue As System.Windows.Forms.Timer
    Friend WithEvents tmrRxTimeOut As System.Windows.Forms.Timer
    Friend WithEvents tmrPIRead As System.Windows.Forms.Timer
    Friend WithEvents tmrAllPIRead As System.Windows.Forms.Timer
    Friend WithEvents tmrSincAll As System.Windows.Forms.Timer
    Friend WithEvents tmrRxPoll As System.Windows.Forms.Timer
End Class
