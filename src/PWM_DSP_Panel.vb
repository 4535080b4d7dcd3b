' Serves as the settings panel for a device's signal conditioner. On load it fills the mode list
' and queues the read queries "sc,m", "sc,d", "sc,f" and "sc,l" through ComPorts. The execute
' button compares each control with the values cached in ComPorts.allGiDevices for
' MainForm.CurDevInd and queues a write command only for those that differ, counting them to size
' MainForm.ProgressBar1. GetInstance creates a single shared panel on first use and returns it
' afterwards.
Imports System.Threading
Partial Public Class PWM_DSP_Panel

    ''' <summary>
    ''' Shared panel returned by GetInstance; it stays Nothing until the first GetInstance call.
    ''' </summary>
    Public Shared panelInstance As PWM_DSP_Panel
    ''' <summary>
    ''' Stays False from construction until the Load handler has queued the first parameter queries.
    ''' </summary>
    Friend SetUpCompleted As Boolean

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Shared Function GetInstance() As PWM_DSP_Panel
        If panelInstance Is Nothing Then
            panelInstance = New PWM_DSP_Panel
        End If
        Return panelInstance
    End Function
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub New()
        MyBase.New()
        SetUpCompleted = False
        InitializeComponent()

    End Sub
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private Sub PWM_DSP_Panel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended while the group box text and combo items change, then Update
        ' repaints the panel before the queries are queued.
        Me.SuspendLayout()
        MyBase.GroupBox2.Text = "Signal Conditioner"
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private Sub InitializeUserControls()
        MyBase.MethodNameLabel.Text = ""
        MyBase.MethodNameLabel.Visible = False

        ' The item count check keeps the list from being filled twice if Load runs again.
        If (ComboBox1.Items.Count = 0) Then
            ComboBox1.Items.AddRange(New String() {"No Conditioning", "NRF Filter", "Running Average"})
            ComboBox1.SelectedItem = "No Conditioning"
        End If

    End Sub
    
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        ' Counts the write commands queued below; a nonzero count becomes the progress bar
        ' maximum.
        Dim commandCount As Integer = 0
        Dim SamplN As String
        Dim TimeOut As String
        Dim SignConditMod As String


        'Check NRF parameters set up before executing
        If (NRF_Values_Changed(numNRF_SN.Value, numNRF_TL.Value, txtNRF_EL.Text)) Then
            ' An NRF command is sent only when a value differs and all three pass CheckLimits; a
            ' failed check shows a message and skips just this command, while the mode, damping
            ' and linearizer checks still run.
            If CheckLimits(numNRF_SN.Value, numNRF_TL.Value, txtNRF_EL.Text) Then
                ' Builds "sc,f,<samples>,<time>,<error>", so samples 8, time 20 and error "2.5"
                ' give "sc,f,8,20,2.5". The error limit is formatted with the invariant culture so
                ' its separator stays a point.
                SamplN = numNRF_SN.Value
                TimeOut = numNRF_TL.Value
                commandCount = commandCount + 1
                'Send command to the device to pass parameters
                Call ComPorts.SendComandToTxQueue("sc,f," & SamplN & "," & TimeOut & "," & Val(txtNRF_EL.Text).ToString(Globalization.CultureInfo.InvariantCulture))
            End If


        End If

        'Define Signal conditioner mode to send
        If ComboBox1.SelectedIndex = 0 Then
            ' Index 0 maps to N and 1 to F; any other index, including -1 when nothing is
            ' selected, maps to A.
            SignConditMod = "N"
        ElseIf ComboBox1.SelectedIndex = 1 Then
            SignConditMod = "F"
        Else
            SignConditMod = "A"
        End If
        'Check Signal Conditioner mode
        If (SignConditMod <> ComPorts.allGiDevices(MainForm.CurDevInd).PWM_VortexFreqSource) Then
            Call ComPorts.SendComandToTxQueue("sc,m," & SignConditMod)
            commandCount = commandCount + 1
        End If
        'Check Flow Damping value; if differs- sendout
        If (numFlowDamp.Value <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PWM_FlowDamping)) Then

            ' TimeOut is reused to carry the damping value. The comparison above uses Val, so a
            ' cached "5" equals a control value of 5 and nothing is sent.
            TimeOut = numFlowDamp.Value
            Call ComPorts.SendComandToTxQueue("sc,d," & TimeOut)
            commandCount = commandCount + 1
        End If
        'Check Flow Linearizer value; if differs- sendout
        If (RadioButton1.Checked) Then
            ' SignConditMod is reused for the linearizer state, E when RadioButton1 is checked and
            ' D otherwise.
            SignConditMod = "E"
        Else : SignConditMod = "D"
        End If

        If (ComPorts.allGiDevices(MainForm.CurDevInd).PWM_FlowLinearizer <> SignConditMod) Then
            Call ComPorts.SendComandToTxQueue("sc,l," & SignConditMod)
            commandCount = commandCount + 1

        End If

        ' The progress bar is touched only when something was queued; with two writes its range
        ' becomes 1 to 2, starting at 1.
        If (commandCount > 0) Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = commandCount
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1

        End If

    End Sub

    Private Sub UpdateParameters()

        ' Sets the bar range from 1 to 5, then queues four bare queries that carry no values.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 5
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        Call ComPorts.SendComandToTxQueue("sc,m")
        Call ComPorts.SendComandToTxQueue("sc,d")
        Call ComPorts.SendComandToTxQueue("sc,f")
        Call ComPorts.SendComandToTxQueue("sc,l")


    End Sub

    Private Sub txtNRF_EL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNRF_EL.KeyPress
        ' Keeps digits, backspace (8), minus (45) and point (46); any other key is marked Handled
        ' so the text box ignores it.
        Dim intKey As Integer = Asc(e.KeyChar)
        ' Only allow digits, decimals, point 
        If (Not IsNumeric(Chr(intKey)) And intKey <> 8 And intKey <> 45 And intKey <> 46) Then
            intKey = 0
        End If
        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The checks run in order: error limit 0 to 10, samples 1 to 32, then time 0 to 199. The first
    ''' failure shows its message and returns False, so an error of "12" is reported even if the
    ''' samples are also bad. Val turns text like "abc" into 0, which passes.
    ''' </summary>
    Private Function CheckLimits(ByVal SamplNum As Integer, ByVal TimeLimit As Integer, ByVal ErrorLimit As String) As Boolean

        CheckLimits = True

        If (Val(ErrorLimit) < 0 Or Val(ErrorLimit) > 10) Then
            MessageBox.Show("NRF Error Limit Value more than 10.0% F.S.: " & ErrorLimit & vbNewLine & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        ElseIf (SamplNum < 1 Or SamplNum > 32) Then
            MessageBox.Show("NRF Number of Samples Value is out of the range [1-32]: " & SamplNum & vbNewLine & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        ElseIf (TimeLimit < 0 Or TimeLimit > 199) Then
            MessageBox.Show("NRF Time Limit Value is out of the range [0-199]: " & TimeLimit & vbNewLine & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If



    End Function

    ''' <summary>
    ''' Compares the text box and both numeric controls with the cached device strings through Val
    ''' and returns True at the first mismatch, otherwise False.
    ''' </summary>
    Private Function NRF_Values_Changed(ByVal SamplNum As Integer, ByVal TimeLimit As Integer, ByVal ErrorLimit As String) As Boolean

        NRF_Values_Changed = False

        If (Val(txtNRF_EL.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PWM_NRF_ErrorLimit)) Then
            NRF_Values_Changed = True
            Exit Function
        ElseIf (numNRF_SN.Value <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl)) Then
            NRF_Values_Changed = True
            Exit Function
        ElseIf (numNRF_TL.Value <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit)) Then
            NRF_Values_Changed = True
            Exit Function
        
        End If

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim myStr As String

        myStr = "WARNING: Proceeding with this may cause loosing of the device original Linearizer Table Calibration!" & vbNewLine & _
                "Do You Want to Initialize Linearization Table?"


        ' DefaultButton2 makes Cancel the default. Only OK queues "mw,1000,1" followed by
        ' "write,10,99".
        Select Case MsgBox(myStr, MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Click [OK] to Proceed, [Cancel] to Quit")
            Case MsgBoxResult.Ok
                ComPorts.SendComandToTxQueue("mw,1000,1")
                ComPorts.SendComandToTxQueue("write,10,99")
        End Select


    End Sub

End Class
