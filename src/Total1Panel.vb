''' <summary>
''' Lets the user view and change a device's totalizer settings by turning form input into short
''' text commands placed on a transmit queue through SendComandToTxQueue. On load, and again from
''' the reset-values button, UpdateParameters prepares the main form's progress bar and queues three
''' read commands. The execute button compares the two text boxes with the values held in
''' allGiDevices for the current device index. It checks the start flow against 100 and queues any
''' changed limits, then queues a mode command only when the stored mode differs from the radio
''' selection. GetInstance hands out a single shared instance, and the SetUpCompleted and
''' RestoreCompleted flags are exposed for other code to read.
''' </summary>
Public Class Total1Panel
    Inherits TalvaTo.TaskPanelBase
    '         -------- Module level constants and variables  ----------
    Public Shared panelInstance As Total1Panel

    ''' <summary>
    ''' Set True only at the end of the Load handler, after the first reads have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    Public RestoreCompleted As Boolean = False

    '***********************************************************************


    '*************      METHODS USED BY MAIN PROGRAM             ********************
    '***********************************************************************
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Creates the panel on the first call; every later call returns that same object unless
    ''' panelInstance is reassigned.
    ''' </summary>
    Public Shared Function GetInstance() As Total1Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total1Panel
        End If
        Return panelInstance
    End Function
    Private Sub Total1Panel_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Totalizer"
        Me.ExececuteMethodButton.Visible = True
        ' The timer starts disabled; its Tick handler queues a read when something enables it.
        Timer1.Enabled = False
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True

    End Sub
    Private Sub InitializeUserControls()
        'Set Text values in user controls
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        ' With a range of 1 to 4 and a step of 1, three steps take the bar from its start to full.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("u,s")
        SendComandToTxQueue("t,r")
        SendComandToTxQueue("t,s")

    End Sub
    Private Sub txtAlarmHFL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress

        ' Lets through digits, backspace (8) and period (46); any other key is marked handled and
        ' never reaches the box, so typing "a" is dropped.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtAlarmLFL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress

        ' Same key filter as the start-flow box.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub ExececuteMethodButton_Click(sender As Object, e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim strModeRead As String
        Dim strStartFlow As String
        Dim strVolLimit As String
        Dim TotalMode As String

        If LimitsChanged() Then
            ' Val reads only the leading number, so "12abc" gives 12. The "#0.0#" format with the
            ' invariant culture keeps one or two decimals and a period, so 7 becomes "7.0" and
            ' 3.456 becomes "3.46".
            strStartFlow = Val(txtAlarmHFL.Text).ToString("#0.0#", Globalization.CultureInfo.InvariantCulture)
            ' The volume limit is sent as the number compared in LimitsChanged, with no range
            ' check: an empty box sends 0.
            strVolLimit = Val(txtAlarmLFL.Text).ToString(Globalization.CultureInfo.InvariantCulture)
            ' A rejected start flow exits here, so neither limit command nor the mode command is
            ' queued.
            If CheckLimits(strStartFlow) = True Then
                SendComandToTxQueue("t,f," & strStartFlow)
                SendComandToTxQueue("t,l," & strVolLimit)

            Else
                Exit Sub
            End If
        End If
        If RadioButton1.Checked = True Then
            TotalMode = "E"
            strModeRead = "R"
        Else
            TotalMode = "D"
            strModeRead = "S"
        End If

        '                     Check totalizer mode  
        If Not allGiDevices(MainForm.CurDevInd).Total1Mode = strModeRead Then SendComandToTxQueue("t," & TotalMode)

    End Sub
    Private Sub ResetValuesButton_Click(sender As System.Object, e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub
    Private Function LimitsChanged() As Boolean
        Dim dblStartFlow As Double
        Dim dblVolLimit As Double
        Dim retVal As Boolean = False

        dblStartFlow = Val(txtAlarmHFL.Text)
        ' Exact Double comparison against the values stored for the current device; a difference
        ' in either value makes the result True.
        If Not dblStartFlow = allGiDevices(MainForm.CurDevInd).StartTotal1atFlow Then retVal = True

        dblVolLimit = Val(txtAlarmLFL.Text)
        If Not dblVolLimit = allGiDevices(MainForm.CurDevInd).Total1VolLimit Then retVal = True

        LimitsChanged = retVal
    End Function

    Private Function CheckLimits(ByVal HiLimit As String) As Boolean
        Dim dblStartFlow As Double
        Dim retVal As Boolean = True

        dblStartFlow = Val(HiLimit)
        ' Only the upper bound is tested: 100.0 passes, while 100.01 shows the message and returns
        ' False.
        If dblStartFlow > 100.0 Then
            MessageBox.Show("Totalizer Start @ Flow Value more than 100 %FS: " & HiLimit & vbCrLf & _
                            "Please correct settings and try again!")
            retVal = False
            Return retVal

        End If
        Return retVal
    End Function
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim message As String = "Are you sure that you would like to Reset Totalizer?"
        Dim caption As String = "Totalizer Reset Requst"
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
        Dim result As DialogResult
        ' Display the MessageBox.
        result = MessageBox.Show(message, caption, buttons)
        ' Choosing No queues nothing.
        If result = System.Windows.Forms.DialogResult.Yes Then
            SendComandToTxQueue("t,z")
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As System.EventArgs)
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first means each time it is enabled it produces a single Tick.
        Timer1.Stop()
        Timer1.Enabled = False

        SendComandToTxQueue("t,r")
        RestoreCompleted = False

    End Sub

    Private Sub txtPODelay_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtARDelay_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
