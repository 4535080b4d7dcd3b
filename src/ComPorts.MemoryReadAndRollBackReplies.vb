' Turns one device reply to an MR or N request into stored values and screen updates.
' Process_MR_Message reads the memory index of the request from myCommandInfo.Arguments(0), so
' that must still describe the request this reply answers. It then sends the reply to exactly one
' consumer: an export, a calibration load, a config read, or the silent path. The silent path
' saves the value on the current device in allGiDevices and refreshes any panel that is open.
' Process_N_Message splits an "N:" reply, then either marks an RS485 address as found or stores
' the rollback value.
Partial Public Class ComPorts

#Region "AllCommandAndReturnReply parameters more Runtime values"
#End Region

    ''' <summary>
    ''' Checks the consumers in a fixed order: CF_Export export, LTCalibration load, EditConfig
    ''' read, and otherwise the silent path. Only the first active one gets the reply. The result is
    ''' True only when the silent path accepts index 1, 2, 104 or 105. Every other case returns
    ''' False, including the three other modes.
    ''' </summary>
    Friend Function Process_MR_Message(ByVal Reply As String) As Boolean
        Dim Ind As Integer
        Dim strValue As String
        Dim sResult As Boolean = False
        Dim CopyIsUpdated As Boolean = False
        Dim FDatIsUpdated As Boolean = False
        Dim findDirPanelNotOpen As Boolean = False
        Dim fucPanelNotOpen As Boolean = False
        Dim gasTablePanelNotOpen As Boolean = False

        If CF_Export.EE_Export_Active Then
            Ind = myCommandInfo.Arguments(0)
            ' Indices below 73 are stored in their own slot. Higher ones move down by 27, so index
            ' 100 lands in slot 73 and index 134 in slot 107.
            If Ind < 73 Then
                CF_Export.myIndex(Ind) = myCommandInfo.Arguments(0)
                CF_Export.myValue(Ind) = Reply ' assign to other fields so that their values can be retained
            Else
                CF_Export.myIndex(Ind - 27) = myCommandInfo.Arguments(0)
                CF_Export.myValue(Ind - 27) = Reply ' assign to other fields so that their values can be retained
            End If

            ' Index 134 is treated as the end of the export read, so Timer2 is started to let
            ' CF_Export carry on once that value is in.
            If CInt(myCommandInfo.Arguments(0)) = 134 Then
                CF_Export.Timer2.Enabled = True
                CF_Export.Timer2.Start()
            End If
        ElseIf LTCalibration.EELoadActive Then
            Ind = myCommandInfo.Arguments(0)
            ' In the range 113 to 134, odd indices carry frequencies and even ones carry PFS
            ' values, paired downward from the top. So 133 and 134 fill slot 0, and 113 and 114
            ' fill slot 10.
            If Ind >= 113 And Ind <= 134 Then
                Select Case Ind
                    Case 113, 115, 117, 119, 121, 123, 125, 127, 129, 131, 133
                        Dim k As Integer = (133 - Ind) / 2 ' index for frequency
                        If k >= 0 Then
                            ' Here CopyIsUpdated is reused to mean that the text box for slot k
                            ' does not exist. In that case nothing is stored, but the progress bar
                            ' still steps.
                            CopyIsUpdated = LTCalibration.txtFreqVal(k) Is Nothing
                            If Not CopyIsUpdated Then
                                LTCalibration.FValue(k) = Reply
                                LTCalibration.txtFreqVal(k).Text = Reply
                            End If
                        End If
                        LTCalibration.ProgressBar1.PerformStep()
                        ' Index 113 is handled as the last reply of the load. The load flag is
                        ' cleared and the progress bar hidden, so later replies fall through to
                        ' the other branches.
                        If Ind = 113 Then
                            LTCalibration.EELoadActive = False
                            LTCalibration.ProgressBar1.Visible = False
                        End If
                    Case 114, 116, 118, 120, 122, 124, 126, 128, 130, 132, 134
                        Dim k As Integer = (134 - Ind) / 2 ' index for PFS
                        If k >= 0 Then
                            FDatIsUpdated = LTCalibration.txtPFS(k) Is Nothing
                            If Not FDatIsUpdated Then
                                LTCalibration.PFS(k) = Reply

                                ' PFS keeps the raw reply but shows it times 100 with one or two
                                ' decimals. For example, "0.25" shows as "25.0" and "0.1234" as
                                ' "12.34".
                                LTCalibration.txtPFS(k).Text = Format(Val(Reply) * 100, "##0.0#")

                            End If
                        End If
                        LTCalibration.ProgressBar1.PerformStep()

                End Select
            End If
        ElseIf EditConfig.ReadyToReadEE Then
            Ind = myCommandInfo.Arguments(0)
            ' Indices 100 to 109 fill txtBoxes 0 to 9 in order, so 104 goes to txtBoxes(4). Other
            ' indices are ignored in this mode.
            If Ind >= 100 And Ind <= 109 Then
                EditConfig.txtBoxes((Ind - 100)).Text = Reply
            End If
        Else
            ' On the silent path the EE_Access label shows every reply, whatever its index, before
            ' the index-specific handling below.
            If EE_Access.EE_Access_Active Then
                EE_Access.lblMR_Reply.Text = Reply
            End If
            ' Silent MR
            CopyIsUpdated = CopyFilePanel.panelInstance Is Nothing
            FDatIsUpdated = LCD_Panel.panelInstance Is Nothing
            findDirPanelNotOpen = FindDirectoriesPanel.panelInstance Is Nothing
            fucPanelNotOpen = FUC_Panel.panelInstance Is Nothing
            gasTablePanelNotOpen = GasTablePanel.panelInstance Is Nothing
            ' The index is compared as text. Indices not listed below are ignored, and the method
            ' then returns False.
            Dim MemIndex As String = myCommandInfo.Arguments(0)
            Select Case MemIndex
                Case "1"
                    ' A serial number of five characters or fewer is rejected and only logged.
                    If Len(Reply) > 5 Then
                        allGiDevices(MainForm.CurDevInd).SerialNumber = Reply
                        ' The status bar shows the serial when neither a run-all update nor
                        ' sync-all is active. During sync-all it shows only for the device held in
                        ' CurDevIndexTmp. During a run-all update without sync-all the label is
                        ' left unchanged.
                        If Not MainForm.RunAllPIupdateActive Then
                            If Not MainForm.SyncAllActive Then
                                MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                            ElseIf MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                            End If
                        Else
                            If MainForm.SyncAllActive Then
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                End If
                            End If
                        End If
                        If Not CopyIsUpdated Then
                            CopyFilePanel.GetInstance.lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
                        End If

                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(0).Text = Reply
                        End If

                        sResult = True
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If
                Case "2"
                    ' A model number must also be longer than five characters to be accepted.
                    If Len(Reply) > 5 Then
                        allGiDevices(MainForm.CurDevInd).ModelNumber = Reply
                        If Not CopyIsUpdated Then
                            CopyFilePanel.GetInstance.lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                        End If

                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(1).Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                        End If

                        sResult = True
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "5"
                    'Not needed the Flow Unit at Memory index 5 is obsolete.
                    'some DFMs may still have this index number for the old way of
                    ' handling Flow Unit.  Now using the Memory Index 26 for Flow Unit.
                    If Len(Reply) > 0 Then

                        ' A reply of 0 ticks CheckBox1 and any other number clears it. CInt needs
                        ' the reply to be numeric.
                        If CInt(Reply) = 0 Then ' 0= Simplified HW version 
                            If Not fucPanelNotOpen Then
                                FUC_Panel.GetInstance.CheckBox1.Checked = True
                            End If
                        Else
                            If Not fucPanelNotOpen Then
                                FUC_Panel.GetInstance.CheckBox1.Checked = False
                            End If
                        End If

                    Else
                        Console.WriteLine("Mem Index 5 Data not valid: " & Reply)
                    End If

                Case "20"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).KFInternalIndex = Reply
                        If Not findDirPanelNotOpen Then
                            ' Val reads only the leading number of the reply, so text that does
                            ' not start with a digit becomes 0 in the numeric box.
                            FindDirectoriesPanel.GetInstance.numInternalIndex.Value = CDec(Val(Reply))
                        End If
                    Else
                        Console.WriteLine("Mem Index 20 Data not valid: " & Reply)
                    End If

                Case "21"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).KfactorMode = Reply
                        If Not findDirPanelNotOpen Then
                            FindDirectoriesPanel.GetInstance.txtUDKfactor.Text = Reply
                        End If
                    Else
                        Console.WriteLine("Mem Index 21 Data not valid: " & Reply)
                    End If

                Case "22"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).UDUnitKfactor = Reply
                        If Not findDirPanelNotOpen Then
                            FindDirectoriesPanel.GetInstance.txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "23"
                    If Len(Reply) > 0 Then
                        ' The stored time base starts as "M" and changes to "S" or "H" only while
                        ' the FindDirectories panel is open. The reply is seconds per unit: 1
                        ' means Second, 60 Minute and 3600 Hour. Any other value keeps Minute.
                        allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "M" ' default Minute time base
                        If Not findDirPanelNotOpen Then
                            Dim sTimeBase As String
                            sTimeBase = "Minute" ' default Minute time base
                            Select Case Val(Reply)
                                Case 1 '(Seconds)
                                    sTimeBase = "Second"
                                    allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "S"
                                Case 60 '(Minutes)
                                    sTimeBase = "Minute"
                                    allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "M"
                                Case 3600 ' Hour
                                    sTimeBase = "Hour"
                                    allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "H"
                            End Select
                            FindDirectoriesPanel.GetInstance.cmbTimeBase.SelectedItem = sTimeBase
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "24"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Reply
                        If Not findDirPanelNotOpen Then
                            ' Only "Y" ticks the density box. "N" and every other value clear it.
                            If allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "N" Then
                                FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = False
                            ElseIf allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "Y" Then
                                FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = True
                            Else
                                FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = False
                            End If

                        End If
                    Else

                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "104"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).FD_at_STD = Reply
                        If Not gasTablePanelNotOpen Then
                            GasTablePanel.GetInstance.lbGasStdDensity.Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
                        End If
                        sResult = True
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "1000"
                    If Len(Reply) > 0 Then
                        Dim colonPos As Integer
                        ' This reply carries a prefix before a colon, so "1000:Y" yields "Y". Any
                        ' text after the first colon other than N or Y is stored as "N". The value
                        ' goes to allPiDevices, not allGiDevices.
                        colonPos = InStr(Reply, ":")
                        If colonPos > 0 Then
                            strValue = Mid(Reply, colonPos + 1)
                            If strValue = "N" Or strValue = "Y" Then
                                allPiDevices(MainForm.CurDevInd).BackDoorEnabled = strValue
                            Else
                                allPiDevices(MainForm.CurDevInd).BackDoorEnabled = "N"
                            End If
                        Else
                            Console.WriteLine("Delimiter missing for BackDoorEnabled reply:  " & Reply)
                        End If
                    Else
                        Console.WriteLine("BackDoorEnabled Data not valid: " & Reply)
                    End If

                Case "105"
                    If Len(Reply) > 0 Then

                        allGiDevices(MainForm.CurDevInd).CalibrationFluidName = Reply
                        If Not CopyIsUpdated Then

                        End If
                        If Not gasTablePanelNotOpen Then
                            GasTablePanel.GetInstance.lbCalibrationGas.Text = allGiDevices(MainForm.CurDevInd).CalibrationFluidName
                        End If


                        sResult = True
                    Else
                        Console.WriteLine("Data not valid: " & Reply)

                    End If

                Case "48"
                    If Len(Reply) > 0 Then
                        ' Values from 0 up to, but not including, 3 are accepted. Anything outside
                        ' that range is dropped with no log message.
                        If Val(Reply) >= 0.0 And Val(Reply) < 3.0 Then
                            allGiDevices(MainForm.CurDevInd).FlowReadingAveraging = Reply
                            If Not fucPanelNotOpen Then
                                ' 0 selects RadioButton1, 1 selects RadioButton2, and 2 clears
                                ' both. CInt rounds a fractional reply first, so "0.4" counts as
                                ' 0.
                                If CInt(allGiDevices(MainForm.CurDevInd).FlowReadingAveraging) = 0 Then
                                    FUC_Panel.GetInstance.RadioButton1.Checked = True
                                    FUC_Panel.GetInstance.RadioButton2.Checked = False
                                ElseIf CInt(allGiDevices(MainForm.CurDevInd).FlowReadingAveraging) = 1 Then
                                    FUC_Panel.GetInstance.RadioButton1.Checked = False
                                    FUC_Panel.GetInstance.RadioButton2.Checked = True
                                ElseIf CInt(allGiDevices(MainForm.CurDevInd).FlowReadingAveraging) = 2 Then
                                    FUC_Panel.GetInstance.RadioButton1.Checked = False
                                    FUC_Panel.GetInstance.RadioButton2.Checked = False
                                End If
                            End If
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "125"
                    If Len(Reply) > 0 Then

                        If Not CopyIsUpdated Then

                        End If

                        If Not fucPanelNotOpen Then

                        End If

                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(7).Text = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "108"
                    If Len(Reply) > 0 Then
                        allGiDevices(MainForm.CurDevInd).GT_CalibrationDate = Reply

                        If Not gasTablePanelNotOpen Then
                            GasTablePanel.GetInstance.lblDateCalibrated.Text = allGiDevices(MainForm.CurDevInd).GT_CalibrationDate
                        End If

                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "127"
                    If Len(Reply) > 0 Then
                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(10).Text = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "128"
                    If Len(Reply) > 0 Then
                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(11).Text = Reply
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "109"
                    If Len(Reply) > 0 Then
                        ' The due date is always stored on the device. It is shown on the gas
                        ' table panel only when that panel is open.
                        allGiDevices(MainForm.CurDevInd).GT_CalDateDue = Reply
                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(12).Text = Reply
                        End If
                        If Not gasTablePanelNotOpen Then
                            GasTablePanel.GetInstance.lbDateCalibrationDue.Text = allGiDevices(MainForm.CurDevInd).GT_CalDateDue
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

                Case "26"
                    'No more processing of MR 26 for the Dev/Unit used.

                Case "28"
                    If Len(Reply) > 0 Then
                        ' The mask is stored as text either way. While the LCD panel is open, bits
                        ' 0 to 12 map to chkMask(0) to chkMask(12). For example, "5" is binary
                        ' 101, which ticks boxes 0 and 2 and clears the other eleven.
                        allGiDevices(MainForm.CurDevInd).LCD_Mask = Reply
                        If Not FDatIsUpdated Then
                            Dim MyMask As Integer = CInt(Reply)
                            Dim tmp As Integer
                            Dim myResult As Integer
                            For i As Integer = 0 To 12
                                tmp = 1 << i
                                myResult = tmp And MyMask
                                If myResult > 0 Then
                                    LCD_Panel.GetInstance.chkMask(i).Checked = True
                                Else
                                    LCD_Panel.GetInstance.chkMask(i).Checked = False
                                End If
                            Next
                        End If
                    Else
                        Console.WriteLine("Data not valid: " & Reply)
                    End If

            End Select

        End If

        Return sResult
    End Function

    ''' <summary>
    ''' Expects a reply of the form "N:&lt;value&gt;". A missing colon, a command other than N, or
    ''' an empty value is logged and returns False. Any non-empty value returns True, whether it
    ''' came during an address search or was stored as the device's rollback value.
    ''' </summary>
    Friend Function Process_N_Message(ByVal Reply As String) As Boolean
        Dim ReplyCommand As String, InsDelimiterPosition As Integer, NumOfDataField As Integer
        Dim Del As String
        Dim N2_ProgRollBack As String
        Process_N_Message = False
        Del = ":" ' delimiter 

        Dim NumOfMyDataField As Integer = 1

        ' Only the first colon splits the reply, so "N:E" gives command "N" and value "E".
        ' Anything after a second colon stays part of the value.
        InsDelimiterPosition = InStr(Reply, Del)

        If InsDelimiterPosition > 0 Then
            ReplyCommand = Left(Reply, InsDelimiterPosition - 1)
            If ReplyCommand = "N" Then
                N2_ProgRollBack = Mid(Reply, InsDelimiterPosition + 1)

                If Len(N2_ProgRollBack) > 0 Then
                    NumOfDataField = NumOfDataField + 1
                    ' During an RS485 address search, a value of D or E marks the address as found
                    ' and shows the reply. Nothing is stored on the device, and other values are
                    ' ignored.
                    If HW_RS485Find.SearchAddress_Active Then
                        If N2_ProgRollBack = "D" Or N2_ProgRollBack = "E" Then
                            HW_RS485Find.AddressFound = True
                            HW_RS485Find.lblReply.Text = Reply
                        End If
                    Else
                        ' Outside a search the value is saved as N2_RollBack. If a new-address
                        ' check is pending, any valid N reply counts as success: the notice turns
                        ' green and the request flag is cleared so it is reported only once.
                        allGiDevices(MainForm.CurDevInd).N2_RollBack = N2_ProgRollBack

                        If HW_RS485Find.NewAddressCheck_Request Then
                            HW_RS485Find.AddressChanged_Success = True
                            HW_RS485Find.lblNotify1.ForeColor = Color.Green
                            HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                            HW_RS485Find.lblNotify1.Visible = True
                            HW_RS485Find.NewAddressCheck_Request = False
                        End If

                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for 'N' command")
                    Exit Function
                End If
            Else
                Console.WriteLine("Command is not: N")
                Exit Function
            End If
        Else
            Console.WriteLine("Delimiter for 'N' command ':' is missing")
            Exit Function
        End If

        ' NumOfDataField starts at 0 and is raised once when the value is found. The final
        ' comparison is therefore True exactly when a non-empty value followed "N:".
        If NumOfDataField = NumOfMyDataField Then
            Process_N_Message = True
        End If
    End Function

End Class
