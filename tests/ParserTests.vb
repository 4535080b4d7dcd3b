''' <summary>
''' The reply parsers, each played through the receive path as the serial loop plays it: the command
''' is queued as its sender queues it, taken off the queue and answered by the meter.
''' </summary>
Public Class ParserTests

    ''' <summary>Resets the line and sets the run flags the parsers gate on.</summary>
    Private Shared Sub Modes(Optional ByVal pi As Boolean = False, Optional ByVal allPi As Boolean = False, Optional ByVal syncAll As Boolean = False)
        Line.Reset()
        With Line.MainForm()
            .RunPIupdateActive = pi
            .RunAllPIupdateActive = allPi
            .SyncAllActive = syncAll
            .SyncCurrentActive = False
            .CurDevIndexTmp = 0
        End With
    End Sub

    Private Shared Sub Reply(ByVal command As String, ByVal payload As String)
        ComPorts.SendComandToTxQueue(command)
        Line.Answer(command, payload)
    End Sub

    ''' <summary>Shows a settings panel in a window, as MeterSettingsDialog does, so that its Load runs.</summary>
    Private Shared Function Host(ByVal panel As Control) As Form
        Dim window As New Form
        window.Controls.Add(panel)
        window.Show()
        Return window
    End Function

#Region "Issue 5: the missing parsers"

    <Fact>
    Public Sub ReadFlow_StoresTheNumberAndRejectsText()
        Modes()
        Reply("f", "12.345")
        Assert.Equal("12.345", ComPorts.allPiDevices(0).VolFlow)
        Reply("f", "Error#1")
        Assert.Equal("12.345", ComPorts.allPiDevices(0).VolFlow)
    End Sub

    <Fact>
    Public Sub EventRegister_ShowsActiveEventsDuringLiveReadAndFeedsTheResult()
        Modes(pi:=True)
        Dim port As ComPorts = Line.Port()
        port.GetTxCommandInfo("e")
        Assert.True(port.ProcessRxMessage("!01,E:101"))
        Assert.Equal("101", ComPorts.allPiDevices(0).DiagnosticEventReg)
        Assert.Equal("101", Line.MainForm().txtEvRegister.Text)
        Assert.Equal(ComPorts.EventCodeDesc(0) & vbCrLf & ComPorts.EventCodeDesc(8) & vbCrLf, Line.MainForm().lblDEventsList.Text)
        Assert.Equal(&H101, Line.MainForm().EventCodeHold)
        Assert.False(port.ProcessRxMessage("!01,E:XY"))
        Assert.False(port.ProcessRxMessage("!01,101"))
        Assert.Equal("101", ComPorts.allPiDevices(0).DiagnosticEventReg)
    End Sub

    <Fact>
    Public Sub FlowAlarmSwitch_FollowsTheMeterInBothGrids()
        Dim form As MainForm = Line.MainForm()
        Modes(pi:=True)
        form.AlmOnOff(0) = New Button With {.Text = "D"}
        Reply("a,E", "AE")
        Assert.Equal("E", ComPorts.allGiDevices(0).FlowAlarmMode)
        Assert.Equal("E", form.AlmOnOff(0).Text)
        Assert.Equal(Color.GreenYellow, form.AlmOnOff(0).BackColor)
        Reply("a,D", "TAD")
        Assert.Equal("E", ComPorts.allGiDevices(0).FlowAlarmMode)
        ' All-meter grid: the reply goes to the row whose button asked, once.
        Modes(allPi:=True)
        form.AlmOnOff(1) = New Button With {.Text = "E"}
        form.AllPI_Alm_Index = 3
        form.AllPI_Alm_RawIndex = 1
        form.AllPI_Alm_Request = True
        Reply("a,D", "AD")
        Assert.Equal("D", ComPorts.allGiDevices(3).FlowAlarmMode)
        Assert.Equal("D", form.AlmOnOff(1).Text)
        Assert.False(form.AllPI_Alm_Request)
        Assert.Null(ComPorts.allGiDevices(0).FlowAlarmMode)
    End Sub

    <Fact>
    Public Sub FlowAlarmLimitsAndReading_AreStored()
        Modes()
        FlowAlarmPanel.panelInstance = Nothing
        Reply("a,s", "AS:R,10.5,80")
        Assert.Equal("R", ComPorts.allGiDevices(0).FlowAlarmMode)
        Assert.Equal(10.5, ComPorts.allGiDevices(0).LowFlowAlarmLimit)
        Assert.Equal(80.0, ComPorts.allGiDevices(0).HighFlowAlarmLimit)
        Reply("a,h,90", "AH90")
        Reply("a,l,5", "AL5")
        Assert.Equal(90.0, ComPorts.allGiDevices(0).HighFlowAlarmLimit)
        Assert.Equal(5.0, ComPorts.allGiDevices(0).LowFlowAlarmLimit)
        Reply("a,r", "H")
        Reply("a,r", "X")
        Assert.Equal("H", ComPorts.allPiDevices(0).FlowAlarmReading)
        Reply("a,s", "AS:S")
        Assert.Equal("R", ComPorts.allGiDevices(0).FlowAlarmMode)
    End Sub

    <Fact>
    Public Sub Relays_StoresBothOutputsAndRejectsOutOfRange()
        Modes()
        OptOutPanel.panelInstance = Nothing
        Reply("r,s", "R:3,0")
        Assert.Equal("3", ComPorts.allGiDevices(0).DigOptOut1)
        Assert.Equal("0", ComPorts.allGiDevices(0).DigOptOut2)
        Reply("r,1,12", "R:1,12")
        Assert.Equal("3", ComPorts.allGiDevices(0).DigOptOut1)
    End Sub

    <Fact>
    Public Sub ProgrammedSetPoints_FillTheFlagsAndTheSteps()
        Modes()
        Reply("ps", "PSP:2,Y,5")
        Assert.Equal("2", ComPorts.allGiDevices(0).PSP_Loop)
        Assert.True(ComPorts.allGiDevices(0).PSP_RunFlag)
        Assert.Equal({True, False, True, False}, {ComPorts.PSPmask(0), ComPorts.PSPmask(1), ComPorts.PSPmask(2), ComPorts.PSPmask(3)})
        Reply("ps,3", "PSP:3,20.5,60,E")
        Assert.Equal("20.5", ComPorts.PSPsetPoint(3))
        Assert.Equal("60", ComPorts.PSPtime(3))
        Assert.True(ComPorts.PSPmask(3))
        Reply("ps,4", "PSP:3,1,1,D")
        Assert.Null(ComPorts.PSPsetPoint(4))
        Assert.Equal("20.5", ComPorts.PSPsetPoint(3))
    End Sub

    <Fact>
    Public Sub DfAndFp_OnlyCheckTheShape()
        Dim port As ComPorts = Line.Port()
        Assert.True(port.Process_DF_Message("DF:1"))
        Assert.False(port.Process_DF_Message("Error#1"))
        Assert.True(port.Process_FP_Message("FP:0"))
        Assert.False(port.Process_FP_Message("FP:"))
    End Sub

    <Fact>
    Public Sub SensorCalibrations_ShowTheCountsTheyRead()
        Modes()
        Dim forms = Global.TalvaTo.My.MyProject.Forms
        ComPorts.TempSensorCal = 1
        Reply("read,1", "3100")
        ComPorts.TempSensorCal = 2
        Reply("read,1", "1200")
        Reply("read,1", "abc")
        Assert.Equal("3100", forms.TemperatureSensorCal.lblADCSpan.Text)
        Assert.Equal("1200", forms.TemperatureSensorCal.lblADCOffset.Text)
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
        forms.PressureSensCal.PcalOption = 0
        Reply("read,7", "2048")
        Assert.Equal(2048, CInt(forms.LTCalibration.lblSensorCounts.Text))
    End Sub

    <Fact>
    Public Sub Diagnostic_ShowsItsPolledReadings()
        Modes()
        Dim diagnostic As Diagnostic = Global.TalvaTo.My.MyProject.Forms.Diagnostic
        diagnostic.lblDescr(0) = New Label
        diagnostic.lblDescr(4) = New Label
        diagnostic.FormCompLoaded = True
        Try
            Reply("f", "7.5")
            Reply("read,4", "D")
            Assert.Equal("7.5", diagnostic.lblDescr(0).Text)
            Assert.Equal("D", diagnostic.lblDescr(4).Text)
            Assert.Equal("Update Disabled: D", diagnostic.lblADUstatus.Text)
        Finally
            diagnostic.FormCompLoaded = False
        End Try
    End Sub

#End Region

#Region "Issue 5: slips mended"

    <Fact>
    Public Sub TempAndPressureAlarmLimitEcho_StoresTheValueOnly()
        Modes()
        Reply("ta,h,40", "TAH40")
        Reply("pa,l,5", "PAL5")
        Assert.Equal("40", ComPorts.allGiDevices(0).HighTempAlarmLimit)
        Assert.Equal("5", ComPorts.allGiDevices(0).LowPresAlarmLimit)
    End Sub

    <Fact>
    Public Sub FlowConditionsDuringSync_KeepsActual()
        Modes(syncAll:=True)
        FUC_Panel.panelInstance = Nothing
        Reply("fc,s", "FC ACT")
        Assert.Equal("A", ComPorts.allGiDevices(0).FlowUnitsConditions)
    End Sub

    <Fact>
    Public Sub EventsLogMask_IsShownOnlyOnTheOpenMaskPanel()
        Modes()
        SEL_Panel.panelInstance = SEL_Panel.GetInstance()
        SEM_Panel.panelInstance = Nothing
        Reply("sl,m", "SLM:5")
        Assert.Null(SEM_Panel.panelInstance)
        Dim mask As SEM_Panel = SEM_Panel.GetInstance()
        If mask.chkMask Is Nothing OrElse mask.chkMask(15) Is Nothing Then
            ReDim mask.chkMask(15)
            For i As Integer = 0 To 15
                mask.chkMask(i) = New CheckBox
            Next
        End If
        Reply("sl,m", "SLM:5")
        Assert.True(mask.chkMask(2).Checked)
        Assert.False(mask.chkMask(1).Checked)
        SEL_Panel.panelInstance = Nothing
        SEM_Panel.panelInstance = Nothing
    End Sub

    <Fact>
    Public Sub DensityAndCalibrationDate_LeaveGeneralInfoLabelsAlone()
        Modes()
        GasTablePanel.panelInstance = Nothing
        Dim info As CopyFilePanel = CopyFilePanel.GetInstance()
        If info.lblDeviceFunction Is Nothing Then info.lblDeviceFunction = New Label : info.lblTPOption = New Label
        info.lblDeviceFunction.Text = "F"
        info.lblTPOption.Text = "Y"
        Reply("mr,104", "1.293")
        Reply("mr,108", "01/02/2020")
        Assert.Equal("1.293", ComPorts.allGiDevices(0).FD_at_STD)
        Assert.Equal("01/02/2020", ComPorts.allGiDevices(0).GT_CalibrationDate)
        Assert.Equal("F", info.lblDeviceFunction.Text)
        Assert.Equal("Y", info.lblTPOption.Text)
        CopyFilePanel.panelInstance = Nothing
    End Sub

#End Region

#Region "Issue 6: parsers joined"

    <Fact>
    Public Sub InfoOtherGasAndLcdReplies_AreDispatched()
        Modes()
        CopyFilePanel.panelInstance = Nothing
        OtherGasPanel.panelInstance = Nothing
        LCD_Panel.panelInstance = Nothing
        Reply("mi", "DI:100,F,W,O,1.5,5")
        Reply("og,m", "OGM:1")
        Reply("l,c", "LC:7")
        Assert.Equal("100", ComPorts.allGiDevices(0).FullScaleFlow)
        Assert.Equal("1", ComPorts.allGiDevices(0).OG_DensityMode)
        Assert.Equal("7", ComPorts.allGiDevices(0).LCD_Contrast)
    End Sub

#End Region

#Region "Issue 7: replies the panels ask for"

    <Fact>
    Public Sub SetPoint_IsStoredFromTheMetersReply()
        Modes()
        Reply("s,25", "S:25")
        Reply("s,30", "X:30")
        Assert.Equal("25", ComPorts.allPiDevices(0).SetPoint)
        Assert.Equal("25", ComPorts.allGiDevices(0).SavedSetPoint)
    End Sub

    <Fact>
    Public Sub AnalogOutput1_ShowsFlowInUnitsAndSendsNothingUnchanged()
        Using window As Form = Host(AOut1Panel.GetInstance())
            Modes()
            Reply("ao,1,s", "AO1S:1,0.25,0.75")
            Dim panel As AOut1Panel = AOut1Panel.GetInstance()
            Assert.Equal(1, panel.cmbFlowAlarmPV.SelectedIndex)
            Assert.Equal("25.0", panel.txtAlarmHFL.Text)
            Assert.Equal("75.0", panel.txtAlarmLFL.Text)
            panel.ExececuteMethodButton.PerformClick()
            Assert.Empty(Line.Queued())
            panel.txtAlarmLFL.Text = "80"
            panel.ExececuteMethodButton.PerformClick()
            Assert.Equal({"ao,1,1,0.25,0.8"}, Line.Queued().ToArray())
            Line.Answer("ao,1,1,0.25,0.8", "AO1S:9,1,2")
            Assert.Equal("75.0", ComPorts.allGiDevices(0).AO1Value20mA)
        End Using
        AOut1Panel.panelInstance = Nothing
    End Sub

    <Fact>
    Public Sub AnalogOutput2_StoresTemperatureAsSent()
        Modes()
        AOut2Panel.panelInstance = Nothing
        ComPorts.allGiDevices(0).VolFlowEUindex = "2"
        ComPorts.allGiDevices(0).FullScaleFlow = "200"
        Reply("ao,2,s", "AO2S:3,-10,60")
        Assert.Equal({"3", "-10", "60"}, {ComPorts.allGiDevices(0).AO2PV, ComPorts.allGiDevices(0).AO2Value4mA, ComPorts.allGiDevices(0).AO2Value20mA})
        Reply("ao,2,s", "AO2S:1,0.1,0.5")
        Assert.Equal({"20.0", "100.0"}, {ComPorts.allGiDevices(0).AO2Value4mA, ComPorts.allGiDevices(0).AO2Value20mA})
    End Sub

    <Fact>
    Public Sub SignalConditioner_ShowsTheMetersSettings()
        Modes()
        Using window As Form = Host(PWM_DSP_Panel.GetInstance())
            Dim panel As PWM_DSP_Panel = PWM_DSP_Panel.GetInstance()
            Line.Answer("sc,m", "SCM:F")
            Line.Answer("sc,d", "SCD:250")
            Line.Answer("sc,f", "SCF:8,20,2.5")
            Line.Answer("sc,l", "SCL:E")
            Assert.Equal(1, panel.ComboBox1.SelectedIndex)
            Assert.Equal(250D, panel.numFlowDamp.Value)
            Assert.Equal({8D, 20D}, {panel.numNRF_SN.Value, panel.numNRF_TL.Value})
            Assert.Equal("2.5", panel.txtNRF_EL.Text)
            Assert.True(panel.RadioButton1.Checked)
            Reply("sc,d", "SCD:fast")
            Assert.Equal("250", ComPorts.allGiDevices(0).PWM_FlowDamping)
        End Using
        PWM_DSP_Panel.panelInstance = Nothing
    End Sub

    <Fact>
    Public Sub FftSettings_ShowTheMetersSettings()
        Modes()
        Using window As Form = Host(FFT_DSP_Panel.GetInstance())
            Dim panel As FFT_DSP_Panel = FFT_DSP_Panel.GetInstance()
            Line.Answer("ft,m", "FTM:D")
            Line.Answer("ft,t", "FTT:300")
            Line.Answer("ft,s", "FTS:3")
            Line.Answer("ft,d", "FTD:E")
            Line.Answer("ft,n", "FTN:40")
            Line.Answer("ft,a", "FTA:M,2000")
            Assert.True(panel.RadioButton2.Checked)
            Assert.Equal({300D, 40D, 2000D}, {panel.numFFTtrigLevel.Value, panel.numFFT_MNT.Value, panel.numFFT_TL.Value})
            Assert.Equal({3, 1}, {panel.ComboBox1.SelectedIndex, panel.ComboBox2.SelectedIndex})
            Assert.True(panel.RadioButton4.Checked)
            Assert.Equal("3", ComPorts.allGiDevices(0).FFT_SampleRate)
            Reply("ft,s", "FTS:9")
            Assert.Equal("3", ComPorts.allGiDevices(0).FFT_SampleRate)
        End Using
        FFT_DSP_Panel.panelInstance = Nothing
    End Sub

    <Fact>
    Public Sub FlowingFluidAndDensity_AreStored()
        Modes()
        FF_Panel.panelInstance = Nothing
        Reply("ff", "FF:1,2")
        Reply("fd", "FD:0.998")
        Reply("ff,0,9", "FF:2,9")
        Assert.Equal({"1", "2"}, {ComPorts.allGiDevices(0).FF_Type, ComPorts.allGiDevices(0).FF_Index})
        Assert.Equal("0.998", ComPorts.allGiDevices(0).FD_at_STD)
    End Sub

    <Fact>
    Public Sub PulseOutput_StoresTheStateEverySetAnswers()
        Modes()
        PulseOutput.panelInstance = Nothing
        Reply("p,s", "PS:E,1.5,100,10")
        Reply("p,t,200", "PS:E,1.5,200,10")
        Reply("p,D", "PS:X,1.5,200,10")
        Assert.Equal({"E", "1.5", "200", "10"}, {ComPorts.allGiDevices(0).POMode, ComPorts.allGiDevices(0).POUnitPerPulse, ComPorts.allGiDevices(0).POActiveTime, ComPorts.allGiDevices(0).POStartFlow})
    End Sub

    <Fact>
    Public Sub Totalizer2_ShowsTheMetersStateAndTotal()
        Modes()
        Using window As Form = Host(Total2Panel.GetInstance())
            Dim panel As Total2Panel = Total2Panel.GetInstance()
            Line.Answer("u", "UL/min")
            Line.Answer("t,2,r", "123.4")
            Line.Answer("t,2,s", "TS:E,10,500,1,30,60,1,Y")
            Assert.Equal("123.4", panel.lblToalReading.Text)
            Assert.True(panel.RadioButton1.Checked)
            Assert.Equal({"10", "500", "30", "60"}, {panel.txtAlarmHFL.Text, panel.txtAlarmLFL.Text, panel.txtPODelay.Text, panel.txtARDelay.Text})
            Assert.Equal(1, panel.cmbFlowAlarmPV.SelectedIndex)
            Assert.True(panel.chbARMode.Checked)
            Assert.True(ComPorts.allGiDevices(0).Total2Locked)
            Assert.Equal(500.0, ComPorts.allGiDevices(0).Total2VolLimit)
            Reply("t,2,D", "TS:D,10")
            Assert.Equal("E", ComPorts.allGiDevices(0).Total2Mode)
        End Using
        Total2Panel.panelInstance = Nothing
    End Sub

    <Fact>
    Public Sub CalibrationParameters_ShowTheMetersValues()
        Modes()
        Using window As Form = Host(CalibrationPanel.GetInstance())
            Dim panel As CalibrationPanel = CalibrationPanel.GetInstance()
            Line.Answer("c,p", "CP:30")
            Line.Answer("c,f", "CF:100")
            Line.Send()
            Line.Answer("c,t", "CT:12.5")
            Line.Answer("c,l", "CL:2.5")
            Assert.Equal(30D, panel.numPUDelay.Value)
            Assert.Equal({"100", "12.5", "2.5"}, {panel.txtFSrange.Text, panel.lblCalTimer.Text, panel.txtLowFlowCO.Text})
            Assert.Equal({"30", "100", "2.5"}, {ComPorts.allGiDevices(0).PowerOnDelay, ComPorts.allGiDevices(0).FullScaleFlow, ComPorts.allGiDevices(0).LowFlowCutOff})
            Reply("c,l,4", "CL:")
            Assert.Equal("2.5", ComPorts.allGiDevices(0).LowFlowCutOff)
        End Using
        CalibrationPanel.panelInstance = Nothing
    End Sub

#End Region

End Class
