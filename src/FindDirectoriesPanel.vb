''' <summary>
''' Singleton panel for the current meter's volumetric flow unit and its K-factor mode. The unit can
''' be user-defined, with its own factor, time base and density use. The K-factor mode is disabled,
''' an internal gas chosen by index, or a user-defined value. Load fills the combo boxes once and
''' queues the reads whose replies fill the controls. The Execute button validates with CheckLimits,
''' compares each setting with the fields of allGiDevices for MainForm.CurDevInd, and queues u and k
''' commands only for what changed. The shared KF_II_Name bounds the index up-down and names the
''' chosen gas.
''' </summary>
Public Class FindDirectoriesPanel

    Public Shared panelInstance As FindDirectoriesPanel

    ''' <summary>
    ''' Names of the internal K-factors, indexed by the index the meter reports (k,s and mr,20).
    ''' Index 0 is not a K-factor.
    ''' </summary>
    Friend Shared KF_II_Name() As String =
        {"",
         "Acetylene", "Air", "Ammonia", "Argon", "Arsine",
         "Boron Trichloride", "Bromine", "Butane", "Carbon Dioxide", "Carbon Monoxide",
         "Chlorine", "Ethane", "Ethylene", "Helium", "Hydrogen",
         "Hydrogen Chloride", "Hydrogen Sulfide", "Krypton", "Methane", "Neon",
         "Nitric Oxide", "Nitrogen", "Nitrous Oxide", "Oxygen", "Propane",
         "Silane", "Sulfur Dioxide", "Sulfur Hexafluoride", "Xenon"}

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Created once on the first call; later calls return the same instance, which is why
    ''' InitializeUserControls guards against refilling the lists.
    ''' </summary>
    Public Shared Function GetInstance() As FindDirectoriesPanel
        If panelInstance Is Nothing Then
            panelInstance = New FindDirectoriesPanel
        End If
        Return panelInstance
    End Function

    Private Sub FindDirectoriesPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Measuring Units && K-Factors"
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
        ' The parsers select these items by their text, so the spelling must stay as it is. The
        ' guards keep a repeated Load on the shared instance from duplicating items.
        If cmbVolUnits.Items.Count = 0 Then
            cmbVolUnits.Items.AddRange(New Object() {"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"})
        End If
        If cmbTimeBase.Items.Count = 0 Then
            cmbTimeBase.Items.AddRange(New Object() {"Second", "Minute", "Hour"})
            cmbTimeBase.SelectedItem = "Minute"
        End If
        If cmbKFMode.Items.Count = 0 Then
            cmbKFMode.Items.AddRange(New Object() {"Disabled", "Internal", "User Defined"})
            cmbKFMode.SelectedItem = "Disabled"
        End If
        ' KF_II_Name holds 30 entries, the empty slot 0 and 29 names, so the up-down tops out at
        ' 29 and KF_II_Name(Value) stays in range.
        numInternalIndex.Maximum = KF_II_Name.Length - 1
    End Sub

    ''' <summary>
    ''' The K-factor mode comes from k,s; mr,21 (the same mode) is not read, as its reply would land
    ''' in txtUDKfactor.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Six reads are queued below, one fewer than Maximum, so from Value 1 six steps fill the
        ' bar.
        MainForm.ProgressBar1.Maximum = 7
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("u,s")
        SendComandToTxQueue("mr,20")
        SendComandToTxQueue("mr,22")
        SendComandToTxQueue("mr,23")
        SendComandToTxQueue("mr,24")
        SendComandToTxQueue("k,s")
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim strUnit As String
        Dim strTimeBase As String
        Dim strDensity As String

        ' Nothing is sent when any check fails, not even the settings that passed.
        If Not CheckLimits() Then Exit Sub

        ' With no unit selected the unit part is skipped and only the K-factor mode is considered.
        If cmbVolUnits.SelectedIndex >= 0 Then
            strUnit = cmbVolUnits.SelectedItem.ToString
            If strUnit = "UD" Then
                ' The user defined unit carries its K-factor, time base (S, M or H) and use of
                ' density, as the main window sends it.
                strTimeBase = Microsoft.VisualBasic.Left(cmbTimeBase.SelectedItem.ToString, 1)
                If chbUseDensity.Checked Then
                    strDensity = "Y"
                Else
                    strDensity = "N"
                End If
                ' The UD command is sent when any of the four stored parts differs; e.g. factor
                ' 1.5, Hour and density checked queue u,UD,1.5,H,Y. The factors are compared as
                ' numbers through Val, so 1.50 against a stored 1.5 counts as unchanged.
                If allGiDevices(MainForm.CurDevInd).VolFlowUnits <> strUnit Or
                   Val(txtUDUfactor.Text) <> Val(allGiDevices(MainForm.CurDevInd).UDUnitKfactor) Or
                   allGiDevices(MainForm.CurDevInd).UDUnitTimeBase <> strTimeBase Or
                   allGiDevices(MainForm.CurDevInd).UDUnitUseDensity <> strDensity Then
                    SendComandToTxQueue("u,UD," & txtUDUfactor.Text & "," & strTimeBase & "," & strDensity)
                End If
            ElseIf allGiDevices(MainForm.CurDevInd).VolFlowUnits <> strUnit Then
                SendComandToTxQueue("u," & strUnit)
            End If
        End If

        ' SelectedIndex follows the item order Disabled, Internal, User Defined; -1 (nothing
        ' selected) matches no case and sends nothing.
        Select Case cmbKFMode.SelectedIndex
            Case 0
                If allGiDevices(MainForm.CurDevInd).KfactorMode <> "D" Then
                    SendComandToTxQueue("k,D")
                End If
            Case 1
                If allGiDevices(MainForm.CurDevInd).KfactorMode <> "I" Or
                   numInternalIndex.Value <> Val(allGiDevices(MainForm.CurDevInd).KFInternalIndex) Then
                    SendComandToTxQueue("k,I," & CStr(numInternalIndex.Value))
                End If
            Case 2
                If allGiDevices(MainForm.CurDevInd).KfactorMode <> "U" Or
                   Val(txtUDKfactor.Text) <> Val(allGiDevices(MainForm.CurDevInd).KFUserDefindVal) Then
                    SendComandToTxQueue("k,U," & txtUDKfactor.Text)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only the values the chosen unit and K-factor mode use are checked.
    ''' </summary>
    Private Function CheckLimits() As Boolean
        ' The unit factor is checked only when UD is selected; Val of an empty or non-numeric box
        ' is 0, which fails.
        If cmbVolUnits.SelectedItem = "UD" And Val(txtUDUfactor.Text) <= 0 Then
            MessageBox.Show("User Defined Unit K-Factor has to be more than 0: " & txtUDUfactor.Text & vbCrLf &
                            "Please correct settings and try again!")
            Return False
        End If
        If cmbKFMode.SelectedIndex = 1 And numInternalIndex.Value < 1 Then
            ' With 29 names the message reads [1-29]; the up-down's Maximum already stops higher
            ' values, so only values below 1 are caught here.
            MessageBox.Show("Internal K-Factor Index has to be in the range [1-" & CStr(numInternalIndex.Maximum) & "]" & vbCrLf &
                            "Please correct settings and try again!")
            Return False
        End If
        If cmbKFMode.SelectedIndex = 2 And Val(txtUDKfactor.Text) <= 0 Then
            MessageBox.Show("User Defined K-Factor has to be more than 0: " & txtUDKfactor.Text & vbCrLf &
                            "Please correct settings and try again!")
            Return False
        End If
        Return True
    End Function

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub numInternalIndex_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numInternalIndex.ValueChanged
        ' Shows the name of the index chosen, as the k,s reply does.
        If numInternalIndex.Value > 0 Then
            ' Value is between 1 and Maximum here, so the index always lands on a name.
            lblKFIIName.Text = KF_II_Name(CInt(numInternalIndex.Value))
        Else
            lblKFIIName.Text = ""
        End If
    End Sub

    Private Sub txtUDUfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDUfactor.KeyPress, txtUDKfactor.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and '.' (46) get through.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        ' Setting Handled drops the character before it reaches the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
