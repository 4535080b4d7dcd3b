' Parses device replies for gas table selection, auto-zero, MW memory writes and temperature and
' pressure readings, then stores the results in per-device records and refreshes open forms and
' the status bar. Each handler reads the shared myCommandInfo, which describes the command that
' was sent, to decide which reply form to expect, so that record must be filled before a reply is
' processed. Results go into allGiDevices (configuration) or allPiDevices (live values) at
' MainForm.CurDevInd. While MainForm.SyncAllActive is set, the gas table handler writes only when
' CurDevIndexTmp equals CurDevInd, and the reading handlers store nothing. The structures declared
' here give the shape of those two records and of the command description.
Partial Public Class ComPorts

    Friend Delegate Sub UserInterfaceDataEventHandler(ByVal action As String, ByVal formText As String, ByVal textColor As Color)
    Friend Delegate Function WriteToComPortDelegate(ByVal textToWrite As String) As Boolean
    ''' <summary>
    ''' Configuration record for one device, kept in allGiDevices and indexed by MainForm.CurDevInd;
    ''' many fields hold the raw reply text, so numeric ones are converted with Val or CInt wherever
    ''' they are displayed.
    ''' </summary>
    Structure DeviceGeneralInfo
        ''' <summary>
        ''' Filled from the reply to an MW write at EE index 101 and shown on the status bar in
        ''' L/min.
        ''' </summary>
        Public FullScaleFlow As String
        Public DeviceFunction As String 'F - controller, V - Valve, 'C' - Communication; Tx
        ''' <summary>
        ''' The TR handler sets this to N when the temperature reply is Error#3 and to Y for any
        ''' other non-empty reply.
        ''' </summary>
        Public TPoption As String 'Y - T/P option ON, N - T/P option OFF
        Public AInputType As String 'W - used, N - not used
        Public AOutputType As String 'O - used, N - not used
        Public VolFlowUnits As String 'Volumetric Flow Units ( English or Metric), P = LPM or SLPM, M =CCM or SCCM, C = MSCFH or MSCFM
        Public MassFlowUnits As String 'Engin. M = LPHr or SLPM or CCM or SCCM, E = LbHr or SCFH or SCFM or MSCFH or MSCFM
        Public SavedSetPoint As String
        Public PresentOnBus As Boolean
        Public PowerOnDelay As String 'D - Delay Enabled, E- disabled.
        Public FlowUnitsConditions As String 'condition unit setting is LPM or SLPM if SL = 1, otherwise zero if L = 0. 
        Public SerialNumber As String 'Device Serial Number
        Public ModelNumber As String 'Model Number
        ''' <summary>
        ''' Written by the GS reply (the text after the space) and by an MW reply for EE index 100.
        ''' </summary>
        Public FlowingFluid As String 'name of the flowing fluid
        Public UserTagNumber As String
        Public FlowAlarmMode As String 'H - above set point, L - below set point, B - disabled
        Public FlowAlarmPV As String 'P/V or M/H flow today might have or not a value
        Public HighFlowAlarmLimit As Double
        Public LowFlowAlarmLimit As Double
        Public FlowAlarmDelay As String
        Public FlowAlarmLatch As Boolean
        Public RS485Address As String
        Public HighTempAlarmLimit As String '4095 is max Value
        Public LowTempAlarmLimit As String
        Public TempAlarmDelay As String
        Public TempAlarmLatch As Boolean
        Public PresAlarmMode As String
        Public HighPresAlarmLimit As String '4095 is max Value
        Public LowPresAlarmLimit As String
        Public PresAlarmDelay As String
        Public PresAlarmLatch As Boolean
        Public Total1Mode As String 'to 0,P,V, 1 to -0.01,p,V or -0.01.H.M & -0.1, 0.l,V, -0.1.L,V
        Public Total1PV As String 'Total1_PV is data of Total 1 Parameter Value, E.G. S = Standard , if it is missing then ""(empty string).
        Public StartTotal1atFlow As Double 'Data is first number and this is set as a Volume Unit in the single parameter value field
        Public Total1VolLimit As Double
        Public Total1PODelay As String
        Public Total1AutoResetMode As Boolean
        Public Total1ARDelay As String 'Auto-reset period
        Public N2_RollBack As String
        Public Total2Mode As String 'to 0,P,V, 1 to -0.01,p,V or -0.01.H.M & -0.1, 0.l,V, -0.1.L,V
        Public Total2PV As String
        Public StartTotal2atFlow As Double 'Data is first number
        Public Total2VolLimit As Double
        Public Total2PODelay As String
        Public Total2AutoResetMode As Boolean
        Public Total2ARDelay As String
        Public Total2Locked As Boolean
        Public Total2CountDirection As String 'U - count up, D - count down
        Public POMode As String 'FFT,NRF,PWM,OUT, AFP, TRB
        Public POStartFlow As String '2 byte integer In Units Per Pulse
        Public POUnitPerPulse As String 'one byte integer
        Public POActiveTime As String
        Public AO1PV As String
        Public AO1Value4mA As String
        Public AO1Value20mA As String
        Public AO2PV As String
        Public AO2Value4mA As String
        Public AO2Value20mA As String
        Public VolFlowEUindex As String
        Public DigOptOut1 As String
        Public DigOptOut2 As String
        Public PWM_NRF_NumSampl As String
        Public PWM_NRF_TimeLimit As String
        Public PWM_NRF_ErrorLimit As String
        Public PWM_VortexFreqSource As String
        Public PWM_PulseMeasureInt As String
        Public PWM_FlowDamping As String 'Between 0 and 255
        Public PWM_TurbWindow As String
        Public PWM_FlowLinearizer As String
        Public FFT_AttMode As String 'Between 0 and 255
        Public FFT_TargetLevel As String
        Public FFT_SampleRate As String
        Public FFT_TriggerLevel As String
        Public FFT_NoizeThresh As String
        Public FFT_Mode As String 'FFT Mode Select 1 to 6
        Public FFT_DampingMode As String
        Public LowFreqCutOff As String
        Public HighFreqCutOff As String
        Public CalibrationFactor As String
        Public LowFlowCutOff As String
        Public FF_Type As String 'field F2 Gas Properties
        Public FF_Index As String 'Gas Properties
        ''' <summary>
        ''' Filled from an MW reply for EE index 104.
        ''' </summary>
        Public FD_at_STD As String 'Gas Properties
        Public GD_MolWaight As String 'Molecular Weight
        Public GD_CritTempF As String 'Critical Temperature F
        Public GD_CritPresPSIA As String 'Crititcal Pressure PSIA
        Public FlowReadingAveraging As String 'Between 0 and 255
        Public CalibrationFluidName As String
        Public STD_T As String
        Public STD_P As String
        Public Normal_T As String
        Public Normal_P As String
        Public Actual_T As String
        Public Actual_P As String
        Public API_Dens As String
        Public MatedDeviceSerNumber As String
        Public API_K1 As String
        Public OG_DensityMode As String 'ON /OFF
        ''' <summary>
        ''' The GS reply stores the text between S and the space here, including the space itself;
        ''' the other G reply form stores everything after the first T. Displays add 1, so table 0
        ''' is shown as 1.
        ''' </summary>
        Public GasTableNumber As String
        Public FlowAlarmLatchHigh As Boolean
        Public GT_CalibrationDate As String
        Public GT_CalDateDue As String
        Public OperGasKF_RelN2 As String
        Public DecimalPointPrecision As String
        Public KFInternalIndexName As String
        Public UDUnitKfactor As String
        Public UDUnitTimeBase As String
        Public UDUnitUseDensity As String
        Public KfactorMode As String
        Public KFInternalIndex As String
        Public KFUserDefindVal As String
        Public SEL_CI As String
        Public SEL_RC As String
        Public SEL_Date As String
        Public SEL_Time As String
        Public SEL_Code As String
        Public SEL_LM As String
        Public LCD_Diagnostic As String
        Public LCD_Mask As String
        Public LED_Diagnostic As String
        Public PSP_Loop As String
        Public PSP_RunFlag As Boolean
        Public PSP_Mask As String
        Public LCD_Contrast As String
        Public LCD_BackLight As String
        Public KFInternalIndexValue As String
        Public DL_CI As String
        Public UserTagName As String
        Public TempAlarmMode As String 'H = High, L - low, B - disabled

    End Structure
    ''' <summary>
    ''' Live readings and status for one device, kept in allPiDevices at the same index as its
    ''' configuration record.
    ''' </summary>
    Structure DeviceProcessInfo
        Public SetPoint As String
        Public VolFlow As String 'primary varianble of Tx was Mass Flow reading, XV command
        ''' <summary>
        ''' Raw TR reply text, which can be an error string such as Error#3.
        ''' </summary>
        Public TempReading As String 'T variable
        ''' <summary>
        ''' Raw PR reply text, stored as received.
        ''' </summary>
        Public PressReading As String
        Public MassFlow As String 'S variable
        Public Total1HitLimit As Boolean
        Public Total2HitLimit As Boolean
        Public FlowAlarmStatusHold As String
        Public Total1Reading As String
        Public BackDoorEnabled As String
        Public FlowAlarmReading As String
        Public AllPIErrorCounter As Integer
        Public ActuallyOnBus As Boolean
        Public DiagnosticEventReg As String
        Public CalTimerReading As String
        ''' <summary>
        ''' Set to N after a ZN reply or a ZNI zero result, and to D when a zero-now run is
        ''' abandoned on Error#6 or on an unexpected Z,S reply.
        ''' </summary>
        Public AutoZeroStatus As String
        ''' <summary>
        ''' Count field of the last ZNI reply.
        ''' </summary>
        Public AutoZeroNowStatus As String
        ''' <summary>
        ''' Value field of a ZV reply; it is stored even when it falls outside 0 to 4095.
        ''' </summary>
        Public ZeroValue As String
        Public TempAlarmReading As String
        Public PressAlarmReading As String

    End Structure

    ''' <summary>
    ''' Describes the command last sent; the handlers read NumOfArg and Arguments from the shared
    ''' myCommandInfo to pick the reply form they expect.
    ''' </summary>
    Friend Structure CommandInfo
        Friend Command As String
        Friend NumOfArg As Integer
        Friend Arguments() As String
        Friend ValidationField As String
    End Structure
#Region "G message response"
    'command is G, syntax: G,GN x,GN Y, Example G,0,New Table 
    '                        GN = GNOMON, x = gas table index and in this example is 0, 
    '                        Y = GNOMON Gas Table Name, New Table  
    Friend Function Process_G_Message(ByVal Reply As String) As Boolean
        ' The argument count of the sent command chooses between two reply forms: GS<number>
        ' <name> for up to one argument, and a number after T for more. Only the GS form, with
        ' both its number and its name present, makes the function return True.
        Dim pComma As Integer
        Dim pNewGName, pFluidName, pOneChar, pGasField As String
        Dim pCounter As Integer
        Dim pReplyValid As Boolean
        Dim pNumOfArguments As Integer = 1  'the number of data fields in G message

        pReplyValid = False
        pOneChar = "S"

        ' Panel state is captured once, so GetInstance is called only on panels that are already
        ' open.
        Dim pCopyFilePanelClosed As Boolean = CopyFilePanel.panelInstance Is Nothing
        Dim pGasTablePanelClosed As Boolean = GasTablePanel.panelInstance Is Nothing
        If myCommandInfo.NumOfArg <= 1 Then
            ' InStr is 1-based and finds the first S, so Left(Reply, pComma) equals GS only when
            ' the reply starts with GS; for GS3 Air, pComma is 2.
            pComma = InStr(Reply, pOneChar)
            If pComma > 0 Then
                pNewGName = Left(Reply, pComma)
                If pNewGName = "GS" Then
                    ' For GS3 Air the gas field is 3 Air.
                    pGasField = Mid(Reply, pComma + 1)
                    If Len(pGasField) > 0 Then
                        ' A space separates the number from the name; for 3 Air, pComma is 2.
                        pComma = InStr(pGasField, " ") 'this space delimiter
                        If pComma > 0 Then
                            ' Left keeps the space, so the stored number is 3 followed by a space.
                            pNewGName = Left(pGasField, pComma)
                            ' Outside sync-all mode the current device is updated directly; during
                            ' sync it is updated only when CurDevIndexTmp matches CurDevInd.
                            If Not MainForm.SyncAllActive Then
                                allGiDevices(MainForm.CurDevInd).GasTableNumber = pNewGName
                                pFluidName = Mid(pGasField, pComma + 1)
                                allGiDevices(MainForm.CurDevInd).FlowingFluid = pFluidName
                                ' + binds tighter than &, so the number is incremented before the
                                ' text is joined: GS3 Air shows GT:4,Air.
                                MainForm.ToolStripStatusLabel10.Text = "GT:" & CInt(pNewGName) + 1 & "," & pFluidName
                            Else
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).GasTableNumber = pNewGName
                                    pFluidName = Mid(pGasField, pComma + 1)
                                    allGiDevices(MainForm.CurDevInd).FlowingFluid = pFluidName
                                    MainForm.ToolStripStatusLabel10.Text = "GT:" & CInt(pNewGName) + 1 & "," & pFluidName
                                End If
                            End If
                            ' The custom format 0# pads to two digits, so table 3 shows as GT:04
                            ' followed by the name; it reads the stored record, so during sync it
                            ' shows whatever that record already holds.
                            If Not pCopyFilePanelClosed Then CopyFilePanel.GetInstance().lblFlowingFluid.Text = "GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "0#") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
                            If Not pGasTablePanelClosed Then
                                GasTablePanel.GetInstance().NumericUpDown1.Value = CInt(allGiDevices(MainForm.CurDevInd).GasTableNumber) + 1
                                GasTablePanel.GetInstance().lbGasTableName.Text = allGiDevices(MainForm.CurDevInd).FlowingFluid
                            End If
                            ' This is the only place pCounter is incremented, so reaching it is
                            ' the only way the reply is accepted.
                            pCounter = pCounter + 1 'pCounter will track how many data fields response had.
                        Else
                            ' A missing name leaves pCounter at 0, so control falls through to the
                            ' end and the function returns False.
                            Console.WriteLine("Gus Name Data Field is missing")
                        End If
                    Else
                        Console.WriteLine("Gus Number Data Field is missing")
                        Return pReplyValid
                    End If
                Else
                    Console.WriteLine("Command is not: G")
                    Return pReplyValid
                End If
            Else
                Console.WriteLine("Delimiter 'G' is missing")
                Return pReplyValid
            End If

        Else
            ' In the GT form, everything after the first T is stored as the table number with no
            ' further checks.
            pOneChar = "T"
            pComma = InStr(Reply, pOneChar)
            If pComma > 0 Then

                pGasField = Mid(Reply, pComma + 1)
                If Not MainForm.SyncAllActive Then
                    allGiDevices(MainForm.CurDevInd).GasTableNumber = pGasField
                Else
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        allGiDevices(MainForm.CurDevInd).GasTableNumber = pGasField
                    End If
                End If

            Else
                Console.WriteLine("Not a 'GT' command")
            End If
        End If
        ' pCounter changes only in the GS path, so a GT-form reply returns False even after its
        ' number has been stored.
        If pCounter = pNumOfArguments Then pReplyValid = True
        Return pReplyValid
    End Function
#End Region
#Region "Z message response"
    ''' <summary>
    ''' Handles auto-zero replies; the first argument of the sent Z command (N, W, S or V, in either
    ''' case) picks the expected form, and exactly one argument is required. pReplyValid is never
    ''' set to True, so every path returns False, and results reach the rest of the program through
    ''' allPiDevices and the EL_FromEE form.
    ''' </summary>
    Friend Function Process_Z_Message(ByVal Reply As String) As Boolean
        Dim pNumOfArguments, pComma As Integer
        Dim pzCommand, pDataField As String
        Dim pReplyValid As Boolean
        Dim pDataSetValue As Double
        Dim pDelimier As String

        pReplyValid = False
        pDelimier = ","

        ' Any letter other than N, W, S or V matches no case and falls through to return False.
        Select Case myCommandInfo.Arguments(0)
            Case "n", "N"
                If myCommandInfo.NumOfArg = 1 Then
                    pNumOfArguments = 1 'expecting only one argument, I might need to provide a validation criteria
                    Select Case Reply
                        Case "ZN"
                            ' ZN marks the device as not zeroing, and the Error#6 branch below
                            ' checks for that state.
                            allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N"
                        Case Else
                            Console.WriteLine("Not a Z,N command")
                            Return pReplyValid
                    End Select
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,N command")
                    Return pReplyValid
                End If
            Case "w", "W"
                If myCommandInfo.NumOfArg = 1 Then
                    pNumOfArguments = 1 ' expecting only one argument, I might need to provide a validation criteria
                    Select Case Reply
                        ' ZW is accepted without changing any state.
                        Case "ZW"
                        Case Else
                            Console.WriteLine("Not a Z,W command")
                            Return pReplyValid
                    End Select
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,W command")
                    Return pReplyValid
                End If
            Case "s", "S"
                If myCommandInfo.NumOfArg = 1 Then
                    pNumOfArguments = 1 ' expecting only one argument(if command is Z,S), I might need to provide a validation criteria
                    Select Case Reply
                        ' Error#6 during an active zero-now run with status N abandons the run:
                        ' the status becomes D, the timer stops and the form's buttons and group
                        ' box are re-enabled while the progress display is hidden.
                        Case "Error#6"
                            If EL_FromEE.DoZeroNow_Active Then
                                If allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N" Then
                                    allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "D"
                                    EL_FromEE.Button5.Enabled = True
                                    EL_FromEE.Timer1.Stop()
                                    EL_FromEE.Timer1.Enabled = False
                                    EL_FromEE.DoZeroNow_Active = False
                                    EL_FromEE.Label5.Visible = False
                                    EL_FromEE.GroupBox1.Enabled = True
                                    EL_FromEE.Button2.Enabled = True
                                    EL_FromEE.ProgressBar1.Visible = False
                                    EL_FromEE.Label3.Visible = False
                                End If
                            End If
                        Case Else
                            pComma = InStr(Reply, pDelimier)
                            If pComma > 0 Then
                                ' The text before the first comma names the reply; the whole reply
                                ' is mirrored to the diagnostic form when that form is loaded.
                                pzCommand = Left(Reply, pComma - 1)
                                If Diagnostic.FormCompLoaded Then Diagnostic.lblDescr(3).Text = Reply
                                If pzCommand = "ZNI" Then 'partcommand auto zero. When user sent Z,S command, instrument stopped
                                    'auto zero and return back its status and its zero value data field.
                                    allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N" 'we got auto zero value, so the process is finished
                                    If EL_FromEE.DoZeroNow_Active Then EL_FromEE.Label5.Visible = True

                                    ' The field after the comma is the zero count; ZNI,3071 gives
                                    ' 3071.
                                    pDataField = Mid(Reply, pComma + 1)
                                    If Len(pDataField) > 0 Then
                                        allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus = pDataField
                                        If EL_FromEE.DoZeroNow_Active Then
                                            EL_FromEE.lblDacZeroCounts.Text = pDataField
                                            EL_FromEE.lblDacZeroCounts.BackColor = Color.Beige
                                            EL_FromEE.ProgressBar1.Value = pDataField
                                            ' The percentage is the distance from the nearer end
                                            ' of the 0 to 4095 range, divided by 40.95 (4095 /
                                            ' 100): 3071 gives (4095 - 3071) / 40.95 and 1024
                                            ' gives 1024 / 40.95, both about 25.006, while exactly
                                            ' 2047 is shown as 50.
                                            If CInt(pDataField) > 2047 Then
                                                pDataSetValue = (4095 - CInt(pDataField)) / 40.95
                                            ElseIf CInt(pDataField) < 2047 Then
                                                pDataSetValue = (CInt(pDataField)) / 40.95
                                            Else
                                                pDataSetValue = 50
                                            End If
                                            ' ##0.0# shows one or two decimals, so 25.006 is
                                            ' displayed as 25.01 %.
                                            EL_FromEE.Label3.Text = Format(pDataSetValue, "##0.0#") & " %"
                                        End If
                                    Else
                                        Console.WriteLine("Zero value Argument is missing for Z,S command")
                                        Return pReplyValid
                                    End If
                                Else
                                    ' While a zero-now run is active, any other comma reply is
                                    ' treated like Error#6 and ends the run.
                                    If EL_FromEE.DoZeroNow_Active Then
                                        allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "D"
                                        EL_FromEE.Button5.Enabled = True
                                        EL_FromEE.Timer1.Stop()
                                        EL_FromEE.Timer1.Enabled = False
                                        EL_FromEE.DoZeroNow_Active = False
                                        EL_FromEE.Label5.Visible = False
                                        EL_FromEE.GroupBox1.Enabled = True
                                        EL_FromEE.Button2.Enabled = True
                                        EL_FromEE.ProgressBar1.Visible = False
                                        EL_FromEE.Label3.Visible = False
                                    Else
                                        Console.WriteLine("Command is not: Z,S")
                                    End If
                                    Return pReplyValid
                                End If
                            Else
                                ' A reply without a comma that is not Error#6 is only logged;
                                ' control falls through.
                                Console.WriteLine("Delimiter ',' missing during Z,S command, while AutoZero active")
                            End If
                    End Select
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,S command")
                    Return pReplyValid
                End If
            ' Expects ZV,<value>; the text before the comma must be exactly ZV.
            Case "v", "V"
                If myCommandInfo.NumOfArg = 1 Then
                    pNumOfArguments = 1 ' expecting only one argument, I might need to provide a validation criteria
                    pComma = InStr(Reply, pDelimier)
                    If pComma > 0 Then
                        pzCommand = Left(Reply, pComma - 1)
                        If pzCommand = "ZV" Then
                            pDataField = Mid(Reply, pComma + 1)
                            If Len(pDataField) > 0 Then
                                allPiDevices(MainForm.CurDevInd).ZeroValue = pDataField
                                ' Only counts from 0 to 4095 reach the numeric control, although
                                ' the raw text has already been stored; And evaluates both sides,
                                ' and a non-numeric field makes CInt throw.
                                If CInt(pDataField) >= 0 And CInt(pDataField) < 4096 Then
                                    EL_FromEE.NumericUpDown1.Value = CInt(pDataField)
                                End If
                            Else
                                Console.WriteLine("Second argument is missing for Z,V command")
                                Return pReplyValid
                            End If
                        Else
                            Console.WriteLine("Not a Z,V command")
                            Return pReplyValid
                        End If
                    Else
                        Console.WriteLine("Delimiter is missing for Z,V command")
                        Return pReplyValid
                    End If

                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,V command")
                    Return pReplyValid
                End If
        End Select
        Return pReplyValid
    End Function
#End Region
#Region "MW meassage response"
    ''' <summary>
    ''' Handles the echo of an MW write to EE indexes 100 to 109, expected as
    ''' MW,&lt;index&gt;,&lt;value&gt;; only offsets 0, 1 and 4 update the record. Every explicit
    ''' return yields the unchanged False, and the function ends without a Return, which also yields
    ''' False, so indexes outside 100 to 109 are ignored.
    ''' </summary>
    Friend Function Process_MW_Message(ByVal Reply As String) As Boolean
        Dim pReplyValid As Boolean
        Dim pEEIndex, pComma As Integer
        Dim pDataField, pCommandID As String
        Dim pDelimier As String
        pReplyValid = False
        pDelimier = ","
        ' The EE index comes from the sent command, not from the reply, and CInt throws if it is
        ' not numeric.
        pEEIndex = CInt(myCommandInfo.Arguments(0))
        ' The raw reply is shown on the EE access form whenever that form is active, before any
        ' checks run.
        If EE_Access.EE_Access_Active Then EE_Access.Label5.Text = Reply

        If pEEIndex >= 100 And pEEIndex <= 109 Then
            'only the first data filed is TP value, all others I should not update
            'mw1_SP,target,setpoint, GN,0,new gas
            If Len(Reply) > 0 Then
                pComma = InStr(Reply, pDelimier)
                If pComma > 0 Then
                    pCommandID = Left(Reply, pComma - 1)
                    If pCommandID = "MW" Then
                        pDataField = Mid(Reply, pComma + 1)

                        pComma = InStr(pDataField, pDelimier) 'check to see if this is Input type sending message
                        If pComma > 0 Then
                            pCommandID = Left(pDataField, pComma - 1)
                            ' The echoed index must equal the one sent; for example, MW,101,12.5
                            ' follows a write to index 101.
                            If CInt(pCommandID) = pEEIndex Then
                                pDataField = Mid(pDataField, pComma + 1) ' value field
                                If Len(pDataField) > 0 Then

                                    ' The offset from 100 picks the field: 0 is the fluid name, 1
                                    ' the full-scale flow and 4 FD_at_STD; other offsets in range
                                    ' return early.
                                    Select Case pEEIndex - 100
                                        Case 0 'GasTable index and Name
                                            allGiDevices(MainForm.CurDevInd).FlowingFluid = pDataField
                                            ' The number comes from the record, so the label shows
                                            ' the table number stored by the last G reply.
                                            MainForm.ToolStripStatusLabel10.Text = "GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & " " & pDataField
                                        Case 1 'fullscale flow, FS: d.dddd
                                            allGiDevices(MainForm.CurDevInd).FullScaleFlow = pDataField
                                            ' For 12.5 the label reads FS: 12.5 L/min; Val turns
                                            ' non-numeric text into 0.
                                            MainForm.ToolStripStatusLabel12.Text = "FS: " & Format(Val(pDataField), "#0.####") & " L/min"
                                        Case 4
                                            allGiDevices(MainForm.CurDevInd).FD_at_STD = pDataField
                                        Case Else
                                            Return pReplyValid
                                    End Select
                                Else
                                    Console.WriteLine("The length of second argument in MW command is zero")
                                    Return pReplyValid
                                End If
                            Else
                                Console.WriteLine("Received EE Index does not match with EE index in MW command")
                                Return pReplyValid
                            End If
                        Else
                            Console.WriteLine("Second delimiter missing for MW command")
                            Return pReplyValid
                        End If
                    Else
                        Console.WriteLine("Not a MW command")
                        Return pReplyValid
                    End If
                Else
                    Console.WriteLine("First delimiter missing for MW command")
                    Return pReplyValid
                End If
            Else
                Console.WriteLine("No Reply for MW command")
                Return pReplyValid
            End If
        End If
    End Function

#End Region
#Region "TR and PR message response"
    ''' <summary>
    ''' Stores a temperature reply and uses it to detect the T/P option: Error#3 means the option is
    ''' absent, and any other text means it is present. Any non-empty reply counts as its one data
    ''' field and returns True; an empty reply returns False.
    ''' </summary>
    Friend Function Process_TR_Message(ByVal Reply As String) As Boolean
        Dim pCounter As Integer
        Dim pReplyValid As Boolean = False
        Dim pNumOfArguments As Integer = 1 'the number of data fields in TR message

        If Len(Reply) > 0 Then
            ' T/P detection and the follow-up commands run only when neither the run-all update
            ' nor sync-all mode is active.
            If Not MainForm.RunAllPIupdateActive Then
                If Not MainForm.SyncAllActive Then
                    allPiDevices(MainForm.CurDevInd).TempReading = Reply
                    If Reply = "Error#3" Then
                        MainForm.ToolStripStatusLabel16.Text = "T/P: No"
                        allGiDevices(MainForm.CurDevInd).TPoption = "N"
                    Else
                        MainForm.ToolStripStatusLabel16.Text = "T/P:Yes"
                        allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                        If Not MainForm.RunPIupdateActive Then
                            ' When the option is present, queues ta,s and pa,s unless a
                            ' single-device update is running.
                            SendComandToTxQueue("ta,s")
                            SendComandToTxQueue("pa,s")
                        End If
                    End If
                End If
            End If
            ' During a run-all update outside sync, the reading is stored without touching
            ' TPoption; under sync-all nothing is stored.
            If Not MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then allPiDevices(MainForm.CurDevInd).TempReading = Reply
            pCounter = pCounter + 1
        Else
            Console.WriteLine("Data Field is missing for TR command")
            Return pReplyValid
        End If
        If pCounter = pNumOfArguments Then pReplyValid = True
        Return pReplyValid
    End Function

    ''' <summary>
    ''' Stores a pressure reply; taken together, the two conditions store it whenever SyncAllActive
    ''' is off, whatever the run-all mode. Any non-empty reply returns True, and an empty one
    ''' returns False.
    ''' </summary>
    Friend Function Process_PR_Message(ByVal Reply As String) As Boolean
        Dim pCounter As Integer
        Dim pReplyValid As Boolean = False
        Dim pNumOfArguments As Integer = 1 'the number of data fields in PR message

        If Len(Reply) > 0 Then
            If Not MainForm.RunAllPIupdateActive Then
                If Not MainForm.SyncAllActive Then allPiDevices(MainForm.CurDevInd).PressReading = Reply
            End If
            If Not MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then allPiDevices(MainForm.CurDevInd).PressReading = Reply
            pCounter = pCounter + 1
        Else
            Console.WriteLine("Data Field is missing for PR command")
            Return pReplyValid
        End If
        If pCounter = pNumOfArguments Then pReplyValid = True
        Return pReplyValid
    End Function
#End Region
End Class
