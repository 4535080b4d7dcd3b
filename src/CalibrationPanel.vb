' Lets the user read and write a flow device's calibration parameters through SendComandToTxQueue,
' using the record at allGiDevices(MainForm.CurDevInd) as the current values. When the form loads,
' it queues read requests. The execute button compares each edited field with that record and
' queues a write only for values that differ and pass range checks. The number of queued writes
' sets the maximum of MainForm.ProgressBar1. Key-press filters limit the numeric boxes, and
' GetInstance hands out one shared form.
Imports TalvaTo.ComPorts

Partial Public Class CalibrationPanel

    ''' <summary>
    ''' Created lazily by GetInstance; being Public, other code can also assign or clear it.
    ''' </summary>
    Public Shared panelInstance As CalibrationPanel
    ''' <summary>
    ''' Becomes True only at the end of the Load handler, after the read requests have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the same form on every call once one exists. New stays Public, so other instances
    ''' can still be created directly.
    ''' </summary>
    Public Shared Function GetInstance() As CalibrationPanel
        If panelInstance Is Nothing Then
            panelInstance = New CalibrationPanel
        End If

        Return panelInstance
    End Function

    Private Sub CalibrationPanel_Load(sender As System.Object,
    e As System.EventArgs) Handles Me.Load
        ' Layout is suspended while control text and visibility change, so the form redraws once
        ' on ResumeLayout.
        Me.SuspendLayout()

        Me.GroupBox2.Text = "Calibration Parameters"
        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        ' Read requests are queued only after the form has been laid out and repainted.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        Call UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click
        Dim ToBeSend As Integer = 0
        Dim PV2Check As Double
        Dim StrVal As String

        ' Both sides go through Val, so formatting differences do not count as a change. For
        ' example, "100" and "100.0" both give 100 and send nothing, while unparseable text gives
        ' 0.
        If Not Val(Me.txtFSrange.Text) = Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) Then
            StrVal = Me.txtFSrange.Text
            SendComandToTxQueue("c,f," & StrVal)
            ToBeSend += 1
        End If

        If Not Me.numPUDelay.Value = Val(allGiDevices(MainForm.CurDevInd).PowerOnDelay) Then
            ' The Decimal from the numeric control is implicitly converted to text before it is
            ' appended.
            StrVal = Me.numPUDelay.Value
            SendComandToTxQueue("c,p," & StrVal)
            ToBeSend += 1
        End If

        If Not Val(Me.txtLowFlowCO.Text) = Val(allGiDevices(MainForm.CurDevInd).LowFlowCutOff) Then
            StrVal = Me.txtLowFlowCO.Text
            PV2Check = Val(StrVal)
            ' Accepted range is 0 to 10 inclusive. An out-of-range value only shows a message and
            ' adds nothing to ToBeSend.
            If PV2Check < 0.0 Or PV2Check > 10.0 Then
                MessageBox.Show("Low Flow Cut Off Value is more than 10.0% F.S.: " & StrVal & vbCrLf & "Please correct settings and try again!")
            Else
                SendComandToTxQueue("c,l," & StrVal)
                ToBeSend += 1
            End If
        End If

        ' This box holds fluid density; it is compared with FD_at_STD and written with the "d,"
        ' command.
        If Not Val(Me.txtHFcutOff.Text) = Val(allGiDevices(MainForm.CurDevInd).FD_at_STD) Then
            StrVal = Me.txtHFcutOff.Text
            PV2Check = Val(StrVal)
            ' Values below 0.000001 or above 10000 are rejected with a message and are not queued.
            If PV2Check < 0.000001 Or PV2Check > 10000.0 Then
                MessageBox.Show("Fluid Density Value is outside of the range [0.00001-10000.0 g/litr]: " & StrVal & vbCrLf & "Please correct settings and try again!")
            Else
                SendComandToTxQueue("d," & StrVal)
                ToBeSend += 1
            End If
        End If

        ' The progress bar is touched only when at least one write was queued. For example, two
        ' changed fields give Minimum 1, Maximum 2, Value 1.
        If ToBeSend > 0 Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = ToBeSend
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failing rule after showing its message. Each bound must be within 0 to
    ''' 5000, and low must be strictly below high, so Low 100 with High 100 fails the third check.
    ''' </summary>
    Private Function CheckLimits(LowCutOff As Double, HighCutOff As Double) As Boolean
        CheckLimits = True
        If LowCutOff < 0.0 Or LowCutOff > 5000.0 Then
            MessageBox.Show("Low Frequency Cut Off Value is out of the range [0-5000]: " &
                            LowCutOff.ToString & vbCrLf &
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        If HighCutOff < 0.0 Or HighCutOff > 5000.0 Then
            MessageBox.Show("High Frequency Cut Off Value is out of the range [0-5000]: " &
                            HighCutOff.ToString & vbCrLf &
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        If LowCutOff >= HighCutOff Then
            MessageBox.Show("Low Frequency Cut Off Value has to be less than High Frequency Cutt Off Value: " &
                            LowCutOff.ToString & vbCrLf &
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If

        Return CheckLimits
    End Function

    ''' <summary>
    ''' Returns True as soon as either value differs from the stored device value; the comparison is
    ''' exact Double equality after Val.
    ''' </summary>
    Private Function FreqCutOff_Values_Changed(LowCutOff As Double, HighCutOff As Double) As Boolean
        FreqCutOff_Values_Changed = False
        If Not LowCutOff = Val(allGiDevices(MainForm.CurDevInd).LowFreqCutOff) Then
            FreqCutOff_Values_Changed = True ' just one value changed
            Exit Function
        End If
        If Not HighCutOff = Val(allGiDevices(MainForm.CurDevInd).HighFreqCutOff) Then
            FreqCutOff_Values_Changed = True ' just one value changed
            Exit Function
        End If

        Return FreqCutOff_Values_Changed
    End Function

    ''' <summary>
    ''' Queues five read requests in a fixed order and resets the shared progress bar to 1 with a
    ''' maximum of 6.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 6
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("c,p")
        SendComandToTxQueue("c,f")
        SendComandToTxQueue("d")
        SendComandToTxQueue("c,t")
        SendComandToTxQueue("c,l")
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so nothing in this class attaches it to a control.
    ''' </summary>
    Private Sub txtMSpID_KeyPress(sender As Object,
    e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Keys.Back is 8 and Keys.Delete is 46, which is also the code of '.', so a period passes
        ' the filter along with characters IsNumeric accepts.
        If Not IsNumeric(Chr(KeyAscii)) And
        Not KeyAscii = System.Windows.Forms.Keys.Back And
        Not KeyAscii = System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If
        ' Setting e.Handled discards the keystroke before it reaches the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtFSrange_KeyPress(sender As Object,
    e As System.Windows.Forms.KeyPressEventArgs) Handles txtFSrange.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And
        Not KeyAscii = System.Windows.Forms.Keys.Back And
        Not KeyAscii = System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtHFcutOff_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHFcutOff.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And
        Not KeyAscii = System.Windows.Forms.Keys.Back And
        Not KeyAscii = System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtLowFlowCO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLowFlowCO.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And
        Not KeyAscii = System.Windows.Forms.Keys.Back And
        Not KeyAscii = System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdCTreset_Click(sender As Object, e As EventArgs) Handles cmdCTreset.Click
        Dim response As MsgBoxResult
        Dim msg As String = "WARNING: Proceeding with this will reset Calibration Pilot Timer!" &
            vbCrLf & "Do You Want Reset Calibration Pilot Timer?"
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not reset the timer.
        Dim style As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        response = MsgBox(msg, style, title)
        If response = MsgBoxResult.Ok Then
            ' The reset command is queued only when the user picks OK.
            SendComandToTxQueue("c,t,z")
        End If
    End Sub

End Class
