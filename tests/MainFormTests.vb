''' <summary>
''' The main window's jobs through its menu handlers, timer ticks and the serial loop's receive path,
''' as the program joins them with ComPorts; then the reply cutting and the receive time-out.
''' </summary>
Public Class MainFormTests

    ' Meter 0 at Line.Address, no run on, no timer left running from another test.
    Private Function Fresh(Optional ByVal rs232 As Boolean = False) As MainForm
        ' The default MainForm instance lives on from test to test, so every test starts here.
        ' Line.Reset empties the transmit queue, renews the device arrays and selects meter 0. The
        ' timers and run flags below are then cleared, so nothing queued or pending from an
        ' earlier test reaches this one.
        Dim f As MainForm = Line.MainForm()
        Line.Reset(rs232)
        ' The tests drive each tick by calling its handler. A timer still enabled from another
        ' test would also tick by itself whenever messages are pumped, as the dialog tests here
        ' pump them.
        f.tmrPIRead.Stop()
        f.tmrAllPIRead.Stop()
        f.tmrSincAll.Stop()
        f.tmrRxTimeOut.Stop()
        ' These run and request flags are the state the menu handlers and ticks keep between
        ' steps, and several tests assert on them, so they all start false.
        f.RunPIupdateActive = False
        f.RunAllPIupdateActive = False
        f.SyncAllActive = False
        f.SyncCurrentActive = False
        f.MixtureActive = False
        f.AllPI_TM1_Request = False
        f.AllPI_TM2_Request = False
        f.AllPI_Alm_Request = False
        f.AllPISPRequest = False
        Return f
    End Function

    ' What a meter without T/P answers to the synchronising queries.
    Private Sub AnswerSync(ByVal serial As String)
        ' Each Line.Answer first asserts the head of the queue. This therefore also checks the
        ' order in which Read Live and the all-meter sync queue their eleven queries.
        Line.Answer("mr,1", serial)
        Line.Answer("mr,2", "TV-100")
        Line.Answer("mi", "DI:100,F,N,O,1.0,5")
        Line.Answer("g,s", "GS0 Air")
        Line.Answer("u,s", "UL/min")
        Line.Answer("fc,s", "Error#3")
        Line.Answer("tr", "Error#3")
        Line.Answer("a,s", "AS:R,10,90")
        Line.Answer("ta,s", "Error#3")
        Line.Answer("pa,s", "Error#3")
        Line.Answer("t,s", "TS:R,10,500")
    End Sub

    ''' <summary>
    ''' Leaves meter 0 synchronised with tmrPIRead enabled. Callers then run the live reads by
    ''' calling tmrPIRead_Tick themselves and answering what it queues.
    ''' </summary>
    Private Function ReadLive() As MainForm
        Dim f As MainForm = Fresh()
        f.ReadLiveToolStripMenuItem.PerformClick()
        AnswerSync("SN0012345")
        Return f
    End Function

    ' Two bus meters, 01 and 02, in the all-meter grid, read live unless only synchronised.
    Private Function ReadAll(Optional ByVal live As Boolean = True) As MainForm
        ' The first tick starts on meter 01. The second, once 01 is answered, moves to 02, as the
        ' assert checks. The third tick after 02's answers ends the sync, which callers then see
        ' as AllDevSynchronized and a two-row grid.
        Dim f As MainForm = Fresh()
        ComPorts.allGiDevices(0).PresentOnBus = True
        ComPorts.allGiDevices(1).PresentOnBus = True
        ComPorts.allGiDevices(1).RS485Address = "02"
        If live Then f.ReadAllToolStripMenuItem.PerformClick() Else f.SynchronizeAllToolStripMenuItem.PerformClick()
        f.tmrSincAll_Tick(Nothing, Nothing)
        AnswerSync("SN0000001")
        f.tmrSincAll_Tick(Nothing, Nothing)
        Assert.Equal("02", f.strCurrentAddress)
        AnswerSync("SN0000002")
        f.tmrSincAll_Tick(Nothing, Nothing)
        Return f
    End Function

    ''' <summary>
    ''' Raises Click through the protected Control.OnClick, so it works on any control, including
    ''' those that have no PerformClick.
    ''' </summary>
    Private Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Searches the child controls depth-first and returns the first Button whose text is exactly
    ''' Cancel, or Nothing when there is none.
    ''' </summary>
    Private Function FindCancel(ByVal parent As Control) As Control
        For Each child As Control In parent.Controls
            If TypeOf child Is Button And child.Text = "Cancel" Then Return child
            Dim found As Control = FindCancel(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls the key-press handler directly with a carriage return, the Enter key's character. The
    ''' handler runs on the new text without any real key event reaching the box.
    ''' </summary>
    Private Sub PressEnter(ByVal box As TextBox, ByVal text As String, ByVal handler As KeyPressEventHandler)
        box.Text = text
        handler(box, New KeyPressEventArgs(ChrW(13)))
    End Sub

    <Fact>
    Public Sub PortAndInterfaceAreTakenFromTheToolbarAndKept()
        Dim f As MainForm = Fresh()
        ' The port is added to the list first so it can be selected. Choosing it sets the port
        ' name on UserPort1, with a baud rate of 9600, and saves it in the settings.
        f.cboPortName.Items.Add("/dev/ttyUSB9")
        f.cboPortName.SelectedItem = "/dev/ttyUSB9"
        Assert.Equal("/dev/ttyUSB9", f.UserPort1.SelectedPort.PortName)
        Assert.Equal(9600, f.UserPort1.SelectedPort.BaudRate)
        Assert.Equal("/dev/ttyUSB9", Global.TalvaTo.My.Settings.PortName)
        ' Index 1 selects the RS-232 interface, which is saved as well, and disables
        ' ToolStripComboBox1, the chooser of bus meters. Index 0 turns RS232 off again.
        f.cboInterface.SelectedIndex = 1
        Assert.True(f.RS232)
        Assert.True(Global.TalvaTo.My.Settings.RS232)
        Assert.False(f.ToolStripComboBox1.Enabled)
        f.cboInterface.SelectedIndex = 0
        Assert.False(f.RS232)
    End Sub

    <Fact>
    Public Sub AMeterChosenFromTheSavedBusListBecomesTheCurrentOne()
        Dim f As MainForm = Fresh()
        ' Each entry has four comma fields: the address second, the name third, and a last 1 or 0
        ' that becomes PresentOnBus. Two entries with one present give the status text Total
        ' Devices: 2/1.
        Global.TalvaTo.My.Settings.RS485Bus = New Specialized.StringCollection From {"1,01,Pump,1", "2,1A,Mixer,0"}
        f.LoadBusTable()
        Assert.Equal("Total Devices: 2/1", f.ToolStripStatusLabel8.Text)
        Assert.Equal(2, f.ToolStripComboBox1.Items.Count)
        ' Selecting the second entry makes index 1 the current meter, so its address 1A becomes
        ' strCurrentAddress.
        f.ToolStripComboBox1.SelectedIndex = 1
        Assert.Equal(1, f.CurDevInd)
        Assert.Equal("1A", f.strCurrentAddress)
        Assert.Equal("Mixer", f.myDeviceName(1))
        Assert.False(ComPorts.allGiDevices(1).PresentOnBus)
        ' The settings outlive the test, so the bus list is emptied for the tests that follow.
        Global.TalvaTo.My.Settings.RS485Bus.Clear()
    End Sub

    <Fact>
    Public Sub ReadLiveShowsTheTemperatureAndPressureAlarmModesOfAMeterWithTP()
        Dim f As MainForm = Fresh()
        f.ReadLiveToolStripMenuItem.PerformClick()
        ' Here the meter answers the T/P queries, so the row shows their alarm modes. TAS reply
        ' mode D shows as D, and PAS mode R shows as E.
        For Each reply As String() In {({"mr,1", "SN0012345"}), ({"mr,2", "TV-100"}), ({"mi", "DI:100,F,N,O,1.0,5"}),
                                       ({"g,s", "GS0 Air"}), ({"u,s", "UL/min"}), ({"fc,s", "FC STD"}), ({"tr", "21.1"}),
                                       ({"a,s", "AS:R,10,90"}), ({"ta,s", "TAS:D,0,50"}), ({"pa,s", "PAS:R,10,90"}), ({"t,s", "TS:R,10,500"})}
            Line.Answer(reply(0), reply(1))
        Next
        Assert.Equal("D", f.TAlmOnOff(0).Text)
        Assert.Equal("E", f.PAlmOnOff(0).Text)
    End Sub

    <Fact>
    Public Sub ReadLiveSynchronisesTheMeterAndReadsItIntoTheGrid()
        Dim f As MainForm = Fresh()
        f.ReadLiveToolStripMenuItem.PerformClick()
        ' The menu stays disabled while the eleven sync queries are outstanding. It is enabled
        ' again once the last one, t,s, is answered.
        Assert.False(f.MenuStrip1.Enabled)
        Assert.Equal({"mr,1", "mr,2", "mi", "g,s", "u,s", "fc,s", "tr", "a,s", "ta,s", "pa,s", "t,s"}, Line.Queued())
        AnswerSync("SN0012345")
        Assert.True(f.MenuStrip1.Enabled)
        Assert.Equal("S/N: SN0012345", f.ToolStripStatusLabel6.Text)
        ' The unit reply starts with U, echoing the command letter as the other replies here do
        ' (TD, AD), and the box shows L/min without it.
        Assert.Equal("L/min", f.cboEngUnit(0).SelectedItem)
        Assert.Equal(50, f.SetPoint(0).TabIndex)
        Assert.True(f.tmrPIRead.Enabled)
        ' A live tick queues the flow, event register, alarm and totalizer reads. The answers only
        ' appear in the row on the next tick, with the totalizer in the volume part of the flow
        ' unit: L of L/min.
        f.tmrPIRead_Tick(Nothing, Nothing)
        Assert.Equal({"f", "e", "a,r", "t,r"}, Line.Queued())
        Line.Answer("f", "12.5")
        Line.Answer("e", "E:0")
        Line.Answer("a,r", "N")
        Line.Answer("t,r", "345.6")
        Assert.True(f.tmrPIRead.Enabled)
        f.tmrPIRead_Tick(Nothing, Nothing)
        Assert.Equal("12.5 L/min", f.FlowRate(0).Text)
        Assert.Equal("345.6 L", f.Totalizer(0).Text)
        Assert.Equal("N", f.FlowAlarm(0).Text)

        ' After Stop, the queue still ends with the totalizer read t,r, and the live-run flag is
        ' off.
        f.StopToolStripMenuItem.PerformClick()
        Assert.Equal({"t,r"}, Line.Queued().GetRange(Line.Queued().Count - 1, 1))
        Assert.False(f.RunPIupdateActive)
    End Sub

    <Fact>
    Public Sub TheEventRegisterOfTheLiveMeterIsListedAndReset()
        Dim f As MainForm = ReadLive()
        ' E:101 puts 101 in the register box and lists its events, Auto Zero among them.
        f.tmrPIRead_Tick(Nothing, Nothing)
        Line.Answer("f", "12.5")
        Line.Answer("e", "E:101")
        Assert.Equal("101", f.txtEvRegister.Text)
        Assert.Contains("Auto Zero is Running", f.lblDEventsList.Text)
        ' The tick's a,r and t,r reads are still queued. Emptying the queue makes the reset
        ' command e,c the head for Line.Answer.
        ComPorts.TxQueueTailIndex = 0
        Click(f.cmdResetDER)
        Line.Answer("e,c", "E:0")
        Assert.Equal("0", f.txtEvRegister.Text)
        Assert.Equal("", f.lblDEventsList.Text)
    End Sub

    <Fact>
    Public Sub EnterInTheSetPointBoxSendsTheLiveMeterItsSetPoint()
        Dim f As MainForm = ReadLive()
        ' The set-point box is made the form's active control before Enter is simulated. Entering
        ' 25.5 queues s,25.5, and the meter's echo S:25.5 is kept as the saved set point.
        f.ActiveControl = f.SetPoint(0)
        PressEnter(f.SetPoint(0), "25.5", AddressOf f.SetPText_KeyPressCurrent)
        Line.Answer("s,25.5", "S:25.5")
        Assert.Equal("25.5", ComPorts.allGiDevices(0).SavedSetPoint)
    End Sub

    <Fact>
    Public Sub TheLiveRowSwitchesTheTotalizerAndTheFlowAlarm()
        Dim f As MainForm = ReadLive()
        ' Each toggle sends the opposite state, D after E, and the button shows D once the meter
        ' echoes it (TD, AD).
        Assert.Equal("E", f.Tot1OnOff(0).Text)
        Click(f.Tot1OnOff(0))
        Line.Answer("t,D", "TD")
        Assert.Equal("D", f.Tot1OnOff(0).Text)
        Click(f.AlmOnOff(0))
        Line.Answer("a,D", "AD")
        Assert.Equal("D", f.AlmOnOff(0).Text)
    End Sub

    <Fact>
    Public Sub TheLiveRowChangesTheFlowUnits()
        Dim f As MainForm = ReadLive()
        ' Setting the unit box in code is enough to queue u,CFH. After the echo the unit is kept,
        ' and the next tick shows the totalizer in CF, the volume part of CFH.
        f.cboEngUnit(0).SelectedItem = "CFH"
        Line.Answer("u,CFH", "UCFH")
        Assert.Equal("CFH", ComPorts.allGiDevices(0).VolFlowUnits)
        f.tmrPIRead_Tick(Nothing, Nothing)
        Assert.EndsWith(" CF", f.Totalizer(0).Text)
    End Sub

    <Fact>
    Public Sub ReadAllSynchronisesEveryBusMeterAndReadsThemInTurn()
        Dim f As MainForm = ReadAll()
        ' Three sync ticks leave no sync running, every meter synchronised and one grid row per
        ' meter, with row 2 numbered 2 and the all-meter read timer started.
        Assert.False(f.SyncAllActive)
        Assert.True(f.AllDevSynchronized)
        Assert.Equal(2, f.TableLayoutPanel1.RowCount)
        Assert.Equal("2", f.DeviceNum(1).Text)
        Assert.True(f.tmrAllPIRead.Enabled)
        ' The all-meter run reads flow, alarm and totalizer, without the event register the live
        ' run reads. The answer to t,r, the last of these, shows 77 L, stores 77 in row 0 of
        ' PITable and moves the run to meter 02 (AllDev 1).
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Assert.Equal("01", f.strCurrentAddress)
        Line.Answer("f", "1.5")
        Line.Answer("a,r", "N")
        Line.Answer("t,r", "77")
        Assert.Equal("77 L", f.Totalizer(0).Text)
        Assert.Equal(1, f.AllDev)
        Assert.Equal("02", f.strCurrentAddress)
        Assert.Equal("77", f.PITable.Rows(0)("Totalizer"))
    End Sub

    <Fact>
    Public Sub ARowOfTheAllMeterGridSendsItsRequestsToItsOwnMeter()
        Dim f As MainForm = ReadAll()
        ' Clicking a row only records the request with that row's address, 02. The next tick sends
        ' t,D ahead of the meter's regular reads, and the echo clears the request.
        Click(f.Tot1OnOff(1))
        Assert.Equal("02", f.strAllPI_TM1_Address)
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Line.Answer("t,D", "TD")
        Assert.Equal("D", f.Tot1OnOff(1).Text)
        Assert.False(f.AllPI_TM1_Request)
        Line.Answer("f", "1.5")
        Line.Answer("a,r", "N")
        Line.Answer("t,r", "77")

        ' A unit change on row 1 is likewise sent on the next tick, and AllPI_TM2_Request clears
        ' once u,L/h is echoed.
        f.cboEngUnit(1).SelectedItem = "L/h"
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Line.Answer("u,L/h", "UL/h")
        Assert.Equal("L/h", ComPorts.allGiDevices(1).VolFlowUnits)
        Assert.False(f.AllPI_TM2_Request)
        ' Emptying the queue around the extra tick drops its regular reads, so the UD request can
        ' be the head.
        ComPorts.TxQueueTailIndex = 0
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        ComPorts.TxQueueTailIndex = 0
        ' A user-defined unit goes out with three more fields, here 1.0, M and N. This is the
        ' order the settings panel writes as 2.5,H,Y for factor 2.5, Hour and use of density.
        f.cboEngUnit(1).SelectedItem = "UD"
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Line.Answer("u,UD,1.0,M,N", "UUD,1.0,M,N")
        Assert.Equal("UD", ComPorts.allGiDevices(1).VolFlowUnits)
        Assert.False(f.AllPI_TM2_Request)
        ComPorts.TxQueueTailIndex = 0

        ' With an alarm toggle and a set point both pending on row 1, each tick sends one of them,
        ' the alarm first. Recording the head and emptying the queue after each tick keeps each
        ' recorded head to the request alone.
        Click(f.AlmOnOff(1))
        PressEnter(f.SetPoint(1), "40", AddressOf f.SetPText_KeyPress)
        Dim sent As New List(Of String)
        For i As Integer = 1 To 2
            f.tmrAllPIRead_Tick(Nothing, Nothing)
            sent.Add(Line.Queued()(0))
            ComPorts.TxQueueTailIndex = 0
        Next
        Assert.Equal({"a,D", "s,40"}, sent)
        Assert.Equal(1, f.AllPI_SP_Index)
    End Sub

    <Fact>
    Public Sub ANewSynchronisationDropsTheRequestsOfTheEarlierGrid()
        ' Meter 02 keeps no unit from a synchronisation that is not live, so the grid sets its
        ' row's unit box, which asks for a unit change.
        Dim f As MainForm = ReadAll(False)
        ' The pending request is the unit change. Choosing Read All starts a new sync and clears
        ' it before it is sent.
        Assert.True(f.AllPI_TM2_Request)
        f.ReadAllToolStripMenuItem.PerformClick()
        Assert.False(f.AllPI_TM2_Request)
    End Sub

    <Fact>
    Public Sub ThePILogGetsTheGridAfterEveryRound()
        Dim f As MainForm = ReadAll()
        ' GetTempFileName creates the file, so it is deleted to let the log start from no file.
        f.PILogFile = IO.Path.GetTempFileName()
        IO.File.Delete(f.PILogFile)
        ' Starts the log. Each of the two meters is then read in turn, and the tick after the
        ' round writes the grid out.
        Click(f.btnPILogControl)
        For Each meter As String In {"01", "02"}
            f.tmrAllPIRead_Tick(Nothing, Nothing)
            Line.Answer("f", "1.5")
            Line.Answer("a,r", "N")
            Line.Answer("t,r", "77")
        Next
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Dim lines As String() = IO.File.ReadAllLines(f.PILogFile)
        IO.File.Delete(f.PILogFile)
        ' After one round of two meters the file holds three lines, and the second carries the
        ' answered 1.5, the unit, 77 and N.
        Assert.Equal(3, lines.Length)
        Assert.Contains(",1.5,L/min,77,N,", lines(1))
        f.StopToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub ReadFlowReadsTheRs232MeterOnce()
        Dim f As MainForm = Fresh(True)
        ' On RS-232, Line.Receive passes the reply on without the bus frame. One read queues only
        ' f, and its answer stores the flow and leaves the port ready to transmit again.
        f.ReadFlowToolStripMenuItem.PerformClick()
        Line.Answer("f", "12.5")
        Assert.Equal("12.5", ComPorts.allPiDevices(0).VolFlow)
        Assert.True(f.UserPort1.ReadyToTransmit)
    End Sub

    <Fact>
    Public Sub ReadFlowShowsTheFlowInTheMetersRow()
        Dim f As MainForm = ReadLive()
        ' Stop leaves the last live t,r to be answered before the queue is free for the new sync.
        f.StopToolStripMenuItem.PerformClick()
        Line.Answer("t,r", "0")
        f.SynchronizeToolStripMenuItem.PerformClick()
        AnswerSync("SN0012345")
        ' With set point 40 sent and echoed, Read Flow queues a single f, and the row shows the
        ' answer with the meter's unit.
        PressEnter(f.SetPoint(0), "40", AddressOf f.SetPText_KeyPressCurrent)
        Line.Answer("s,40", "S:40")
        f.ReadFlowToolStripMenuItem.PerformClick()
        Line.Answer("f", "39.8")
        Assert.Equal("39.8 L/min", f.FlowRate(0).Text)
    End Sub

    <Fact>
    Public Sub EveryMenuEntryOpensItsForm()
        Dim f As MainForm = Fresh()
        ' The unit and the fc,s answer come first, so the forms that read them find meter 0 with a
        ' unit. EU_Hold still holds that unit after all thirteen forms.
        ComPorts.allGiDevices(0).VolFlowUnits = "L/min"
        ComPorts.SendComandToTxQueue("fc,s")
        Line.Answer("fc,s", "FC STD")
        Dim opened As New List(Of String)
        Dim closer As New Timer With {.Interval = 50}
        ' Runs on this thread whenever a form's message loop pumps. It records each visible form
        ' other than the main window and message boxes. Because a closing form can stay visible
        ' for more than one tick, a name is added only when it differs from the last one.
        AddHandler closer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open IsNot f And open.Visible And open.GetType().Name <> "MessageBoxForm" Then
                        If opened.Count = 0 OrElse opened.Last() <> open.GetType().Name Then opened.Add(open.GetType().Name)
                        ' The dialog's own Cancel, which ends the mode its Load started.
                        Dim cancel As Control = FindCancel(open)
                        If cancel IsNot Nothing Then Click(cancel) Else open.DialogResult = DialogResult.Cancel
                        Exit For
                    End If
                Next
            End Sub
        Dim items As ToolStripMenuItem() = {f.BusSettingsToolStripMenuItem, f.MeterSettingsToolStripMenuItem, f.ExportConfigToolStripMenuItem,
            f.ImportConfigToolStripMenuItem, f.DiagnosticToolStripMenuItem, f.EditConfigToolStripMenuItem, f.EventsLogFromFileToolStripMenuItem,
            f.LTCalibrationToolStripMenuItem, f.EEMemoryAccessToolStripMenuItem, f.HWRS485AddressToolStripMenuItem,
            f.ZeroAdjustToolStripMenuItem, f.TempSensorCalibrationToolStripMenuItem, f.PressSensorCalibrationToolStripMenuItem}
        ' Message boxes raised by any form are answered OK. The names must match the items one for
        ' one and in order, with Zero Adjust expected to bring up EL_FromEE.
        Using boxes As New MessageBoxes(DialogResult.OK)
            closer.Start()
            For Each item As ToolStripMenuItem In items
                item.PerformClick()
            Next
            closer.Stop()
        End Using
        Assert.Equal({"BusSettingsDialog", "MeterSettingsDialog", "CF_Export", "CF_Import", "Diagnostic", "EditConfig", "EL_FromFile",
                      "LTCalibration", "EE_Access", "HW_RS485Find", "EL_FromEE", "TemperatureSensorCal", "PressureSensCal"}, opened)
        Assert.Equal("L/min", f.EU_Hold)
    End Sub

    <Fact>
    Public Sub TheGasMixtureOpensOnceAllMetersAreSynchronised()
        Dim f As MainForm = Fresh()
        ' With one present meter, the Gas Mixture menu's sync covers meter 01 alone, and the first
        ' tick queues that sync.
        ComPorts.allGiDevices(0).PresentOnBus = True
        Dim opened As String = ""
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick,
            Sub()
                If Global.TalvaTo.My.MyProject.Forms.Mixture.Visible Then
                    opened = "Mixture"
                    Global.TalvaTo.My.MyProject.Forms.Mixture.DialogResult = DialogResult.Cancel
                End If
            End Sub
        f.GasMixtureToolStripMenuItem.PerformClick()
        f.tmrSincAll_Tick(Nothing, Nothing)
        AnswerSync("SN0000001")
        ' A WinForms timer fires only while a message loop runs on this thread. The closer is
        ' therefore started just before the tick that shows Mixture, so it can close the form
        ' while that tick is still running.
        closer.Start()
        f.tmrSincAll_Tick(Nothing, Nothing)
        closer.Stop()
        Assert.Equal("Mixture", opened)
        ' Closing the mixture form leaves MixtureActive false.
        Assert.False(f.MixtureActive)
    End Sub

    <Fact>
    Public Sub RepliesAreCutAtCarriageReturnWhateverTheirFragments()
        Dim f As MainForm = Fresh()
        ' Line.Send takes u,s off the queue and marks the port busy, so the fragments fed below
        ' are taken as its reply.
        ComPorts.SendComandToTxQueue("u,s")
        Line.Send()
        ' A leading line feed and a reply without its carriage return leave the port busy. The
        ' reply is whole only at the CR, and the LF and extra CRs after it are passed over, so the
        ' unit is L/min.
        f.AccessForm("AppendToReceiveCommandBufer", vbLf & "!01,U", Color.Black)
        Assert.False(f.UserPort1.ReadyToTransmit)
        f.AccessForm("AppendToReceiveCommandBufer", "L/m", Color.Black)
        f.AccessForm("AppendToReceiveCommandBufer", "in" & vbCr & vbLf & vbCr & vbCr, Color.Black)
        Assert.Equal("L/min", ComPorts.allGiDevices(0).VolFlowUnits)
        Assert.True(f.UserPort1.ReadyToTransmit)

        ' Two replies in one chunk each go to the command they answer.
        ComPorts.SendComandToTxQueue("u,s")
        Line.Send()
        ' The chunk holds the whole UCFH reply plus the start of the next. The first goes to u,s,
        ' and the leftover !01, joins 12 and its CR to answer t,r with 12.
        f.AccessForm("AppendToReceiveCommandBufer", "!01,UCFH" & vbCr & "!01,", Color.Black)
        Assert.Equal("CFH", ComPorts.allGiDevices(0).VolFlowUnits)
        ComPorts.SendComandToTxQueue("t,r")
        Line.Send()
        f.AccessForm("AppendToReceiveCommandBufer", "12" & vbCr, Color.Black)
        Assert.Equal("12", ComPorts.allPiDevices(0).Total1Reading)
    End Sub

    <Fact>
    Public Sub ASilentMeterTimesOutAndFreesTheQueue()
        Dim f As MainForm = Fresh()
        ComPorts.SendComandToTxQueue("u,s")
        Line.Send()
        ' UpdateStatusLabel after a send starts the receive time-out timer.
        f.AccessForm("UpdateStatusLabel", "", Color.Black)
        Assert.True(f.tmrRxTimeOut.Enabled)
        ' A fragment with no CR is still pending when the time-out fires. The tick frees the port
        ' and shows the time-out message in red.
        f.AccessForm("AppendToReceiveCommandBufer", "!01,UCF", Color.Black)
        f.tmrRxTimeOut_Tick(Nothing, Nothing)
        Assert.True(f.UserPort1.ReadyToTransmit)
        Assert.Equal(ComPorts.Rx_TimeOutComPortsMessage, f.ToolStripStatusLabel2.Text)
        Assert.Equal(Color.Red, f.ToolStripStatusLabel2.ForeColor)

        ' The dropped fragment does not spoil the next reply.
        ComPorts.SendComandToTxQueue("u,s")
        ' The next reply is read as UL/h alone, giving L/h, so the dropped UCF fragment was not
        ' kept in front of it.
        Line.Answer("u,s", "UL/h")
        Assert.Equal("L/h", ComPorts.allGiDevices(0).VolFlowUnits)

        ' A live read that lost its last reply reads again.
        f.RunPIupdateActive = True
        ' With a live run on and the address search flag raised, the time-out of t,r leaves the
        ' status text as it was. It counts one in PI_Current_TimerTimeOut and restarts tmrPIRead.
        ' The flags and timer are put back afterwards for later tests.
        f.ToolStripStatusLabel2.Text = ""
        Global.TalvaTo.My.MyProject.Forms.HW_RS485Find.SearchAddress_Active = True
        ComPorts.SendComandToTxQueue("t,r")
        Line.Send()
        f.tmrRxTimeOut_Tick(Nothing, Nothing)
        Global.TalvaTo.My.MyProject.Forms.HW_RS485Find.SearchAddress_Active = False
        Assert.Equal("", f.ToolStripStatusLabel2.Text)
        Assert.Equal(1, f.PI_Current_TimerTimeOut)
        Assert.True(f.tmrPIRead.Enabled)
        f.RunPIupdateActive = False
        f.tmrPIRead.Stop()
    End Sub

    <Fact>
    Public Sub ASilentBusMeterIsSkippedBySyncAndByTheAllMeterRun()
        Dim f As MainForm = Fresh()
        ComPorts.allGiDevices(0).PresentOnBus = True
        ComPorts.allGiDevices(1).PresentOnBus = True
        ComPorts.allGiDevices(1).RS485Address = "02"
        ' Meter 02 is given a unit beforehand, since its sync gets no answer here.
        ComPorts.allGiDevices(1).VolFlowUnits = "L/min"
        f.ReadAllToolStripMenuItem.PerformClick()
        f.tmrSincAll_Tick(Nothing, Nothing)
        AnswerSync("SN0000001")
        f.tmrSincAll_Tick(Nothing, Nothing)
        ' Only mr,1 of meter 02's sync goes out. Its time-out empties the rest of the queue and
        ' leaves the sync timer running, and the next tick finishes with both meters synchronised
        ' and both rows kept.
        Line.Send()
        f.tmrRxTimeOut_Tick(Nothing, Nothing)
        Assert.Empty(Line.Queued())
        Assert.True(f.tmrSincAll.Enabled)
        f.tmrSincAll_Tick(Nothing, Nothing)
        Assert.True(f.AllDevSynchronized)
        Assert.Equal(2, f.TableLayoutPanel1.RowCount)

        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Line.Answer("f", "1.5")
        Line.Answer("a,r", "N")
        Line.Answer("t,r", "77")
        ' With meter 01 answered, the tick moves to 02. The time-out of 02's first read counts one
        ' error for it and ends the round, which starts again at meter 01 with AllPIallRead set.
        f.tmrAllPIRead_Tick(Nothing, Nothing)
        Assert.Equal("02", f.strCurrentAddress)
        Line.Send()
        f.tmrRxTimeOut_Tick(Nothing, Nothing)
        Assert.Equal(1, ComPorts.allPiDevices(1).AllPIErrorCounter)
        Assert.Equal(0, f.AllDev)
        Assert.Equal("01", f.strCurrentAddress)
        Assert.True(f.AllPIallRead)
        f.StopToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub ADialogClosedByItsCancelGivesTheMainWindowBack()
        Dim f As MainForm = Fresh()
        ' EL_FromFile is the default instance, so the closer can watch it. The closer stops itself
        ' before clicking Cancel, so the dialog is cancelled once.
        Dim d As Form = Global.TalvaTo.My.MyProject.Forms.EL_FromFile
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    If Not d.Visible Then Return
                                    closer.Stop()
                                    Click(FindCancel(d))
                                End Sub
        Using boxes As New MessageBoxes()
            ' The form is shown and tmrRxPoll started as in use. The loop then pumps messages,
            ' sleeping 10 ms a turn, until the main window is enabled again or five seconds pass;
            ' the assert tells which.
            f.Show()
            f.tmrRxPoll.Start()
            closer.Start()
            f.EventsLogFromFileToolStripMenuItem.PerformClick()
            Dim limit As DateTime = DateTime.Now.AddSeconds(5)
            Do Until f.Enabled Or DateTime.Now > limit
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            Assert.True(f.Enabled)
            f.Close()
        End Using
    End Sub

End Class
