''' <summary>
''' A settings panel for the second analog 4-20 mA output. On load it fills the process-variable
''' selector and queues unit, memory and "ao,2,s" reads to the device. The user can then send a PV
''' choice with its 4 mA and 20 mA values as one "ao,2,..." command. A write happens only when
''' LimitsChanged sees a difference from the values cached for the current device in
''' ComPorts.allGiDevices, and only after CheckLimits accepts the entries. For volumetric flow,
''' ENGtoPFS first converts the entries to fractions of full scale.
''' </summary>
Public Class AOut2Panel
    Inherits TaskPanelBase
    ''' <summary>
    ''' Created on the first GetInstance call and reused afterwards, so the panel's control state
    ''' persists between displays.
    ''' </summary>
    Public Shared panelInstance As AOut2Panel
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Indexed by the device's VolFlowEUindex, so the order must match that index. Index 0 is
    ''' handled separately in ENGtoPFS as percent. For example, a FullScaleFlow of 10 at index 3
    ''' gives 10 * 60 = 600 in the chosen unit.
    ''' </summary>
    Friend VolFlowUnitFactors() As Double = {0, 0.0166666, 1, 60, 1440, _
                                     0.0000166, 0.001, 0.06, 1.44, _
                                     5.886000 * 10 ^ -4, 3.531500 * 10 ^ -2, 2.118900, 50.853600, _
                                     4.402900 * 10 ^ -3, 2.641720 * 10 ^ -1, 15.850500, 380.412000, _
                                     3.666100 * 10 ^ -3, 2.199691 * 10 ^ -1, 13.198301, 316.759232, _
                                     1.660000 * 10 ^ -8, 0.000001, 0.00006, 0.00144, _
                                     0.00010483, 0.0062898, 0.3773928, 9.0574286, 1}

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As AOut2Panel
        'Initialize the AOut2Panel
        If (panelInstance Is Nothing) Then
            panelInstance = New AOut2Panel()
        End If
        Return panelInstance
    End Function

    Private Sub AOut2Panel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Analog 4-20 mA #2"
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        ' The reads are only queued here, not awaited, so the device's replies arrive after
        ' SetUpCompleted is already True.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

#Region "Initial Set-Up"
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

        ' The guard stops a repeated Load from adding the items twice. Setting the selection
        ' raises SelectedIndexChanged, which fills the unit labels.
        If cmbFlowAlarmPV.Items.Count = 0 Then
            cmbFlowAlarmPV.Items.AddRange(New String() {"Disabled", "Volumetric Flow", "Mass Flow", "Temperature", "Pressure"})
            cmbFlowAlarmPV.SelectedItem = "Volumetric Flow"
        End If

    End Sub
#End Region

#Region "Read and Write ComboBox Values"
    Private Sub UpdateParameters()
        ' The range has seven steps, the same as the number of commands queued below.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 7
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        ComPorts.SendComandToTxQueue("u,v")
        ComPorts.SendComandToTxQueue("u,m")
        ComPorts.SendComandToTxQueue("u,t")
        ComPorts.SendComandToTxQueue("u,p")
        ComPorts.SendComandToTxQueue("mr,135")
        ComPorts.SendComandToTxQueue("mr,54")

        ComPorts.SendComandToTxQueue("ao,2,s")      'Read PV assigment and Alarm values.

    End Sub

#End Region

#Region "Write Values"

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim alarmPV As String
        Dim alarmHFLtemp As String
        Dim alarmLFLtemp As String

        If LimitsChanged() Then
            ' The selected index becomes the PV code that is sent: 0 for Disabled through 4 for
            ' Pressure.
            alarmPV = cmbFlowAlarmPV.SelectedIndex

            ' txtAlarmHFL is passed and sent as the 4 mA value, and txtAlarmLFL as the 20 mA
            ' value.
            If CheckLimits(txtAlarmHFL.Text, txtAlarmLFL.Text) Then
                If cmbFlowAlarmPV.SelectedIndex = 1 Then        ' = Volumetric Flow
                    ' The invariant culture keeps '.' as the decimal separator. The format keeps
                    ' at least one decimal and up to four, so a 300 entry on a 600 full scale is
                    ' sent as "0.5".
                    alarmHFLtemp = ENGtoPFS(txtAlarmHFL.Text).ToString("#0.0###", Globalization.CultureInfo.InvariantCulture)
                    alarmLFLtemp = ENGtoPFS(txtAlarmLFL.Text).ToString("#0.0###", Globalization.CultureInfo.InvariantCulture)
                    ComPorts.SendComandToTxQueue("ao,2," & alarmPV & "," & alarmHFLtemp & "," & alarmLFLtemp)    ' for one command
                Else
                    ' For every PV except volumetric flow, the text is sent exactly as typed.
                    ComPorts.SendComandToTxQueue("ao,2," & alarmPV & "," & txtAlarmHFL.Text & "," & txtAlarmLFL.Text)
                End If
            End If
        End If

    End Sub

    Private Function CheckLimits(ByVal mA4Val As String, ByVal mA20Val As String) As Boolean
        Dim Data20mA As Double
        Dim Data4mA As Double
        Dim GoodToGo As Boolean = True

        'Check input values for borders
        If cmbFlowAlarmPV.SelectedIndex = 1 Then
            ' Both values are compared as fractions of full scale, and anything above 1 (100 %FS)
            ' is rejected. With a zero full scale both become 0, so the ordering check below then
            ' rejects them.
            Data20mA = ENGtoPFS(mA20Val)
            Data4mA = ENGtoPFS(mA4Val)
            If Data20mA > 1 Or Data4mA > 1 Then
                MessageBox.Show("4mA or 20mA Value is more than 100 %FS: " & mA4Val & "   " & mA20Val & vbCrLf & "Please correct settings and try again!")
                GoodToGo = False
                Return GoodToGo
            End If
        Else : Data20mA = Val(mA20Val)
            Data4mA = Val(mA4Val)
        End If

        ' The 4 mA value must be strictly lower than the 20 mA value; equal values are rejected as
        ' well.
        If Data4mA >= Data20mA Then
            MessageBox.Show("20mA Value should be more than 4mA Value: " & mA20Val & "   " & mA4Val & vbCrLf & "Please correct settings and try again!")
            GoodToGo = False
            Return GoodToGo
        End If
        Return GoodToGo
    End Function

    Private Function LimitsChanged() As Boolean
        Dim Changed As Boolean = False

        ' The comparison is numeric, so "10" and "10.0" count as unchanged. A difference in any
        ' one of the three values triggers a write.
        If Val(ComPorts.allGiDevices(MainForm.CurDevInd).AO2PV) <> cmbFlowAlarmPV.SelectedIndex Then
            Changed = True
        End If

        If Val(txtAlarmHFL.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).AO2Value4mA) Then
            Changed = True
        End If

        If Val(txtAlarmLFL.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).AO2Value20mA) Then
            Changed = True
        End If

        Return Changed
    End Function

#End Region

#Region "TXT Controls Management"
    Private Function ENGtoPFS(ByVal Eng_Value As String) As Double
        'Converts Engineering Values into % FS for any type of PV.
        Dim CurFlowInFS As Double
        Dim PVToPFS As Double
        Dim InFS As Double

        ' In percent units the entry is divided by 100, so 25 becomes 0.25.
        If Val(ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowEUindex) = 0 Then   'percent
            Return Val(Eng_Value) / 100         'Value / 100
        Else
            CurFlowInFS = Val(ComPorts.allGiDevices(MainForm.CurDevInd).FullScaleFlow) * VolFlowUnitFactors(Val(ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowEUindex))
            ' With a zero full scale the division is skipped and 0 is returned.
            If CurFlowInFS = 0 Then
                InFS = 0
            Else
                PVToPFS = Val(Eng_Value)
                InFS = PVToPFS / CurFlowInFS
            End If
            Return InFS
        End If
    End Function
#End Region

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Queues fresh reads from the device in place of the user's unsent edits.
        UpdateParameters()
    End Sub

    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        Dim KeyAscii As Int32 = Asc(e.KeyChar)

        If (cmbFlowAlarmPV.SelectedIndex = 3) Then ' = Temperature
            ' Allows digits, backspace and '.', plus '-' only when Temperature is selected. Any
            ' other key is suppressed by setting Handled.
            If Not IsNumeric(Chr(KeyAscii)) And (KeyAscii <> 8) And (KeyAscii <> 45) And (KeyAscii <> 46) Then       '8=BS; 45 = -; 46 = .; 0-9
                KeyAscii = 0
            End If
        Else
            If Not IsNumeric(Chr(KeyAscii)) And (KeyAscii <> 8) And (KeyAscii <> 46) Then       '8=BS 46 = .; 0-9
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress

        Dim KeyAscii As Int32 = Asc(e.KeyChar)

        ' Applies the same key filter as the 4 mA box.
        If (cmbFlowAlarmPV.SelectedIndex = 3) Then ' = Temperature
            If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then       '8=BS; 45 = -; 46 = .; 0-9
                KeyAscii = 0
            End If
        Else
            If Not IsNumeric(Chr(KeyAscii)) And (KeyAscii <> 8) And (KeyAscii <> 46) Then       '8=BS 46 = .; 0-9
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub cmbFlowAlarmPV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFlowAlarmPV.SelectedIndexChanged
        Dim PVUnits As String = "   "

        Select Case cmbFlowAlarmPV.SelectedIndex
            Case 0      'Disabled
                PVUnits = "   "
            Case 1      'VF
                PVUnits = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            Case 2      'MF
                PVUnits = allGiDevices(MainForm.CurDevInd).MassFlowUnits
            ' Temperature and Pressure keep the blank default, so both unit labels are cleared for
            ' them.
            Case 3      'Temperature
            Case 4      'Pressure
            Case Else
                PVUnits = "   "
        End Select

        lblHFU.Text = PVUnits
        lblLFU.Text = PVUnits

    End Sub

End Class
