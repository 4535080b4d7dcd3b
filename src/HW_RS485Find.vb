''' <summary>
''' Drives an RS485 device-address tool with two timer-paced sequences that both work by pointing
''' MainForm.strCurrentAddress at an address and queuing a command through ComPorts. Start begins a
''' sweep in which Timer1 probes hex addresses 01 to FF with "u,s" every 500 ms until AddressFound
''' becomes True or FF has been tried. Change Address queues "mw,7,&lt;new&gt;" to either the global
''' address 00 or a typed current address. Timer2 then probes the new address and, one more tick
''' later, reports failure unless AddressChanged_Success was set. Nothing in this class sets
''' AddressFound or AddressChanged_Success to True; it only clears them and reads them. The original
''' strCurrentAddress is held in AddressHold and written back whenever a sweep ends or the form is
''' cancelled.
''' </summary>
Public Class HW_RS485Find

    ''' <summary>
    ''' Set True when the form loads and False on Cancel, so it is True while the tool is in use.
    ''' </summary>
    Public FindChangeAddress_Active As Boolean = False
    Public SearchAddress_Active As Boolean = False
    ''' <summary>
    ''' Address written back to MainForm.strCurrentAddress after every sweep and on Cancel; this
    ''' class never changes it.
    ''' </summary>
    Public AddressHold As String = "11"
    ''' <summary>
    ''' Address being probed in the sweep, from 1 to 255.
    ''' </summary>
    Public intAddress As Integer = 1
    Public intRxTimeOutHold As Integer = 2000
    Public AddressFound As Boolean = False
    Public NewAddressCheck_Request As Boolean = False
    ''' <summary>
    ''' Change-address check stage: 0 until the new address has been probed, 1 while waiting for the
    ''' reply verdict.
    ''' </summary>
    Dim intStage As Integer = 0
    Public AddressChanged_Success As Boolean = False
    Dim dblProgress As Double = 0

    Private Sub HW_RS485Find_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        FindChangeAddress_Active = True
        ProgressBar1.Visible = False
        lblNotify.Visible = False
        lblNotify1.Visible = False
        lblAsqAddress.Text = "00"
        lblReply.Text = ""

        ' The receive timeout is saved and then shortened to 400 ms, below the 500 ms probe
        ' spacing. Only btnCancel_Click restores the saved value.
        intRxTimeOutHold = MainForm.tmrRxTimeOut.Interval
        MainForm.tmrRxTimeOut.Interval = 400
        GroupBox2.Enabled = True
        intStage = 0

        ' Global-address mode is the default, so the current-address box and its label start
        ' hidden.
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        txtCurrAddress.Visible = False
        Label4.Visible = False

        NewAddressCheck_Request = False
        AddressChanged_Success = False

        lblProg.Visible = False
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        SearchAddress_Active = False
        FindChangeAddress_Active = False
        MainForm.strCurrentAddress = AddressHold
        Timer1.Stop()
        Timer1.Enabled = False
        ' A new address check still pending would probe the new address after closing.
        Timer2.Stop()
        MainForm.tmrRxTimeOut.Interval = intRxTimeOutHold
        lblNotify.Visible = False
        lblNotify1.Visible = False
        AddressFound = False
        NewAddressCheck_Request = False
        AddressChanged_Success = False
        lblProg.Visible = False
        Me.Hide()
    End Sub

    Private Sub btnStartSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnStartSearch.Click

        ' The same button both starts and stops a sweep, and SearchAddress_Active selects which
        ' one happens.
        If Not SearchAddress_Active Then
            AddressFound = False
            Timer1.Enabled = True
            Timer1.Interval = 500
            btnCancel.Enabled = False
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 0
            ' Maximum 255 with step 1 gives one step per probe, because the sweep probes addresses
            ' 1 to 255.
            ProgressBar1.Maximum = 255
            ProgressBar1.Value = 0
            ProgressBar1.Step = 1
            SearchAddress_Active = True
            btnStartSearch.Text = "Stop"
            ' The change-address controls stay disabled while a sweep runs, so the two sequences
            ' cannot point strCurrentAddress at different devices at once.
            GroupBox2.Enabled = False
            lblNotify.Visible = False
            lblReply.Text = ""
            intAddress = 1
            Dim strAddressHex As String = intAddress.ToString("X")
            ' Pads to two hex digits, so that 1 becomes "01", 10 becomes "0A" and 255 becomes
            ' "FF".
            If Len(strAddressHex) < 2 Then
                lblAsqAddress.Text = "0" & strAddressHex
            Else
                lblAsqAddress.Text = strAddressHex
            End If
            MainForm.strCurrentAddress = lblAsqAddress.Text

            ComPorts.SendComandToTxQueue("u,s")

            ' The percentage is computed before PerformStep, so it shows the steps already
            ' completed: on the first probe Value is 0, which gives "0 %".
            dblProgress = (ProgressBar1.Value / ProgressBar1.Maximum) * 100
            lblProg.Text = Format(dblProgress, "##0.#") & " %"
            lblProg.Visible = True
            ProgressBar1.PerformStep()

            Timer1.Start()


        Else

            ProgressBar1.Visible = False
            lblProg.Visible = False
            btnStartSearch.Text = "Start"
            lblNotify.Visible = True
            btnCancel.Enabled = True
            Timer1.Stop()
            Timer1.Enabled = False
            ' A manual stop clears the probed address, and strCurrentAddress returns to
            ' AddressHold.
            lblAsqAddress.Text = ""
            MainForm.strCurrentAddress = AddressHold
            SearchAddress_Active = False
            GroupBox2.Enabled = True

        End If

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped on entry and only restarted after the next probe is queued, so each
        ' address gets a full 500 ms to answer before AddressFound is checked.
        Timer1.Stop()
        If Not AddressFound Then
            ' The address is checked before it is incremented, so after FF has been sent one more
            ' tick passes before failure is reported.
            If intAddress < 255 Then
                intAddress = intAddress + 1
                Dim strAddressHex As String = intAddress.ToString("X")
                If Len(strAddressHex) < 2 Then
                    lblAsqAddress.Text = "0" & strAddressHex
                Else
                    lblAsqAddress.Text = strAddressHex
                End If
                MainForm.strCurrentAddress = lblAsqAddress.Text

                ComPorts.SendComandToTxQueue("u,s")
                dblProgress = (ProgressBar1.Value / ProgressBar1.Maximum) * 100
                ' This format keeps two decimals where the first probe used one. For example,
                ' Value 1 gives 1/255*100 = 0.392…, shown as "0.39 %".
                lblProg.Text = Format(dblProgress, "##0.0#") & " %"
                ProgressBar1.PerformStep()
                Timer1.Start()
            Else
                btnCancel.Enabled = True
                lblAsqAddress.Text = ""
                ProgressBar1.Visible = False
                lblProg.Visible = False
                btnStartSearch.Text = "Start"
                Timer1.Enabled = False
                MainForm.strCurrentAddress = AddressHold
                SearchAddress_Active = False
                lblNotify.ForeColor = Color.Red
                lblNotify.Text = "Failure: TORVEDOR H/W Address is NOT FOUND!"
                lblNotify.Visible = True
                GroupBox2.Enabled = True
                Beep()
            End If

        Else
            ' lblAsqAddress is not cleared on success, so it keeps showing the last address
            ' probed.
            btnCancel.Enabled = True
            ProgressBar1.Visible = False
            btnStartSearch.Text = "Start"
            Timer1.Enabled = False
            MainForm.strCurrentAddress = AddressHold
            SearchAddress_Active = False
            lblNotify.Text = "Success: TORVEDOR H/W Address is FOUND!"
            lblNotify.ForeColor = Color.Green
            lblNotify.Visible = True
            GroupBox2.Enabled = True
            lblProg.Visible = False
            Beep()
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The current-address input is shown only when the user targets a specific address instead
        ' of the global one.
        If RadioButton1.Checked Then
            txtCurrAddress.Visible = False
            Label4.Visible = False
        Else
            txtCurrAddress.Visible = True
            Label4.Visible = True
        End If
    End Sub


    Private Sub txtNewAddress_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewAddress.KeyPress

        Dim KeyAsc As Short = 0
        KeyAsc = Asc(e.KeyChar)
        ' Accepts digits, backspace (8), A–F (65–70) and a–f (97–102), and suppresses every other
        ' typed key, so only hex characters reach the box.
        If Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8 Then
            If KeyAsc < 65 Or KeyAsc > 70 Then
                If KeyAsc < 97 Or KeyAsc > 102 Then
                    e.Handled = True
                End If
            End If
        End If
        If KeyAsc = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same hex-only key filter as txtNewAddress_KeyPress.
    ''' </summary>
    Private Sub txtCurrAddress_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrAddress.KeyPress
        Dim KeyAsc As Short = 0
        KeyAsc = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8 Then
            If KeyAsc < 65 Or KeyAsc > 70 Then
                If KeyAsc < 97 Or KeyAsc > 102 Then
                    e.Handled = True
                End If
            End If
        End If
        If KeyAsc = 0 Then e.Handled = True
    End Sub

    Private Sub btnChangeAddress_Click(sender As System.Object, e As System.EventArgs) Handles btnChangeAddress.Click
        ' RadioButton1 sends the write to global address 00, which reaches whatever device is
        ' listening. The other mode addresses the device at txtCurrAddress.
        If RadioButton1.Checked Then

            If Len(txtNewAddress.Text) > 0 Then
                ' A single digit is padded in the box itself, so "7" becomes "07". Timer2 later
                ' reads the padded text back as the address to probe.
                If Len(txtNewAddress.Text) = 1 Then
                    txtNewAddress.Text = "0" & txtNewAddress.Text
                End If

                ' 00 is refused as a new address because it is the global address used in the
                ' other mode.
                If txtNewAddress.Text <> "0" And txtNewAddress.Text <> "00" Then
                    intStage = 0
                    AddressChanged_Success = False
                    lblNotify1.Visible = False
                    NewAddressCheck_Request = True
                    ' The write is addressed through 00 here. Timer2 switches to the new address
                    ' before the check probe.
                    MainForm.strCurrentAddress = "00"
                    ComPorts.SendComandToTxQueue("mw,7," & txtNewAddress.Text)
                    ' Timer2 gives the device 500 ms after the write before the new address is
                    ' probed.
                    Timer2.Interval = 500
                    Timer2.Enabled = True
                    Timer2.Start()
                Else
                    MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " & txtNewAddress.Text & vbCrLf & _
                                   "Please correct New Address Value and try again!")
                End If
            Else
                MessageBox.Show("New Address Value can not be empty! Not Valid Value: " & txtNewAddress.Text & vbCrLf & _
                               "Please correct New Address Value and try again!")
            End If
        Else

            If Len(txtNewAddress.Text) > 0 Then
                If Len(txtCurrAddress.Text) > 0 Then
                    If Len(txtNewAddress.Text) = 1 Then
                        txtNewAddress.Text = "0" & txtNewAddress.Text
                    End If
                    If Len(txtCurrAddress.Text) = 1 Then
                        txtCurrAddress.Text = "0" & txtCurrAddress.Text
                    End If

                    ' Both addresses are checked against 00, and each has its own message naming
                    ' the offending value.
                    If txtNewAddress.Text <> "0" And txtNewAddress.Text <> "00" Then
                        If txtCurrAddress.Text <> "0" And txtCurrAddress.Text <> "00" Then
                            intStage = 0
                            AddressChanged_Success = False
                            lblNotify1.Visible = False
                            NewAddressCheck_Request = True
                            MainForm.strCurrentAddress = txtCurrAddress.Text
                            ComPorts.SendComandToTxQueue("mw,7," & txtNewAddress.Text)
                            Timer2.Interval = 500
                            Timer2.Enabled = True
                            Timer2.Start()
                        Else
                            MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " & txtCurrAddress.Text & vbCrLf & _
                                           "Please correct Current Address Value and try again!")
                        End If
                    Else
                        MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " & txtNewAddress.Text & vbCrLf & _
                                       "Please correct New Address Value and try again!")
                    End If
                Else
                    MessageBox.Show("Current Address Value can not be empty! Not Valid Value: " & txtCurrAddress.Text & vbCrLf & _
                                   "Please correct Current Address Value and try again!")
                End If
            Else
                MessageBox.Show("New Address Value can not be empty! Not Valid Value: " & txtNewAddress.Text & vbCrLf & _
                               "Please correct New Address Value and try again!")
            End If
        End If

    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        ' Stage 0 redirects strCurrentAddress to the new address and probes it with "u,s". The
        ' restarted timer then gives 500 ms for AddressChanged_Success to become True.
        If intStage = 0 Then
            MainForm.strCurrentAddress = txtNewAddress.Text
            intStage = intStage + 1
            ComPorts.SendComandToTxQueue("u,s")
            Timer2.Start()
        Else
            ' Only failure is reported here, and it resets the stage and the request flag. On
            ' success the timer is simply disabled, and strCurrentAddress keeps pointing at the
            ' new address.
            If Not AddressChanged_Success Then
                lblNotify1.ForeColor = Color.Red
                lblNotify1.Text = "Address is not changed!"
                lblNotify1.Visible = True
                NewAddressCheck_Request = False
                intStage = 0
                Beep()
            End If
            Timer2.Enabled = False
        End If
    End Sub
End Class
