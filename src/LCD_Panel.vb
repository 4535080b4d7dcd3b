Public Class LCD_Panel

    Public Shared panelInstance As LCD_Panel

    ''' <summary>
    ''' One box per item the LCD can show; bit i of the mask is chkMask(i).
    ''' </summary>
    Friend chkMask(12) As CheckBox
    Friend SetUpCompleted As Boolean = False

    ' Mode, timer and mask are kept in no device field that a set reply refreshes, so the user's
    ' own changes mark them to be sent.
    Private ModeChanged As Boolean = False
    Private MaskChanged As Boolean = False
    Private TimerOnEnter As Decimal = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As LCD_Panel
        ' Created on the first call; every later call returns the same panel.
        If panelInstance Is Nothing Then
            panelInstance = New LCD_Panel
        End If
        Return panelInstance
    End Function

    Private Sub LCD_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "LCD Settings"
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
        ' Item 0 is the LM:S reply, item 1 any other mode. The guards keep a repeated Load on the
        ' shared instance from duplicating items and boxes.
        If ComboBox1.Items.Count = 0 Then
            ComboBox1.Items.AddRange(New Object() {"Static", "Rolling"})
            ComboBox1.SelectedIndex = 0
        End If
        If chkMask(0) Is Nothing Then
            For i As Integer = 0 To 12
                chkMask(i) = New CheckBox
                chkMask(i).AutoSize = True
                chkMask(i).Location = New Point(12, 18 + i * 17)
                chkMask(i).Text = "Item #" & CStr(i + 1)
                AddHandler chkMask(i).Click, AddressOf chkMask_Click
                GroupBox4.Controls.Add(chkMask(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' mr,28 gives the whole mask (13 bits, decimal); the l queries give mode, timer, contrast and
    ''' backlight. Reading again drops the changes not sent.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 6
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("l,m")
        SendComandToTxQueue("l,t")
        SendComandToTxQueue("l,c")
        SendComandToTxQueue("l,b")
        SendComandToTxQueue("mr,28")
        ModeChanged = False
        MaskChanged = False
        TimerOnEnter = -1
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim Mask As Integer = 0

        If ModeChanged Then
            If ComboBox1.SelectedIndex = 0 Then
                SendComandToTxQueue("l,m,S")
            Else
                SendComandToTxQueue("l,m,R")
            End If
        End If
        If TimerOnEnter >= 0 And NumericUpDown1.Value <> TimerOnEnter Then
            SendComandToTxQueue("l,t," & CStr(NumericUpDown1.Value))
        End If
        If NumLCDContrast.Value <> Val(allGiDevices(MainForm.CurDevInd).LCD_Contrast) Then
            SendComandToTxQueue("l,c," & CStr(NumLCDContrast.Value))
        End If
        If NumLCD_BL.Value <> Val(allGiDevices(MainForm.CurDevInd).LCD_BackLight) Then
            SendComandToTxQueue("l,b," & CStr(NumLCD_BL.Value))
        End If
        If MaskChanged Then
            For i As Integer = 0 To 12
                If chkMask(i).Checked Then Mask = Mask Or (1 << i)
            Next
            SendComandToTxQueue("l,s," & Hex(Mask))
        End If
        ModeChanged = False
        MaskChanged = False
        TimerOnEnter = -1
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        ModeChanged = True
    End Sub

    Private Sub NumericUpDown1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Enter
        ' The value shown when the user first steps in is the one to compare with.
        If TimerOnEnter < 0 Then TimerOnEnter = NumericUpDown1.Value
    End Sub

    Private Sub chkMask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MaskChanged = True
    End Sub

End Class
