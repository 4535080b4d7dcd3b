Public Class PresAlarmPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As PresAlarmPanel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Define a static method to return an instance of the class.
    Public Shared Function GetInstance() As PresAlarmPanel
        ' Created on the first call; every later call returns the same panel.
        If panelInstance Is Nothing Then
            panelInstance = New PresAlarmPanel()
        End If
        Return panelInstance
    End Function

    ' Replacement for form load.
    Private Sub PresAlarmPanel_Load(sender As System.Object, e As System.EventArgs) _
        Handles MyBase.Load

        Me.SuspendLayout()

        GroupBox2.Text = "Pressure Alarm"
        ExececuteMethodButton.Visible = True

        InitializeUserControls()
        Me.ResumeLayout()

        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    ' Bind manually all controls for this user control
    Private Sub InitializeUserControls()
        ' Disable some of controls
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub UpdateParameters()
        ' This only queues the two commands and does not wait for any reply.
        ComPorts.SendComandToTxQueue("pa,s")
        ComPorts.SendComandToTxQueue("pa,r")
    End Sub

    Private Sub txtAlarmHPL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHPL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and the decimal point (46) get through, so a minus sign can't
        ' be typed. Several points can be, and Val then stops at the second one: "1.2.3" reads as
        ' 1.2.
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLPL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLPL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Same filter as the high limit box: digits, backspace (8) and the decimal point (46)
        ' only.
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(sender As System.Object, e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim NewMode As String

        ' Sets the status of the pressure alarms. In addition to changing the mode of
        ' operation of the PA feature, high and low pressure boundaries may be set.
        '
        ' Syntax:    pa[,mode[,value]]
        '               mode = mode of operation (h= high limit, l= low limit)
        '
        '         value = the high or low limit of the pressure range
        '                 in the current pressure units

        If CheckLimits(txtAlarmHPL.Text, txtAlarmLPL.Text) Then
            ' The values are compared with Val, so "50" against a stored "50.0" is no change and
            ' nothing is sent. When a value has changed, the number checked is sent, not the text
            ' typed, so "1.2.3" goes out as 1.2.
            If Val(txtAlarmHPL.Text) <> Val(allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit) Then
                SendComandToTxQueue("pa,h," & Val(txtAlarmHPL.Text).ToString(Globalization.CultureInfo.InvariantCulture))
            End If
            If Val(txtAlarmLPL.Text) <> Val(allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit) Then
                SendComandToTxQueue("pa,l," & Val(txtAlarmLPL.Text).ToString(Globalization.CultureInfo.InvariantCulture))
            End If
            ' RadioButton1 is "Enabled" and RadioButton2 is "Disabled", which is checked at design
            ' time.
            If RadioButton1.Checked Then
                NewMode = "E"
            Else
                NewMode = "D"
            End If
            If allGiDevices(MainForm.CurDevInd).PresAlarmMode <> NewMode Then
                SendComandToTxQueue("pa," & NewMode)
            End If
        End If
    End Sub

    Private Sub ResetValuesButton_Click(sender As System.Object, e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean
        CheckLimits = True

        Dim highval, lowval As Double

        highval = Val(HiLimit)
        lowval = Val(LowLimit)

        ' The checks run in order and stop at the first failure. An empty box reads as 0 through
        ' Val.
        If highval > 100 Or lowval > 100 Then
            MessageBox.Show("Pressure Alarm Limits Values more than 100 PSIA: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If

        If highval < 0 Or lowval < 0 Then
            MessageBox.Show("Pressure Alarm Limits Values less than 0 PSIA: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If

        ' Equal limits are rejected too, e.g. high 20 and low 20.
        If lowval >= highval Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " + HiLimit + "   " + LowLimit + vbCrLf + "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
    End Function

End Class
