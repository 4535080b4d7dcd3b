''' <summary>
''' Panel that reads and manages a device's system events log by queuing text commands with
''' ComPorts.SendComandToTxQueue. GetInstance creates one shared instance on first use and returns
''' it afterwards. On load it hides the execute button, clears the method label, prepares the main
''' form's progress bar and queues the "sl,l" and "sl,s" queries; SetUpCompleted turns true only
''' after that. Changing the record number queues "sl,r," plus that number, the radio buttons queue
''' "sl,l," with "E" or "D", and the clear button queues "sl,c" after confirmation.
''' </summary>
Public Class SEL_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As SEL_Panel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overloads Shared Function GetInstance() As SEL_Panel
        ' Created on the first call; later calls return the same panel.
        If panelInstance Is Nothing Then panelInstance = New SEL_Panel
        Return panelInstance
    End Function

    Private Sub SEL_Panel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Layout is suspended so the label and button changes apply in one pass before Update
        ' repaints.
        Me.SuspendLayout()

        GroupBox2.Text = "System Events Log"

        Me.ExececuteMethodButton.Visible = False
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()

        UpdateParameters()

        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        '    .. with Sub/Func Name
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub UpdateParameters()

        MainForm.ProgressBar1.Visible = True
        ' With range 1 to 2 and step 1, a single PerformStep from the starting value fills the
        ' bar.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        ' These two queries are queued again whenever ResetValuesButton is clicked.
        ComPorts.SendComandToTxQueue("sl,l")
        ComPorts.SendComandToTxQueue("sl,s")

    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave

        Me.ExececuteMethodButton.Visible = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Re-requests the record currently shown; for example, a value of 5 queues "sl,r,5".
        ComPorts.SendComandToTxQueue("sl,r," + Me.NumericUpDown1.Value.ToString)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Stops at 0 rather than wrapping; the change fires ValueChanged, which queues the read.
        If Me.NumericUpDown1.Value > 0 Then Me.NumericUpDown1.Value -= 1

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Wraps past Maximum back to 0, so clicking at Maximum shows record 0.
        If Me.NumericUpDown1.Value < Me.NumericUpDown1.Maximum Then Me.NumericUpDown1.Value += 1 Else Me.NumericUpDown1.Value = 0

    End Sub

    Private Sub NumericUpDown1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Click

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        ' Any change, whether typed, spun, or made by Button2 or Button3, queues "sl,r," with the
        ' new number.
        ComPorts.SendComandToTxQueue("sl,r," + Me.NumericUpDown1.Value.ToString)

    End Sub

    Private Sub cmbClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClearLog.Click

        ' DISPLAY POP-UP MESSAGE DIALOG BOX ...

        Dim message As String = "Are you sure that you would like to Clear all Records from System Events Log?"
        Dim caption As String = "Clear Sysytem Event Log Requst"
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo

        Dim result As DialogResult = MessageBox.Show(message, caption, buttons)
        ' "sl,c" is queued only on Yes; No sends nothing.
        If result = Windows.Forms.DialogResult.Yes Then
            ComPorts.SendComandToTxQueue("sl,c")
        End If

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click

        Me.UpdateParameters()

    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

        Dim setting As String

        ' Both radio handlers read only RadioButton1, so either click queues "E" when RadioButton1
        ' is checked and "D" otherwise.
        If Me.RadioButton1.Checked = True Then
            setting = "E"
        Else
            setting = "D"
        End If

        ComPorts.SendComandToTxQueue("sl,l," & setting)

    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click

        Dim setting As String

        If Me.RadioButton1.Checked = True Then
            setting = "E"
        Else
            setting = "D"
        End If

        ComPorts.SendComandToTxQueue("sl,l," & setting)

    End Sub

End Class
