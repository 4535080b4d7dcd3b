' Runs a calibration window for an eleven-point linearizer table held in device EE memory, where
' each row pairs a %F.S. point at an even address (134 down to 114) with a counts value at the odd
' address below it (133 down to 113). Load builds the rows and calls GetLinTable to queue reads of
' the even addresses, and the first Timer1 tick queues reads of the odd addresses. Later ticks
' poll flow and can auto-adjust the selected row. Edits reach the device only as text commands
' through SendComandToTxQueue, and MainForm.CurDevInd selects the device record that every handler
' reads.
Imports System.Windows.Forms

Public Class LTCalibration

    Friend LTFormCompLoaded As Boolean = False
    Friend labels(11) As Label
    Friend lblDescr(11) As Label
    Friend chkMask(11) As CheckBox
    Friend rdButton(11) As RadioButton
    Friend txtPFS(11) As TextBox
    Friend txtFreqVal(11) As TextBox
    Friend EELoaded As Boolean = False
    ''' <summary>
    ''' Next odd EE address the first timer tick reads from; GetLinTable sets it to 133 and the tick
    ''' counts it down by 2.
    ''' </summary>
    Friend EEMemInd As Integer
    Friend EELoadActive As Boolean = False
    Friend PFS(11) As String
    Friend FValue(11) As String
    ''' <summary>
    ''' Row (0-10) chosen by the radio buttons; both KeyPress handlers and the timer act on this
    ''' row, whichever box raised the event.
    ''' </summary>
    Friend ActiveTBIndex As Integer

    Private toolTip1 As ToolTip = New ToolTip()

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Stopping the timer first keeps a pending tick from queuing more reads or writes after
        ' the window is closed.
        Timer1.Stop()
        Timer1.Enabled = False
        EELoadActive = False

        ' If the units in EU_Hold differ from the device's current units, they are sent back with
        ' spaces removed, e.g. "L/ min" becomes "L/min".
        If MainForm.EU_Hold <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
            Dim pos As Integer
            Dim TMPEU As String

            If Len(MainForm.EU_Hold) > 0 Then
                TMPEU = MainForm.EU_Hold
                Do
                    pos = InStr(TMPEU, " ")
                    If pos Then TMPEU = Microsoft.VisualBasic.Left(TMPEU, (pos - 1)) & Mid(TMPEU, (pos + 1))
                Loop While pos

                SendComandToTxQueue("u," & TMPEU)
            End If
        End If

        Me.Hide()

    End Sub

    Friend Sub RadioButton_Click(sender As System.Object, e As System.EventArgs)
        Dim Indx As Byte

        chbAutoAdj.Enabled = False
        chbAutoAdj.Checked = False
        For Indx = 0 To 10 Step 1
            If rdButton(Indx).Checked Then

                ' Rows 0 and 10 are the table end points, so their %F.S. boxes stay read-only;
                ' their counts boxes can still be edited.
                If Not Indx = 0 And Not Indx = 10 Then
                    txtPFS(Indx).Enabled = True
                End If
                txtPFS(Indx).BackColor = Color.Yellow

                txtFreqVal(Indx).Enabled = True
                txtFreqVal(Indx).BackColor = Color.Yellow
                ActiveTBIndex = Indx

            Else
                txtPFS(Indx).Enabled = False
                txtPFS(Indx).BackColor = Color.White

                txtFreqVal(Indx).Enabled = False
                txtFreqVal(Indx).BackColor = Color.White
            End If
        Next Indx
    End Sub

    Friend Sub PFSTextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim addr As Integer
        Dim KeyCode As Integer = Asc(e.KeyChar)

        ' Digits, backspace (8) and '.' (46) pass through to the box. Enter commits the row, and
        ' any other key is swallowed by setting KeyCode to 0.
        If Not IsNumeric(Chr(KeyCode)) And Not KeyCode = 8 And Not KeyCode = 46 Then
            If KeyCode = 13 Then 'Enter pressed

                If Val(txtPFS(ActiveTBIndex).Text) >= 0 And Val(txtPFS(ActiveTBIndex).Text) <= 100 Then
                    ' PFS for row n is at 134 - 2n, e.g. row 3 writes address 128.
                    addr = 134 - (ActiveTBIndex * 2)
                    If addr >= 114 And addr <= 134 Then
                        ' The device takes a fraction, so 25 is sent as "0.25"; InvariantCulture
                        ' keeps '.' as the separator whatever the system locale.
                        SendComandToTxQueue("mw," & addr.ToString & "," & (Val(txtPFS(ActiveTBIndex).Text) / 100).ToString("#0.0#####", Globalization.CultureInfo.InvariantCulture))
                    End If
                Else
                    MessageBox.Show("PFS Value is out of the range [0-100.0] %F.S.: " & txtPFS(ActiveTBIndex).Text & vbCrLf & "Please correct settings and try again!")
                End If

            Else
                KeyCode = 0
            End If
        End If

        If KeyCode = 0 Then e.Handled = True

    End Sub

    Friend Sub FreqTextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim addr As Integer
        Dim KeyCode As Integer = Asc(e.KeyChar)

        ' No '.' is allowed here, because counts are whole numbers. The text is sent as typed once
        ' it passes the 120-3850 check.
        If Not IsNumeric(Chr(KeyCode)) And Not KeyCode = 8 Then
            If KeyCode = 13 Then 'Enter pressed

                If Val(txtFreqVal(ActiveTBIndex).Text) >= 120 And Val(txtFreqVal(ActiveTBIndex).Text) <= 3850 Then
                    ' Counts for row n are at 133 - 2n, e.g. row 3 writes address 127.
                    addr = 133 - (ActiveTBIndex * 2)
                    If addr >= 113 And addr <= 133 Then
                        SendComandToTxQueue("mw," & addr.ToString & "," & txtFreqVal(ActiveTBIndex).Text)
                    End If

                Else
                    MessageBox.Show("Adjusted Lin. Counts Value is out of the range [120-3850] counts: [" & txtFreqVal(ActiveTBIndex).Text & "] " _
                        & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyCode = 0
            End If
        End If

        If KeyCode = 0 Then e.Handled = True

    End Sub

    Private Sub LTCalibration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pos As Integer
        Dim TMPEU As String

        EELoaded = False
        ' EELoaded False makes the first Timer1 tick read the odd addresses instead of polling
        ' flow.
        EELoadActive = True

        cmdStartStop.Text = "Stop Update"
        ' Start/stop and print stay disabled until the timer has queued the second half of the
        ' table reads and, for print, the first flow poll.
        cmdStartStop.Enabled = False
        Button2.Enabled = False

        ' The stored gas table number is shown one-based, e.g. "0" appears as G: 1.
        Me.Text = "Linearizer Gas Table Calibration G: " & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid

        chbAutoAdj.Enabled = False
        chbAutoAdj.Checked = False

        toolTip1.AutomaticDelay = 500
        toolTip1.SetToolTip(cmdStartStop, "Start/Stop Flow and Sensor reading update")
        toolTip1.SetToolTip(chbAutoAdj, "Automatically Adjust Linearizer Counts when Error within +/-2.5 %FS")
        toolTip1.SetToolTip(TextBox1, "TORVEDOR Measured Flow Rate")
        toolTip1.SetToolTip(lblSensorCounts, "Sensor Compensated Average Reading")
        InitializeUserControls()
        ' GetLinTable sets lblEU to the raw device units, and the block below then overwrites it
        ' with the combo selection.
        GetLinTable()

        If cmbVolUnits.Items.Count = 0 Then
            cmbVolUnits.Items.AddRange({"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"})
        End If

        ' Spaces are stripped so the device units match the list entries. Setting SelectedItem
        ' raises cmbVolUnits_SelectedIndexChanged, which can queue a "u," command.
        If Len(allGiDevices(MainForm.CurDevInd).VolFlowUnits) > 0 Then
            TMPEU = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            Do
                pos = InStr(TMPEU, " ")
                If pos Then TMPEU = Microsoft.VisualBasic.Left(TMPEU, (pos - 1)) & Mid(TMPEU, (pos + 1))
            Loop While pos
            cmbVolUnits.SelectedItem = TMPEU
            lblEU.Text = cmbVolUnits.SelectedItem.ToString()
        Else
            cmbVolUnits.SelectedItem = "%"
            lblEU.Text = "%FS "
        End If


    End Sub

    ''' <summary>
    ''' Builds the eleven table rows once: the row's radio button, its PFS box (%F.S.), its counts
    ''' box (Lin. Counts) and the EE addresses of the two, PFS/counts. The boxes stay disabled
    ''' until their row is selected.
    ''' </summary>
    Private Sub InitializeUserControls()
        If Not LTFormCompLoaded Then
            For i As Integer = 0 To 10
                rdButton(i) = New RadioButton : rdButton(i).Size = New Size(20, 20) : TableLayoutPanel1.Controls.Add(rdButton(i), 0, i)
                AddHandler rdButton(i).Click, AddressOf RadioButton_Click
                txtPFS(i) = New TextBox : txtPFS(i).Size = New Size(60, 20) : txtPFS(i).Enabled = False : TableLayoutPanel1.Controls.Add(txtPFS(i), 1, i)
                AddHandler txtPFS(i).KeyPress, AddressOf PFSTextBox_KeyPress
                txtFreqVal(i) = New TextBox : txtFreqVal(i).Size = New Size(80, 20) : txtFreqVal(i).Enabled = False : TableLayoutPanel1.Controls.Add(txtFreqVal(i), 2, i)
                AddHandler txtFreqVal(i).KeyPress, AddressOf FreqTextBox_KeyPress
                labels(i) = New Label : labels(i).Size = New Size(58, 20) : labels(i).TextAlign = ContentAlignment.MiddleLeft : labels(i).Text = CStr(134 - 2 * i) & "/" & CStr(133 - 2 * i) : TableLayoutPanel1.Controls.Add(labels(i), 3, i)
            Next
            LTFormCompLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Queues reads of the even (PFS) addresses and starts the timer that reads the rest. The
    ''' result is always 0.
    ''' </summary>
    Friend Function GetLinTable() As Integer
        Dim result As Integer = 0
        Dim addr As Integer = 134
        Dim i As Byte

        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ' The 1-22 range matches the 22 reads (11 even plus 11 odd); nothing here advances the
        ' value.
        ProgressBar1.Maximum = 22
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1

        lblEU.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits

        For i = 0 To 10 Step 1
            'to read EE addresses from 134 downto 114; 2-bytes each
            SendComandToTxQueue("mr," & addr.ToString)
            addr = addr - 2
        Next i

        EEMemInd = 133

        ' The 2000 ms delay gives the queued reads time to go out before the odd addresses are
        ' requested.
        Timer1.Interval = 2000
        Timer1.Start()

        Return result

    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim i As Byte
        Dim addr As Integer
        Dim pointPFS, currFlowrate, diff As Double

        ' The first tick finishes loading the table. Every later tick polls flow.
        If EELoaded = False Then
            ' Each branch stops the timer and then restarts it, so the next tick is a full
            ' interval after this one's commands were queued.
            Timer1.Stop()

            'get EE values for indexes 133 downto 113
            For i = 0 To 10 Step 1
                SendComandToTxQueue("mr," + EEMemInd.ToString)
                EEMemInd = EEMemInd - 2
            Next i

            EELoaded = True
            Timer1.Interval = 2000
            Timer1.Start()

            cmdStartStop.Enabled = True
            'next time tick=2000 ms get the Flow Rate reading
        Else
            Timer1.Stop()
            Button2.Enabled = True

            SendComandToTxQueue("f")
            SendComandToTxQueue("read,7")

            ' The reply to the "f" and "read,7" commands just queued is not awaited. TextBox1
            ' shows the flow value already stored for the device.
            TextBox1.Text = allPiDevices(MainForm.CurDevInd).VolFlow

            ' Index 0 is "%", the only unit in which the row's %F.S. point can be compared with
            ' the flow.
            If cmbVolUnits.SelectedIndex = 0 Then
                pointPFS = Val(txtPFS(ActiveTBIndex).Text)
                currFlowrate = Val(TextBox1.Text)
                diff = Math.Abs(pointPFS - currFlowrate)

                ' Auto-adjust only applies to the inner rows 1-9. For example, with row 4 at 40
                ' and flow 41.5, diff is 1.5, which is within 2.5, so the box is enabled.
                If ActiveTBIndex > 0 And ActiveTBIndex < 10 Then
                    If diff <= 2.5 Then
                        chbAutoAdj.Enabled = True
                    Else
                        chbAutoAdj.Enabled = False
                        chbAutoAdj.Checked = False
                    End If

                    If chbAutoAdj.Checked Then
                        If diff > 0 Then
                            ' The sensor counts replace the row's counts and are written to its
                            ' odd address, e.g. row 4 writes address 125.
                            txtFreqVal(ActiveTBIndex).Text = CInt(lblSensorCounts.Text)
                            addr = 133 - (ActiveTBIndex * 2)
                            SendComandToTxQueue("mw," & addr.ToString() & "," & txtFreqVal(ActiveTBIndex).Text)
                        End If
                        ' Unchecking after the write means each check of the box causes at most
                        ' one write.
                        chbAutoAdj.Checked = False
                    End If
                Else
                    chbAutoAdj.Enabled = False
                    chbAutoAdj.Checked = False
                End If

            End If

            ' After the table has loaded, the poll runs every 1000 ms.
            Timer1.Interval = 1000
            Timer1.Start()


        End If

    End Sub

    Private Sub cmbVolUnits_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbVolUnits.SelectedIndexChanged
        Dim TMPEU, CURU As String
        Dim pos As Integer
        CURU = " "

        ' SelectedIndex is -1 when nothing is selected, and that case is ignored.
        If Not cmbVolUnits.SelectedIndex < 0 Then
            If Not cmbVolUnits.SelectedIndex = 0 Then
                ' Leaving "%" disables auto-adjust because the %F.S. comparison no longer applies.
                chbAutoAdj.Enabled = False
                chbAutoAdj.Checked = False
            End If

            If Not cmbVolUnits.SelectedItem.ToString() = allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
                pos = InStr(cmbVolUnits.SelectedItem.ToString(), CURU)
                ' Only the text before the first space is shown in lblEU. None of the items added
                ' in Load contain a space, so they take the second branch.
                If pos > 0 Then
                    TMPEU = Microsoft.VisualBasic.Left(cmbVolUnits.SelectedItem.ToString(), (pos - 1))
                    SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString)
                    lblEU.Text = TMPEU
                Else
                    SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString)
                    lblEU.Text = cmbVolUnits.SelectedItem.ToString()
                End If

            End If
        End If
    End Sub

    Private Sub cmbVolUnitsConditions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub


    Private Sub cmdStartStop_Click(sender As System.Object, e As System.EventArgs) Handles cmdStartStop.Click

        ' The caption holds the state. Start resumes at the interval last set by Timer1_Tick.
        If cmdStartStop.Text = "Stop Update" Then

            cmdStartStop.Text = "Start Update"
            Timer1.Stop()
            chbAutoAdj.Enabled = False
            chbAutoAdj.Checked = False

        Else
            cmdStartStop.Text = "Stop Update"
            Timer1.Start()
        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' The group box title is set before printing so the printout shows which device and gas
        ' table the values belong to.
        GroupBox1.Text = "Linearizer Table Device S/N: " & allGiDevices(MainForm.CurDevInd).SerialNumber & "  GT:" & _
        Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid

        PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeFullWindow)

    End Sub
End Class
