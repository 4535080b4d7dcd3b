''' <summary>
''' Edits the ten gas-table parameters at device addresses 100 to 109. On the first load it builds a
''' grid of address, description, value box and unit for each row, then on each load queues ten "mr"
''' read commands through ComPorts.SendComandToTxQueue, with MainForm's transmit timer slowed to 200
''' ms. Uploading is paced by Timer1: each tick queues one "mw,address,value" command, and after the
''' tenth it restores the 150 ms interval and hides the form. The replies are not read in this
''' class; txtBoxes and ReadyToReadEE are Friend, so code outside it can reach the value boxes and
''' the flag. Three buttons fill the calibration date and a due date 6, 12 or 24 months later.
''' </summary>
Public Class EditConfig
    ''' <summary>
    ''' Set True once the grid is built, so a later Load does not add a second set of controls to
    ''' TableLayoutPanel1.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False

    ''' <summary>
    ''' The arrays hold indices 0 to 19, but only 0 to 9 are ever created here; entries 10 to 19
    ''' stay Nothing.
    ''' </summary>
    Private labels(19) As System.Windows.Forms.Label
    Private lblDescr(19) As System.Windows.Forms.Label
    ''' <summary>
    ''' Index i holds the value for address 100 + i; Timer1_Tick sends each box's Text exactly as
    ''' typed.
    ''' </summary>
    Friend txtBoxes(19) As System.Windows.Forms.TextBox
    Private Ulabels(19) As System.Windows.Forms.Label
    ''' <summary>
    ''' True from Load until the form is hidden by Button1 or by the end of an upload.
    ''' </summary>
    Friend ReadyToReadEE As Boolean = False

    ''' <summary>
    ''' Index of the next parameter to write; Button2_Click resets it to 0 and Timer1_Tick advances
    ''' it until it reaches 10.
    ''' </summary>
    Friend StateCounter As Integer = 0

    Private Sub EditConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This form's own bar is shown only while an upload runs.
        ProgressBar1.Visible = False

        ' The guard keeps the grid from being built twice in the same form instance.
        If Not FormCompLoaded Then

            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            ' Row i, column 0 shows the address 100 + i, the same number GT_A + i produces in the
            ' read and write commands.
            labels(0) = New System.Windows.Forms.Label
            labels(0).Size = New System.Drawing.Size(30, 20)
            labels(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(0).Text = "100"
            TableLayoutPanel1.Controls.Add(labels(0), 0, 0)

            labels(1) = New System.Windows.Forms.Label
            labels(1).Size = New System.Drawing.Size(30, 20)
            labels(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(1).Text = "101"
            TableLayoutPanel1.Controls.Add(labels(1), 0, 1)

            labels(2) = New System.Windows.Forms.Label
            labels(2).Size = New System.Drawing.Size(30, 20)
            labels(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(2).Text = "102"
            TableLayoutPanel1.Controls.Add(labels(2), 0, 2)

            labels(3) = New System.Windows.Forms.Label
            labels(3).Size = New System.Drawing.Size(30, 20)
            labels(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(3).Text = "103"
            TableLayoutPanel1.Controls.Add(labels(3), 0, 3)

            ' Rows 4 to 8 set no Size, so these labels keep the Label default size.
            labels(4) = New System.Windows.Forms.Label
            labels(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(4).Text = "104"
            TableLayoutPanel1.Controls.Add(labels(4), 0, 4)

            labels(5) = New System.Windows.Forms.Label
            labels(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(5).Text = "105"
            TableLayoutPanel1.Controls.Add(labels(5), 0, 5)

            labels(6) = New System.Windows.Forms.Label
            labels(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(6).Text = "106"
            TableLayoutPanel1.Controls.Add(labels(6), 0, 6)

            labels(7) = New System.Windows.Forms.Label
            labels(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(7).Text = "107"
            TableLayoutPanel1.Controls.Add(labels(7), 0, 7)

            labels(8) = New System.Windows.Forms.Label
            labels(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(8).Text = "108"
            TableLayoutPanel1.Controls.Add(labels(8), 0, 8)

            labels(9) = New System.Windows.Forms.Label
            labels(9).Size = New System.Drawing.Size(30, 20)
            labels(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(9).Text = "109"
            TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            ' Column 1 holds the parameter descriptions, in the same row order as the addresses.
            lblDescr(0) = New System.Windows.Forms.Label
            lblDescr(0).AutoSize = False
            lblDescr(0).Size = New System.Drawing.Size(150, 20)
            lblDescr(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(0).Text = "Operating Gas Name"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)

            lblDescr(1) = New System.Windows.Forms.Label
            lblDescr(1).Size = New System.Drawing.Size(90, 20)
            lblDescr(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(1).Text = "Full Scale Range"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)

            lblDescr(2) = New System.Windows.Forms.Label
            lblDescr(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(2).Text = "STD Temperature"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)

            lblDescr(3) = New System.Windows.Forms.Label
            lblDescr(3).Size = New System.Drawing.Size(130, 20)
            lblDescr(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(3).Text = "STD Pressure"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)

            lblDescr(4) = New System.Windows.Forms.Label
            lblDescr(4).Size = New System.Drawing.Size(130, 20)
            lblDescr(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(4).Text = "Gas Density @ STD"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)

            lblDescr(5) = New System.Windows.Forms.Label
            lblDescr(5).Size = New System.Drawing.Size(130, 20)
            lblDescr(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(5).Text = "Calibration Gas Name"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)

            lblDescr(6) = New System.Windows.Forms.Label
            lblDescr(6).Size = New System.Drawing.Size(130, 20)
            lblDescr(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Calibrated By"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)

            lblDescr(7) = New System.Windows.Forms.Label
            lblDescr(7).Size = New System.Drawing.Size(130, 20)
            lblDescr(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Calibrated At"
            TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)

            lblDescr(8) = New System.Windows.Forms.Label
            lblDescr(8).Size = New System.Drawing.Size(160, 20)
            lblDescr(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(8).Text = "Calibration Date"
            TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)

            lblDescr(9) = New System.Windows.Forms.Label
            lblDescr(9).Size = New System.Drawing.Size(130, 20)
            lblDescr(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(9).Text = "Calibration Due Date"
            TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)


            ' Column 2 holds the editable values; each box starts empty until a value is put into
            ' it.
            txtBoxes(0) = New System.Windows.Forms.TextBox
            txtBoxes(0).BackColor = System.Drawing.Color.White
            txtBoxes(0).Size = New System.Drawing.Size(130, 20)
            txtBoxes(0).Text = ""
            TableLayoutPanel1.Controls.Add(txtBoxes(0), 2, 0)

            txtBoxes(1) = New System.Windows.Forms.TextBox
            txtBoxes(1).BackColor = System.Drawing.Color.White
            txtBoxes(1).Size = New System.Drawing.Size(75, 20)
            txtBoxes(1).Text = ""
            ' Rows 1 to 4 take numeric values, so only these boxes get the decimal key filter; the
            ' name and date rows accept any key.
            AddHandler txtBoxes(1).KeyPress, AddressOf DecimalTextBox_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(1), 2, 1)

            txtBoxes(2) = New System.Windows.Forms.TextBox
            txtBoxes(2).BackColor = System.Drawing.Color.White
            txtBoxes(2).Size = New System.Drawing.Size(75, 20)
            txtBoxes(2).Text = ""
            AddHandler txtBoxes(2).KeyPress, AddressOf DecimalTextBox_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(2), 2, 2)

            txtBoxes(3) = New System.Windows.Forms.TextBox
            txtBoxes(3).BackColor = System.Drawing.Color.White
            txtBoxes(3).Size = New System.Drawing.Size(75, 20)
            txtBoxes(3).Text = ""
            AddHandler txtBoxes(3).KeyPress, AddressOf DecimalTextBox_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(3), 2, 3)

            txtBoxes(4) = New System.Windows.Forms.TextBox
            txtBoxes(4).BackColor = System.Drawing.Color.White
            txtBoxes(4).Size = New System.Drawing.Size(75, 20)
            txtBoxes(4).Text = ""
            AddHandler txtBoxes(4).KeyPress, AddressOf DecimalTextBox_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(4), 2, 4)

            txtBoxes(5) = New System.Windows.Forms.TextBox
            txtBoxes(5).BackColor = System.Drawing.Color.White
            txtBoxes(5).Size = New System.Drawing.Size(130, 20)
            txtBoxes(5).Text = ""
            TableLayoutPanel1.Controls.Add(txtBoxes(5), 2, 5)

            txtBoxes(6) = New System.Windows.Forms.TextBox
            txtBoxes(6).BackColor = System.Drawing.Color.White
            txtBoxes(6).Size = New System.Drawing.Size(130, 20)
            txtBoxes(6).Text = ""
            TableLayoutPanel1.Controls.Add(txtBoxes(6), 2, 6)

            txtBoxes(7) = New System.Windows.Forms.TextBox
            txtBoxes(7).BackColor = System.Drawing.Color.White
            txtBoxes(7).Size = New System.Drawing.Size(130, 20)
            txtBoxes(7).Text = ""
            ' MaxLength limits only what the user types; text assigned in code, such as the date
            ' buttons' output, is not cut to 20 characters.
            txtBoxes(7).MaxLength = 20
            TableLayoutPanel1.Controls.Add(txtBoxes(7), 2, 7)

            txtBoxes(8) = New System.Windows.Forms.TextBox
            txtBoxes(8).BackColor = System.Drawing.Color.White
            txtBoxes(8).Size = New System.Drawing.Size(130, 20)
            txtBoxes(8).Text = ""
            txtBoxes(8).MaxLength = 20
            TableLayoutPanel1.Controls.Add(txtBoxes(8), 2, 8)

            txtBoxes(9) = New System.Windows.Forms.TextBox
            txtBoxes(9).BackColor = System.Drawing.Color.White
            txtBoxes(9).Size = New System.Drawing.Size(130, 20)
            txtBoxes(9).Text = ""
            txtBoxes(9).MaxLength = 20
            TableLayoutPanel1.Controls.Add(txtBoxes(9), 2, 9)

            ' Column 3 holds the unit for each row; the text rows have an empty unit label.
            Ulabels(0) = New System.Windows.Forms.Label
            Ulabels(0).Size = New System.Drawing.Size(30, 20)
            Ulabels(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(0).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(0), 3, 0)

            Ulabels(1) = New System.Windows.Forms.Label
            Ulabels(1).Size = New System.Drawing.Size(50, 20)
            Ulabels(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(1).Text = "litr/min"
            TableLayoutPanel1.Controls.Add(Ulabels(1), 3, 1)

            Ulabels(2) = New System.Windows.Forms.Label
            Ulabels(2).Size = New System.Drawing.Size(30, 20)
            Ulabels(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(2).Text = "F"
            TableLayoutPanel1.Controls.Add(Ulabels(2), 3, 2)

            Ulabels(3) = New System.Windows.Forms.Label
            Ulabels(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(3).Text = "PSI"
            TableLayoutPanel1.Controls.Add(Ulabels(3), 3, 3)

            Ulabels(4) = New System.Windows.Forms.Label
            Ulabels(4).Size = New System.Drawing.Size(60, 20)
            Ulabels(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(4).Text = "gramm/litr"
            TableLayoutPanel1.Controls.Add(Ulabels(4), 3, 4)

            Ulabels(5) = New System.Windows.Forms.Label
            Ulabels(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(5).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(5), 3, 5)

            Ulabels(6) = New System.Windows.Forms.Label
            Ulabels(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(6).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(6), 3, 6)

            Ulabels(7) = New System.Windows.Forms.Label
            Ulabels(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(7).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(7), 3, 7)

            Ulabels(8) = New System.Windows.Forms.Label
            Ulabels(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(8).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(8), 3, 8)

            Ulabels(9) = New System.Windows.Forms.Label
            Ulabels(9).Size = New System.Drawing.Size(30, 20)
            Ulabels(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(9).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(9), 3, 9)

            FormCompLoaded = True
        End If

        ' Set on every Load, outside the guard, so it is True again whenever Load runs.
        ReadyToReadEE = True
        ' GasTableNumber is shown one higher than stored: a stored 0 is displayed as "1".
        lblGTNumber.Text = CStr(CInt(ComPorts.allGiDevices(MainForm.CurDevInd).GasTableNumber) + 1)
        ' Queues the reads only after the controls exist, so the value boxes are in place before
        ' any reply can arrive.
        UpdateParameters()

    End Sub

    ''' <summary>
    ''' Takes the key's character code and lets it through only if it is a digit, backspace (8), dot
    ''' (46) or Enter (13). Any other key has its code set to 0, and then Handled is set True so the
    ''' TextBox ignores it. For example "a" (97) is not numeric and matches none of the allowed
    ''' codes, so it is dropped. Only the single key is checked, so a second dot is still accepted.
    ''' </summary>
    Friend Sub DecimalTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'This event handler let allows only numbers and dot in the TextBox
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If Not (IsNumeric(Chr(KeyAscii))) And KeyAscii <> 8 And KeyAscii <> 46 Then

            ' The empty Then branch lets Enter pass unchanged, while every other rejected key
            ' falls to the Else branch.
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same filter as DecimalTextBox_KeyPress but without the dot, so only digits, backspace and
    ''' Enter pass. No box in this class is wired to it.
    ''' </summary>
    Friend Sub IntegerTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'This event handler let allows only numbers in the TextBox
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If Not (IsNumeric(Chr(KeyAscii))) And KeyAscii <> 8 Then

            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Cancel restores the 150 ms transmit interval that UpdateParameters raised to 200 and clears
    ''' the flag. Hide keeps the form and its typed values for the next show.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        MainForm.tmrTxQueue.Interval = 150
        ReadyToReadEE = False

        Me.Hide()
    End Sub
    ''' <summary>
    ''' Resets MainForm's progress bar to a range of 1 to 11 and slows its transmit timer to 200 ms.
    ''' It then queues one read per parameter. This method does not step the bar.
    ''' </summary>
    Private Sub UpdateParameters()

        Dim GT_A As Integer = 100
        Dim i As Integer = 0

        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 11
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        MainForm.tmrTxQueue.Interval = 200
        For i = 0 To 9
            ' The + binds before &, so the address is summed first: i = 3 gives "mr,103".
            ComPorts.SendComandToTxQueue("mr," & GT_A + i)
        Next

    End Sub
    ''' <summary>
    ''' Starts a timed upload from the first parameter. Button2_Click only primes the bar and
    ''' Timer1; the writes themselves are queued by Timer1_Tick.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        StateCounter = 0
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 10
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        ' Each write is queued 400 ms after the previous one, so ten writes take about four
        ' seconds.
        Timer1.Interval = 400
        Timer1.Enabled = True
        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim GT_A As Integer = 100


        ' Stops the timer before the step, so a tick cannot overlap a running one; the timer
        ' restarts only while writes remain.
        Timer1.Stop()

        If StateCounter < 10 Then
            ' Builds the write from the current index: StateCounter 2 with the text "70" gives
            ' "mw,102,70". An empty box sends "mw,102,".
            ComPorts.SendComandToTxQueue("mw," & GT_A + StateCounter & "," & txtBoxes(StateCounter).Text)
            ' The bar starts at 1 with a maximum of 10. Ten steps reach the maximum, and any step
            ' past it stops at 10.
            ProgressBar1.PerformStep()
            StateCounter += 1
            Timer1.Start()
        Else
            ' The eleventh tick, with StateCounter at 10, ends the upload instead of writing.
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            MessageBox.Show("Gas Table Configuration Parameters have been Up Loaded to the EEPROM." & vbCrLf & "Click [OK] to continue.", "System Monitor")
            ' Puts the transmit queue back to 150 ms, as Cancel does.
            MainForm.tmrTxQueue.Interval = 150
            ReadyToReadEE = False
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Puts today's date in row 8 and today plus 6 months in row 9, both formatted as "dd/MM/yyyy".
    ''' DateAdd keeps the day of the month where it can and otherwise uses the last day of the
    ''' target month, so the 31st of August gives the end of February. The slash in the pattern is
    ''' replaced by the current culture's date separator.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim monthOffset As Double = 6
        Dim formatDT As String = "dd/MM/yyyy"
        Dim today As Date = Date.Now
        Dim formattedToday As String = Format(today, formatDT)
        Dim calDueDate As Date = DateAdd(DateInterval.Month, monthOffset, today)
        Dim formattedTodayWithOffset As String = Format(calDueDate, formatDT)

        txtBoxes(8).Text = formattedToday
        txtBoxes(9).Text = formattedTodayWithOffset


    End Sub

    ''' <summary>
    ''' Same as Button3_Click with a 12-month offset; the 29th of February moves to the 28th of
    ''' February of the next year.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim monthOffset As Double = 12
        Dim formatDT As String = "dd/MM/yyyy"
        Dim today As Date = Date.Now
        Dim formattedToday As String = Format(today, formatDT)
        Dim calDueDate As Date = DateAdd(DateInterval.Month, monthOffset, today)
        Dim formattedTodayWithOffset As String = Format(calDueDate, formatDT)

        txtBoxes(8).Text = formattedToday
        txtBoxes(9).Text = formattedTodayWithOffset


    End Sub

    ''' <summary>
    ''' Same as Button3_Click with a 24-month offset.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim monthOffset As Double = 24
        Dim formatDT As String = "dd/MM/yyyy"
        Dim today As Date = Date.Now
        Dim formattedToday As String = Format(today, formatDT)
        Dim calDueDate As Date = DateAdd(DateInterval.Month, monthOffset, today)
        Dim formattedTodayWithOffset As String = Format(calDueDate, formatDT)

        txtBoxes(8).Text = formattedToday
        txtBoxes(9).Text = formattedTodayWithOffset

    End Sub

End Class
