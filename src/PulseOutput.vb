''' <summary>
''' A single shared panel that reads and edits the pulse output settings of the currently selected
''' device by queuing text commands. On load it sets the main form's progress bar and queues the
''' read commands "u", "p,s" and "p,q"; the reset button queues them again. The execute button
''' compares each field with the stored PulseOutput values of the current device entry. It queues a
''' "p,..." command only for fields that differ, and range-checks active time and start flow before
''' sending them.
''' </summary>
Public Class PulseOutput

    ' public instance
    Public Shared panelInstance As PulseOutput

    Friend SetUpCompleted As Boolean = False
    Public RestoreCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub
    ' method to get the instance

    Public Shared Function GetInstance() As PulseOutput

        ' The instance is created on the first call, and every later call returns that same panel.
        If (panelInstance Is Nothing) Then

            panelInstance = New PulseOutput()

        End If

        Return panelInstance

    End Function

    Private Sub PulseOutput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SuspendLayout()

        GroupBox2.Text = "Pulse Output"

        ExececuteMethodButton.Visible = True

        InitializeUserControls()

        ResumeLayout()
        Update()

        UpdateParameters()
        ' The flag becomes true only after the read commands have been queued.
        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub UpdateParameters()

        With MainForm.ProgressBar1

            .Visible = True
            ' Starting at 1 in a range of 1 to 4 with a step of 1 leaves three steps before the
            ' bar is full.
            .Minimum = 1
            .Maximum = 4
            .Value = 1
            .Step = 1

        End With

        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("p,s")
        ComPorts.SendComandToTxQueue("p,q")


    End Sub

    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        ' Only allow numbers 0 - 9 and chr(8)==backspace 
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Accepts digits, backspace (8) and the period (46), so decimal values can be typed.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        ' Only allow numbers 0 - 9 and chr(8)==backspace 
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Unlike the other two fields, this one refuses the period, so only whole numbers can be
        ' typed.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtStartFlow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartFlow.KeyPress
        ' Only allow numbers 0 - 9 and chr(8)==backspace 
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' The unit-per-pulse text is sent as typed, with no range check, whenever its numeric
        ' value differs.
        If (LimitsChanged()) Then
            Dim myStr As String = txtAlarmHFL.Text
            ComPorts.SendComandToTxQueue("p,u," & myStr)
        End If

        Dim newMode As String
        ' Checking RadioButton1 selects mode "E" and anything else selects "D". The command is
        ' queued only when this differs from the device's POMode.
        If Me.RadioButton1.Checked Then
            newMode = "E"
        Else
            newMode = "D"
        End If

        If (Not (ComPorts.allGiDevices(MainForm.CurDevInd).POMode = newMode)) Then
            ComPorts.SendComandToTxQueue("p," & newMode)
        End If

        ' The comparison is on text, so "050" against a stored "50" counts as a change. The raw
        ' text is sent, not the parsed number. Examples: 9 is refused, 10 and 6553 are sent, and
        ' 6554 is refused.
        If (Not (ComPorts.allGiDevices(MainForm.CurDevInd).POActiveTime = txtAlarmLFL.Text)) Then
            Dim newPulseActiveTime As Integer = CInt(Val(txtAlarmLFL.Text))
            If (newPulseActiveTime >= 10 And newPulseActiveTime <= 6553) Then
                ComPorts.SendComandToTxQueue("p,t," & txtAlarmLFL.Text)
            Else
                MessageBox.Show("Pulse Output Active Time has to be in the range between 10 and 6553 ms: " & txtAlarmLFL.Text & vbCrLf & _
                                "Please correct settings and try again!")
            End If
        End If

        If (Not (ComPorts.allGiDevices(MainForm.CurDevInd).POStartFlow = txtStartFlow.Text)) Then
            ' The number checked is the one sent, so "100.4" is refused.
            Dim newPoutStartFlow As Double = Val(txtStartFlow.Text)
            If (newPoutStartFlow >= 0.0 And newPoutStartFlow <= 100.0) Then
                ' Invariant culture keeps the decimal separator a period whatever the PC's locale.
                ' For example, "42.50" is sent as "42.5".
                ComPorts.SendComandToTxQueue("p,f," & newPoutStartFlow.ToString(Globalization.CultureInfo.InvariantCulture))
            Else
                MessageBox.Show("Start PO @ Flow value has to be in the range between 0 and 100.0 %FS: " & txtStartFlow.Text & vbCrLf & _
                                "Please correct settings and try again!")
            End If
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Function LimitsChanged() As Boolean
        Dim limChanged As Boolean = False

        ' Val is applied to both sides, so "5" and "5.0" compare equal and do not trigger a send.
        If ((Val(txtAlarmHFL.Text)) <> (Val(ComPorts.allGiDevices(MainForm.CurDevInd).POUnitPerPulse))) Then
            limChanged = True
        End If

        Return limChanged
    End Function



End Class
