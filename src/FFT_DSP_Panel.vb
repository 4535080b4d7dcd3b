''' <summary>
''' A singleton panel that reads and writes the FFT DSP settings of the current device
''' (MainForm.CurDevInd) by queuing text commands that start with "ft". On load it fills the combo
''' boxes and queues six query commands, and the Reset button repeats those same queries. Execute
''' compares each control with the value cached in allGiDevices for that device, and queues a set
''' command only where the two differ. It then sizes MainForm's progress bar to the number of
''' commands it queued. SetUpCompleted becomes True only after the load handler has queued the
''' initial queries.
''' </summary>
Public Class FFT_DSP_Panel
    Inherits TaskPanelBase

    Public Shared panelInstance As FFT_DSP_Panel
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Creates the shared instance on the first call and returns that same instance on every later
    ''' call.
    ''' </summary>
    Public Shared Function GetInstance() As FFT_DSP_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FFT_DSP_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FFT_DSP_Panel_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        GroupBox2.Text = "FFT DSP Parameters"
        ' Items are added only when a combo box is empty, so loading the panel again does not
        ' duplicate entries or reset the selections.
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        If (ComboBox1.Items.Count = 0) Then
            ComboBox1.Items.AddRange(New Object() {"Automatic", "8000 samples/sec", "4000 samples/sec", "2000 samples/sec", "1000 samples/sec", "500 samples/sec"})
            ComboBox1.SelectedItem = "Automatic"
        End If
        If (ComboBox2.Items.Count = 0) Then
            ComboBox2.Items.AddRange(New Object() {"Automatic", "Manual"})
            ComboBox2.SelectedItem = "Automatic"
        End If

    End Sub


    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Command counting follows a fixed order: attenuator, sample rate, trigger level, noise
    ''' threshold, damping, then mode.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim cmndSubIndex As String
        Dim cmndAction As String
        Dim commandCount As Integer = 0
        ' Target level and attenuator mode travel together in one "ft,a" command when either one
        ' changes. The range check runs only after a change is found.
        If (Attenuator_Values_Changed(CInt(numFFT_TL.Value))) Then
            If (CheckLimits(CInt(numFFT_TL.Value))) Then
                ' Index 0 is "Automatic". For example, a target of 100 with Manual selected sends
                ' "ft,a,M,100".
                If ComboBox2.SelectedIndex = 0 Then
                    cmndSubIndex = "A"
                Else
                    cmndSubIndex = "M"
                End If
                cmndAction = CStr(numFFT_TL.Value)
                commandCount = commandCount + 1
                SendComandToTxQueue("ft,a," & cmndSubIndex & "," & cmndAction)
            End If
        End If


        ' The sample rate is compared and sent as the list index. Choosing "2000 samples/sec"
        ' (index 3) sends "ft,s,3", and "Automatic" sends "ft,s,0".
        If (Not CStr(ComboBox1.SelectedIndex) = allGiDevices(MainForm.CurDevInd).FFT_SampleRate) Then
            cmndSubIndex = CStr(ComboBox1.SelectedIndex)
            SendComandToTxQueue("ft,s," & cmndSubIndex)
            commandCount = commandCount + 1
        End If


        ' Val turns the cached text into a number, so "5" and "5.0" count as equal and send
        ' nothing.
        If (Not CDbl(numFFTtrigLevel.Value) = Val(allGiDevices(MainForm.CurDevInd).FFT_TriggerLevel)) Then
            cmndSubIndex = CStr(numFFTtrigLevel.Value)
            SendComandToTxQueue("ft,t," & cmndSubIndex)
            commandCount = commandCount + 1
        End If


        If (Not CDbl(numFFT_MNT.Value) = Val(allGiDevices(MainForm.CurDevInd).FFT_NoizeThresh)) Then
            cmndSubIndex = CStr(numFFT_MNT.Value)
            SendComandToTxQueue("ft,n," & cmndSubIndex)
            commandCount = commandCount + 1
        End If


        ' RadioButton4 checked means damping is enabled ("E"). Otherwise "D" is compared with the
        ' cached mode.
        If (RadioButton4.Checked = True) Then
            cmndAction = "E"
        Else
            cmndAction = "D"
        End If
        If (Not allGiDevices(MainForm.CurDevInd).FFT_DampingMode = cmndAction) Then
            SendComandToTxQueue("ft,d," & cmndAction)
            commandCount = commandCount + 1
        End If


        If (RadioButton1.Checked = True) Then
            cmndSubIndex = "E"
        Else
            cmndSubIndex = "D"
        End If
        If (Not allGiDevices(MainForm.CurDevInd).FFT_Mode = cmndSubIndex) Then
            SendComandToTxQueue("ft,m," & cmndSubIndex)
            commandCount = commandCount + 1
        End If


        ' When nothing changed, the progress bar is left untouched. Otherwise three changes give a
        ' bar running from 1 to 3.
        If (commandCount > 0) Then
            With MainForm.ProgressBar1
                .Visible = True
                .Minimum = 1
                .Maximum = commandCount
                .Value = 1
                .Step = 1
            End With
        End If
    End Sub

    Private Sub UpdateParameters()
        With MainForm.ProgressBar1
            .Visible = True
            .Minimum = 1
            ' The maximum of 6 matches the six query commands queued below.
            .Maximum = 6
            .Value = 1
            .Step = 1
        End With

        SendComandToTxQueue("ft,m")
        SendComandToTxQueue("ft,t")
        SendComandToTxQueue("ft,s")
        SendComandToTxQueue("ft,d")
        SendComandToTxQueue("ft,n")
        SendComandToTxQueue("ft,a")
    End Sub

    Private Function CheckLimits(ByVal TargetLevel As Integer) As Boolean
        Dim withinLimits As Boolean = True
        ' Values outside 0 to 4095 show a message and return False, so no "ft,a" command is
        ' queued.
        If ((TargetLevel < 0) Or (TargetLevel > 4095)) Then
            MessageBox.Show("FFT Attenuator Target Level Value is out of the range [0-4095: " & CStr(TargetLevel) & vbCrLf & "Please correct settings and try again!")
            withinLimits = False
        End If
        Return withinLimits
    End Function

    Private Function Attenuator_Values_Changed(ByVal TargetLevel As Integer) As Boolean
        Dim SelAttMode As String
        Attenuator_Values_Changed = False
        ' Returns True at the first difference, checking target level before mode. If neither
        ' differs, the initial False is returned.
        If Not CDbl(numFFT_TL.Value) = Val(allGiDevices(MainForm.CurDevInd).FFT_TargetLevel) Then
            Attenuator_Values_Changed = True
            Exit Function
        End If
        If ComboBox2.SelectedIndex = 0 Then
            SelAttMode = "A"
        Else
            SelAttMode = "M"
        End If
        If Not SelAttMode = allGiDevices(MainForm.CurDevInd).FFT_AttMode Then
            Attenuator_Values_Changed = True
            Exit Function
        End If
    End Function

End Class
