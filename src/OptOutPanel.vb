''' <summary>
''' Shows and sets which event drives each of the meter's two relay outputs. GetInstance keeps one
''' shared panel, so Load can run again on it. Load fills both combo boxes, queues "r,s" to read the
''' current assignment and then sets SetUpCompleted. The Execute button compares the selected
''' indexes with the DigOptOut1 and DigOptOut2 fields of the current device and sends only when one
''' of them differs. Reset queues the read again and sends nothing.
''' </summary>
Public Class OptOutPanel

    Public Shared panelInstance As OptOutPanel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As OptOutPanel
        ' The panel is built on the first call, and every later call returns that same instance.
        If panelInstance Is Nothing Then
            panelInstance = New OptOutPanel
        End If
        Return panelInstance
    End Function

    Private Sub OptOutPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Relays Assignment"
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        ' The read is queued after the layout is resumed and drawn. SetUpCompleted is set only
        ' once the query has been queued.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        ' The item index is the value sent and read: 0 is not assigned, k is EventCodeDesc(k - 1).
        ' The guard keeps a repeated Load on the shared instance from duplicating items.
        If cmbOutput1.Items.Count = 0 Then
            cmbOutput1.Items.Add("Not Assigned")
            cmbOutput1.Items.AddRange(EventCodeDesc)
            cmbOutput1.SelectedIndex = 0
        End If
        If cmbOutput2.Items.Count = 0 Then
            cmbOutput2.Items.Add("Not Assigned")
            cmbOutput2.Items.AddRange(EventCodeDesc)
            cmbOutput2.SelectedIndex = 0
        End If
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' As in the other panels, Maximum is one more than the number of queries queued here,
        ' which is one.
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("r,s")
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' Both outputs travel in one command, so a change to either one sends both.
        If cmbOutput1.SelectedIndex <> Val(allGiDevices(MainForm.CurDevInd).DigOptOut1) Or
           cmbOutput2.SelectedIndex <> Val(allGiDevices(MainForm.CurDevInd).DigOptOut2) Then
            ' For example, output 1 on item 2 and output 2 not assigned gives "r,2,0".
            SendComandToTxQueue("r," & CStr(cmbOutput1.SelectedIndex) & "," & CStr(cmbOutput2.SelectedIndex))
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

End Class
