''' <summary>
''' Runs a two-point temperature sensor calibration as a state machine driven by TempSensorCal and
''' Timer1. The start button asks for the span temperature, sends "mw,1000,1" and sets state 1. Each
''' timer tick sends "read,1" and advances the progress bar. When the bar is full, state 1 asks for
''' the offset temperature and restarts the bar in state 2. State 2 turns the counts shown in
''' lblADCSpan and lblADCOffset into a scale and offset and, if the user confirms, writes them with
''' "mw,35" and "mw,36".
''' </summary>
Public Class TemperatureSensorCal

    Private Sub btnStartCal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCal1.Click
        Dim text As String = "Apply " & NumTempSpan.Value.ToString & " deg. C temperature!" & Chr(13) & Chr(10) & _
            "Click [OK] when done."
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not start a calibration
        ' by accident.
        Dim buttonstyle As MsgBoxStyle = (MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2)
        Dim title As String = "Click [OK] to calibrate, [Cancel] to Quit"

        Dim result As MsgBoxResult = MsgBox(text, buttonstyle, title)

        ' On Cancel nothing changes, and the inputs stay enabled for another try.
        If result = MsgBoxResult.Ok Then
            Label7.Visible = True
            SendComandToTxQueue("mw,1000,1")

            ProgressBar1.Visible = True
            ' With Minimum 1, Maximum 10 and Step 1, each phase takes nine ticks, and so nine
            ' "read,1" commands, before the bar is full.
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 10
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            TempSensorCal = 1
            Timer1.Enabled = True
            Timer1.Start()

            ' Clearing the result labels keeps counts from an earlier run out of the next
            ' computation.
            lblADCSpan.Text = ""
            lblADCOffset.Text = ""
            lblTscale.Text = ""
            lblToffset.Text = ""

            ' The inputs stay locked until the run finishes or is abandoned, so the temperatures
            ' used in the maths cannot change partway through.
            btnStartCal1.Enabled = False
            NumTempSpan.Enabled = False
            NumTempOffset.Enabled = False

        Else

        End If

    End Sub

    Private Sub TemperatureSensorCal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TempSensorCal = 0
        Label7.Visible = False
        ProgressBar1.Visible = False
        lblADCSpan.Text = ""
        lblADCOffset.Text = ""
        lblTscale.Text = ""
        lblToffset.Text = ""
        btnStartCal1.Enabled = True
        NumTempSpan.Enabled = True
        NumTempOffset.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Resetting the state and stopping the timer keeps a pending tick from acting on a hidden
        ' form.
        TempSensorCal = 0
        Timer1.Stop()
        btnStartCal1.Enabled = True
        NumTempSpan.Enabled = True
        NumTempOffset.Enabled = True
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Span, Offset, Scale As Double
        ' The timer is stopped at the start of each tick and restarted at the end only while the
        ' bar is not full, so modal message boxes never overlap further ticks.
        Timer1.Stop()
        SendComandToTxQueue("read,1")
        ProgressBar1.PerformStep()

        If ProgressBar1.Value = ProgressBar1.Maximum Then
            ProgressBar1.Visible = False
            Label7.Visible = False
            If TempSensorCal = 1 Then
                Beep()
                Dim textT As String = "Apply " & NumTempOffset.Value.ToString & " deg. C temperature!" & Chr(13) & Chr(10) & _
            "Click [OK] when done."
                Dim buttonstyleT As MsgBoxStyle = (MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2)
                Dim titleT As String = "Click [OK] to calibrate, [Cancel] to Quit"

                Dim resultT As MsgBoxResult = MsgBox(textT, buttonstyleT, titleT)
                If resultT = MsgBoxResult.Ok Then
                    ' The second phase reuses the same bar from 1 and the same nine-tick count.
                    ProgressBar1.Value = 1
                    Label7.Visible = True
                    TempSensorCal = 2
                    ProgressBar1.Visible = True
                    Timer1.Start()
                Else
                    ' Quitting here lets a new calibration start.
                    TempSensorCal = 0
                    btnStartCal1.Enabled = True
                    NumTempSpan.Enabled = True
                    NumTempOffset.Enabled = True
                End If
            ElseIf TempSensorCal = 2 Then
                Timer1.Stop()
                Timer1.Enabled = False
                Beep()
                ' Span is the count difference between the two temperature points. Below 1000, the
                ' points are treated as too close to calibrate.
                Span = Val(lblADCSpan.Text) - Val(lblADCOffset.Text)
                If Span >= 1000 Then
                    If NumTempOffset.Value = 0 Then
                        ' With an offset temperature of 0, the reading maps linearly so that ADC
                        ' offset gives 0 and ADC span gives 1. For example, counts 5000 and 1000
                        ' give Span 4000, Scale 0.00025 and Offset -0.25.
                        Scale = 1 / Span
                        Offset = -(Scale * Val(lblADCOffset.Text))
                    Else
                        ' Extrapolates to the count at 0 degrees. For example, counts 6000/2000 at
                        ' 100/20 degC give 2000 - 20*4000/80 = 1000, then Span 5000, Scale 0.0002
                        ' and Offset -0.2.
                        Offset = Val(lblADCOffset.Text) - CDbl(NumTempOffset.Value) * Span / CDbl(NumTempSpan.Value - NumTempOffset.Value)
                        Span = Val(lblADCSpan.Text) - Offset
                        Scale = 1 / Span
                        Offset = -(Scale * Offset)
                    End If
                    ' A zero-degree count that is not positive gives Offset >= 0, and that result
                    ' is rejected.
                    If Offset < 0 Then
                        ' InvariantCulture keeps a dot decimal separator, so the text sent with
                        ' "mw,35" and "mw,36" does not depend on the PC's locale.
                        lblTscale.Text = Scale.ToString("#0.0#####", Globalization.CultureInfo.InvariantCulture)
                        lblToffset.Text = Offset.ToString("#0.######", Globalization.CultureInfo.InvariantCulture)
                        Dim text As String = "Temperature Sensor calibration has been completed!" & Chr(13) & Chr(10) & _
                      "Click [OK] to save calibration parameters."
                        Dim buttonstyle As MsgBoxStyle = (MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2)
                        Dim title As String = "Click [OK] to Save, [Cancel] to Quit"

                        Dim result As MsgBoxResult = MsgBox(text, buttonstyle, title)

                        If result = MsgBoxResult.Ok Then
                            SendComandToTxQueue("mw,35," & lblTscale.Text)
                            SendComandToTxQueue("mw,36," & lblToffset.Text)
                            MessageBox.Show("Temperature Sensor Calibration Parameters have been saved." & Chr(13) & Chr(10) & _
                            "Click [OK] to continue.")
                        Else
                            MessageBox.Show("WARNING: Temperature Sensor Calibration has been Aborted." & Chr(13) & Chr(10) & _
                            "Click [OK] to continue.")
                        End If
                        btnStartCal1.Enabled = True
                        NumTempSpan.Enabled = True
                        NumTempOffset.Enabled = True

                    Else

                        MessageBox.Show("The T_InOffset value = " & Offset.ToString & _
                                        " is more than zero. Make sure that RTD sensor is properly connected or select Span and Offset calibration temperature values to have at least 100 degC difference." & _
                                        Chr(13) & Chr(10) & _
                                        "Click [OK] to continue.")
                        btnStartCal1.Enabled = True
                        NumTempSpan.Enabled = True
                        NumTempOffset.Enabled = True
                    End If
                Else
                    MessageBox.Show("The difference between Span and Offset counts is too low: Dif= " & _
                                    Span.ToString & _
                                    ".  Make sure that RTD sensor is properly connected or select Span and Offset calibration temperature values to have at least 50 degC difference." & _
                                    Chr(13) & Chr(10) & _
                                    "Click [OK] to continue.")
                    btnStartCal1.Enabled = True
                    NumTempSpan.Enabled = True
                    NumTempOffset.Enabled = True
                End If

            End If
        Else
            ' Not full yet: the next tick sends another read.
            Timer1.Start()
        End If

    End Sub

End Class
