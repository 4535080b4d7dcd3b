''' <summary>
''' Singleton panel for the current meter's flow alarm: high and low limits in its volumetric flow
''' units, and whether the alarm is enabled. Load shows the unit and queues the a,s and a,r reads.
''' The Execute button checks that both limits are non-negative and that low is below high. It then
''' queues a,h, a,l and a,E or a,D only for values that differ from those stored in allGiDevices for
''' MainForm.CurDevInd. Reset repeats the reads.
''' </summary>
Public Class FlowAlarmPanel

    Public Shared panelInstance As FlowAlarmPanel

    Friend SetUpCompleted As Boolean

    Public Sub New()
        SetUpCompleted = False
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As FlowAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New FlowAlarmPanel
        End If
        Return panelInstance
    End Function

    '' Runs when the panel loads
    Private Sub FlowAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.SuspendLayout()
        Me.GroupBox2.Text = "Flow Alarm"
        Me.ExececuteMethodButton.Visible = True

        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        ' Set once the reads are queued, not once their replies arrive.
        Me.SetUpCompleted = True

    End Sub


    Private Sub InitializeUserControls()

        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Two reads are queued below; Maximum 3 from Value 1 leaves room for two steps.
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ' The limits are in the meter's volumetric flow units.
        lblHFU.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
        lblLFU.Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
        ComPorts.SendComandToTxQueue("a,s")
        ComPorts.SendComandToTxQueue("a,r")
    End Sub

    Private Sub txtAlarm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress, txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Lets through digits, backspace (8) and '.' (46).
        If (Not IsNumeric(Chr(KeyAscii))) And (KeyAscii <> 8) And (KeyAscii <> 46) Then
            KeyAscii = 0
        End If

        ' Handled suppresses the key, so the box never receives it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        ' Nothing is sent unless both limits pass CheckLimits.
        If CheckLimits(Me.txtAlarmHFL.Text, Me.txtAlarmLFL.Text) Then
            Dim strMode As String
            Dim strModeRead As String

            ' Only limits that differ from the stored device values are sent, as the number
            ' checked.
            If (Val(Me.txtAlarmHFL.Text) <> allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit) Then
                ' Formatting with the invariant culture keeps '.' as the decimal mark whatever the
                ' PC's locale; e.g. 12.5 queues a,h,12.5.
                ComPorts.SendComandToTxQueue("a,h," & Val(Me.txtAlarmHFL.Text).ToString(Globalization.CultureInfo.InvariantCulture))
            End If

            If (Val(Me.txtAlarmLFL.Text) <> allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit) Then
                ComPorts.SendComandToTxQueue("a,l," & Val(Me.txtAlarmLFL.Text).ToString(Globalization.CultureInfo.InvariantCulture))
            End If

            ' The status reply stores the mode as R (enabled) or S (disabled), the a,E / a,D
            ' reply as E or D.
            If Me.RadioButton1.Checked Then
                strMode = "E"
                strModeRead = "R"
            Else
                strMode = "D"
                strModeRead = "S"
            End If

            ' The command goes out only when the stored mode matches neither form of the choice;
            ' e.g. with RadioButton1 checked, stored R sends nothing and stored D sends a,E.
            If allGiDevices(MainForm.CurDevInd).FlowAlarmMode <> strMode And allGiDevices(MainForm.CurDevInd).FlowAlarmMode <> strModeRead Then
                ComPorts.SendComandToTxQueue("a," & strMode)
            End If
        End If

    End Sub


    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub


    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean

        Dim boolIsOk As Boolean = True
        ' Val reads the leading number and ignores the rest, so an empty box counts as 0; e.g.
        ' "50" and "10" pass, "10" and "10" fail.
        Dim dblHiLimit As Double = Val(HiLimit)
        Dim dblLowLimit As Double = Val(LowLimit)

        If dblHiLimit < 0 Or dblLowLimit < 0 Then
            MessageBox.Show("Flow Alarm Limits Values less than 0: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            boolIsOk = False
            Return boolIsOk
        End If
        ' Low must be strictly below high, so two empty fields (0/0) fail too.
        If dblLowLimit >= dblHiLimit Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            boolIsOk = False
            Return boolIsOk
        End If

        Return boolIsOk

    End Function

End Class
