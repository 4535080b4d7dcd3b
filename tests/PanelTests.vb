''' <summary>
''' The settings jobs, each from MeterSettingsDialog on meter 0: the panel's own Load queues its
''' reads, Line.Answer plays the meter's replies, then a changed value and ExececuteMethodButton
''' queue the set commands.
''' </summary>
Public Class PanelTests
    Implements IDisposable

    ''' <summary>Leaves no panel behind for the next test, of this class or another.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the test class after each test. The dialog is dropped, and every
        ' TaskPanelBase subclass with a public panelInstance field has that field set to Nothing.
        ' The null target works only because each panel keeps itself in a shared field.
        Fresh()
        For Each t As Type In GetType(TaskPanelBase).Assembly.GetTypes()
            Dim field As Reflection.FieldInfo = t.GetField("panelInstance")
            If t.IsSubclassOf(GetType(TaskPanelBase)) And field IsNot Nothing Then field.SetValue(Nothing, Nothing)
        Next
    End Sub

    ''' <summary>A fresh dialog; the panel it shows is taken out first, as panels live on.</summary>
    Private Shared Function Fresh() As MeterSettingsDialog
        ' The panel is taken out of Panel2 first, so disposing the old dialog does not dispose a
        ' panel that its shared field still holds. Setting the My.Forms entry to Nothing disposes
        ' the dialog, and reading it back makes a new one.
        Global.TalvaTo.My.MyProject.Forms.MeterSettingsDialog.SplitContainer1.Panel2.Controls.Clear()
        Global.TalvaTo.My.MyProject.Forms.MeterSettingsDialog = Nothing
        Return Global.TalvaTo.My.MyProject.Forms.MeterSettingsDialog
    End Function

    ''' <summary>Opens the dialog afresh, resets the line and selects the node; returns its panel.</summary>
    Private Shared Function Open(Of T As Control)(ByVal node As String, Optional ByVal tp As String = "N") As T
        ' Shown without a modal loop, so the test goes on while the dialog is open. Line.Reset
        ' then empties whatever opening queued and renews the device arrays, which is why TPoption
        ' is set after it.
        Dim d As MeterSettingsDialog = Fresh()
        d.Show()
        Line.Reset()
        ComPorts.allGiDevices(0).TPoption = tp
        ' A fresh panel too, since a panel loads (and reads) only when first shown.
        Dim field As Reflection.FieldInfo = GetType(T).GetField("panelInstance")
        If field IsNot Nothing Then field.SetValue(Nothing, Nothing)
        ' Selecting the node shows its panel in Panel2. When nothing is shown, as for Temperature
        ' Alarm with TPoption N, Open returns Nothing.
        d.TreeView1.SelectedNode = Find(d.TreeView1.Nodes, node)
        If d.SplitContainer1.Panel2.Controls.Count = 0 Then Return Nothing
        Return CType(d.SplitContainer1.Panel2.Controls(0), T)
    End Function

    ''' <summary>
    ''' Searches the node tree depth-first and returns the first node whose text matches exactly, or
    ''' Nothing.
    ''' </summary>
    Private Shared Function Find(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim found As TreeNode = Find(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Answers the queued reads in order, as pairs of command and reply.</summary>
    Private Shared Sub Replies(ParamArray ByVal pairs() As String)
        ' The arguments alternate command and reply. Each pair goes through Line.Answer, which
        ' asserts the queue head, and the final assert proves the panel queued no read beyond
        ' those given.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            Line.Answer(pairs(i), pairs(i + 1))
        Next
        Assert.Empty(Line.Queued())
    End Sub

    ''' <summary>Raises an event only a user's action raises (Click, SelectionChangeCommitted, KeyPress).</summary>
    Private Shared Sub User(ByVal c As Control, ByVal method As String, Optional ByVal e As EventArgs = Nothing)
        ' Looks up the named protected On method on the control's own type and invokes it, with
        ' EventArgs.Empty when no arguments are given. Setting a property in code does not raise
        ' these events.
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' The queue is returned as it stands after the click and is not emptied. It therefore shows
    ''' only this click's commands when every read before it was answered.
    ''' </summary>
    Private Shared Function Apply(ByVal p As TaskPanelBase) As List(Of String)
        p.ExececuteMethodButton.PerformClick()
        Return Line.Queued()
    End Function

    <Fact>
    Public Sub TreeIsRebuiltOnEachOpeningAndShowsEachPanelUnderItsNode()
        Dim d As MeterSettingsDialog = Fresh()
        Dim seen As New List(Of String)
        ' ShowDialog blocks this thread, so a timer running in the dialog's loop reads the tree
        ' and cancels. It records the fourth child of the first node with the child count; equal
        ' results on both openings show the tree is rebuilt, not added to.
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  If Not d.Visible Then Return
                                  tick.Stop()
                                  seen.Add(d.TreeView1.Nodes(0).Nodes(3).Text & d.TreeView1.Nodes(0).Nodes.Count)
                                  d.btnCancel.PerformClick()
                              End Sub
        Line.Reset()
        For i As Integer = 1 To 2
            tick.Start()
            d.ShowDialog()
        Next
        Assert.Equal({"Alarms17", "Alarms17"}, seen)
        ' Open defaults TPoption to N, so here no panel is shown.
        Assert.Null(Open(Of TempAlarmPanel)("Temperature Alarm"))
        Dim shown As New Dictionary(Of String, Type) From {
            {"System Events Register", GetType(AER_Panel)}, {"System Events Log", GetType(SEL_Panel)},
            {"System Events Log Mask", GetType(SEM_Panel)}, {"Analog Output #1", GetType(AOut1Panel)},
            {"Analog Output #2", GetType(AOut2Panel)}, {"Pulse Output", GetType(PulseOutput)},
            {"Flow Totalizer #2", GetType(Total2Panel)}, {"Calibration Parameters", GetType(CalibrationPanel)},
            {"Flowing Fluid", GetType(FF_Panel)}, {"Natural Gas Data", GetType(NG_Panel)},
            {"Other Gas Data", GetType(OtherGasPanel)}, {"FFT DSP Parameters", GetType(FFT_DSP_Panel)},
            {"Signal Conditioner", GetType(PWM_DSP_Panel)}, {"LCD Settings", GetType(LCD_Panel)}}
        ' Open(Of Control) leaves each panel's shared instance as it is, so the check is only that
        ' each node shows a panel of its own type.
        For Each kv In shown
            Assert.IsType(kv.Value, Open(Of Control)(kv.Key))
        Next
    End Sub

    <Fact>
    Public Sub GeneralInfoShowsTheMeterIdentity()
        Dim p As CopyFilePanel = Open(Of CopyFilePanel)("General Info")
        ' The General Info panel shows no execute button, only read values.
        Assert.False(p.ExececuteMethodButton.Visible)
        Replies("mr,1", "SN-0012345", "mr,2", "TV-100-G", "mi", "DI:100.0,F,W,O,1.0,5", "g,s", "GS2 Air")
        Assert.Equal("SN-0012345", p.lblSerialNumber.Text)
        Assert.Equal("TV-100-G", p.lblModelNumber.Text)
        Assert.Equal("100.0", p.lblMeterFullScale.Text)
        Assert.Equal("F", p.lblDeviceFunction.Text)
        ' The gas reply GS2 is shown as GT:03, one higher, as the gas table panel also shows it.
        Assert.Equal("GT:03 Air", p.lblFlowingFluid.Text)
    End Sub

    <Fact>
    Public Sub UnitsAndKFactorAreSetAndReadBack()
        Dim p As FindDirectoriesPanel = Open(Of FindDirectoriesPanel)("Measuring Units & K-Factors")
        ' KI with [03]Ammonia gives mode Internal and the name after the bracketed number. With
        ' nothing changed, Apply queues nothing.
        Replies("u,s", "UL/min", "mr,20", "3", "mr,22", "1.0", "mr,23", "60", "mr,24", "N", "k,s", "KI,[03]Ammonia")
        Assert.Equal("L/min", p.cmbVolUnits.SelectedItem)
        Assert.Equal("Internal", p.cmbKFMode.SelectedItem)
        Assert.Equal("Ammonia", p.lblKFIIName.Text)
        Assert.Empty(Apply(p))
        p.cmbVolUnits.SelectedItem = "UD"
        p.txtUDUfactor.Text = "2.5"
        p.cmbTimeBase.SelectedItem = "Hour"
        p.chbUseDensity.Checked = True
        p.cmbKFMode.SelectedItem = "User Defined"
        p.txtUDKfactor.Text = "1.25"
        ' Only the changed settings are sent: UD with factor 2.5, Hour as H and density as Y, then
        ' the user K-factor 1.25 with mode U.
        Assert.Equal({"u,UD,2.5,H,Y", "k,U,1.25"}, Apply(p))
        Replies("u,UD,2.5,H,Y", "UUD,2.5,H,Y", "k,U,1.25", "KU,1.25")
        ' Once read back, the echoes become the panel's values, so nothing differs and Apply is
        ' empty again.
        Assert.Empty(Apply(p))
    End Sub

    <Fact>
    Public Sub GasTableIsChosen()
        Dim p As GasTablePanel = Open(Of GasTablePanel)("Current Gas Table")
        Replies("g,s", "GS2 Air", "mr,104", "1.293", "mr,105", "Nitrogen", "mr,108", "01/01/2024", "mr,109", "01/01/2025")
        ' GS2 shows as 3 in the box. Choosing 5 sends g,4, one less, and the echo GS4 Methane
        ' names the new table.
        Assert.Equal(3D, p.NumericUpDown1.Value)
        Assert.Equal("1.293", p.lbGasStdDensity.Text)
        Assert.Equal("01/01/2025", p.lbDateCalibrationDue.Text)
        p.NumericUpDown1.Value = 5
        Assert.Equal({"g,4"}, Apply(p))
        Replies("g,4", "GS4 Methane")
        Assert.Equal("Methane", p.lbGasTableName.Text)
    End Sub

    <Fact>
    Public Sub FlowAlarmIsSet()
        Dim p As FlowAlarmPanel = Open(Of FlowAlarmPanel)("Flow Alarm")
        ' In AS:S,10,80 the low limit comes before the high one. Changing only the high limit and
        ' choosing RadioButton1 sends a,h,90 and then a,E.
        Replies("a,s", "AS:S,10,80", "a,r", "N")
        Assert.Equal("80", p.txtAlarmHFL.Text)
        Assert.Equal("10", p.txtAlarmLFL.Text)
        p.txtAlarmHFL.Text = "90"
        p.RadioButton1.Checked = True
        Assert.Equal({"a,h,90", "a,E"}, Apply(p))
    End Sub

    <Fact>
    Public Sub TemperatureAndPressureAlarmsAreSet()
        Dim t As TempAlarmPanel = Open(Of TempAlarmPanel)("Temperature Alarm", "Y")
        ' With TPoption Y the alarm node shows a panel. Only the high temperature limit changed,
        ' so only ta,h,45 goes out.
        Replies("ta,s", "TAS:R,10,40", "ta,r", "N")
        t.txtAlarmHTL.Text = "45"
        Assert.Equal({"ta,h,45"}, Apply(t))
        Dim p As PresAlarmPanel = Open(Of PresAlarmPanel)("Pressure Alarm", "Y")
        Replies("pa,s", "PAS:R,20,90", "pa,r", "N")
        Assert.Equal("90", p.txtAlarmHPL.Text)
        ' The number checked goes out, not a second point typed after it.
        p.txtAlarmLPL.Text = "30.5.1"
        Assert.Equal({"pa,l,30.5"}, Apply(p))
    End Sub

    <Fact>
    Public Sub Totalizer1IsSetAndReset()
        Dim p As Total1Panel = Open(Of Total1Panel)("Flow Totalizer")
        Replies("u,s", "UL/min", "t,r", "12.5", "t,s", "TS:S,5.0,1000")
        Assert.Equal("12.5", p.lblToalReading.Text)
        ' RadioButton1 and a new limit queue three commands: the start flow 5.0 read from
        ' TS:S,5.0,1000, the limit 2000, and E.
        p.RadioButton1.Checked = True
        p.txtAlarmLFL.Text = "2000"
        ' The start flow goes with a decimal point whatever the regional settings.
        Line.WithDecimalComma(Sub() Assert.Equal({"t,f,5.0", "t,l,2000", "t,E"}, Apply(p)))
        ' The applied commands are left unanswered, so the queue is emptied before the reset. The
        ' confirmation is answered Yes and t,z is queued, and the echo TZ shows 0.0.
        Line.Reset()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            p.Button1.PerformClick()
        End Using
        Replies("t,z", "TZ")
        Assert.Equal("0.0", p.lblToalReading.Text)
    End Sub

    <Fact>
    Public Sub RelaysAreAssigned()
        Dim p As OptOutPanel = Open(Of OptOutPanel)("Relays Assignment")
        ' R:0,3 gives the two outputs' indexes in order. With output 1 changed to 1, the command
        ' carries both: r,1,3.
        Replies("r,s", "R:0,3")
        Assert.Equal(3, p.cmbOutput2.SelectedIndex)
        p.cmbOutput1.SelectedIndex = 1
        Assert.Equal({"r,1,3"}, Apply(p))
    End Sub

    <Fact>
    Public Sub FlowConditionsAreSetAndMaintenanceTimerReset()
        Dim p As FUC_Panel = Open(Of FUC_Panel)("General Settings", "Y")
        ' FC STD checks RadioButton1. Choosing ACT and checking CheckBox1 queue fc,s,ACT and d,E.
        Replies("fc,s", "FC STD", "d", "D:0,L:1,D", "c,r", "120.5")
        Assert.True(p.RadioButton1.Checked)
        Assert.Equal("120.5", p.lblMaintTimer.Text)
        p.RadioButton2.Checked = True
        p.CheckBox1.Checked = True
        Assert.Equal({"fc,s,ACT", "d,E"}, Apply(p))
        Replies("fc,s,ACT", "FC ACT", "d,E", "D:E")
        ' The maintenance timer reset is confirmed Yes and queues c,c, and its echo shows 0.0. The
        ' echoed settings leave Apply empty afterwards.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            p.Button1.PerformClick()
        End Using
        Replies("c,c", "CC")
        Assert.Equal("0.0", p.lblMaintTimer.Text)
        Assert.Empty(Apply(p))
    End Sub

    <Fact>
    Public Sub EventsRegisterIsReadAndLogBrowsedAndCleared()
        Dim r As AER_Panel = Open(Of AER_Panel)("System Events Register")
        Replies("d", "D:5,L:1,D")
        ' The register value 5 in D:5,L:1,D is 101 in binary, so bits 0 and 2 show X and bit 1
        ' shows O.
        Assert.Equal({"X", "O", "X"}, {r.Ulabels(0).Text, r.Ulabels(1).Text, r.Ulabels(2).Text})
        Dim p As SEL_Panel = Open(Of SEL_Panel)("System Events Log")
        ' The log panel's first read, sl,l, is answered alone. SLS:3,1 then leads to a read of
        ' record 2, whose code 5 after E:1: is shown with ComPorts.EventCodeDesc(5).
        Line.Answer("sl,l", "SLL:E")
        Replies("sl,s", "SLS:3,1", "sl,r,2", "01/02/24 10:20:30 E:1:5")
        Assert.Equal(ComPorts.EventCodeDesc(5), p.lblEventDesc.Text)
        ' Button3 reads record 3, and the meter's EMPTY is shown as it is.
        p.Button3.PerformClick()
        Replies("sl,r,3", "EMPTY")
        Assert.Equal("EMPTY", p.lblEventDesc.Text)
        ' Clearing the log is confirmed Yes and queues sl,c alone.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            p.cmbClearLog.PerformClick()
        End Using
        Assert.Equal({"sl,c"}, Line.Queued())
    End Sub

    <Fact>
    Public Sub LoggedEventsAreChosen()
        Dim p As SEM_Panel = Open(Of SEM_Panel)("System Events Log Mask")
        Replies("sl,m", "SLM:5")
        ' SLM:5 checks masks 0 and 2. Clicking mask 1 as a user would gives 1+2+4, sent as sl,m,7.
        Assert.True(p.chkMask(0).Checked And p.chkMask(2).Checked And Not p.chkMask(1).Checked)
        Assert.Empty(Apply(p))
        User(p.chkMask(1), "OnClick")
        Assert.Equal({"sl,m,7"}, Apply(p))
    End Sub

    <Fact>
    Public Sub AnalogOutputsAreSet()
        Dim p1 As AOut1Panel = Open(Of AOut1Panel)("Analog Output #1")
        ' In AO1S:3,10,40 the first field selects source index 3. The box named txtAlarmLFL holds
        ' the third field, so 50 there sends ao,1,3,10,50.
        Replies("u,v", "UL/min", "u,m", "UL/min", "u,t", "UL/min", "u,p", "UL/min", "mr,135", "0", "mr,54", "0", "ao,1,s", "AO1S:3,10,40")
        Assert.Equal(3, p1.cmbFlowAlarmPV.SelectedIndex)
        p1.txtAlarmLFL.Text = "50"
        Assert.Equal({"ao,1,3,10,50"}, Apply(p1))
        Dim p2 As AOut2Panel = Open(Of AOut2Panel)("Analog Output #2")
        Replies("u,v", "UL/min", "u,m", "UL/min", "u,t", "UL/min", "u,p", "UL/min", "mr,135", "0", "mr,54", "0", "ao,2,s", "AO2S:4,0,100")
        ' On output 2, txtAlarmHFL holds the second field: 10 there turns AO2S:4,0,100 into
        ' ao,2,4,10,100.
        p2.txtAlarmHFL.Text = "10"
        Assert.Equal({"ao,2,4,10,100"}, Apply(p2))
        ' Volumetric flow goes as fractions of full scale (here in %), with a decimal point
        ' whatever the regional settings.
        Line.Reset()
        ' With source index 1, 20 in txtAlarmHFL and 50 in txtAlarmLFL go out as 0.2 and 0.5, in
        ' the same field order as above.
        p2.cmbFlowAlarmPV.SelectedIndex = 1
        p2.txtAlarmHFL.Text = "20"
        p2.txtAlarmLFL.Text = "50"
        Line.WithDecimalComma(Sub() Assert.Equal({"ao,2,1,0.2,0.5"}, Apply(p2)))
    End Sub

    <Fact>
    Public Sub PulseOutputAndTotalizer2AreSet()
        Dim p As PulseOutput = Open(Of PulseOutput)("Pulse Output")
        ' PS:E,1.0,100,5 puts its third field, 100, in txtAlarmLFL, and 200 there sends p,t,200.
        Replies("u", "UL/min", "p,s", "PS:E,1.0,100,5", "p,q", "PQ:0")
        Assert.Equal("100", p.txtAlarmLFL.Text)
        p.txtAlarmLFL.Text = "200"
        Assert.Equal({"p,t,200"}, Apply(p))
        Dim t As Total2Panel = Open(Of Total2Panel)("Flow Totalizer #2")
        ' The delay box takes 10, the fifth field of TS:E,5.0,1000,0,10,20,0,N, and 30 there sends
        ' t,2,p,30.
        Replies("u", "UL/min", "t,2,r", "123.4", "t,2,s", "TS:E,5.0,1000,0,10,20,0,N")
        Assert.Equal("10", t.txtPODelay.Text)
        t.txtPODelay.Text = "30"
        Assert.Equal({"t,2,p,30"}, Apply(t))
    End Sub

    <Fact>
    Public Sub CalibrationParametersAreSet()
        Dim p As CalibrationPanel = Open(Of CalibrationPanel)("Calibration Parameters")
        ' CL:1.0 fills the low-flow cutoff box, and only the changed value 2.0 goes out, as
        ' c,l,2.0.
        Replies("c,p", "CP:5", "c,f", "CF:100", "d", "D:0,L:1,D", "c,t", "CT:12", "c,l", "CL:1.0")
        Assert.Equal("1.0", p.txtLowFlowCO.Text)
        p.txtLowFlowCO.Text = "2.0"
        Assert.Equal({"c,l,2.0"}, Apply(p))
    End Sub

    <Fact>
    Public Sub FlowingFluidAndGasDataAreSet()
        Dim f As FF_Panel = Open(Of FF_Panel)("Flowing Fluid")
        Replies("ff", "FF:1,2", "fd", "FD:1.2")
        ' These two are sent without Apply: committing index 1 queues ff,0,1, and Enter in
        ' txtFDatSTD queues fd,1.5.
        f.ComboBox1.SelectedIndex = 1
        User(f.ComboBox1, "OnSelectionChangeCommitted")
        f.txtFDatSTD.Text = "1.5"
        User(f.txtFDatSTD, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal({"ff,0,1", "fd,1.5"}, Line.Queued())
        Dim n As NG_Panel = Open(Of NG_Panel)("Natural Gas Data")
        Replies("ng,m", "NGM:0", "ng,d", "NGD:0.8", "ng,g", "NGG:0.6", "ng,f", "NGF:85,15", "ng,r", "NGR:90,10")
        Assert.Equal("15", n.TextBox4.Text)
        ' Modified is set by hand, since setting Text in code leaves it false. With it set, the
        ' new value 0.65 goes out after the mode change ng,m,1 from RadioButton2.
        n.TextBox2.Text = "0.65"
        n.TextBox2.Modified = True
        User(n.RadioButton2, "OnClick")
        Assert.Equal({"ng,m,1", "ng,g,0.65"}, Apply(n))
        Dim o As OtherGasPanel = Open(Of OtherGasPanel)("Other Gas Data")
        Replies("og,m", "OGM:1", "og,g", "OGG:1.1", "og,r", "OGR:0.07", "og,c", "OGC:16,28", "og,z", "OGZ:29", "og,w", "OGW:20")
        ' OGM:1 checks RadioButton2. Going back to RadioButton1 sends og,m,0, and 30 in TextBox4
        ' replaces the second value of OGC:16,28, giving og,c,16,30.
        Assert.True(o.RadioButton2.Checked)
        o.RadioButton1.Checked = True
        o.TextBox4.Text = "30"
        o.TextBox4.Modified = True
        Assert.Equal({"og,m,0", "og,c,16,30"}, Apply(o))
    End Sub

    <Fact>
    Public Sub SignalSettingsAreSet()
        Dim f As FFT_DSP_Panel = Open(Of FFT_DSP_Panel)("FFT DSP Parameters")
        ' FTN:50 sets numFFT_MNT, and only the change to 60 is sent.
        Replies("ft,m", "FTM:E", "ft,t", "FTT:100", "ft,s", "FTS:2", "ft,d", "FTD:D", "ft,n", "FTN:50", "ft,a", "FTA:A,2000")
        Assert.Equal(50D, f.numFFT_MNT.Value)
        f.numFFT_MNT.Value = 60
        Assert.Equal({"ft,n,60"}, Apply(f))
        Dim p As PWM_DSP_Panel = Open(Of PWM_DSP_Panel)("Signal Conditioner")
        ' SCD:100 sets the flow damping, and only the change to 200 is sent.
        Replies("sc,m", "SCM:F", "sc,d", "SCD:100", "sc,f", "SCF:8,50,2", "sc,l", "SCL:E")
        Assert.Equal(100D, p.numFlowDamp.Value)
        p.numFlowDamp.Value = 200
        Assert.Equal({"sc,d,200"}, Apply(p))
    End Sub

    <Fact>
    Public Sub LcdIsSet()
        Dim p As LCD_Panel = Open(Of LCD_Panel)("LCD Settings")
        ' mr,28 answered 5, binary 101, checks mask 2 and not mask 1. Contrast 60 and a click on
        ' mask 1 send l,c,60 and l,s,7.
        Replies("l,m", "LM:S", "l,t", "LT:10", "l,c", "LC:50", "l,b", "LB:80", "mr,28", "5")
        Assert.Equal(50D, p.NumLCDContrast.Value)
        Assert.True(p.chkMask(2).Checked And Not p.chkMask(1).Checked)
        Assert.Empty(Apply(p))
        p.NumLCDContrast.Value = 60
        User(p.chkMask(1), "OnClick")
        Assert.Equal({"l,c,60", "l,s,7"}, Apply(p))
    End Sub

    ''' <summary>A checked mistake shows its message and queues nothing.</summary>
    <Fact>
    Public Sub CheckedMistakesShowTheirMessageAndSendNothing()
        ' One MessageBoxes instance answers every box from the four panels with OK and keeps their
        ' texts in the order they appear. After each Open the line is reset, dropping the panel's
        ' unanswered reads, so an empty queue after Apply means the check stopped the change.
        Using boxes As New MessageBoxes()
            Dim a As FlowAlarmPanel = Open(Of FlowAlarmPanel)("Flow Alarm")
            Line.Reset()
            a.txtAlarmHFL.Text = "10"
            ' A high limit of 10 below a low limit of 20 is refused.
            a.txtAlarmLFL.Text = "20"
            Assert.Empty(Apply(a))
            Dim k As FindDirectoriesPanel = Open(Of FindDirectoriesPanel)("Measuring Units & K-Factors")
            Line.Reset()
            k.cmbKFMode.SelectedItem = "User Defined"
            ' A user-defined K-factor of 0 is refused.
            k.txtUDKfactor.Text = "0"
            Assert.Empty(Apply(k))
            Dim o As OtherGasPanel = Open(Of OtherGasPanel)("Other Gas Data")
            Line.Reset()
            ' An empty gas value marked as modified is refused.
            o.TextBox1.Text = ""
            o.TextBox1.Modified = True
            Assert.Empty(Apply(o))
            Dim t As TempAlarmPanel = Open(Of TempAlarmPanel)("Temperature Alarm", "Y")
            Line.Reset()
            ' 60 as the high temperature limit is refused, with the message on limits over 50.
            t.txtAlarmHTL.Text = "60"
            Assert.Empty(Apply(t))
            Assert.Equal(4, boxes.Texts.Count)
            Assert.StartsWith("Value of the High Alarm Limit has to be more", boxes.Texts(0))
            Assert.StartsWith("User Defined K-Factor has to be more than 0", boxes.Texts(1))
            Assert.StartsWith("Gas Data Value can not be empty", boxes.Texts(2))
            Assert.StartsWith("Temperature Alarm Limits Values more than 50", boxes.Texts(3))
        End Using
    End Sub

End Class
