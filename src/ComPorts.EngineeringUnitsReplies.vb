' Parses an engineering-units reply that starts with "U" and pushes the unit text into the device
' list and the open forms. Process_U_Message first checks that the reply begins with "U" and
' carries a payload. It then branches on the first argument of the pending command in
' myCommandInfo: for "s" the payload is one unit string; otherwise it is either a plain unit or a
' four-field comma list for user-defined units. Where the value is stored depends on MainForm's
' sync and all-meter flags, its device indexes, and whether the Find Directories and Totals panels
' are open. Only the "s" path counts a data field, so only that path returns True.
Imports System.IO.Ports
Imports System.Math
Imports System


Partial Public Class ComPorts

    ''' <summary>
    ''' Returns True only when the reply was handled in the "s" branch. Every early exit and both
    ''' other branches return False, and a malformed reply only writes a console message.
    ''' </summary>
    Friend Function Process_U_Message(ByVal Reply As String) As Boolean
        Dim ReplyPI As String = ""
        Dim ReplyCode As String
        Dim NumOfDataField As Integer
        Dim seperatorInd As Integer
        Dim ReturStatus As Boolean = False
        Dim SeperatorList As String = "U"
        Dim Reply_commaInd As Integer

        Dim UDUnitKfactorTemp As String
        Dim UDUnitTimeBaseTemp As String
        Dim UdynUnitsInText As String

        ' Number of data fields a successful reply must yield; it is compared with NumOfDataField
        ' at the end.
        Dim NumOfMyDataField As Integer = 1
        Dim VolUnitTextSeacrhInd As Integer
        Dim FindDirPanelNotOpenFlag As Boolean
        Dim TotalPanelNotOpenFlag As Boolean
        Dim VolUnitText As String
        Dim SearchSting As String
        Dim UnitSymbol As String

        NumOfDataField = 0
        seperatorInd = InStr(Reply, SeperatorList)    'Check for delimiters, make sure "U" is at the beginning of the message
        ' Panel open states are read once here. A panelInstance of Nothing means that panel is not
        ' open, and its controls are then skipped below.
        FindDirPanelNotOpenFlag = FindDirectoriesPanel.panelInstance Is Nothing
        TotalPanelNotOpenFlag = Total1Panel.panelInstance Is Nothing

        If seperatorInd > 0 Then
            ' Taking everything up to and including the first "U" makes ReplyCode equal "U" only
            ' when the U is the first character; a reply such as "xU..." gives "xU" and is
            ' rejected.
            ReplyCode = Strings.Left(Reply, seperatorInd)
            If ReplyCode = "U" Then
                ' ReplyPI is the payload after the leading U, e.g. "UCFM" gives "CFM".
                ReplyPI = Strings.Mid(Reply, seperatorInd + 1)
                If Len(ReplyPI) > 0 Then
                    ' The first argument of the pending command decides how the payload is read:
                    ' "s" takes it as a single unit string, and anything else goes to the plain or
                    ' comma-separated UD parsing in the Else branch.
                    If myCommandInfo.Arguments(0) = "s" Then
                        ' During an RS-485 address search, a valid U reply marks the probed
                        ' address as found. During a new-address check it marks the change as
                        ' successful and clears the request flag, so the success is reported once.
                        If HW_RS485Find.SearchAddress_Active Then
                            HW_RS485Find.AddressFound = True
                            HW_RS485Find.lblReply.Text = Reply
                        ElseIf HW_RS485Find.NewAddressCheck_Request Then
                            HW_RS485Find.AddressChanged_Success = True
                            HW_RS485Find.lblNotify1.ForeColor = Color.Green
                            HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                            HW_RS485Find.lblNotify1.Visible = True
                            HW_RS485Find.NewAddressCheck_Request = False
                        End If
                        ' This is the only increment, so only this path reaches the True return.
                        NumOfDataField += 1
                        ' Outside any sync or all-meter run, the current device always takes the
                        ' unit. During a sync without an all-meter run, it takes the unit only
                        ' when CurDevIndexTmp equals CurDevInd.
                        If ((MainForm.SyncAllActive = False) And (MainForm.RunAllPIupdateActive = False)) Then
                            allGiDevices(MainForm.CurDevInd).VolFlowUnits = ReplyPI
                            MainForm.ToolStripStatusLabel13.Text = "EU:" & ReplyPI
                        ElseIf (MainForm.RunAllPIupdateActive = False) Then
                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = ReplyPI
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & ReplyPI
                            End If
                        End If
                        ' In an all-meter run before AllDevSynchronized is set, the current device
                        ' takes the unit, and the status label changes only if CurDevIndexTmp
                        ' matches CurDevInd.
                        If (MainForm.RunAllPIupdateActive) Then
                            If Not (MainForm.AllDevSynchronized) Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = ReplyPI
                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                    allGiDevices(MainForm.CurDevInd).VolFlowUnits = ReplyPI
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ReplyPI
                                End If
                            End If
                        End If
                        ' An outstanding all-meter unit request stores the reply against
                        ' AllPI_TM2_Index rather than CurDevInd. Clearing EU_All_PI_Command and
                        ' AllPI_TM2_Request marks that request as answered, so a later reply is
                        ' not booked to it again.
                        If (MainForm.RunAllPIupdateActive = True) Then
                            If (MainForm.AllPI_TM2_Request) Then
                                If (MainForm.CurDevIndexTmp = MainForm.AllPI_TM2_Index) Then
                                    allGiDevices(MainForm.AllPI_TM2_Index).VolFlowUnits = ReplyPI
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ReplyPI
                                Else
                                    allGiDevices(MainForm.AllPI_TM2_Index).VolFlowUnits = ReplyPI
                                End If
                                MainForm.EU_All_PI_Command = ""
                                MainForm.AllPI_TM2_Request = False
                            End If
                        End If
                        ' Records that a U reply was validated for the pending command.
                        myCommandInfo.ValidationField = "U"

                        ' The unit is put into the combo with every space removed, e.g. "CF M"
                        ' becomes "CFM"; each pass of the loop drops one space until InStr returns
                        ' 0.
                        If FindDirPanelNotOpenFlag = False Then
                            VolUnitText = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                            Do
                                VolUnitTextSeacrhInd = InStr(VolUnitText, " ")
                                If VolUnitTextSeacrhInd <> 0 Then
                                    VolUnitText = Strings.Left(VolUnitText, VolUnitTextSeacrhInd - 1) & _
                                        Strings.Mid(VolUnitText, VolUnitTextSeacrhInd + 1)
                                End If
                            Loop Until (VolUnitTextSeacrhInd = 0)
                            FindDirectoriesPanel.panelInstance.cmbVolUnits.SelectedItem = VolUnitText
                        End If
                        ' The totals labels show the volume part of the unit only. When the unit
                        ' has a slash, the text before it is used, e.g. "GAL/M" gives "GAL".
                        If (TotalPanelNotOpenFlag = False) Then
                            SearchSting = "/"
                            VolUnitText = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                            VolUnitTextSeacrhInd = InStr(VolUnitText, SearchSting)
                            If VolUnitTextSeacrhInd > 0 Then    'we found "/"
                                UnitSymbol = Strings.Left(VolUnitText, VolUnitTextSeacrhInd - 1)
                                Total1Panel.GetInstance.lblTVEU.Text = UnitSymbol
                                Total1Panel.GetInstance.lblLFU.Text = UnitSymbol
                            Else
                                'It is a VFlow unit
                                Select Case VolUnitText
                                    ' Units without a slash are mapped by name, e.g. CFH and CFM
                                    ' both give "CF". A unit not listed here leaves both labels as
                                    ' they were.
                                    Case "CFH", "CFM"
                                        Total1Panel.GetInstance.lblTVEU.Text = "CF"
                                        Total1Panel.GetInstance.lblLFU.Text = "CF"
                                    Case "LBPH", "LBPM"
                                        Total1Panel.GetInstance.lblTVEU.Text = "Lb"
                                        Total1Panel.GetInstance.lblLFU.Text = "Lb"
                                    Case "UD"
                                        Total1Panel.GetInstance.lblTVEU.Text = "UD"
                                        Total1Panel.GetInstance.lblLFU.Text = "UD"
                                    Case "%"
                                        Total1Panel.GetInstance.lblTVEU.Text = "%*s"
                                        Total1Panel.GetInstance.lblLFU.Text = "%*s"
                                End Select
                            End If
                        End If
                    Else
                        ' Not an "s" command, so the payload is either user-defined units as four
                        ' comma-separated fields (units text, K-factor, time base, density use)
                        ' or, with no comma, a plain unit name.
                        SeperatorList = ","
                        Reply_commaInd = InStr(ReplyPI, SeperatorList)
                        If Reply_commaInd > 0 Then
                            ReplyCode = Strings.Left(ReplyPI, Reply_commaInd - 1)
                            UdynUnitsInText = ReplyCode
                            ReplyPI = Strings.Mid(ReplyPI, Reply_commaInd + 1)
                            ' Each step cuts one field off the front of ReplyPI, e.g.
                            ' "ab,cd,ef,gh" yields "ab", "cd" and "ef" and leaves "gh". Anything
                            ' past a fourth comma stays in the last field, so "ab,cd,ef,gh,ij"
                            ' leaves "gh,ij" as the density value.
                            Reply_commaInd = InStr(ReplyPI, SeperatorList)
                            If Reply_commaInd > 0 Then
                                ReplyCode = Strings.Left(ReplyPI, Reply_commaInd - 1)
                                UDUnitKfactorTemp = ReplyCode
                                ReplyPI = Strings.Mid(ReplyPI, Reply_commaInd + 1)
                                Reply_commaInd = InStr(ReplyPI, SeperatorList)
                                If Reply_commaInd > 0 Then
                                    ReplyCode = Strings.Left(ReplyPI, Reply_commaInd - 1)
                                    UDUnitTimeBaseTemp = ReplyCode
                                    ReplyPI = Strings.Mid(ReplyPI, Reply_commaInd + 1)
                                    If Len(ReplyPI) > 0 Then
                                        ' The full set of UD fields is stored only outside an
                                        ' all-meter run; the all-meter branches below store just
                                        ' the unit text.
                                        If ((MainForm.SyncAllActive = False) And (MainForm.RunAllPIupdateActive = False)) Then
                                            allGiDevices(MainForm.CurDevInd).VolFlowUnits = UdynUnitsInText
                                            MainForm.ToolStripStatusLabel13.Text = "EU:" & UdynUnitsInText
                                            allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = ReplyPI
                                            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UDUnitTimeBaseTemp
                                            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = UDUnitKfactorTemp
                                        ElseIf (MainForm.RunAllPIupdateActive = False) Then
                                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = UdynUnitsInText
                                                MainForm.ToolStripStatusLabel13.Text = "EU:" & UdynUnitsInText
                                                allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = ReplyPI
                                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UDUnitTimeBaseTemp
                                                allGiDevices(MainForm.CurDevInd).UDUnitKfactor = UDUnitKfactorTemp
                                            End If
                                        End If
                                        If (MainForm.RunAllPIupdateActive) Then
                                            If Not (MainForm.AllDevSynchronized) Then
                                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                    allGiDevices(MainForm.CurDevInd).VolFlowUnits = UdynUnitsInText
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & UdynUnitsInText
                                                End If
                                            End If
                                        End If
                                        If (MainForm.RunAllPIupdateActive) Then
                                            If (MainForm.AllPI_TM2_Request) Then
                                                ' As in the plain-unit branch, the unit is stored
                                                ' for the requesting meter in any case.
                                                allGiDevices(MainForm.AllPI_TM2_Index).VolFlowUnits = UdynUnitsInText
                                                If (MainForm.CurDevIndexTmp = MainForm.AllPI_TM2_Index) Then
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & UdynUnitsInText
                                                End If
                                                MainForm.EU_All_PI_Command = ""
                                                MainForm.AllPI_TM2_Request = False
                                            End If
                                        End If
                                    Else
                                        ' Each missing field is only logged. A partial UD reply
                                        ' changes no device value, because nothing is stored
                                        ' before all four fields are found.
                                        Console.WriteLine("Last Argument#4 is missing for UD EU command")
                                    End If
                                Else
                                    Console.WriteLine("Third Delimiter ',' is missing for UD units command")
                                End If
                            Else
                                Console.WriteLine("Second Delimiter ',' is missing for UD units command")
                            End If
                        Else
                            If ((MainForm.SyncAllActive = False) And (MainForm.RunAllPIupdateActive = False)) Then
                                ' Mid(Reply, 2) is the same text as ReplyPI here, since the U was
                                ' confirmed as the first character.
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = Strings.Mid(Reply, 2)
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & Strings.Mid(Reply, 2)
                            End If
                            ' This check runs whatever the sync and all-meter flags are, so the
                            ' unit is also stored for AllPI_TM2_Index whenever CurDevIndexTmp
                            ' equals that index.
                            If (MainForm.CurDevIndexTmp = MainForm.AllPI_TM2_Index) Then
                                allGiDevices(MainForm.AllPI_TM2_Index).VolFlowUnits = Strings.Mid(Reply, 2)
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & Strings.Mid(Reply, 2)
                            End If
                            ' In the all-meter run this is the reply of the meter whose row asked for the
                            ' unit change; as in the UD branch above, the request is then done.
                            If (MainForm.RunAllPIupdateActive And MainForm.AllPI_TM2_Request) Then
                                allGiDevices(MainForm.AllPI_TM2_Index).VolFlowUnits = Strings.Mid(Reply, 2)
                                MainForm.EU_All_PI_Command = ""
                                MainForm.AllPI_TM2_Request = False
                            End If
                        End If
                    End If
                Else
                    ' An empty payload, e.g. a bare "U", ends here with False.
                    Console.WriteLine("Argument#3 is missing")
                    Return ReturStatus
                End If
            Else
                ' Reached when the first U in the reply is not its first character.
                Console.WriteLine("Command is not: U")
                Return ReturStatus
            End If
        Else
            ' No "U" anywhere in the reply; False is returned before any device value or form is
            ' touched.
            Console.WriteLine("Delimiter ':' is missing")
            Return ReturStatus
        End If
        ' True only if the "s" branch ran. The UD and plain-unit paths leave NumOfDataField at 0
        ' even when they store a value.
        If (NumOfDataField = NumOfMyDataField) Then ReturStatus = True
        Return ReturStatus
    End Function

End Class
