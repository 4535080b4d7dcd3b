' Shows and edits the settings of totalizer #2 for the device selected on the main form, through
' one shared panel instance. On load it fills its controls and queues read requests through
' ComPorts. The apply handler compares each control with the cached record
' allGiDevices(MainForm.CurDevInd) and queues a command only for values that differ, so unchanged
' settings send nothing. Other handlers reset the totalizer after confirmation, re-request the
' settings, and limit the numeric text boxes to digits, backspace and period.
Imports System.ComponentModel
Imports TalvaTo.ComPorts


Public Class Total2Panel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Set by GetInstance on its first call and returned on every later call, so the same panel and
    ''' its control contents are reused each time it is shown.
    ''' </summary>
    Public Shared panelInstance As Total2Panel
    Friend SetUpCompleted As Boolean = False

#Region "Setup"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
    End Sub
    Public Overloads Shared Function GetInstance() As Total2Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total2Panel()
        End If
        Return panelInstance
    End Function

    ''' <summary>
    ''' Layout is suspended while the title, button and combo box are set up, then redrawn before
    ''' the read requests are queued. SetUpCompleted becomes True only after those requests are
    ''' queued.
    ''' </summary>
    Private Sub Total2Panel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Totalizer #2"
        ExececuteMethodButton.Visible = True
        ' Timer1 starts disabled, so its tick handler runs only if other code enables it.
        Timer1.Enabled = False
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

        ' The guard keeps a second load from adding the two directions again. Index 0 is "Count
        ' Up" and index 1 is "Count Down", which is the number sent with the "m" command.
        If cmbFlowAlarmPV.Items.Count = 0 Then
            cmbFlowAlarmPV.Items.AddRange(New Object() {"Count Up", "Count Down"})
            cmbFlowAlarmPV.SelectedItem = "Count Up"
        End If
    End Sub
    ''' <summary>
    ''' Resets the main form's progress bar to step 1 of a 1 to 4 range, then queues "u" followed by
    ''' the two totalizer #2 requests. The Reset Values button reuses this to reload the panel.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("t,2,r")
        ComPorts.SendComandToTxQueue("t,2,s")
    End Sub

#End Region

    ''' <summary>
    ''' Lets through digits, backspace (8) and period (46). Any other key, such as a minus sign or a
    ''' letter, is swallowed by marking the event handled.
    ''' </summary>
    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim TotalizerMode, HFL, LFL As String
        ' Start flow and volume limit travel in one command, so a change to either one resends
        ' both. The volume limit is sent as the number Val reads.
        If LimitsChanged() Then
            ' The start flow is formatted with at least one and at most two decimals, for example
            ' "5" becomes "5.0" and ".5" becomes "0.5". InvariantCulture keeps a period as the
            ' decimal separator.
            HFL = Val(txtAlarmHFL.Text).ToString("#0.0#", Globalization.CultureInfo.InvariantCulture)
            LFL = Val(txtAlarmLFL.Text).ToString(Globalization.CultureInfo.InvariantCulture)
            ' A start flow above 100 stops the whole apply, so none of the later settings are
            ' queued.
            If CheckLimits(HFL) = True Then
                SendComandToTxQueue("t,2,c," & HFL & "," & LFL)
            Else
                Exit Sub
            End If
        End If

        ' RadioButton1 selects "E", and any other state sends "D".
        If RadioButton1.Checked = True Then
            TotalizerMode = "E"
        Else
            TotalizerMode = "D"
        End If
        If allGiDevices(MainForm.CurDevInd).Total2Mode <> TotalizerMode Then
            SendComandToTxQueue("t,2," & TotalizerMode)
        End If

        ' Example: if the cached direction is "1" and "Count Up" (index 0) is selected, "t,2,m,0"
        ' is queued.
        If cmbFlowAlarmPV.SelectedIndex <> Val(allGiDevices(MainForm.CurDevInd).Total2CountDirection) Then
            SendComandToTxQueue("t,2,m," & cmbFlowAlarmPV.SelectedIndex)
        End If

        If Val(txtPODelay.Text) <> Val(allGiDevices(MainForm.CurDevInd).Total2PODelay) Then
            ' The 0 to 3600 range includes both ends. A value outside it only shows a message, and
            ' the remaining settings are still checked and sent. The delay text is sent exactly as
            ' typed.
            If Val(txtPODelay.Text) >= 0 And Val(txtPODelay.Text) <= 3600 Then
                SendComandToTxQueue("t,2,p," & txtPODelay.Text)
            Else
                MessageBox.Show("Totalizer Pover On Delay Value is out of range [0-3600]: " & txtPODelay.Text & vbCrLf & _
                                "Please correct settings and try again!")
            End If
        End If

        If Val(txtARDelay.Text) <> Val(allGiDevices(MainForm.CurDevInd).Total2ARDelay) Then
            If Val(txtARDelay.Text) >= 0 And Val(txtARDelay.Text) <= 3600 Then
                SendComandToTxQueue("t,2,i," & txtARDelay.Text)
            Else
                MessageBox.Show("Totalizer Auto Reset Delay Value is out of range [0-3600]: " & txtARDelay.Text & vbCrLf & _
                                "Please correct settings and try again!")
            End If
        End If

        ' TotalizerMode is reused here to hold "1" for a checked box or "0" for an unchecked one.
        If chbARMode.Checked <> allGiDevices(MainForm.CurDevInd).Total2AutoResetMode Then
            If chbARMode.Checked Then
                TotalizerMode = "1"
            Else
                TotalizerMode = "0"
            End If
            SendComandToTxQueue("t,2,a," & TotalizerMode)
        End If

    End Sub
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub
    ''' <summary>
    ''' Returns True if either limit differs from the cached value. Empty text reads as 0 through
    ''' Val, so it counts as unchanged when the cached value is 0.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim Changed As Boolean = False
        Dim FlowValue As Double
        FlowValue = Val(txtAlarmHFL.Text)

        If FlowValue <> allGiDevices(MainForm.CurDevInd).StartTotal2atFlow Then
            Changed = True
        End If

        If Val(txtAlarmLFL.Text) <> allGiDevices(MainForm.CurDevInd).Total2VolLimit Then
            Changed = True
        End If
        Return Changed
    End Function
    Private Function CheckLimits(ByVal HiLimit As String) As Boolean
        Dim LimitsPassed As Boolean = True
        Dim FlowValue As Double
        FlowValue = Val(HiLimit)

        ' Exactly 100 passes, while 100.1 shows the message and returns False.
        If FlowValue > 100 Then
            MessageBox.Show("Totalizer Start @ Flow Value more than 100 %FS: " & HiLimit & vbCrLf & _
                            "Please correct settings and try again!")
            LimitsPassed = False
            Return LimitsPassed
        End If
        Return LimitsPassed
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ConfirmRestore As String = "Are you sure that you would like to Reset Totalizer #2?"
        Dim Title = "Totalizer #2 Reset Requst"
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
        Dim result As DialogResult
        ' A locked totalizer is refused before any confirmation, so the "z" command is queued only
        ' when the totalizer is unlocked and the user answers Yes.
        If allGiDevices(MainForm.CurDevInd).Total2Locked = True Then
            MessageBox.Show("Totalizer #2 is LOCKED!" & vbCrLf & _
                            "Please Unlock Totalizer and try again!")
            Exit Sub
        Else
            result = MessageBox.Show(ConfirmRestore, Title, buttons)
            If result = Windows.Forms.DialogResult.Yes Then
                SendComandToTxQueue("t,2,z")
            End If
        End If
    End Sub
    Public RestoreCompleted As Boolean = False
    ''' <summary>
    ''' The timer runs only once: it stops itself, requests the totalizer #2 settings again and
    ''' clears RestoreCompleted.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Timer1.Enabled = False
        SendComandToTxQueue("t,2,r")
        RestoreCompleted = False
    End Sub

    ''' <summary>
    ''' Uses the same key filter as the limit boxes, so the delay text holds only digits and
    ''' periods.
    ''' </summary>
    Private Sub txtPODelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODelay.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtARDelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtARDelay.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
