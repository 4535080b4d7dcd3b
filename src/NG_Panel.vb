Public Class NG_Panel

    Public Shared panelInstance As NG_Panel

    Friend SetUpCompleted As Boolean = False
    ' The meter's density mode is kept in no device field, so a click marks it to be sent.
    Private ModeChanged As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As NG_Panel
        ' Created on the first call; every later call returns the same panel.
        If panelInstance Is Nothing Then
            panelInstance = New NG_Panel
        End If
        Return panelInstance
    End Function

    Private Sub NG_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Natural Gas Data"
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
    ''' Each ng query fills its own boxes: m the density mode, d TextBox1, g TextBox2, f TextBox3
    ''' and 4, r TextBox5 and 6. Reading again drops the edits not sent.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 6
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("ng,m")
        SendComandToTxQueue("ng,d")
        SendComandToTxQueue("ng,g")
        SendComandToTxQueue("ng,f")
        SendComandToTxQueue("ng,r")
        ModeChanged = False
        For Each box As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
            box.Modified = False
        Next
    End Sub

    ''' <summary>
    ''' No device field keeps these values, so what the user has edited (TextBox.Modified, a click
    ''' on a mode button) is sent.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim boxes() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}

        For Each box As TextBox In boxes
            If box.Modified And Len(box.Text) = 0 Then
                MessageBox.Show("Gas Data Value can not be empty!" & vbCrLf & "Please correct settings and try again!")
                Exit Sub
            End If
        Next

        If ModeChanged Then
            If RadioButton1.Checked Then
                SendComandToTxQueue("ng,m,0")
            Else
                SendComandToTxQueue("ng,m,1")
            End If
        End If
        If TextBox1.Modified Then SendComandToTxQueue("ng,d," & TextBox1.Text)
        If TextBox2.Modified Then SendComandToTxQueue("ng,g," & TextBox2.Text)
        ' Each composition's two values travel in one command.
        If TextBox3.Modified Or TextBox4.Modified Then SendComandToTxQueue("ng,f," & TextBox3.Text & "," & TextBox4.Text)
        If TextBox5.Modified Or TextBox6.Modified Then SendComandToTxQueue("ng,r," & TextBox5.Text & "," & TextBox6.Text)
        ModeChanged = False
        For Each box As TextBox In boxes
            box.Modified = False
        Next
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub RadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        ModeChanged = True
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and '.' (46) get through.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
