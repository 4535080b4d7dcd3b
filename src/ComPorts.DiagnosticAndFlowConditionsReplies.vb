' Parses text replies from a device to the "D" (diagnostic) and "FC" (flow conditions) commands.
' The parsed values go into the allPiDevices and allGiDevices entries at MainForm.CurDevInd. They
' are mirrored to AER_Panel, FUC_Panel and the MainForm status bar and menus when those exist. The
' parse path depends on myCommandInfo, the command that produced the reply, so the caller must set
' myCommandInfo and CurDevInd for the replying device before calling. Each panel is checked
' through panelInstance before GetInstance is touched, so a closed panel is never recreated or
' updated here.
Imports System.IO.Ports


Partial Public Class ComPorts

#Region "Variable Declarations"

#End Region




    ''' <summary>
    ''' Expects "D:" followed by a payload whose layout depends on whether the "D" command was sent
    ''' with arguments. A missing ":", a first word other than "D" or an empty payload only logs to
    ''' the console and returns early.
    ''' </summary>
    Friend Function Process_D_Message(ByVal Reply As String) As Boolean
        Dim myWord2, myWord3 As String
        Dim myCode As Integer
        Dim myMask As Integer
        Dim myResult As Integer
        Dim myDelimiter As String
        Dim pos As Integer
        Dim indx As Integer
        Dim aerPanelNotOpen As Boolean
        Dim fucPanelNotOpen As Boolean
        Dim Status As Boolean = False
        Dim myIndex As Integer
        Dim code As Integer = 1

        myDelimiter = ":"
        fucPanelNotOpen = False
        aerPanelNotOpen = False

        ' Whether each panel is open is captured once on entry, and every later UI update is gated
        ' on these flags.
        aerPanelNotOpen = AER_Panel.panelInstance Is Nothing
        fucPanelNotOpen = FUC_Panel.panelInstance Is Nothing

        ' InStr is 1-based and gives 0 when the text is absent, so Left(Reply, pos - 1) is the
        ' text before the first ":" and Mid(Reply, pos + 1) is everything after it.
        pos = InStr(Reply, myDelimiter)
        If pos > 0 Then
            myWord2 = Left(Reply, pos - 1)
            If myWord2 = "D" Then   '"D" - Upstream Alarm relay Statistics 
                myWord3 = Mid(Reply, pos + 1)
                If Len(myWord3) > 0 Then
                    ' With no arguments, the payload is read as comma-separated fields: a hex
                    ' event register, an LED field and an LCD field.
                    If myCommandInfo.NumOfArg = 0 Then
                        'The command 'D' with no argument issued
                        myDelimiter = ","
                        'Find "," positioon and set Pos
                        pos = InStr(myWord3, myDelimiter)
                        If pos > 0 Then
                            ' Only the text up to the first comma is taken. The raw hex text is
                            ' stored as-is before any conversion.
                            myWord2 = Left(myWord3, pos - 1)    'extract Hex code of triggered Alarm

                            allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = myWord2
                            Dim dtext As String = myWord2
                            myWord2 = "&H" + dtext
                            ' Prefixing "&H" makes CInt read the text as hexadecimal. Text that is
                            ' not valid hex makes CInt throw, after DiagnosticEventReg has already
                            ' been updated.
                            myCode = CInt(myWord2)
                            If Not aerPanelNotOpen Then
                                'update TORVEDOR relay nextbar and labels - show X if Error active,  O - if not
                                For indx = 0 To 9 Step 1
                                    myMask = 1 << indx
                                    myResult = myMask And myCode
                                    If myResult > 0 Then
                                        AER_Panel.GetInstance.Ulabels(indx).Text = "X"
                                        AER_Panel.GetInstance.Ulabels(indx).ForeColor = Color.Red
                                    Else
                                        AER_Panel.GetInstance.Ulabels(indx).Text = "O"
                                        AER_Panel.GetInstance.Ulabels(indx).ForeColor = Color.Green
                                    End If
                                Next
                            End If
                            'Now we process LED and LCD parts of the reply of the D command
                            myWord3 = Mid(myWord3, pos + 1)
                            ' myWord3 now starts after the first comma, and the next comma
                            ' separates the LED field from the LCD field. For example,
                            ' "0A5,L:xyz,E" leaves "L:xyz,E", and pos becomes 6.
                            pos = InStr(myWord3, myDelimiter)
                            If pos > 0 Then
                                'Here we process LED string 
                                myWord2 = Left(myWord3, pos - 1)
                                dtext = myWord2
                                ' The LED field carries its own ":" and only the text after its
                                ' first colon is saved, so "L:xyz" stores "xyz". Without a colon,
                                ' LED_Diagnostic keeps its old value, but the LCD field is still
                                ' processed.
                                indx = InStr(dtext, ":")
                                If indx > 0 Then
                                    dtext = Mid(dtext, indx + 1)
                                    allGiDevices(MainForm.CurDevInd).LED_Diagnostic = dtext
                                Else
                                    Console.WriteLine("Second Delimiter for 'D' command ':' is missing")
                                End If

                                'Extract and save LCD string
                                myWord3 = Mid(myWord3, pos + 1)
                                ' Everything after the second comma is stored as the LCD state,
                                ' including any further commas.
                                If Len(myWord3) > 0 Then
                                    allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = myWord3
                                    'Upadate FUC_Panel with LCD state: if V error is active "on"
                                    If Not fucPanelNotOpen Then
                                        ' Only an exact "E" checks the box. Any other LCD text
                                        ' clears it.
                                        If allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = "E" Then
                                            FUC_Panel.GetInstance.CheckBox1.Checked = True
                                        Else
                                            FUC_Panel.GetInstance.CheckBox1.Checked = False
                                        End If
                                    End If
                                Else
                                    Console.WriteLine("Argument#4 is missing for 'D' command")
                                End If
                            Else
                                Console.WriteLine("Argument#3 is missing for 'D' command")
                            End If
                        Else
                            Console.WriteLine("Argument#2 is missing for 'D' command")
                        End If

                    Else 'Arguments are present
                        ' When the command carried an argument, the reply text only has to be
                        ' non-empty. The new LCD state comes from the argument that was sent, in
                        ' either case. Arguments other than E or D change nothing.
                        myWord2 = myCommandInfo.Arguments(0)
                        If (myWord2 = "E") Or (myWord2 = "e") Then
                            allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = "E"
                            If Not fucPanelNotOpen Then
                                FUC_Panel.GetInstance.CheckBox1.Checked = True
                            End If
                        ElseIf (myWord2 = "D") Or (myWord2 = "d") Then
                            allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = "D"
                            If Not fucPanelNotOpen Then
                                FUC_Panel.GetInstance.CheckBox1.Checked = False
                            End If
                        End If
                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for 'D' command")
                    ' Each early return passes Status at its initial False.
                    Return Status
                End If
            Else
                Console.WriteLine("Command is not: D")
                Return Status
            End If
        Else
            Console.WriteLine("Delimiter for 'D' command ':' is missing")
            Return Status
        End If

        If myIndex = code Then
            Status = True
        End If
        Return Status
    End Function


    '                                                                   Process_FC_Message 
    '===========================================================================================================================================
    Friend Function Process_FC_Message(ByVal Reply As String) As Boolean
        ' Expects "FC <value>", where the value "STD" maps to FlowUnitsConditions "S" and any
        ' other text maps to "A". A reply with no space goes to the "#" branch near the end. How
        ' far the main form is updated depends on the argument sent and on the MainForm sync and
        ' run-all flags.
        Dim myWord2, myWord3 As String
        Dim pos As Integer
        Dim panelNotOpen As Boolean
        Dim myDelimiter As String
        Dim Status As Boolean = False
        Dim myIndex As Integer
        Dim code As Integer = 1
        ' The split is on the first space, so "FC STD" gives myWord2 "FC" and myWord3 "STD".
        myDelimiter = " "

        panelNotOpen = False
        panelNotOpen = FUC_Panel.panelInstance Is Nothing

        pos = InStr(Reply, myDelimiter)
        If pos > 0 Then
            myWord2 = Left(Reply, pos - 1)
            If myWord2 = "FC" Then
                myWord3 = Mid(Reply, pos + 1)
                If Len(myWord3) > 0 Then
                    'Here we found command delimiter and extract the reply
                    'Check command FC command format two options: FC s <xxx> or FC
                    If myCommandInfo.Arguments(0) = "s" Then
                        'The command ("FC s xxx") was issued by operator vie pannel control
                        If myWord3 = "STD" Then
                            ' Three mutually exclusive cases follow. If neither sync nor run-all
                            ' is active, the full update runs. If only sync is active, the full
                            ' update runs only for the device whose index matches CurDevIndexTmp.
                            ' If both are active, only TPoption is set. With run-all active and
                            ' sync off, nothing here applies, and the run-all block below handles
                            ' the reply.
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                'Update PI and GI with new flow unit state 
                                allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                ' The full update shows the reply text in the FC status label,
                                ' marks T/P as present and enables both sensor calibration menu
                                ' items.
                                MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                                MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                'Trun ON menu items for temperature and pressure sensors calibration
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = True
                            ElseIf Not MainForm.RunAllPIupdateActive Then
                                'If SetAllActive=false and NOT RunAllPIupdateActive and 
                                'report command came from device with index CurDevIndexTmp 
                                'which  responded on Run All PI update command
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                                    MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                    allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                    'Trun ON menu items for temperature and pressure sensors calibration
                                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                    MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = True
                                End If
                            End If
                            'If Run All PI update is active - it means all devices are synchronized and has the same FC state
                            'hence update data for all devices
                            If MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then
                                ' During a synchronized run-all update, the status bar and menus
                                ' are left alone and only the device record is marked as having
                                ' T/P.
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If
                        Else
                            ' Any reply text other than "STD" takes this branch and follows the
                            ' same three-case structure as above, storing "A" instead of "S".
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3

                                MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                'Trun ON menu items for temperature and pressure sensors calibration
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = True
                            ElseIf Not MainForm.RunAllPIupdateActive Then
                                'If SetAllActive=false and NOT RunAllPIupdateActive  and 
                                'report command came from device with index CurDevIndexTmp 
                                'which  responded on Run All PI update command
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                                    MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                    allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                    'Trun ON menu items for temperature and pressure sensors calibration
                                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                    MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = True
                                End If
                            End If

                            If MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If
                        End If

                        ' While run-all is active and devices are not yet synchronized, this block
                        ' runs after the case handling above. Every replying device gets its flow
                        ' state and TPoption stored. The FC status label changes only when the
                        ' replying device matches CurDevIndexTmp.
                        If MainForm.RunAllPIupdateActive Then
                            If Not MainForm.AllDevSynchronized Then
                                If myWord3 = "STD" Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                Else
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                End If

                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    If myWord3 = "STD" Then
                                        allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                    Else
                                        allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                    End If
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                                End If
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If
                        End If

                        ' If FUC_Panel is open, the radio button is set to match the reply.
                        ' GroupBox3 is enabled in either case, which reverses the disabling done
                        ' in the "#3" branch below.
                        If Not panelNotOpen Then
                            If myWord3 = "STD" Then
                                FUC_Panel.GetInstance.RadioButton1.Checked = True
                                FUC_Panel.GetInstance.GroupBox3.Enabled = True
                            Else
                                FUC_Panel.GetInstance.RadioButton2.Checked = True
                                FUC_Panel.GetInstance.GroupBox3.Enabled = True
                            End If
                        End If
                    Else 'command "FC" with no argument was issued by operator vie pannel control
                        ' For the plain "FC" query form, only the flow state and the FC status
                        ' label are updated. TPoption, the T/P label and the menus keep their
                        ' previous values.
                        If myWord3 = "STD" Then
                            allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                            MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                        Else
                            allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                            MainForm.ToolStripStatusLabel17.Text = "FC:" + myWord3
                        End If
                    End If
                Else
                    Console.WriteLine("Reply Argument is missing for 'FC' command")
                    Return Status
                End If
            Else
                Console.WriteLine("Command is not: FC")
                Return Status
            End If
        Else
            ' A reply without a space is read as a tagged status. The text after the first "#" is
            ' compared with "3". For example, "x#3" gives myWord3 "3".
            If Len(Reply) > 0 Then
                myDelimiter = "#"
                pos = InStr(Reply, myDelimiter)
                If pos > 0 Then
                    myWord3 = Mid(Reply, pos + 1)
                    ' This path sets T/P to "No", forces the FC label to "FC:STD" and disables the
                    ' calibration menus. It also disables the FUC panel group box, if the panel is
                    ' open.
                    If myWord3 = "3" Then   'Device has no T/P sensors, hence set T/P option to "N"
                        'T/P option is "No" - update status bar on the main form
                        MainForm.ToolStripStatusLabel16.Text = "T/P: No"
                        allGiDevices(MainForm.CurDevInd).TPoption = "N"
                        MainForm.ToolStripStatusLabel17.Text = "FC:STD"
                        'Trun OFF menu items for temperature and pressure sensors calibration
                        MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False
                        MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = False
                        'disable FUC pannel
                        If Not panelNotOpen Then
                            FUC_Panel.GetInstance.GroupBox3.Enabled = False
                        End If
                    Else
                        ' Any other text after "#" also clears TPoption and disables both
                        ' calibration menus, but leaves the status bar labels untouched.
                        allGiDevices(MainForm.CurDevInd).TPoption = "N"
                        MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False
                        MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = False
                    End If
                Else
                    ' A non-empty reply with neither a space nor a "#" is treated the same way as
                    ' the previous case.
                    allGiDevices(MainForm.CurDevInd).TPoption = "N"
                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False
                    MainForm.PressSensorCalibrationToolStripMenuItem.Enabled = False
                End If
            Else
                ' Only an empty reply reaches this point, and it returns at once without touching
                ' any device or UI state.
                Console.WriteLine("Wrong responce on 'FC' command")
                Return Status
            End If
        End If
        If myIndex = code Then
            Status = True
        End If
        Return Status
    End Function


End Class
