''' <summary>
''' Diagnostic window that polls a device for selected readings and lets the user write output
''' values to it, all by queuing text commands through ComPorts.SendComandToTxQueue. Load builds a
''' 12-row table of mask check boxes with value and units labels, then counts the checked masks into
''' ReadInd and ComNum and starts Timer1. Each Timer1 tick queues one command per flagged reading
''' and re-arms itself while ComNum is above zero, holding back while the transmit queue is long.
''' Clicking a mask recomputes the flags and interval, and Button1 stops polling and hides the form
''' so its rows survive. The KeyPress handlers let digits through and act on Enter, range-checking
''' the text before queuing a write.
''' </summary>
Public Class Diagnostic
    ''' <summary>
    ''' Guards InitializeUserControls so the 12 rows are added to TableLayoutPanel1 only once.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' Only rows 0-11 of these 17-element arrays are used: labels holds the units column, lblDescr
    ''' the value column and chkMask the mask boxes.
    ''' </summary>
    Friend labels(16) As Windows.Forms.Label
    Friend lblDescr(16) As Windows.Forms.Label
    Friend chkMask(16) As Windows.Forms.CheckBox
    ''' <summary>
    ''' ReadInd(i) mirrors chkMask(i).Checked as of the last recount; Timer1_Tick reads these flags
    ''' rather than the boxes themselves.
    ''' </summary>
    Friend ReadInd(16) As Boolean
    ''' <summary>
    ''' ComNum is the number of checked masks, and ComNumHold is the count before the latest click,
    ''' used to tell whether polling was off (0) and needs starting.
    ''' </summary>
    Friend ComNum As Integer = 0
    Friend ComNumHold As Integer = 0
    Public RefModeHold As String = "D"
    Public ValveModeHold As String = "C"
    Public EU_Hold As String = "%"
    Public AZ_Hold As String = "N"

#Region "Initialize Diagnostic form"
    Private Sub Diagnostic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitializeUserControls()
        ' Timer2 puts the flow units into row 0 once the form is up.
        Timer2.Start()
        ComNum = 0
        ' Recounts rows 0-11 into ReadInd and ComNum, the same way CheckBox_Click does.
        For i As Byte = 0 To 11
            If chkMask(i).Checked Then
                ReadInd(i) = True
                ComNum += 1
            Else
                ReadInd(i) = False
            End If
        Next
        ComNumHold = ComNum
        ' Setting Enabled already runs Timer1; when ComNum is 0, its first tick queues nothing and
        ' does not re-arm itself.
        Timer1.Enabled = True

        ' The interval grows with the number of readings: 3 checked gives 1000 ms, 6 gives 2000
        ' ms, and 9 or more give 3000 ms. CheckBox_Click uses 2500 ms for the middle band.
        If ComNum < 5 Then
            Timer1.Interval = 1000
        ElseIf ComNum < 8 Then
            Timer1.Interval = 2000
        Else
            Timer1.Interval = 3000
        End If
        If ComNum > 0 Then
            Timer1.Start()
        End If
        ' Both group boxes start locked to match an unchecked CheckBox3, and
        ' CheckBox3_CheckedChanged unlocks them.
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False
    End Sub

    Private Sub InitializeUserControls()
        ' names(i) titles mask row i. Timer1_Tick maps row 0 to the "f" command and any other row
        ' i to "read,i".
        Dim names() As String = {"Flow Rate", "Temperature", "Reading 2", "Sensor Zero", "DAC Update", "Reading 5", _
                                 "Reading 6", "Sensor Comp. Avg.", "Reading 8", "Reading 9", "Pressure", "Reading 11"}

        ' Built once, as in AER_Panel: row i is the mask box naming reading i, its value (lblDescr)
        ' and its units (labels). The form is hidden, not closed, so the rows stay.
        If (FormCompLoaded = False) Then
            Me.TableLayoutPanel1.CellBorderStyle = Windows.Forms.TableLayoutPanelCellBorderStyle.Single
            For i As Integer = 0 To 11
                chkMask(i) = New CheckBox : chkMask(i).Size = New Size(125, 20) : chkMask(i).Text = names(i) : TableLayoutPanel1.Controls.Add(chkMask(i), 0, i)
                ' Only user clicks reach CheckBox_Click, because setting Checked in code, as
                ' Button2 does, does not raise Click.
                AddHandler chkMask(i).Click, AddressOf CheckBox_Click
                lblDescr(i) = New Label : lblDescr(i).Size = New Size(130, 20) : lblDescr(i).TextAlign = ContentAlignment.MiddleLeft : lblDescr(i).Text = "" : TableLayoutPanel1.Controls.Add(lblDescr(i), 1, i)
                ' Units start as "Cnt", except row 4, which is blank; Timer2_Tick later puts the
                ' device's flow units into row 0.
                labels(i) = New Label : labels(i).Size = New Size(50, 20) : labels(i).TextAlign = ContentAlignment.MiddleLeft : labels(i).Text = If(i = 4, "", "Cnt") : TableLayoutPanel1.Controls.Add(labels(i), 2, i)
            Next
            FormCompLoaded = True
        End If
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        Timer1.Enabled = False
        ' Polling is stopped, so the next reading checked after showing the form again starts it.
        ComNumHold = 0
        ' Unchecking CheckBox3 here also raises CheckBox3_CheckedChanged, which queues "write,4,N"
        ' after the "write,4,n" above and relocks both group boxes.
        If CheckBox3.Checked Then
            ComPorts.SendComandToTxQueue("write,4,n")
            CheckBox3.Checked = False
        End If
        Me.Hide()
    End Sub

    Friend Sub CheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ComNum = 0
        For i As Byte = 0 To 11
            If chkMask(i).Checked Then
                ReadInd(i) = True
                ComNum += 1
            Else
                ReadInd(i) = False
            End If
        Next
        ' A checked chkMask(3) forces 3000 ms whatever the count. Otherwise 3 checked gives 1000
        ' ms, 6 gives 2500 ms and 8 or more give 3000 ms.
        If chkMask(3).Checked Then
            Timer1.Interval = 3000
        ElseIf ComNum < 5 And chkMask(3).Checked = False Then
            Timer1.Interval = 1000
        ElseIf ComNum < 8 Then
            Timer1.Interval = 2500
        Else
            Timer1.Interval = 3000
        End If
        ' Timer1 is started only when polling was off (ComNumHold 0). While it runs, each tick
        ' re-arms it, and once the count drops to 0 the next tick leaves it stopped.
        If ComNum > 0 Then
            If ComNumHold = 0 Then Timer1.Start()
        End If
        ComNumHold = ComNum
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first keeps another tick from arriving mid-round, and the timer is started
        ' again only at the exit points below.
        Timer1.Stop()
        ' When the transmit queue's tail index is past 17, nothing is queued this round and the
        ' timer is simply re-armed, so reads wait for the queue to drain instead of piling up.
        If ComPorts.TxQueueTailIndex > 17 Then
            Timer1.Start()
            Exit Sub
        End If
        ' For example, with rows 0, 1 and 10 flagged, this round queues "f", "read,1" and
        ' "read,10" in that order.
        For i As Integer = 0 To 11
            If ReadInd(i) Then
                Select Case i
                    Case 0
                        ComPorts.SendComandToTxQueue("f")
                    Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11
                        ComPorts.SendComandToTxQueue("read," & i)
                End Select

            End If
        Next
        If ComNum > 0 Then

            Timer1.Start()
        End If

    End Sub

    Private Sub btnVFUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ComPorts.SendComandToTxQueue("read,11")
    End Sub

    Private Sub btnADUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComPorts.SendComandToTxQueue("read,4")

    End Sub

    Private Sub btnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComPorts.SendComandToTxQueue("read,13")

    End Sub

    Private Sub btnTPoption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComPorts.SendComandToTxQueue("read,14")

    End Sub

    Private Sub txtDAC1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Digits and backspace pass through untouched, and any other key except Enter is swallowed
        ' by zeroing KeyAscii. Enter stays unhandled and sends the current text.
        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                ' Empty or pasted text that is not a number is refused like a value out of range.
                If IsNumeric(txtDAC1.Text) AndAlso CInt(txtDAC1.Text) >= 0 AndAlso CInt(txtDAC1.Text) <= 4095 Then
                    ' The text is queued as typed, so "2048" becomes "write,0,2048".
                    ComPorts.SendComandToTxQueue("write,0," & txtDAC1.Text)
                Else
                    System.Windows.Forms.MessageBox.Show("Sensor Zero Control [DAC0] Value is out of the range [0-4095] counts: " & txtDAC1.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDAC2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' The checked state sends "D" for item 4 and unlocks the manual-output group boxes, and
        ' the unchecked state sends "N" and locks them again.
        If CheckBox3.Checked Then
            ComPorts.SendComandToTxQueue("write,4,D")
            lblADUstatus.Text = "Update Disabled: D"
            GroupBox2.Enabled = True
            GroupBox4.Enabled = True
        Else
            ComPorts.SendComandToTxQueue("write,4,N")
            lblADUstatus.Text = "Update Disabled: N"
            GroupBox2.Enabled = False
            GroupBox4.Enabled = False
        End If
    End Sub

    Private Sub txtmACh1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmACh2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmACh2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                ' Val reads the leading number of the text, so "4095" passes and "4096" is
                ' refused; the text itself is queued after "write,2,".
                If Val(txtmACh2.Text) >= 0.0 And Val(txtmACh2.Text) < 4096.0 Then
                    ComPorts.SendComandToTxQueue("write,2," & txtmACh2.Text)
                Else
                    System.Windows.Forms.MessageBox.Show("Temperature Analog Output [DAC2] Counts Value is out of the range [0-4095] counts: " & txtmACh2.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDPch1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDPch1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                If Val(txtDPch1.Text) >= 0.0 And Val(txtDPch1.Text) <= 105.0 Then
                    ' The percent is sent as a fraction with at most three decimals and a period
                    ' separator: 50 gives "0.5", 105 gives "1.05" and 12.345 gives "0.123".
                    ComPorts.SendComandToTxQueue("write,6," & (Val(txtDPch1.Text) / 100.0).ToString("#0.0##", Globalization.CultureInfo.InvariantCulture))
                Else
                    System.Windows.Forms.MessageBox.Show("Temperature Analog Output Value is out of the range [0-105.0] %FS: " & txtDPch1.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDPch2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtVortexFreq_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
            End If
        Else
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ComNum = 0
        ' Setting Checked here does not raise Click, so ReadInd keeps its old flags. With Timer1
        ' stopped and ComNumHold 0, the next mask click recounts and restarts polling.
        For i As Byte = 0 To 11
            chkMask(i).Checked = False
        Next
        ComNum = 0
        ComNumHold = ComNum
        Timer1.Interval = 1000
        Timer1.Stop()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Clears only the displayed values, leaving masks, units and polling as they are.
        For i As Byte = 0 To 11
            lblDescr(i).Text = ""
        Next
        lblADUstatus.Text = ""

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtDAC1Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1Reg.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                If Val(txtDAC1Reg.Text) >= 0.0 And Val(txtDAC1Reg.Text) <= 105.0 Then
                    ' Same percent-to-fraction conversion as txtDPch1, so 75 gives "write,5,0.75".
                    ComPorts.SendComandToTxQueue("write,5," & (Val(txtDAC1Reg.Text) / 100.0).ToString("#0.0##", Globalization.CultureInfo.InvariantCulture))
                Else
                    System.Windows.Forms.MessageBox.Show("Flow Analog Output Value is out of the range [0-105.0] %FS: " & txtDAC1Reg.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDAC2Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC2Reg.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                ' Same whole-count check as txtDAC1, with the text queued after "write,1,".
                If IsNumeric(txtDAC2Reg.Text) AndAlso CInt(txtDAC2Reg.Text) >= 0 AndAlso CInt(txtDAC2Reg.Text) <= 4095 Then
                    ComPorts.SendComandToTxQueue("write,1," & txtDAC2Reg.Text)
                Else
                    System.Windows.Forms.MessageBox.Show("Flow Analog Output [DAC1] Value is out of the range [0-4095] counts: " & txtDAC2Reg.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDAC3Reg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC3Reg.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                If Val(txtDAC3Reg.Text) >= 0.0 And Val(txtDAC3Reg.Text) <= 105.0 Then
                    ' Same percent-to-fraction conversion as txtDPch1, queued after "write,7,".
                    ComPorts.SendComandToTxQueue("write,7," & (Val(txtDAC3Reg.Text) / 100.0).ToString("#0.0##", Globalization.CultureInfo.InvariantCulture))
                Else
                    System.Windows.Forms.MessageBox.Show("Pressure Analog Output Value is out of the range [0-105.0] %FS: " & txtDAC3Reg.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CheckBox1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Runs once: it stops and disables itself before filling in the units.
        Timer2.Stop()
        Timer2.Enabled = False
        ' The units come from the ComPorts.allGiDevices entry at MainForm.CurDevInd.
        labels(0).Text = ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If IsNumeric(Chr(KeyAscii)) = False And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                ' Same Val range test as txtmACh2, with the text queued as typed after "write,3,".
                If Val(TextBox1.Text) >= 0.0 And Val(TextBox1.Text) < 4096.0 Then
                    ComPorts.SendComandToTxQueue("write,3," & TextBox1.Text)
                Else
                    System.Windows.Forms.MessageBox.Show("Pressure Analog Output [DAC3] Counts Value is out of the range [0-4095] counts: " & TextBox1.Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

End Class
