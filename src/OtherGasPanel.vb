''' <summary>
''' Edits the meter's other-gas data: a density mode and six numeric values. Load queues the og
''' queries and clears each box's Modified flag, so only typing done after the read counts as an
''' edit. The key filter keeps the boxes to digits, backspace and '.'. The Execute button rejects
''' edited boxes left empty, then queues one og command for each changed item with its value
''' appended. It then clears the flags so the same edits are not sent twice. The mode is checked
''' against OG_DensityMode of the current device rather than tracked by clicks.
''' </summary>
Public Class OtherGasPanel

    Public Shared panelInstance As OtherGasPanel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The panel is built on the first call, and every later call returns the same instance.
    ''' </summary>
    Public Shared Function GetInstance() As OtherGasPanel
        If panelInstance Is Nothing Then
            panelInstance = New OtherGasPanel
        End If
        Return panelInstance
    End Function

    Private Sub OtherGasPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Other Gas Data"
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
    ''' Each og query fills its own boxes: m the density mode, g TextBox1, r TextBox2, c TextBox3
    ''' and 4, z TextBox5, w TextBox6. Reading again drops the edits not sent.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Maximum is seven: the six queries below plus one.
        MainForm.ProgressBar1.Maximum = 7
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("og,m")
        SendComandToTxQueue("og,g")
        SendComandToTxQueue("og,r")
        SendComandToTxQueue("og,c")
        SendComandToTxQueue("og,z")
        SendComandToTxQueue("og,w")
        ' A box whose flag is cleared here counts as edited only after the user types in it again.
        For Each box As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
            box.Modified = False
        Next
    End Sub

    ''' <summary>
    ''' The meter keeps only the density mode in the device record, so the boxes are sent when the
    ''' user has edited them (TextBox.Modified).
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim strMode As String
        Dim boxes() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}

        For Each box As TextBox In boxes
            ' Only edited boxes are checked, so an untouched empty box passes and is not sent.
            If box.Modified And Len(box.Text) = 0 Then
                MessageBox.Show("Gas Data Value can not be empty!" & vbCrLf & "Please correct settings and try again!")
                Exit Sub
            End If
        Next

        ' For example, RadioButton1 checked gives "0". If OG_DensityMode is "1", Val gives 1,
        ' which is not 0, so "og,m,0" is queued.
        If RadioButton1.Checked Then
            strMode = "0"
        Else
            strMode = "1"
        End If
        If Val(allGiDevices(MainForm.CurDevInd).OG_DensityMode) <> Val(strMode) Then
            SendComandToTxQueue("og,m," & strMode)
        End If
        If TextBox1.Modified Then SendComandToTxQueue("og,g," & TextBox1.Text)
        If TextBox2.Modified Then SendComandToTxQueue("og,r," & TextBox2.Text)
        ' The two molecular weights travel in one command.
        If TextBox3.Modified Or TextBox4.Modified Then SendComandToTxQueue("og,c," & TextBox3.Text & "," & TextBox4.Text)
        If TextBox5.Modified Then SendComandToTxQueue("og,z," & TextBox5.Text)
        If TextBox6.Modified Then SendComandToTxQueue("og,w," & TextBox6.Text)
        ' The flags are cleared whether or not anything was sent, so a second click sends nothing
        ' until the user edits again.
        For Each box As TextBox In boxes
            box.Modified = False
        Next
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and '.' (46) get through.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        ' Setting Handled drops the key, so the character never reaches the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
