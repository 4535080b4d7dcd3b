''' <summary>
''' Runs a two-point pressure sensor calibration, either from applied voltages (btnStartCal1) or
''' from applied pressures (cmdPactStart), and writes the resulting scale and offset to the device.
''' A start handler sends "mw,1000,1", sets ComPorts.PresSensorCal to 1 and starts Timer1. Each tick
''' queues "read,10" and advances ProgressBar1 until it reaches its maximum. At the end of stage 1
''' the user is prompted for the second point and the stage becomes 2. At the end of stage 2 the
''' counts shown in the labels become a scale and offset, sent as "mw,37" and "mw,38" once
''' confirmed. PcalOption picks the formula and ComPorts.PresSensorCal holds the stage; the
''' end-of-run and cancel paths in Timer1_Tick and Button1_Click set both back to 0.
''' </summary>
Public Class PressureSensCal
    ''' <summary>
    ''' Calibration mode: 0 is idle, 1 is voltage-based and 2 is pressure-based. Timer1_Tick
    ''' branches on it to choose the second prompt, the formula and which controls to re-enable.
    ''' </summary>
    Public PcalOption As Integer

    Private Sub btnStartCal1_Click(sender As System.Object, e As System.EventArgs) Handles btnStartCal1.Click
        Dim MSGR As MsgBoxResult
        ' Set before the prompt, so it stays 1 if the user cancels, until Load, Button1_Click, a
        ' finished run or the other start button changes it.
        Me.PcalOption = 1
        MSGR = MsgBox("Apply voltage corresponded to the 100 PSIA of pressure sensor." & vbCrLf & "Click [OK] when done.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to calibrate, [Cancel] to Quit")
        If MSGR = MsgBoxResult.Ok Then
            Label7.Visible = True
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' With Minimum, Value and Step all 1, the bar reaches Maximum after 14 ticks, so each
            ' stage takes 14 reads; the pressure mode uses 20, giving 19.
            ProgressBar1.Maximum = 15
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            ' Stage 1: Timer1_Tick treats the end of this stage as the first calibration point and
            ' then asks for the second.
            ComPorts.PresSensorCal = 1
            Timer1.Enabled = True
            Timer1.Start()
            ' Clears earlier results; at the end of stage 2, Timer1_Tick reads the counts back
            ' from lblADCSpan and lblADCOffset.
            lblADCSpan.Text = ""
            lblADCOffset.Text = ""
            lblTscale.Text = ""
            lblToffset.Text = ""
            btnStartCal1.Enabled = False
        Else
            Exit Sub
        End If

    End Sub
    Private Sub PresSensCal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load runs only before the form is first shown, so Button1_Click repeats these resets for
        ' later showings after Hide.
        ComPorts.PresSensorCal = 0
        Label7.Visible = False
        ProgressBar1.Visible = False
        lblADCSpan.Text = ""
        lblADCOffset.Text = ""
        lblTscale.Text = ""
        lblToffset.Text = ""
        lblHiCounts.Text = ""
        lblLowCounts.Text = ""
        lblP_Scale.Text = ""
        lblP_Offset.Text = ""
        btnStartCal1.Enabled = True
        cmdPactStart.Enabled = True
        txtHiPressure.Enabled = True
        txtLowPressure.Enabled = True
        ' Default points: the high value is gauge pressure, and the pressure mode adds the low
        ' value to it to get absolute pressure.
        txtHiPressure.Text = "80.0"
        txtLowPressure.Text = "14.7"
        PcalOption = 0

        ' lbPMaxRange is also the full-scale pressure the pressure-mode formula extrapolates to.
        Me.Text = "Pressure Sensor Calibration: " & lbPMaxRange.Text & " PSIA full scale."

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ComPorts.PresSensorCal = 0
        ' Stopping the timer abandons any stage in progress; Hide keeps the form instance, so its
        ' state is reset here rather than by Load.
        Timer1.Stop()
        btnStartCal1.Enabled = True
        PcalOption = 0
        txtHiPressure.Enabled = True
        txtLowPressure.Enabled = True
        cmdPactStart.Enabled = True
        Me.Hide()

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim dL_Offset, dL_ADCOffset, dL_Scale, dCounts_Span, dCalpressure, dADCscale As Double
        Dim LMSG As String
        Dim MSGR As MsgBoxResult

        ' Stopped first because the message boxes below are modal and a WinForms timer keeps
        ' ticking while they are open; each path restarts it only when another read is wanted.
        Timer1.Stop()
        SendComandToTxQueue("read,10")
        ProgressBar1.PerformStep()
        ' Only the final tick of a stage does calibration work; earlier ticks fall through to
        ' restarting the timer.
        If ProgressBar1.Value = ProgressBar1.Maximum Then
            ProgressBar1.Visible = False
            Label7.Visible = False

            If ComPorts.PresSensorCal = 1 Then
                Beep()
                If PcalOption = 1 Then
                    LMSG = "Apply voltage corresponded to 0.0 PSIA of pressure sensor." & vbCrLf & "Click [OK] when done."
                Else
                    LMSG = "Apply " & txtLowPressure.Text & " PSIA pressure!" & vbCrLf & "Click [OK] when done."
                End If

                MSGR = MsgBox(LMSG, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to calibrate, [Cancel] to Quit")

                If MSGR = MsgBoxResult.Ok Then
                    ProgressBar1.Value = 1
                    Label7.Visible = True
                    ' Moves to stage 2 with a fresh progress count for the second point.
                    ComPorts.PresSensorCal = 2
                    ProgressBar1.Visible = True
                    Timer1.Start()
                Else
                    ' Quitting here leaves the timer stopped and lets a new calibration start.
                    ComPorts.PresSensorCal = 0
                    btnStartCal1.Enabled = True
                    cmdPactStart.Enabled = True
                    txtHiPressure.Enabled = True
                    txtLowPressure.Enabled = True
                    PcalOption = 0
                    Exit Sub
                End If

            ElseIf ComPorts.PresSensorCal = 2 Then
                Timer1.Stop()

                Timer1.Enabled = False
                Beep()
                If PcalOption = 1 Then
                    ' Voltage mode: lblADCOffset holds counts at 0 PSIA and lblADCSpan counts at
                    ' full scale. Scale = 1/span and offset = -scale*offsetCounts, so
                    ' scale*counts+offset gives 0 at the offset point and 1 at the span point.
                    ' Example: 3000 and 500 give span 2500, scale 0.0004, offset -0.2.
                    dCounts_Span = Val(lblADCSpan.Text) - Val(lblADCOffset.Text)
                    ' A span under 1500 counts is rejected and nothing is sent.
                    If dCounts_Span >= 1500 Then
                        dADCscale = 1 / dCounts_Span
                        dL_ADCOffset = -(dADCscale * Val(lblADCOffset.Text))
                        ' Only a negative offset is accepted; with a positive scale that means
                        ' offset counts above zero.
                        If dL_ADCOffset < 0 Then
                            ' Invariant culture keeps a dot as the decimal separator in the
                            ' command text; both formats keep up to six decimals, and the scale
                            ' always shows at least one.
                            lblTscale.Text = dADCscale.ToString("#0.0#####", Globalization.CultureInfo.InvariantCulture)
                            lblToffset.Text = dL_ADCOffset.ToString("#0.######", Globalization.CultureInfo.InvariantCulture)
                            LMSG = "Pressure Sensor calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
                            MSGR = MsgBox(LMSG, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to Save, [Cancel] to Quit")
                            If MSGR = MsgBoxResult.Ok Then
                                ' The label text is sent, so the device receives the rounded
                                ' values, and only after the user confirms.
                                ComPorts.SendComandToTxQueue("mw,37," & lblTscale.Text)
                                ComPorts.SendComandToTxQueue("mw,38," & lblToffset.Text)
                                MessageBox.Show("Pressuree Sensor Calibration has been completed." & vbCrLf & "Click [OK] to continue.")
                            Else
                                MessageBox.Show("WARNING: Pressuree Sensor Calibration has been Aborted." & vbCrLf & "Click [OK] to continue.")
                            End If
                            btnStartCal1.Enabled = True
                            ComPorts.PresSensorCal = 0
                            PcalOption = 0
                        Else
                            MessageBox.Show("The P_InOffset value = " & dL_ADCOffset.ToString & " is more than zero. " & _
                            "Make sure that voltage source is properly connected or select Span and Offset calibration values to have at least 75% FS difference." & vbCrLf & "Click [OK] to continue.")
                            btnStartCal1.Enabled = True
                            ComPorts.PresSensorCal = 0
                            PcalOption = 0
                        End If
                    Else
                        MessageBox.Show("The difference between Span and Offset counts is too low: Dif= " & dCounts_Span.ToString & ".  Make sure that voltage source is properly connected to the J7 connector on the PCDFM-A board." & vbCrLf & "Click [OK] to continue.")
                        btnStartCal1.Enabled = True
                        ComPorts.PresSensorCal = 0
                        PcalOption = 0
                    End If
                Else
                    ' Pressure mode: lblHiCounts are counts at txtHiPressure (gauge) and
                    ' lblLowCounts at txtLowPressure. The slope is counts per PSI over the gauge
                    ' difference; the line is extrapolated up to lbPMaxRange and down to 0 PSIA,
                    ' and those two count values map to 1 and 0.
                    dCounts_Span = Val(lblHiCounts.Text) - Val(lblLowCounts.Text)
                    If dCounts_Span >= 1000 Then
                        dCalpressure = Val(txtHiPressure.Text) + Val(txtLowPressure.Text)
                        ' Example: 80 and 14.7 PSI, 10000 and 2000 counts, range 100: span 8000
                        ' over 94.7 - 14.7 = 80 PSI gives 100 counts per PSI.
                        dL_Scale = (dCounts_Span) / (dCalpressure - Val(txtLowPressure.Text))
                        ' Counts from the high point (94.7 PSIA) up to full scale: 5.3 * 100 =
                        ' 530, so full-scale counts become 10530.
                        dL_Offset = (Val(lbPMaxRange.Text) - dCalpressure) * dL_Scale
                        dCounts_Span = Val(lblHiCounts.Text) + dL_Offset

                        ' Counts at 0 PSIA: 2000 - 14.7 * 100 = 530.
                        dL_ADCOffset = Val(txtLowPressure.Text) * dL_Scale
                        dL_ADCOffset = Val(lblLowCounts.Text) - dL_ADCOffset

                        ' 1 / (10530 - 530) = 0.0001 and offset -0.053, so 530 counts maps to 0
                        ' and 10530 to 1.
                        dADCscale = 1 / (dCounts_Span - dL_ADCOffset)
                        dL_ADCOffset = -(dADCscale * dL_ADCOffset)

                        ' Rejected when the extrapolated 0 PSIA counts are zero or below; 1000 low
                        ' counts and 9000 high counts in the example give -470 there and an offset
                        ' of +0.047.
                        If dL_ADCOffset < 0 Then
                            lblP_Scale.Text = dADCscale.ToString("#0.0#####", Globalization.CultureInfo.InvariantCulture)
                            lblP_Offset.Text = dL_ADCOffset.ToString("#0.######", Globalization.CultureInfo.InvariantCulture)
                            LMSG = "Pressure Sensor calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
                            MSGR = MsgBox(LMSG, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to Save, [Cancel] to Quit")
                            If MSGR = MsgBoxResult.Ok Then
                                ComPorts.SendComandToTxQueue("mw,37," & lblP_Scale.Text)
                                ComPorts.SendComandToTxQueue("mw,38," & lblP_Offset.Text)
                                MessageBox.Show("Pressuree Sensor Calibration has been completed." & vbCrLf & "Click [OK] to continue.")
                            Else
                                MessageBox.Show("WARNING: Pressuree Sensor Calibration has been Aborted." & vbCrLf & "Click [OK] to continue.")
                            End If
                            ' Re-enables only the pressure-mode controls that cmdPactStart_Click
                            ' disabled.
                            cmdPactStart.Enabled = True
                            ComPorts.PresSensorCal = 0
                            txtHiPressure.Enabled = True
                            txtLowPressure.Enabled = True
                            PcalOption = 0
                        Else
                            MessageBox.Show("The P_InOffset value = " & dL_ADCOffset.ToString & " is more than zero. " & _
                            "Make sure that voltage source is properly connected or select Span and Offset calibration values to have at least 75 PSI difference." & vbCrLf & "Click [OK] to continue.")
                            cmdPactStart.Enabled = True
                            ComPorts.PresSensorCal = 0
                            txtHiPressure.Enabled = True
                            txtLowPressure.Enabled = True
                            PcalOption = 0
                        End If
                    Else
                        ' A span under 1000 counts is rejected; the inputs are unlocked so new
                        ' points can be tried.
                        MessageBox.Show("The difference between Span and Offset counts is less then 1000: Dif= " & dCounts_Span.ToString & ".  Make sure presure sensor is connected to J7 connector on the PCDFM-A board." & vbCrLf & "Click [OK] to continue.")
                        cmdPactStart.Enabled = True
                        ComPorts.PresSensorCal = 0
                        txtHiPressure.Enabled = True
                        txtLowPressure.Enabled = True
                        PcalOption = 0
                    End If
                End If
            End If
        Else
            ' Not at the last step yet: the next tick queues another read.
            Timer1.Start()
        End If

    End Sub

    Private Sub cmdPactStart_Click(sender As Object, e As EventArgs) Handles cmdPactStart.Click
        Dim MSGR As MsgBoxResult
        Me.PcalOption = 2
        MSGR = MsgBox("Apply " & txtHiPressure.Text & " PSIG pressure!" & vbCrLf & "Click [OK] when done.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to calibrate, [Cancel] to Quit")
        If MSGR = MsgBoxResult.Ok Then
            Label7.Visible = True
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 20
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            ComPorts.PresSensorCal = 1
            Timer1.Enabled = True
            Timer1.Start()
            lblHiCounts.Text = ""
            lblLowCounts.Text = ""
            lblP_Scale.Text = ""
            lblP_Offset.Text = ""
            ' Inputs are locked so the pressures named in the prompts stay the ones Timer1_Tick
            ' uses in its formula.
            txtHiPressure.Enabled = False
            txtLowPressure.Enabled = False
            cmdPactStart.Enabled = False
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txtHiPressure_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHiPressure.KeyPress
        Dim intkey As Integer
        intkey = Asc(e.KeyChar)
        ' Only digits, backspace (8) and period (46) pass; any other key is swallowed by setting
        ' Handled.
        If Not IsNumeric(Chr(intkey)) And intkey <> 8 And intkey <> 46 Then
            intkey = 0
        End If
        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtLowPressure_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLowPressure.KeyPress
        Dim intkey As Integer
        intkey = Asc(e.KeyChar)
        ' Same filter as the high-pressure box.
        If Not IsNumeric(Chr(intkey)) And intkey <> 8 And intkey <> 46 Then
            intkey = 0
        End If
        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
