''' <summary>
''' The reply parsers, each played through the receive path as the serial loop plays it: the command
''' is queued as its sender queues it, taken off the queue and answered by the meter.
''' </summary>
Public Class ParserTests

    ''' <summary>Resets the line and sets the run flags the parsers gate on.</summary>
    Private Shared Sub Modes(Optional ByVal pi As Boolean = False, Optional ByVal allPi As Boolean = False, Optional ByVal syncAll As Boolean = False)
        ' Reset runs before the flags are written, so the flags land on the form the reset line
        ' hands out. The single-meter assertions below then read device slot 0, which
        ' CurDevIndexTmp = 0 points at.
        Line.Reset()
        With Line.MainForm()
            .RunPIupdateActive = pi
            .RunAllPIupdateActive = allPi
            .SyncAllActive = syncAll
            ' This flag is not a parameter, so every test here runs with current-meter sync off.
            .SyncCurrentActive = False
            .CurDevIndexTmp = 0
        End With
    End Sub

    ''' <summary>
    ''' The command goes on the Tx queue before the meter answers. This way the receive path finds
    ''' it pending when the answer arrives, in the same order as a sender followed by a reply.
    ''' </summary>
    Private Shared Sub Reply(ByVal command As String, ByVal payload As String)
        ComPorts.SendComandToTxQueue(command)
        Line.Answer(command, payload)
    End Sub

#Region "Readings, switches and calibrations"

    <Fact>
    Public Sub ReadFlow_StoresTheNumberAndRejectsText()
        Modes()
        Reply("f", "12.345")
        Assert.Equal("12.345", ComPorts.allPiDevices(0).VolFlow)
        ' A non-numeric reply must leave the earlier reading in place, so VolFlow still holds
        ' 12.345.
        Reply("f", "Error#1")
        Assert.Equal("12.345", ComPorts.allPiDevices(0).VolFlow)
    End Sub

    <Fact>
    Public Sub EventRegister_ShowsActiveEventsDuringLiveReadAndFeedsTheResult()
        Modes(pi:=True)
        Dim port As ComPorts = Line.Port()
        ' Only the pending command is set here, and the raw frame is fed straight to
        ' ProcessRxMessage. This lets the test see the Boolean it returns.
        port.GetTxCommandInfo("e")
        Assert.True(port.ProcessRxMessage("!01,E:101"))
        Assert.Equal("101", ComPorts.allPiDevices(0).DiagnosticEventReg)
        Assert.Equal("101", Line.MainForm().txtEvRegister.Text)
        ' The register is read as hex: &H101 = 257 sets bits 0 and 8. That gives descriptions 0
        ' and 8, each followed by vbCrLf, and the same value is held in EventCodeHold.
        Assert.Equal(ComPorts.EventCodeDesc(0) & vbCrLf & ComPorts.EventCodeDesc(8) & vbCrLf, Line.MainForm().lblDEventsList.Text)
        Assert.Equal(&H101, Line.MainForm().EventCodeHold)
        ' "XY" is not hex and "!01,101" has no E: tag, so both are refused and the register keeps
        ' 101.
        Assert.False(port.ProcessRxMessage("!01,E:XY"))
        Assert.False(port.ProcessRxMessage("!01,101"))
        Assert.Equal("101", ComPorts.allPiDevices(0).DiagnosticEventReg)
    End Sub

    <Fact>
    Public Sub FlowAlarmSwitch_FollowsTheMeterInBothGrids()
        Dim form As MainForm = Line.MainForm()
        Modes(pi:=True)
        ' The button starts at "D", so seeing "E" afterwards shows the reply drove it.
        form.AlmOnOff(0) = New Button With {.Text = "D"}
        Reply("a,E", "AE")
        Assert.Equal("E", ComPorts.allGiDevices(0).FlowAlarmMode)
        Assert.Equal("E", form.AlmOnOff(0).Text)
        Assert.Equal(Color.GreenYellow, form.AlmOnOff(0).BackColor)
        ' "TAD" does not carry the flow-alarm prefix, so the stored mode stays E.
        Reply("a,D", "TAD")
        Assert.Equal("E", ComPorts.allGiDevices(0).FlowAlarmMode)
        ' All-meter grid: the reply goes to the row whose button asked, once.
        Modes(allPi:=True)
        form.AlmOnOff(1) = New Button With {.Text = "E"}
        ' The device row (3) and the button index (1) differ on purpose. This shows the reply is
        ' routed by the stored row and button rather than by slot 0.
        form.AllPI_Alm_Index = 3
        form.AllPI_Alm_RawIndex = 1
        form.AllPI_Alm_Request = True
        Reply("a,D", "AD")
        Assert.Equal("D", ComPorts.allGiDevices(3).FlowAlarmMode)
        Assert.Equal("D", form.AlmOnOff(1).Text)
        ' The request flag is cleared after one reply, so a later reply is not routed to this row
        ' again.
        Assert.False(form.AllPI_Alm_Request)
        ' Slot 0 was emptied by the reset in Modes, so Null here shows the reply was not also
        ' written there.
        Assert.Null(ComPorts.allGiDevices(0).FlowAlarmMode)
    End Sub

    <Fact>
    Public Sub Relays_StoresBothOutputsAndRejectsOutOfRange()
        Modes()
        ' With no open panel, only the stored device values are left to check.
        OptOutPanel.panelInstance = Nothing
        Reply("r,s", "R:3,0")
        Assert.Equal("3", ComPorts.allGiDevices(0).DigOptOut1)
        Assert.Equal("0", ComPorts.allGiDevices(0).DigOptOut2)
        ' The second output of 12 makes the reply refused as a whole, so output 1 keeps 3.
        Reply("r,1,12", "R:1,12")
        Assert.Equal("3", ComPorts.allGiDevices(0).DigOptOut1)
    End Sub

    <Fact>
    Public Sub SensorCalibrations_ShowTheCountsTheyRead()
        Modes()
        Dim forms = Global.TalvaTo.My.MyProject.Forms
        ' Step 1 fills the span label and step 2 the offset label. The non-numeric reply at step 2
        ' leaves 1200 in place.
        ComPorts.TempSensorCal = 1
        Reply("read,1", "3100")
        ComPorts.TempSensorCal = 2
        Reply("read,1", "1200")
        Reply("read,1", "abc")
        Assert.Equal("3100", forms.TemperatureSensorCal.lblADCSpan.Text)
        Assert.Equal("1200", forms.TemperatureSensorCal.lblADCOffset.Text)
        ' Both calibration steps are back at 0 before the pressure and later reads, so the
        ' temperature form is not written again.
        ComPorts.TempSensorCal = 0
        ' Pressure, actual-pressure path: high point then low point.
        forms.PressureSensCal.PcalOption = 2
        ComPorts.PresSensorCal = 1
        Reply("read,10", "3200")
        ComPorts.PresSensorCal = 2
        Reply("read,10", "600")
        Assert.Equal("3200", forms.PressureSensCal.lblHiCounts.Text)
        Assert.Equal("600", forms.PressureSensCal.lblLowCounts.Text)
        ComPorts.PresSensorCal = 0
        ' With both sensor-calibration steps at 0, the read,7 reply goes to the LT calibration
        ' form.
        forms.PressureSensCal.PcalOption = 0
        Reply("read,7", "2048")
        Assert.Equal(2048, CInt(forms.LTCalibration.lblSensorCounts.Text))
    End Sub

    <Fact>
    Public Sub Diagnostic_ShowsItsPolledReadings()
        Modes()
        Dim diagnostic As Diagnostic = Global.TalvaTo.My.MyProject.Forms.Diagnostic
        ' Only the two labels the polled readings (flow and read,4) write to are created.
        diagnostic.lblDescr(0) = New Label
        diagnostic.lblDescr(4) = New Label
        ' The parsers update the diagnostic form only while this flag is set. The Finally block
        ' clears it again because the form is the shared default instance.
        diagnostic.FormCompLoaded = True
        Try
            Reply("f", "7.5")
            Reply("read,4", "D")
            Assert.Equal("7.5", diagnostic.lblDescr(0).Text)
            Assert.Equal("D", diagnostic.lblDescr(4).Text)
            ' The read,4 reply is also shown as a status line with the "Update Disabled: " prefix.
            Assert.Equal("Update Disabled: D", diagnostic.lblADUstatus.Text)
        Finally
            diagnostic.FormCompLoaded = False
        End Try
    End Sub

#End Region

#Region "Limit echoes and flow conditions"

    <Fact>
    Public Sub TempAndPressureAlarmLimitEcho_StoresTheValueOnly()
        Modes()
        ' The reply echoes prefix plus value, and only the number after the prefix is stored: 40
        ' and 5.
        Reply("ta,h,40", "TAH40")
        Reply("pa,l,5", "PAL5")
        Assert.Equal("40", ComPorts.allGiDevices(0).HighTempAlarmLimit)
        Assert.Equal("5", ComPorts.allGiDevices(0).LowPresAlarmLimit)
    End Sub

    <Fact>
    Public Sub FlowConditionsDuringSync_KeepsActual()
        Modes(syncAll:=True)
        FUC_Panel.panelInstance = Nothing
        ' During sync-all, "FC ACT" is stored as the single letter A.
        Reply("fc,s", "FC ACT")
        Assert.Equal("A", ComPorts.allGiDevices(0).FlowUnitsConditions)
    End Sub

#End Region

#Region "Replies of several commands"

    <Fact>
    Public Sub InfoOtherGasAndLcdReplies_AreDispatched()
        Modes()
        CopyFilePanel.panelInstance = Nothing
        OtherGasPanel.panelInstance = Nothing
        LCD_Panel.panelInstance = Nothing
        ' The first field of the DI reply is stored as full-scale flow: 100.
        Reply("mi", "DI:100,F,W,O,1.5,5")
        Reply("og,m", "OGM:1")
        Reply("l,c", "LC:7")
        Assert.Equal("100", ComPorts.allGiDevices(0).FullScaleFlow)
        Assert.Equal("1", ComPorts.allGiDevices(0).OG_DensityMode)
        Assert.Equal("7", ComPorts.allGiDevices(0).LCD_Contrast)
    End Sub

#End Region

#Region "Settings replies"

    <Fact>
    Public Sub SetPoint_IsStoredFromTheMetersReply()
        Modes()
        Reply("s,25", "S:25")
        ' An X: reply is refused, so both the live and the saved set point stay 25.
        Reply("s,30", "X:30")
        Assert.Equal("25", ComPorts.allPiDevices(0).SetPoint)
        Assert.Equal("25", ComPorts.allGiDevices(0).SavedSetPoint)
    End Sub

    <Fact>
    Public Sub AnalogOutput2_StoresTemperatureAsSent()
        Modes()
        AOut2Panel.panelInstance = Nothing
        ' With full scale 200, flow fractions 0.1 and 0.5 come back as 20.0 and 100.0, i.e. times
        ' 200. PV 3 keeps -10 and 60 as sent.
        ComPorts.allGiDevices(0).VolFlowEUindex = "2"
        ComPorts.allGiDevices(0).FullScaleFlow = "200"
        Reply("ao,2,s", "AO2S:3,-10,60")
        Assert.Equal({"3", "-10", "60"}, {ComPorts.allGiDevices(0).AO2PV, ComPorts.allGiDevices(0).AO2Value4mA, ComPorts.allGiDevices(0).AO2Value20mA})
        Reply("ao,2,s", "AO2S:1,0.1,0.5")
        Assert.Equal({"20.0", "100.0"}, {ComPorts.allGiDevices(0).AO2Value4mA, ComPorts.allGiDevices(0).AO2Value20mA})
    End Sub

    ''' <summary>Parses the reply to the command with the parser the dispatcher picks for it.</summary>
    Private Shared Function Parsed(ByVal command As String, ByVal parser As Func(Of String, Boolean), ByVal payload As String) As Boolean
        ' Setting the pending command first gives the parser the context the dispatcher would give
        ' it. The parser is then called directly so its Boolean can be asserted.
        Line.Port().GetTxCommandInfo(command)
        Return parser(payload)
    End Function

    ''' <summary>A good reply is reported as parsed, and a K status cut short as not.</summary>
    <Fact>
    Public Sub Replies_ReportWhetherTheyWereParsed()
        Modes()
        Dim port As ComPorts = Line.Port()
        Assert.True(Parsed("n", AddressOf port.Process_N_Message, "N:D"))
        Assert.True(Parsed("t,s", AddressOf port.Process_T_Message, "TS:R,10,500"))
        Assert.True(Parsed("k,s", AddressOf port.Process_K_Message, "KU,1.25"))
        Assert.True(Parsed("k,D", AddressOf port.Process_K_Message, "KD"))
        Assert.True(Parsed("k,U,2", AddressOf port.Process_K_Message, "KU,2"))
        ' "KI,3[5" is cut short, so the K parser reports it as not parsed.
        Assert.False(Parsed("k,s", AddressOf port.Process_K_Message, "KI,3[5"))
        Assert.True(Parsed("de", AddressOf port.Process_DE_Message, "DE:5"))
        Assert.True(Parsed("dm", AddressOf port.Process_DM_Message, "DM:5"))
        Assert.True(Parsed("dl", AddressOf port.Process_DL_Message, "DL:5"))
        Assert.True(Parsed("og,m", AddressOf port.Process_OG_Message, "OGM:1"))
        Assert.True(Parsed("ng,d", AddressOf port.Process_NG_Message, "NGD:0.8"))
        ' The c,r reply is a bare number with no prefix and still counts as parsed.
        Assert.True(Parsed("c,r", AddressOf port.Process_C_Message, "120.5"))
        Assert.True(Parsed("sl,l", AddressOf port.Process_SL_Message, "SLL:E"))
        Assert.True(Parsed("l,s", AddressOf port.Process_L_Message, "LS:A"))
    End Sub

    ''' <summary>A settings reply out of shape or range changes nothing.</summary>
    <Fact>
    Public Sub SettingsReplies_OutOfShapeOrRangeAreRefused()
        Modes()
        With ComPorts.allGiDevices(0)
            ' Each field is seeded with a known value so that a refused reply can be seen to leave
            ' it unchanged.
            .AO1PV = "1" : .PWM_FlowDamping = "250" : .FFT_SampleRate = "3" : .FF_Type = "1"
            .POMode = "E" : .Total2Mode = "E" : .LowFlowCutOff = "2.5" : .FlowAlarmMode = "R"
            Reply("ao,1,s", "AO1S:9,1,2")
            Reply("sc,d", "SCD:fast")
            Reply("ft,s", "FTS:9")
            Reply("ff", "FF:2,9")
            Reply("p,D", "PS:X,1.5,200,10")
            Reply("t,2,D", "TS:D,10")
            ' "CL:" carries an empty value, another shape the parser must refuse.
            Reply("c,l,4", "CL:")
            Reply("a,s", "AS:S")
            ' All eight seeded values must survive the eight malformed replies above.
            Assert.Equal({"1", "250", "3", "1", "E", "E", "2.5", "R"}, {.AO1PV, .PWM_FlowDamping, .FFT_SampleRate, .FF_Type, .POMode, .Total2Mode, .LowFlowCutOff, .FlowAlarmMode})
        End With
    End Sub

#End Region

End Class
