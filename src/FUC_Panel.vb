''' <summary>
''' Singleton settings panel for the current meter's flow conditions (STD or ACT), LCD diagnostic
''' indication and maintenance timer. Load queues the fc,s, d and c,r reads. The Execute button
''' compares the controls with the values stored in allGiDevices for MainForm.CurDevInd and queues
''' only the commands whose setting differs, so an unchanged panel sends nothing. Reset repeats the
''' reads, and the maintenance timer is cleared only after the user confirms.
''' </summary>
Public Class FUC_Panel

    Public Shared panelInstance As FUC_Panel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The panel is created on the first call and the same instance is returned afterwards, so its
    ''' controls and SetUpCompleted persist between showings.
    ''' </summary>
    Public Shared Function GetInstance() As FUC_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FUC_Panel
        End If
        Return panelInstance
    End Function

    Private Sub FUC_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "General Settings"
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    ''' <summary>
    ''' The fc,s reply selects STD or ACT, and disables GroupBox3 when the meter has no T/P
    ''' sensors; the d reply gives the LCD indication, c,r the maintenance timer.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Maximum is one more than the three commands queued below, so starting from Value 1 with
        ' Step 1, three steps fill the bar.
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("fc,s")
        SendComandToTxQueue("d")
        SendComandToTxQueue("c,r")
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim strConditions As String
        Dim strStored As String
        Dim strLCD As String

        ' Flow conditions can only be chosen on a meter with T/P sensors.
        If GroupBox3.Enabled Then
            If RadioButton1.Checked Then
                strConditions = "STD"
                strStored = "S"
            Else
                strConditions = "ACT"
                strStored = "A"
            End If
            ' The stored value is the one-letter form; e.g. stored S with RadioButton2 checked
            ' queues fc,s,ACT, while stored S with RadioButton1 checked sends nothing.
            If allGiDevices(MainForm.CurDevInd).FlowUnitsConditions <> strStored Then
                SendComandToTxQueue("fc,s," & strConditions)
            End If
        End If

        If CheckBox1.Checked Then
            strLCD = "E"
        Else
            strLCD = "D"
        End If
        ' E when CheckBox1 is checked, D otherwise; only a change is sent, as d,E or d,D.
        If allGiDevices(MainForm.CurDevInd).LCD_Diagnostic <> strLCD Then
            SendComandToTxQueue("d," & strLCD)
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim message As String = "Are you sure that you would like to Reset Maintenance Timer?"
        Dim caption As String = "Maintenance Timer Reset Requst"
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
        Dim result As DialogResult
        result = MessageBox.Show(message, caption, buttons)
        ' The timer is reset only if the user answers Yes; the CC reply shows 0.0.
        If result = System.Windows.Forms.DialogResult.Yes Then
            SendComandToTxQueue("c,c")
        End If
    End Sub

End Class
