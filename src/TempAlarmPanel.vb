''' <summary>
''' A WinForms panel for reading and setting the current device's temperature alarm. Loading it
''' sends the "ta,s" and "ta,r" commands and then sets SetUpCompleted. The execute button checks
''' both limits with CheckLimits, then queues commands only for settings that differ from the stored
''' record in allGiDevices at MainForm.CurDevInd. The shared GetInstance keeps one panel in
''' panelInstance and hands it out.
''' </summary>
Public Class TempAlarmPanel

    Public Shared panelInstance As TempAlarmPanel

    ''' <summary>
    ''' False until the load handler has finished queuing its commands; it is set only at the end of
    ''' that handler.
    ''' </summary>
    Friend SetUpCompleted As Boolean

    Public Sub New()
        SetUpCompleted = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The panel is created on the first call; later calls return the same object while
    ''' panelInstance still holds it.
    ''' </summary>
    Public Shared Function GetInstance() As TempAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New TempAlarmPanel
        End If
        Return panelInstance
    End Function

    '' Runs when the panel loads
    Private Sub TempAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Layout is suspended while the text and visibility change, so the panel lays itself out
        ' once at ResumeLayout.
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Temperature Alarm"
        Me.ExececuteMethodButton.Visible = True

        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        ' The commands are queued only after the panel has been drawn.
        UpdateParameters()
        Me.SetUpCompleted = True

    End Sub


    Private Sub InitializeUserControls()

        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

    End Sub

    Private Sub UpdateParameters()
        ComPorts.SendComandToTxQueue("ta,s")
        ComPorts.SendComandToTxQueue("ta,r")
    End Sub

    Private Sub txtAlarmHTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHTL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Keeps digits, backspace (8), minus (45) and period (46); any other key is marked
        ' handled, so it never reaches the box.
        If (Not IsNumeric(Chr(KeyAscii))) And (KeyAscii <> 8) And (KeyAscii <> 45) And (KeyAscii <> 46) Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLTL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Same key rule as the high-limit box.
        If (Not IsNumeric(Chr(KeyAscii))) And (KeyAscii <> 8) And (KeyAscii <> 45) And (KeyAscii <> 46) Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        If CheckLimits(Me.txtAlarmHTL.Text, Me.txtAlarmLTL.Text) Then
            Dim strMode As String
            Dim strHTL As String
            Dim strLTL As String

            ' Only limits that differ from the stored device values are sent, as the number
            ' checked, not the text typed.
            If (Val(Me.txtAlarmHTL.Text) <> Val(allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit)) Then
                ' Invariant culture keeps a period as the decimal mark in any locale, so "25.5" is
                ' sent as "ta,h,25.5".
                strHTL = Val(Me.txtAlarmHTL.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                ComPorts.SendComandToTxQueue("ta,h," & strHTL)
            End If

            If (Val(Me.txtAlarmLTL.Text) <> Val(allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit)) Then
                strLTL = Val(Me.txtAlarmLTL.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                ComPorts.SendComandToTxQueue("ta,l," & strLTL)
            End If


            ' "E" when RadioButton1 is checked, otherwise "D"; the command is queued only if this
            ' differs from the stored mode.
            If Me.RadioButton1.Checked Then
                strMode = "E"
            Else
                strMode = "D"
            End If

            If allGiDevices(MainForm.CurDevInd).TempAlarmMode <> strMode Then
                ComPorts.SendComandToTxQueue("ta," & strMode)
            End If
        End If

    End Sub


    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Reset asks the device for its settings again instead of restoring text locally.
        UpdateParameters()
    End Sub


    ''' <summary>
    ''' Shows a message and returns False at the first rule that fails. Val reads text that is not a
    ''' number as 0, so an empty box counts as 0 and passes the range checks.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean

        Dim boolIsOk As Boolean = True
        Dim dblHiLimit As Double = Val(HiLimit)
        Dim dblLowLimit As Double = Val(LowLimit)

        ' 50 itself is allowed. With high 30 and low 30, both range checks pass, but the low >=
        ' high check below rejects them.
        If dblHiLimit > 50.0 Or dblLowLimit > 50.0 Then
            MessageBox.Show("Temperature Alarm Limits Values more than 50 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            boolIsOk = False
            Return boolIsOk
        End If
        If dblHiLimit < 0 Or dblLowLimit < 0 Then
            MessageBox.Show("Temperature Alarm Limits Values less than 0 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            boolIsOk = False
            Return boolIsOk
        End If
        If dblLowLimit >= dblHiLimit Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            boolIsOk = False
            Return boolIsOk
        End If

        Return boolIsOk

    End Function

End Class
