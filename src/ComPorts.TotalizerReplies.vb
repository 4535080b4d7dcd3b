' Parses the text reply to a totalizer "T" command and spreads its values across the device
' records, the main form's status bar, buttons and timers, and the Total1 and Total2 panels when
' they are open. Process_T_Message branches on the subcommand held in myCommandInfo.Arguments,
' checks the reply's prefix and delimiters, and stores each field it reads into allGiDevices or
' allPiDevices, usually at MainForm.CurDevInd. Several branches also drive polling state on
' MainForm: they finish a single-device or all-devices synchronisation, restart read timers and
' step the round-robin over the device table. Success is reported by comparing the number of
' fields actually parsed with the number the subcommand expects.
Partial Public Class ComPorts

    ''' <summary>
    ''' Returns True only when the branch for the current subcommand parsed exactly the fields it
    ''' expects. Every error path logs to the console and returns False, but any state written
    ''' before the failure stays written.
    ''' </summary>
    Friend Function Process_T_Message(ByVal Reply As String) As Boolean
        ' Number of fields the chosen branch expects. It stays 0 for an unmatched subcommand,
        ' which forces a False result.
        Dim NumOfMyDataField As Integer

        Dim ReplyDataString As String
        Dim ReplyTruePosition As Integer
        ' The search symbol starts as ":" to find the TS prefix and is switched to "," once the
        ' prefix is found.
        Dim PositionedSymbol As String = ":"
        Dim RawStartTotal As String
        Dim RawTotalLimit As String

        ' Counts the fields actually parsed. The final check compares it with NumOfMyDataField.
        Dim NumOfDataField As Integer
        Dim UnitsTruePosition As Integer

        Dim p As Integer
        Dim ButtonTop As Integer
        Dim IsPanelNull As Boolean = False
        Dim IsTotal2PanelNull As Boolean = False

        ' The result is set True only at the end, so each early Return below yields False.
        Process_T_Message = False

        ' Panel existence is sampled once on entry. GetInstance is called below only when an
        ' instance already existed at that moment.
        IsPanelNull = Total1Panel.panelInstance Is Nothing
        IsTotal2PanelNull = Total2Panel.panelInstance Is Nothing

        ' Arguments(0) is the subcommand letter. Enable and disable arrive as "E" or "D", while
        ' the other cases in this Select are lowercase.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ' A query with only the subcommand letter is expected. Any other count logs a
                ' message and returns False.
                If (myCommandInfo.NumOfArg = 1) Then             'we expect one argument only
                    ' Three fields are expected: mode, start total at flow and volume limit. Each
                    ' one adds one to NumOfDataField when it is read.
                    NumOfMyDataField = 3
                    ' Example: Reply "TS:R,50,1000" gives position 3, so the prefix is "TS" and
                    ' "R,50,1000" is split on commas in the steps below.
                    ReplyTruePosition = InStr(Reply, PositionedSymbol)
                    If (ReplyTruePosition > 0) Then                     'the reply is correct because it has ':' character
                        ReplyDataString = Left(Reply, ReplyTruePosition - 1)  'ReplyDataString should be the first argument, the value should be "TS"
                        If ReplyDataString = "TS" Then
                            RawStartTotal = (Mid(Reply, (ReplyTruePosition + 1)))   'turn string into everything after ':'
                            PositionedSymbol = ","                                  'search pattern now becomes ','
                            ReplyTruePosition = InStr(RawStartTotal, PositionedSymbol)
                            If (ReplyTruePosition > 0) Then
                                ' The mode is whatever precedes the first comma, stored as-is
                                ' without checking its letters.
                                ReplyDataString = Left(RawStartTotal, ReplyTruePosition - 1)  'ReplyDataString should be the first argument, the value should be cumulative or reset
                                ' During a sync of all devices, the mode is saved for the polled
                                ' device but the status bar changes only when CurDevIndexTmp
                                ' matches CurDevInd.
                                If Not MainForm.SyncAllActive Then
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = ReplyDataString         'Saving Total1 Mode into main memory
                                    MainForm.ToolStripStatusLabel15.Text = ("T:" & ReplyDataString)     'Putting on status bar (cumulative or reset)
                                Else
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = ReplyDataString
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel15.Text = ("T:" & ReplyDataString)
                                    End If
                                End If
                                ' Any mode other than "R" unchecks RadioButton1, including "E".
                                If Not IsPanelNull Then   'put Total1Mode on panel
                                    If ReplyDataString = "R" Then    'if we have reset, panel will be checked
                                        Total1Panel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        Total1Panel.GetInstance.RadioButton1.Checked = False
                                    End If
                                End If

                                ' These sync steps run as soon as the mode field is read, before
                                ' the start and limit fields are checked. A truncated TS reply
                                ' therefore still ends the synchronisation and restarts polling,
                                ' even though the function returns False.
                                If MainForm.SyncCurrentActive Then
                                    MainForm.SyncCurrentActive = False
                                    MainForm.MenuStrip1.Enabled = True
                                    MainForm.ToolStrip1.Enabled = True
                                    ' Single-device polling restarts with TotalPIDev set to 1, a
                                    ' rebuilt table and tmrPIRead running, and the current flow
                                    ' alarm reading copied as the held alarm status.
                                    If MainForm.RunPIupdateActive Then
                                        MainForm.TotalPIDev = 1
                                        MainForm.InitializeTableLayoutCurrent()
                                        MainForm.tmrPIRead.Enabled = True
                                        MainForm.tmrPIRead.Start()
                                        MainForm.FAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                    End If
                                End If

                                ' For a sync of all devices, the polled device is marked as
                                ' present on the bus, its alarm hold is refreshed, both hit-limit
                                ' flags are cleared and tmrSincAll is started again.
                                If MainForm.SyncAllActive Then
                                    allPiDevices(MainForm.CurDevInd).ActuallyOnBus = True
                                    allPiDevices(MainForm.CurDevInd).FlowAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                    allPiDevices(MainForm.CurDevInd).Total1HitLimit = False
                                    allPiDevices(MainForm.CurDevInd).Total2HitLimit = False
                                    MainForm.tmrSincAll.Start()
                                End If

                                ' ReplyTruePosition still points at the first comma here, so this
                                ' cut leaves "50,1000" in the example.
                                RawStartTotal = (Mid(RawStartTotal, (ReplyTruePosition + 1)))
                                NumOfDataField = NumOfDataField + 1
                                ReplyTruePosition = InStr(RawStartTotal, PositionedSymbol)
                                If (ReplyTruePosition > 0) Then                             ' character ',' is found
                                    ' In the example this is "50". Val turns it into 50, and the
                                    ' status bar then reads "T:R,50%FS".
                                    ReplyDataString = Left(RawStartTotal, ReplyTruePosition - 1)  'ReplyDataString should be the starting value of Total1 when flow goes up 
                                    If Not MainForm.SyncAllActive Then
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(ReplyDataString)    'Save it into memory
                                        MainForm.ToolStripStatusLabel15.Text = "T:" + allGiDevices(MainForm.CurDevInd).Total1Mode + "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                    Else
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(ReplyDataString)
                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                            MainForm.ToolStripStatusLabel15.Text = "T:" + allGiDevices(MainForm.CurDevInd).Total1Mode + "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                        End If
                                    End If

                                    If Not IsPanelNull Then
                                        Total1Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal1atFlow    'put Total1HFL on panel limit
                                    End If
                                    NumOfDataField = NumOfDataField + 1

                                    ' Everything after the second comma is the limit, "1000" in
                                    ' the example. A trailing empty field counts as missing.
                                    RawTotalLimit = (Mid(RawStartTotal, (ReplyTruePosition + 1)))       'we are expecting the last argument

                                    If (Len(RawTotalLimit) > 0) Then                                    'We have something
                                        NumOfDataField = NumOfDataField + 1
                                        RawStartTotal = Reply                                           'Saving previous string
                                        PositionedSymbol = "/"                                          'Searching '/' character
                                        ' Val reads only the leading number, so "1000" stores 1000
                                        ' and a non-numeric limit stores 0.
                                        allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(RawTotalLimit)

                                        If Not IsPanelNull Then
                                            ' The panel shows the raw limit text, not the Val
                                            ' result.
                                            Total1Panel.GetInstance.txtAlarmLFL.Text = RawTotalLimit    'Display LFL on panel 
                                            PositionedSymbol = "/"
                                            ' The volume unit is the part of the flow unit before
                                            ' "/". A flow unit of "L/min" labels both boxes "L".
                                            RawStartTotal = allGiDevices(MainForm.CurDevInd).VolFlowUnits         'Search in memory
                                            UnitsTruePosition = InStr(RawStartTotal, PositionedSymbol)      'Search for '/' character
                                            If UnitsTruePosition > 0 Then
                                                ReplyDataString = Left(RawStartTotal, UnitsTruePosition - 1)   'Check units
                                                Total1Panel.GetInstance.lblTVEU.Text = ReplyDataString     'Units have been found 
                                                Total1Panel.GetInstance.lblLFU.Text = ReplyDataString      'Units have been found 
                                            Else
                                                ' Units without "/" are mapped by name. Any other
                                                ' value leaves the two labels as they were.
                                                Select Case RawStartTotal
                                                    Case "CFH", "CFM"
                                                        Total1Panel.GetInstance.lblTVEU.Text = "CF"                 'Units have been found 
                                                        Total1Panel.GetInstance.lblLFU.Text = "CF"                 'Units have been found 
                                                    Case "LBPH", "LBPM"
                                                        Total1Panel.GetInstance.lblTVEU.Text = "Lb"                 'Units have been found 
                                                        Total1Panel.GetInstance.lblLFU.Text = "Lb"                 'Units have been found 
                                                    Case "UD"
                                                        Total1Panel.GetInstance.lblTVEU.Text = "UD"                 'Units have been found 
                                                        Total1Panel.GetInstance.lblLFU.Text = "UD"                 'Units have been found 
                                                    Case "%"
                                                        Total1Panel.GetInstance.lblTVEU.Text = "%*s"                 'Units have been found 
                                                        Total1Panel.GetInstance.lblLFU.Text = "%*s"                 'Units have been found 
                                                End Select
                                            End If
                                        End If
                                    Else
                                        ' Reached when the reply ends right after the second
                                        ' comma, as in "TS:R,50,". The mode, start total and sync
                                        ' steps have already been applied by then.
                                        Console.WriteLine("Third argument for T,S is missing")
                                        'Cannot find Total1VolumeLimit argument - error
                                    End If
                                Else
                                    ' Reached for a reply such as "TS:R,50". The mode has already
                                    ' been stored and the sync steps already run.
                                    Console.WriteLine("Second ',' delimiter is missing")
                                    ' Cannot find second ',' delimiter - error
                                End If
                            Else
                                Console.WriteLine("First ',' delimiter is missing")
                                ' Cannot find first ',' symbol - error
                            End If
                        Else
                            Console.WriteLine("Wrong argument #1")
                            'Argument #1 is wrong
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        ' We dont have ':' character - timeout ?
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    'Number of the arguments is wrong
                End If

            Case "E", "D"
                If (myCommandInfo.NumOfArg = 1) Then                            'We expect only 1 argument
                    ' One field is expected: the mode letter after "T".
                    NumOfMyDataField = 1
                    ' The reply must be exactly "TD" or "TE". Mid from position 2 then yields "D"
                    ' or "E".
                    If Reply = "TD" Or Reply = "TE" Then
                        ReplyDataString = Mid(Reply, 2)                          'Expect "TD" or "TE" reply
                        If Len(ReplyDataString) > 0 Then
                            ' In the all-devices run, the reply is applied only while
                            ' AllPI_TM1_Request is set. It targets AllPI_TM1_Index for the record
                            ' and AllPI_TM1_RawIndex for the button, and the flag is then cleared.
                            ' Without the flag the mode is not stored, yet the field count still
                            ' rises and the function returns True.
                            If MainForm.RunAllPIupdateActive Then             'If running applet for all devices

                                If MainForm.AllPI_TM1_Request Then
                                    allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode = ReplyDataString
                                    If ReplyDataString = "D" Then
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.Red
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "D"
                                    Else
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.GreenYellow  'We can change color of Total1 button
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "E"                     'Putting E - on
                                    End If
                                    If MainForm.CurDevIndexTmp = MainForm.AllPI_TM1_Index Then
                                        MainForm.ToolStripStatusLabel15.Text = ("T:" & allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode & "," & allGiDevices(MainForm.AllPI_TM1_Index).StartTotal1atFlow & "%FS")
                                    End If
                                    MainForm.AllPI_TM1_Request = False

                                End If

                            Else

                                ' Outside the all-devices run, the mode goes to CurDevInd and the
                                ' status bar is rebuilt from the stored mode and start total.
                                allGiDevices(MainForm.CurDevInd).Total1Mode = ReplyDataString         'Saving Total1 Mode into main memory
                                MainForm.ToolStripStatusLabel15.Text = ("T:" & allGiDevices(MainForm.CurDevInd).Total1Mode & "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS")
                            End If
                            If Not IsPanelNull Then
                                ' The panel reads the mode back from CurDevInd. In the all-devices
                                ' path this can differ from AllPI_TM1_Index.
                                If allGiDevices(MainForm.CurDevInd).Total1Mode = "E" Then 'check total1 on panel
                                    Total1Panel.GetInstance.RadioButton1.Checked = True
                                Else
                                    Total1Panel.GetInstance.RadioButton1.Checked = False
                                End If
                            End If

                            ' The single-device button is row 0. It is left alone while a
                            ' current-device sync is in progress.
                            If MainForm.RunPIupdateActive Then             'If running applet for 1 device
                                If Not MainForm.SyncCurrentActive Then
                                    If ReplyDataString = "D" Then      'We change the buttons on the screen
                                        MainForm.Tot1OnOff(0).BackColor = Color.Red
                                        MainForm.Tot1OnOff(0).Text = "D"
                                    Else
                                        MainForm.Tot1OnOff(0).BackColor = Color.GreenYellow  'We can change color of Total1 button
                                        MainForm.Tot1OnOff(0).Text = "E"                     'Putting E - on
                                    End If
                                End If
                            End If
                            NumOfDataField = NumOfDataField + 1
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Process_T_Message
                        End If

                    Else
                        Console.WriteLine("Command is not: T,E or T,D")
                        Return Process_T_Message
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "r"
                If (myCommandInfo.NumOfArg = 1) Then             'we expect one argument only
                    ' One field is expected: the whole reply is the total, stored as text without
                    ' parsing.
                    NumOfMyDataField = 1
                    If (Len(Reply) > 0) Then
                        allPiDevices(MainForm.CurDevInd).Total1Reading = Reply         'Saving Total1 reading into main memory
                        If Not IsPanelNull Then
                            Total1Panel.GetInstance.lblToalReading.Text = Reply
                        End If
                        ' In single-device polling, tmrPIRead is restarted and
                        ' PI_Current_TimerTimeOut is zeroed after each non-empty reply.
                        If MainForm.RunPIupdateActive Then                          'If running applet for 1 device           
                            MainForm.tmrPIRead.Start()
                            MainForm.PI_Current_TimerTimeOut = 0
                        Else

                            ' With neither polling mode active, the form drops back to its narrow
                            ' layout. The event list, PI data label and reset button are hidden,
                            ' the log button is disabled, tmrPIRead is stopped and the width is
                            ' set to 680.
                            If Not MainForm.RunAllPIupdateActive Then          'Running program not active
                                MainForm.txtEvRegister.Visible = False
                                MainForm.tmrPIRead.Enabled = False
                                MainForm.Width = 680
                                MainForm.lblPIData.Visible = False
                                MainForm.lblDEventsList.Visible = False
                                MainForm.cmdResetDER.Visible = False
                                MainForm.EventCodeHold = 0
                                MainForm.btnPILogControl.Enabled = False
                            End If

                        End If
                        ' The all-devices table is refreshed and the round-robin advanced only
                        ' after AllDevSynchronized is set. Before that, the reading is stored and
                        ' nothing else moves here.
                        If MainForm.RunAllPIupdateActive Then             'If running applet for running all devices
                            If MainForm.AllDevSynchronized Then
                                MainForm.TableLayoutPanel1.SuspendLayout()   'We can display
                                MainForm.PITable = MainForm.GetAllPITable()   'This is a replacement for Initialize table
                                MainForm.TableLayoutPanel1.ResumeLayout()
                                ' Every row takes the back colour of the first tag cell. Then the
                                ' row at AllDev, before it advances, is painted blue with white
                                ' text.
                                Dim MyColor As Color = MainForm.TagName(0).BackColor
                                For p = 0 To MainForm.TableLayoutPanel1.RowCount - 1    'Look at all row in the table
                                    MainForm.DeviceNum(p).BackColor = MyColor
                                    MainForm.DeviceNum(p).ForeColor = Color.Black
                                Next

                                MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue     'Indicate on table which device we are working with
                                MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White
                                ' The log button is placed 14 pixels below the table's bottom
                                ' edge. A table at Y 100 with height 200 puts it at Y 314, X 14.
                                ButtonTop = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                MainForm.btnPILogControl.Location = New Point(14, ButtonTop)

                                ' The counter reset applies to the device just read, before
                                ' CurDevInd moves on to the next one.
                                If (allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0) Then                'Dont reset counters immediately, wait at least 1 cycle
                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                End If

                                ' AllDev cycles from 0 to TotalPIDev - 1. With TotalPIDev 3,
                                ' AllDev 1 becomes 2, and AllDev 2 wraps to 0 and sets
                                ' AllPIallRead.
                                If (MainForm.AllDev < (MainForm.TotalPIDev - 1)) Then
                                    MainForm.AllDev = MainForm.AllDev + 1   'Moving to next device in the table
                                Else
                                    MainForm.AllDev = 0                    'Going back to the top
                                    MainForm.AllPIallRead = True          'Indicate that we successfully read all devices
                                End If
                                ' AllPIDevIndexes maps the table row AllDev to the index used for
                                ' both allGiDevices and allPiDevices. The device and its RS485
                                ' address are switched before tmrAllPIRead restarts.
                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address  'Figure out what is the RS485 address of the curent device
                                MainForm.tmrAllPIRead.Start()                                               'Restart timer for next round of reading
                            End If
                        End If
                        NumOfDataField = NumOfDataField + 1
                    Else
                        Console.WriteLine("T,R reply is empty")
                        Return Process_T_Message
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for T,R command")
                    'Number of arguments is wrong
                End If

            Case "l"
                ' Two arguments are expected for the limit command, but only the echoed reply is
                ' parsed here.
                If (myCommandInfo.NumOfArg = 2) Then             'we expect two arguments
                    NumOfMyDataField = 1
                    ' Left keeps the "L" itself, so the check passes only when the first "L" is
                    ' the second character. "TL500" gives position 2, prefix "TL" and limit "500".
                    ReplyTruePosition = InStr(Reply, "L")       'the delimiter symbol is "L"
                    If (ReplyTruePosition > 0) Then
                        ReplyDataString = Left(Reply, ReplyTruePosition) 'ReplyDataString should be the first argument, the value should be TL
                        If ReplyDataString = "TL" Then
                            RawTotalLimit = Mid(Reply, ReplyTruePosition + 1)
                            If Len(RawTotalLimit) > 0 Then    'Get total limit 
                                NumOfDataField = NumOfDataField + 1
                                ' The value is stored via Val, so the panel shows the number
                                ' converted back to text rather than the raw reply.
                                allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(RawTotalLimit)  'save it into main memory                                
                                If Not IsPanelNull Then
                                    Total1Panel.GetInstance.txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).Total1VolLimit
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return Process_T_Message
                            End If
                        Else
                            Console.WriteLine("Command is not: T,L")
                        End If

                    Else
                        Console.WriteLine("Delimiter 'L' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "f"
                If (myCommandInfo.NumOfArg = 2) Then             'we expect two arguments
                    NumOfMyDataField = 1
                    ' Same layout as the limit reply, with "F": "TF25" stores 25 as the start
                    ' total at flow.
                    ReplyTruePosition = InStr(Reply, "F")
                    If (ReplyTruePosition > 0) Then
                        ReplyDataString = Left(Reply, ReplyTruePosition)
                        If ReplyDataString = "TF" Then
                            RawStartTotal = Mid(Reply, ReplyTruePosition + 1)
                            If Len(RawStartTotal) > 0 Then    'Get start total at flow
                                NumOfDataField = NumOfDataField + 1
                                allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(RawStartTotal)  'save it into main memory
                                ' Unlike the TS branch, the status bar is rewritten here whether
                                ' or not a sync is in progress.
                                MainForm.ToolStripStatusLabel15.Text = "T:" + allGiDevices(MainForm.CurDevInd).Total1Mode + "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                If Not IsPanelNull Then
                                    Total1Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal1atFlow    'put Total1HFL on panel limit
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return Process_T_Message
                            End If
                        Else
                            Console.WriteLine("Command is not: T,F")
                        End If
                    Else
                        Console.WriteLine("Delimiter 'F' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "z"
                If (myCommandInfo.NumOfArg = 1) Then             'we expect one arguments
                    NumOfMyDataField = 1
                    ' Only the exact reply "TZ" confirms the reset. The stored reading and the
                    ' panel label are then set to the text "0.0".
                    If Reply = "TZ" Then
                        NumOfDataField = NumOfDataField + 1
                        allPiDevices(MainForm.CurDevInd).Total1Reading = "0.0"
                        If Not IsPanelNull Then
                            Total1Panel.GetInstance.lblToalReading.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Reply is not TZ")
                        Return Process_T_Message
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    'Number of arguments is wrong
                End If

            Case "2"
                ' Totalizer #2: "t,2,r" gives the bare total, "t,2,z" gives "TZ", and "t,2,s" and
                ' every t,2 set give "TS:<E|D>,<start %FS>,<limit>,<direction 0|1>,<PO delay>,
                ' <AR delay>,<auto reset 0|1>,<locked Y|N>".
                NumOfMyDataField = 1
                ' Each Total2 branch expects one field. The "r" and "z" replies are shown only on
                ' the Total2 panel and are not stored in a device record.
                Select Case myCommandInfo.Arguments(1)
                    Case "r"
                        If (Len(Reply) > 0) Then
                            If Not IsTotal2PanelNull Then Total2Panel.GetInstance.lblToalReading.Text = Reply
                            NumOfDataField = NumOfDataField + 1
                        Else
                            Console.WriteLine("T,2,R reply is empty")
                        End If
                    Case "z"
                        If Reply = "TZ" Then
                            If Not IsTotal2PanelNull Then Total2Panel.GetInstance.lblToalReading.Text = "0.0"
                            NumOfDataField = NumOfDataField + 1
                        Else
                            Console.WriteLine("Reply is not TZ")
                        End If
                    Case Else
                        ' GetReplyData is given the expected "TS" prefix, and its result is split
                        ' on commas with no trimming.
                        Dim Fields() As String = Split(GetReplyData(Reply, "TS"), ",")
                        ' Exactly eight fields are required (UBound 7), and the first must be E or
                        ' D. "E,10,500,1,5,3,0,N" stores mode E, start 10, limit 500, direction
                        ' "1", auto reset True and locked False.
                        If UBound(Fields) = 7 And (Fields(0) = "E" Or Fields(0) = "D") Then
                            allGiDevices(MainForm.CurDevInd).Total2Mode = Fields(0)
                            allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(Fields(1))
                            allGiDevices(MainForm.CurDevInd).Total2VolLimit = Val(Fields(2))
                            ' Direction and both delays are stored as raw strings, while start and
                            ' limit go through Val.
                            allGiDevices(MainForm.CurDevInd).Total2CountDirection = Fields(3)
                            allGiDevices(MainForm.CurDevInd).Total2PODelay = Fields(4)
                            allGiDevices(MainForm.CurDevInd).Total2ARDelay = Fields(5)
                            ' Auto reset is True only for "1" and locked only for "Y". Any other
                            ' text stores False.
                            allGiDevices(MainForm.CurDevInd).Total2AutoResetMode = (Fields(6) = "1")
                            allGiDevices(MainForm.CurDevInd).Total2Locked = (Fields(7) = "Y")
                            If Not IsTotal2PanelNull Then
                                ' Both radio buttons are set from the same field, so exactly one
                                ' is checked for a valid mode.
                                Total2Panel.GetInstance.RadioButton1.Checked = (Fields(0) = "E")
                                Total2Panel.GetInstance.RadioButton2.Checked = (Fields(0) = "D")
                                Total2Panel.GetInstance.txtAlarmHFL.Text = Fields(1)
                                Total2Panel.GetInstance.txtAlarmLFL.Text = Fields(2)
                                ' The direction digit becomes the combo index, with "0" selecting
                                ' the first item and "1" the second. The locked flag is not
                                ' written to any panel control.
                                Total2Panel.GetInstance.cmbFlowAlarmPV.SelectedIndex = CInt(Val(Fields(3)))
                                Total2Panel.GetInstance.txtPODelay.Text = Fields(4)
                                Total2Panel.GetInstance.txtARDelay.Text = Fields(5)
                                Total2Panel.GetInstance.chbARMode.Checked = (Fields(6) = "1")
                            End If
                            NumOfDataField = NumOfDataField + 1
                        Else
                            Console.WriteLine("T,2 reply is not TS:<mode>,...,<locked>: " & Reply)
                        End If
                End Select

        End Select

        ' Both counts start at zero, so a path that sets neither, such as an unmatched subcommand
        ' or a wrong argument count, returns False.
        If (NumOfMyDataField > 0 And NumOfDataField = NumOfMyDataField) Then
            ' A branch that parsed fewer or more fields than it declared leaves the result False.
            Process_T_Message = True
        End If

        Return Process_T_Message
    End Function

End Class
