' Form panel for the first 4-20 mA analog output. On load it fills the process-variable list and
' queues seven read commands through SendComandToTxQueue; the Execute button queues one "ao,1,..."
' write built from the chosen variable index and the two limit boxes. Before writing,
' LimitsChanged compares the boxes and selection with the values stored for the device at
' MainForm.CurDevInd in allGiDevices, and CheckLimits rejects bad ranges with a message box. For
' volumetric flow (index 1) the entries pass through ENGtoPFS, which turns engineering units into
' a fraction of full scale using VolFlowUnitFactors; other variables are sent as typed. Key-press
' filters keep the limit boxes numeric, and a selection change swaps the unit labels.
Partial Public Class AOut1Panel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Holds the object GetInstance returns; stays Nothing until the first call.
    ''' </summary>
    Public Shared panelInstance As AOut1Panel                   ' AOut1Panel panel Instance

    ''' <summary>
    ''' Multipliers indexed by the device's VolFlowEUindex in ENGtoPFS; that index must stay within
    ''' 0 to 29 or the lookup throws IndexOutOfRangeException, and index 0 never reaches the lookup
    ''' because it takes the percent branch.
    ''' </summary>
    Friend VolFlowUnitFactors() As Double = {0.0,                       ' 0
                                    0.0166666,                  ' 1
                                    1.0,                        ' 2
                                    60.0,                       ' 3
                                    1440.0,                     ' 4
                                    1.66E-5,                    ' 5
                                    0.001,                      ' 6
                                    0.06,                       ' 7
                                    1.44,                       ' 8
                                    0.0005886,                  ' 9
                                    0.035315,                   ' 10
                                    2.1189,                     ' 11
                                    50.8536,                    ' 12
                                    0.0044029,                  ' 13
                                    0.264172,                   ' 14
                                    15.8505,                    ' 15
                                    380.412,                    ' 16
                                    0.0036661,                  ' 17
                                    0.2199691,                  ' 18
                                    13.198301,                  ' 19
                                    316.759232,                 ' 20
                                    1.66E-8,                    ' 21
                                    0.000001,                   ' 22
                                    0.00006,                    ' 23
                                    0.00144,                    ' 24
                                    0.00010483,                 ' 25
                                    0.0062898,                  ' 26
                                    0.3773928,                  ' 27
                                    9.0574286,                  ' 28
                                    1.0                         ' 29
                                    }
    ''' <summary>
    ''' Set True only as the last step of Load, after the initial reads are queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As AOut1Panel
        ' The first call creates the panel; later calls return that same object.
        If panelInstance Is Nothing Then
            panelInstance = New AOut1Panel
        End If
        Return panelInstance
    End Function

    Private Sub AOut1Panel_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Analog 4-20 mA #1"
        ExececuteMethodButton.Visible = True
        ' Filling the list here, before UpdateParameters, means setting the default item raises
        ' SelectedIndexChanged, so the unit labels take the current device's volumetric units.
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub


    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        ' The Count check keeps a reloaded panel from adding the five items a second time.
        If cmbFlowAlarmPV.Items.Count = 0 Then
            cmbFlowAlarmPV.Items.AddRange(New Object() {"Disabled", "Volumetric Flow", "Mass Flow", "Temperature", "Pressure"})
            cmbFlowAlarmPV.SelectedItem = "Volumetric Flow"
        End If

    End Sub


    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        ' The range 1 to 7 matches the seven commands queued below.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 7
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("u,v")
        SendComandToTxQueue("u,m")
        SendComandToTxQueue("u,t")
        SendComandToTxQueue("u,p")
        SendComandToTxQueue("mr,135")
        SendComandToTxQueue("mr,54")
        SendComandToTxQueue("ao,1,s")
    End Sub

    Private Sub ExececuteMethodButton_Click(sender As System.Object, e As System.EventArgs) Handles ExececuteMethodButton.Click
        If LimitsChanged() Then
            ' The index itself is sent as the variable code, so Mass Flow goes out as "2".
            Dim PV As String = CStr(cmbFlowAlarmPV.SelectedIndex)
            If CheckLimits(txtAlarmHFL.Text, txtAlarmLFL.Text) Then
                If cmbFlowAlarmPV.SelectedIndex = 1 Then
                    ' Example: on a percent-unit device "50" becomes 0.5 and is sent as "0.5"; the
                    ' pattern keeps one to four decimals, so 0.123456 goes out as "0.1235".
                    Dim strAlarmHFL As String = ENGtoPFS(txtAlarmHFL.Text).ToString("#0.0###", Globalization.CultureInfo.InvariantCulture)
                    Dim strAlarmLFL As String = ENGtoPFS(txtAlarmLFL.Text).ToString("#0.0###", Globalization.CultureInfo.InvariantCulture)
                    SendComandToTxQueue("ao,1," & PV & "," & strAlarmHFL & "," & strAlarmLFL)
                Else
                    ' Other variables go out with the box text unchanged.
                    SendComandToTxQueue("ao,1," & PV & "," & txtAlarmHFL.Text & "," & txtAlarmLFL.Text)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when the values are out of order or, for volumetric
    ''' flow, when either one is above full scale; equal values are also rejected.
    ''' </summary>
    Private Function CheckLimits(ByVal mA4Val As String, ByVal mA20Val As String) As Boolean
        Dim retVal As Boolean = True
        Dim PV20mA As Double
        Dim PV4mA As Double
        If cmbFlowAlarmPV.SelectedIndex = 1 Then
            PV20mA = ENGtoPFS(mA20Val)
            PV4mA = ENGtoPFS(mA4Val)
            ' 1.0 is 100 % of full scale in the fraction ENGtoPFS returns.
            If PV20mA > 1.0 Or PV4mA > 1.0 Then
                MessageBox.Show("4mA or 20mA Value is more than 100 %FS: " & mA4Val & "   " & mA20Val & vbCrLf &
                                       "Please correct settings and try again!")
                retVal = False
                Return retVal
            End If
        Else
            ' Val reads the leading number and gives 0 for empty text.
            PV20mA = Val(mA20Val)
            PV4mA = Val(mA4Val)
        End If
        If PV4mA >= PV20mA Then
            MessageBox.Show("20mA Value should be more than 4mA Value: " & mA20Val & "   " & mA4Val & vbCrLf &
                                       "Please correct settings and try again!")
            retVal = False
            Return retVal
        End If
        Return retVal
    End Function

    Private Function ENGtoPFS(ByVal Eng_Value As String) As Double
        ' Index 0 treats the entry as a percentage, so "75" gives 0.75.
        If Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex) = 0 Then
            Return Val(Eng_Value) / 100.0
        Else
            ' Full scale in the entered units: FullScaleFlow "10" with index 3 gives 10 × 60 =
            ' 600, so an entry of "300" returns 0.5.
            Dim CurPFS As Double = Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) *
                                VolFlowUnitFactors(CInt(Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex)))
            Dim ReturnVal As Double
            ' A zero full scale returns 0 instead of dividing by zero, so any entry then passes
            ' the 100 % check.
            If CurPFS = 0 Then
                ReturnVal = 0
            Else
                Dim CurPV As Double = Val(Eng_Value)
                ReturnVal = CurPV / CurPFS
            End If
            Return ReturnVal
        End If
    End Function

    Private Sub ResetValuesButton_Click(sender As System.Object, e As System.EventArgs) Handles ResetValuesButton.Click
        ' Queues the same seven reads as Load.
        UpdateParameters()
    End Sub

    Private Function LimitsChanged() As Boolean
        Dim RetVal As Boolean = False
        ' Any one difference is enough; when nothing differs, the Execute click sends nothing and
        ' shows no message.
        If Val(allGiDevices(MainForm.CurDevInd).AO1PV) <> Me.cmbFlowAlarmPV.SelectedIndex Then RetVal = True
        If Val(txtAlarmHFL.Text) <> Val(allGiDevices(MainForm.CurDevInd).AO1Value4mA) Then RetVal = True      ' There is the mix up in names
        ' Comparing through Val means "5" and "5.0" count as unchanged.
        If Val(txtAlarmLFL.Text) <> Val(allGiDevices(MainForm.CurDevInd).AO1Value20mA) Then RetVal = True
        Return RetVal
    End Function

    Private Sub txtAlarmHFL_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Temperature (index 3) also allows the minus sign (45); every selection allows digits,
        ' backspace (8) and the period (46).
        If cmbFlowAlarmPV.SelectedIndex = 3 Then
            If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then
                KeyAscii = 0
            End If
        Else
            If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
                KeyAscii = 0     '(skip illegal characters)
            End If
        End If
        ' Marking the event handled keeps the character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLFL_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Same filter as the high-limit box, so both boxes accept the same keys.
        If cmbFlowAlarmPV.SelectedIndex = 3 Then
            If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then
                KeyAscii = 0
            End If
        Else
            If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
                KeyAscii = 0     '(skip illegal characters)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmbFlowAlarmPV_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFlowAlarmPV.SelectedIndexChanged
        Dim newUnits As String = "   "
        ' Temperature and Pressure fall through to the blank default, so their labels show no
        ' unit.
        Select Case cmbFlowAlarmPV.SelectedIndex
            Case 0
                newUnits = "   "
            Case 1
                newUnits = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            Case 2
                newUnits = allGiDevices(MainForm.CurDevInd).MassFlowUnits
            Case 3

            Case 4

            Case Else
                newUnits = "   "
        End Select
        ' Both labels always show the same unit.
        lblHFU.Text = newUnits
        lblLFU.Text = newUnits
    End Sub
End Class
