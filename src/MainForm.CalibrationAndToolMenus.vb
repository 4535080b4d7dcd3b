' Handles the calibration and tool menu commands for the selected device, in the same pattern
' throughout. Each handler makes sure the serial port is open and refreshes the settings and
' status display before it touches the device. Risky operations first ask for confirmation in a
' box whose default button is Cancel. Once confirmed, a handler sets a shared flag or dialog
' field, queues text commands through ComPorts.SendComandToTxQueue, and shows a modal dialog.
' Device-specific choices come from ComPorts.allGiDevices(CurDevInd), mainly its TPoption flag.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Set True just before the analog calibration dialog is shown; Friend so other forms can read
    ''' it while that dialog runs.
    ''' </summary>
    Friend AnalogCalActive As Boolean
    ''' <summary>
    ''' Set True just before the gas table initialization dialog is shown, so code outside this form
    ''' can see that the span procedure is in progress.
    ''' </summary>
    Friend SetSpanActive As Boolean

    ''' <summary>
    ''' Its three parameters (an action name, text and a color) mirror the arguments passed to
    ''' AccessForm throughout this file.
    ''' </summary>
    Private Delegate Sub AccessFormMarshalDelegate(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)

    Private Sub SetSpanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String
        ' GasTableNumber is parsed with Val, truncated by CInt and shifted by one for display,
        ' then padded to two digits: "3" becomes 4 and shows as "04", while non-numeric text
        ' parses to 0 and shows as "01".
        msg = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters for Gas Table #" + (Format(CInt(Val(ComPorts.allGiDevices(CurDevInd).GasTableNumber)) + 1, "0#")) + ControlChars.CrLf _
         + "Do You Want to perform Gas Linearizer Table#" + (Format(CInt(Val(ComPorts.allGiDevices(CurDevInd).GasTableNumber)) + 1, "0#")) + " Initialization?"

        Dim style As MsgBoxStyle
        ' DefaultButton2 makes Cancel the default, so pressing Enter backs out of the destructive
        ' operation.
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String
        title = "Click [OK] to Proceed, [Cancel] to Quit"

        ' Unlike the analog calibration handler, this opens the port before asking, so the port
        ' stays open even if the user cancels.
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Display message.
        Dim response As MsgBoxResult = MsgBox(msg, style, title)
        If response = MsgBoxResult.Ok Then    ' User chose Yes.
            SetSpanActive = True
            ' The two commands are queued in this order before the dialog opens; ShowDialog
            ' blocks, so anything queued after it would only be sent once the dialog closes.
            ComPorts.SendComandToTxQueue("g,s")
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ' The dialog's timer is started here, before ShowDialog, so it is already ticking
            ' every 750 ms when the dialog first appears.
            SetSpanForm.Timer1.Enabled = True
            SetSpanForm.Timer1.Interval = 750
            SetSpanForm.Timer1.Start()
            SetSpanForm.ShowDialog()
        End If
    End Sub

    Private Sub ZeroAdjustToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZeroAdjustmentControl()
    End Sub

    ''' <summary>
    ''' Shared by the zero-adjust menu item; it only prepares the port and opens the EL_FromEE
    ''' dialog modally, with no confirmation.
    ''' </summary>
    Private Sub ZeroAdjustmentControl()
        If Not UserPort1.PortOpen Then    '! Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EL_FromEE.ShowDialog()
    End Sub

    Private Sub AnalogOutCalibrationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim msg As String
        msg = "WARNING: Your meter's Analog Interface was calibrated at the factory. There is no need" + ControlChars.CrLf _
         + "to perform additional analog calibration, unless EEPROM variables" + ControlChars.CrLf _
         + "were accidentally changed or some PCB components were replaced.  " + ControlChars.CrLf _
         + "Proceeding with this may cause loosing of the device original Analog Calibration Parameters!" + ControlChars.CrLf _
         + "Do You Want to perform Analog Interface Calibration?"
        Dim style As MsgBoxStyle
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String
        title = "Click [OK] to Proceed, [Cancel] to Quit"
        ' Display message.
        Dim response As MsgBoxResult = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then    ' User chose Yes.
            ' Here the port is opened only after the user confirms, so cancelling leaves the
            ' connection state unchanged.
            If Not UserPort1.PortOpen Then    '  Need to open port before reading or writing variables
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If

            ' The dialog's controls are reset before every showing because the same dialog
            ' instance is reused across calls.
            AnalogOutCalDialog.Button2.Enabled = False
            AnalogOutCalDialog.RadioButton1.Checked = True
            AnalogCalActive = True
            AnalogOutCalDialog.TabControl1.SelectedTab = AnalogOutCalDialog.TabPage2
            ' Meters without the T/P option can use only the first tab; with TPoption "Y" all
            ' three tabs are enabled.
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                AnalogOutCalDialog.TabControl1.TabPages(0).Enabled = True
                AnalogOutCalDialog.TabControl1.TabPages(1).Enabled = True
                AnalogOutCalDialog.TabControl1.TabPages(2).Enabled = True
            Else
                AnalogOutCalDialog.TabControl1.TabPages(0).Enabled = True
                AnalogOutCalDialog.TabControl1.TabPages(1).Enabled = False
                AnalogOutCalDialog.TabControl1.TabPages(2).Enabled = False
            End If
            ' Timer3 starts and the two setup commands are queued before ShowDialog, because
            ' ShowDialog does not return until the dialog is closed.
            AnalogOutCalDialog.Timer3.Start()
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ComPorts.SendComandToTxQueue("write,4,D")
            AnalogOutCalDialog.ShowDialog()
        End If
    End Sub
    '*************************EE Dialog************************************
    Private Sub EEMemoryAccessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not UserPort1.PortOpen Then    '  Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' The flag is set before the modal call so the dialog can see it as soon as it loads.
        EE_Access.EE_Access_Active = True
        EE_Access.ShowDialog()
    End Sub

    Private Sub HWRS485AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String
        msg = "WARNING: Make sure only one TORVEDOR Flow Meter which address is beeing searched or changed is connected to RS-485 bus!" + ControlChars.CrLf _
         + "If more than one Devices are connected to the RS-485 bus you may assign the same address" + ControlChars.CrLf _
         + "  to multiple devices. This will create collision during communication and destroy functionality of the RS-485 bus!" + ControlChars.CrLf _
         + "Do You have only One TORVEDOR Flow Meter connected to the RS-485 bus?"

        Dim style As MsgBoxStyle
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String
        title = "Click [OK] to Proceed, [Cancel] to Quit"

        If Not UserPort1.PortOpen Then    '! Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        Dim response As MsgBoxResult = MsgBox(msg, style, title)
        If response = MsgBoxResult.Ok Then    ' User chose Yes.
            ' The current RS-485 address is copied to strCurrentAddress, which MeterSettingsDialog
            ' shows in its title, and to the search dialog as the value to hold.
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.AddressHold = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.ShowDialog()
        End If
    End Sub

    Private Sub ReadFlowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not UserPort1.PortOpen Then    '  Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Only queues the single "f" command and returns at once; this handler does not wait for
        ' or show a reply.
        ComPorts.SendComandToTxQueue("f")
    End Sub

#Region "TORVEDOR4 Calibration Button Click"

    Private Sub TempSensorCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim msg As String
        msg = "WARNING: Proceeding with this may cause loosing of the meter original Temperature Sensor Calibration Parameters!" + ControlChars.CrLf _
              + "Do You Want to perform Temperature Sensor Calibration?"
        Dim style As MsgBoxStyle
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String
        title = "Click [OK] to Proceed, [Cancel] to Quit"

        If Not UserPort1.PortOpen Then    '! Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' Display message.
        Dim response As MsgBoxResult = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then    ' User chose Yes.
            ' The TPoption check happens only after the user confirms, so a meter without T/P
            ' sensors still shows the warning first and then the explanation.
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                TemperatureSensorCal.ShowDialog()
            Else
                MessageBox.Show("This Flow Meter is not equiped with Temperature and Pressure sensors!" + ControlChars.CrLf _
                 + "Perform Cynchronize procedure and check meter T/P status on the buttom of the screen." + ControlChars.CrLf _
                 + "Click [OK] to continue.")
            End If
        End If


    End Sub

    Private Sub PressSensorCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim msg As String
        msg = "WARNING: Proceeding with this may cause loosing of the meter original Pressure Sensor Calibration Parameters!" + ControlChars.CrLf _
              + "Do You Want to perform Pressure Sensor Calibration?"
        Dim style As MsgBoxStyle
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String
        title = "Click [OK] to Proceed, [Cancel] to Quit"

        If Not UserPort1.PortOpen Then    '! Need to open port before reading or writing variables
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' Display message.
        Dim response As MsgBoxResult = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then    ' User chose Yes.
            ' Same gate as temperature calibration: the pressure dialog opens only when the device
            ' reports TPoption "Y".
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                PressureSensCal.ShowDialog()
            Else
                MessageBox.Show("This Flow Meter is not equiped with Temperature and Pressure sensors!" + ControlChars.CrLf _
                 + "Perform Cynchronize procedure and check meter T/P status on the buttom of the screen." + ControlChars.CrLf _
                 + "Click [OK] to continue.")
            End If
        End If

    End Sub

#End Region
End Class
