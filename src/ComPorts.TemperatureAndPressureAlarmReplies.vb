' Parses the device's replies to temperature-alarm (TA) and pressure-alarm (PA) commands. The
' branch taken depends on the first argument of the command last sent, myCommandInfo.Arguments(0),
' not on the reply itself. Parsed modes, limits and readings go into the current device's entries
' in allGiDevices and allPiDevices, indexed by MainForm.CurDevInd. Matching alarm-panel controls
' are updated only if that panel already has an instance, and the MainForm on/off indicator only
' during a PI update run that is not syncing. Both functions return True only from the "s" branch
' after all three status fields are read; every other path returns False, even after storing data.
Imports System.IO.Ports
Partial Public Class ComPorts
#Region "Process Messages"
    ''' <summary>
    ''' Handles temperature-alarm replies. Example status reply "TAS:R,10,50": the colon is at 4, so
    ''' the prefix is "TAS" and the rest is "R,10,50". The field "R" gives mode "E", the low limit
    ''' becomes "10", the high limit becomes "50", replyIndx reaches 3 and the function returns
    ''' True.
    ''' </summary>
    Friend Function Process_TA_Message(ByVal Reply As String) As Boolean
        Dim colonpos As Integer
        Dim strLeft As String
        Dim replyIndx As Integer
        Dim success As Boolean = False
        Dim delimiter As String = ":"
        Dim panelNotOpen As Boolean = False
        Dim replybuffer As String
        Dim nofArgs As Integer
        ' Checked once, up front, so that every panel write below is skipped when no
        ' TempAlarmPanel instance exists, while device data is still stored.
        panelNotOpen = (TempAlarmPanel.panelInstance Is Nothing)
        ' Any command argument not listed here matches no Case, and the function returns False
        ' without touching any state.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ' With any argument count other than 1, this branch does nothing and falls through
                ' to return False.
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 3
                    colonpos = InStr(Reply, delimiter) 'finds the position of colons
                    If colonpos > 0 Then
                        strLeft = Microsoft.VisualBasic.Left(Reply, colonpos - 1)
                        ' The reply must start with "TAS" before the first colon. Anything else is
                        ' rejected before any device field is changed.
                        If strLeft = "TAS" Then
                            replybuffer = Microsoft.VisualBasic.Mid(Reply, colonpos + 1)
                            delimiter = ","
                            ' From here on the fields are comma-separated, so the delimiter is
                            ' switched from ":" to ",".
                            colonpos = InStr(replybuffer, delimiter)
                            If colonpos > 0 Then
                                strLeft = Microsoft.VisualBasic.Left(replybuffer, colonpos - 1)
                                ' Any first field other than "R" sets mode "D". That includes an
                                ' empty field: for "TAS:,10,50" the comma is at position 1, Left
                                ' gives "", and the mode becomes "D".
                                If strLeft = "R" Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmMode = "E"
                                Else
                                    allGiDevices(MainForm.CurDevInd).TempAlarmMode = "D"
                                End If
                                If Not panelNotOpen Then
                                    If strLeft = "R" Then
                                        TempAlarmPanel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        TempAlarmPanel.GetInstance.RadioButton1.Checked = False
                                    End If
                                End If
                                ' Drops the consumed field and its comma. replyIndx counts fields
                                ' read so far and is compared with nofArgs at the end.
                                replybuffer = Microsoft.VisualBasic.Mid(replybuffer, colonpos + 1)
                                replyIndx += 1
                                colonpos = InStr(replybuffer, delimiter)
                                If colonpos > 0 Then
                                    strLeft = Microsoft.VisualBasic.Left(replybuffer, colonpos - 1)
                                    ' Limits are stored as the raw text between the commas; no
                                    ' numeric conversion or range check happens here.
                                    allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = strLeft
                                    If Not panelNotOpen Then TempAlarmPanel.GetInstance.txtAlarmLTL.Text = strLeft
                                    replybuffer = Microsoft.VisualBasic.Mid(replybuffer, colonpos + 1)
                                    replyIndx += 1
                                    ' The high limit is the whole remainder, so extra fields stay
                                    ' attached. For "R,10,50,7" the high limit becomes "50,7".
                                    If Microsoft.VisualBasic.Len(replybuffer) > 0 Then
                                        allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = replybuffer
                                        If Not panelNotOpen Then TempAlarmPanel.GetInstance.txtAlarmHTL.Text = replybuffer
                                        replyIndx += 1
                                    Else
                                        ' On these early returns, whatever was already stored
                                        ' stays in place. Here the mode and low limit have been
                                        ' written, but the high limit has not.
                                        Console.WriteLine("Argument#3 is missing")
                                        Return success
                                    End If

                                Else
                                    Console.WriteLine("Argument#2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Command is not: ta")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                    ' Only a parse that reached the high-limit field gives replyIndx = 3 and
                    ' therefore True.
                    If replyIndx = nofArgs Then
                        success = True
                    End If

                End If
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 1
                    ' Expects replies such as "TAE" or "TAD". The text after "TA" is stored as the
                    ' mode verbatim, so "TAEX" would store "EX".
                    strLeft = Microsoft.VisualBasic.Left(Reply, 2)
                    If strLeft = "TA" Then
                        replybuffer = Microsoft.VisualBasic.Mid(Reply, 3)
                        If Microsoft.VisualBasic.Len(replybuffer) > 0 Then
                            allGiDevices(MainForm.CurDevInd).TempAlarmMode = replybuffer
                            ' The MainForm indicator is refreshed only while RunPIupdateActive is
                            ' set and SyncCurrentActive is not. Otherwise only the device entry
                            ' changes. Even on success this branch returns False.
                            If MainForm.RunPIupdateActive Then
                                If Not MainForm.SyncCurrentActive Then
                                    ' Only an exact "D" shows the red "D" state. Every other
                                    ' stored mode shows green "E".
                                    If replybuffer = "D" Then
                                        MainForm.TAlmOnOff(0).BackColor = System.Drawing.Color.Red
                                        MainForm.TAlmOnOff(0).Text = "D"
                                    Else
                                        MainForm.TAlmOnOff(0).BackColor = System.Drawing.Color.GreenYellow
                                        MainForm.TAlmOnOff(0).Text = "E"
                                    End If
                                End If
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: TA,E or TA,D")
                        Return success
                    End If
                End If
            Case "h", "l"
                ' Limit replies require two command arguments. The first three characters pick the
                ' field, and the text from position 4 on is stored unchecked, so a bare "TAH"
                ' stores an empty limit. The panel text boxes are not refreshed here.
                If myCommandInfo.NumOfArg = 2 Then
                    nofArgs = 1
                    ' The reply's own H or L decides which limit is written, independent of
                    ' whether the command argument was "h" or "l".
                    strLeft = Microsoft.VisualBasic.Left(Reply, 3)
                    replybuffer = Mid(Reply, 4)
                    If strLeft = "TAH" Then
                        allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = replybuffer
                    ElseIf strLeft = "TAL" Then
                        allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = replybuffer
                    Else
                        Console.WriteLine("Command is not: TA,H or TA,L")
                        Return success
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return success
                End If
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 1
                    ' The whole reply is one status letter. An empty reply is reported and
                    ' rejected.
                    If Microsoft.VisualBasic.Len(Reply) > 0 Then 'TA N:N:
                        ' Only "N", "L", "H" or "D" are accepted. Any other non-empty reply is
                        ' ignored silently and returns False.
                        If Reply = "N" Or Reply = "L" Or Reply = "H" Or Reply = "D" Then
                            ' The reading is kept on the allPiDevices entry, while the mode used
                            ' below comes from the allGiDevices entry at the same index.
                            allPiDevices(MainForm.CurDevInd).TempAlarmReading = Reply
                            If Not panelNotOpen Then
                                ' When the stored mode is "D", the label shows "D" greyed out
                                ' whatever the reading is. Otherwise it shows the reading, yellow
                                ' for anything other than "N".
                                If allGiDevices(MainForm.CurDevInd).TempAlarmMode = "D" Then
                                    TempAlarmPanel.GetInstance.lblTAlarmStatus.Text = "D"
                                    TempAlarmPanel.GetInstance.lblTAlarmStatus.BackColor = Color.WhiteSmoke
                                    TempAlarmPanel.GetInstance.lblTAlarmStatus.Enabled = False
                                Else
                                    TempAlarmPanel.GetInstance.lblTAlarmStatus.Enabled = True
                                    TempAlarmPanel.GetInstance.lblTAlarmStatus.Text = Reply
                                    If Not (Reply = "N") Then
                                        TempAlarmPanel.GetInstance.lblTAlarmStatus.BackColor = Color.Yellow
                                    Else
                                        TempAlarmPanel.GetInstance.lblTAlarmStatus.BackColor = Color.WhiteSmoke
                                    End If
                                End If
                            End If
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                End If
        End Select
        Return success
    End Function
    ''' <summary>
    ''' Mirrors Process_TA_Message for pressure alarms. It expects the prefixes "PAS", "PA", "PAH"
    ''' and "PAL", stores into the Pres fields, and updates PresAlarmPanel and MainForm.PAlmOnOff
    ''' instead. Example "PAS:X,2,9": mode "D", low limit "2", high limit "9", returns True.
    ''' </summary>
    Friend Function Process_PA_Message(ByVal Reply As String) As Boolean
        Dim colonpos As Integer
        Dim strLeft As String
        Dim replyIndx As Integer
        Dim success As Boolean = False
        Dim delimiter As String = ":"
        Dim panelNotOpen As Boolean = False
        Dim replybuffer As String
        Dim nofArgs As Integer
        ' As in the TA handler, checked once so that panel writes are skipped when no
        ' PresAlarmPanel instance exists.
        panelNotOpen = (PresAlarmPanel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 3
                    colonpos = InStr(Reply, delimiter) 'finds the position of colons
                    If colonpos > 0 Then
                        strLeft = Microsoft.VisualBasic.Left(Reply, colonpos - 1)
                        ' The prefix must be exactly "PAS", compared case-sensitively under the
                        ' default text comparison.
                        If strLeft = "PAS" Then
                            replybuffer = Microsoft.VisualBasic.Mid(Reply, colonpos + 1)
                            delimiter = ","
                            colonpos = InStr(replybuffer, delimiter)
                            If colonpos > 0 Then
                                strLeft = Microsoft.VisualBasic.Left(replybuffer, colonpos - 1)
                                ' Any first field other than "R" sets the pressure mode to "D".
                                If strLeft = "R" Then
                                    allGiDevices(MainForm.CurDevInd).PresAlarmMode = "E"
                                Else
                                    allGiDevices(MainForm.CurDevInd).PresAlarmMode = "D"
                                End If
                                If Not panelNotOpen Then
                                    If strLeft = "R" Then
                                        PresAlarmPanel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        PresAlarmPanel.GetInstance.RadioButton1.Checked = False
                                    End If
                                End If
                                replybuffer = Microsoft.VisualBasic.Mid(replybuffer, colonpos + 1)
                                replyIndx += 1
                                ' The same comma search splits the low limit from the remaining
                                ' text. Without a second comma the reply counts as missing
                                ' argument 2, after the mode has already been stored.
                                colonpos = InStr(replybuffer, delimiter)
                                If colonpos > 0 Then
                                    strLeft = Microsoft.VisualBasic.Left(replybuffer, colonpos - 1)
                                    allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = strLeft
                                    If Not panelNotOpen Then PresAlarmPanel.GetInstance.txtAlarmLPL.Text = strLeft
                                    replybuffer = Microsoft.VisualBasic.Mid(replybuffer, colonpos + 1)
                                    replyIndx += 1
                                    ' The high limit takes everything after the second comma,
                                    ' including any further commas.
                                    If Microsoft.VisualBasic.Len(replybuffer) > 0 Then
                                        allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = replybuffer
                                        If Not panelNotOpen Then PresAlarmPanel.GetInstance.txtAlarmHPL.Text = replybuffer
                                        replyIndx += 1
                                    Else
                                        Console.WriteLine("Argument#3 is missing")
                                        Return success
                                    End If

                                Else
                                    Console.WriteLine("Argument#2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Command is not: pa")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                    ' True only once all three status fields have been consumed.
                    If replyIndx = nofArgs Then
                        success = True
                    End If

                End If
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 1
                    strLeft = Microsoft.VisualBasic.Left(Reply, 2)
                    If strLeft = "PA" Then
                        ' For "PAE" or "PAD", everything after the first two characters becomes
                        ' the pressure mode verbatim.
                        replybuffer = Microsoft.VisualBasic.Mid(Reply, 3)
                        If Microsoft.VisualBasic.Len(replybuffer) > 0 Then
                            allGiDevices(MainForm.CurDevInd).PresAlarmMode = replybuffer
                            ' Same gating as the TA indicator, with PAlmOnOff(0) red for "D" and
                            ' green-yellow for anything else. The branch still returns False.
                            If MainForm.RunPIupdateActive Then
                                If Not MainForm.SyncCurrentActive Then
                                    If replybuffer = "D" Then
                                        MainForm.PAlmOnOff(0).BackColor = System.Drawing.Color.Red
                                        MainForm.PAlmOnOff(0).Text = "D"
                                    Else
                                        MainForm.PAlmOnOff(0).BackColor = System.Drawing.Color.GreenYellow
                                        MainForm.PAlmOnOff(0).Text = "E"
                                    End If
                                End If
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: PA,E or PA,D")
                        Return success
                    End If
                End If
            Case "h", "l"
                If myCommandInfo.NumOfArg = 2 Then
                    nofArgs = 1
                    ' "PAH" writes the high limit and "PAL" the low limit, each with the unchecked
                    ' text from position 4 on.
                    strLeft = Microsoft.VisualBasic.Left(Reply, 3)
                    replybuffer = Mid(Reply, 4)
                    If strLeft = "PAH" Then
                        allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = replybuffer
                    ElseIf strLeft = "PAL" Then
                        allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = replybuffer
                    Else
                        Console.WriteLine("Command is not: PA,H or PA,L")
                        Return success
                    End If
                Else
                    ' Only the "h"/"l" branches report a wrong argument count. The other branches
                    ' just return False.
                    Console.WriteLine("Wrong number of arguments")
                    Return success
                End If
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    nofArgs = 1
                    If Microsoft.VisualBasic.Len(Reply) > 0 Then 'TA N:N:
                        ' Accepts only one of the four status letters as the whole reply. Other
                        ' replies leave the stored pressure reading unchanged.
                        If Reply = "N" Or Reply = "L" Or Reply = "H" Or Reply = "D" Then
                            allPiDevices(MainForm.CurDevInd).PressAlarmReading = Reply
                            If Not panelNotOpen Then
                                ' A disabled pressure alarm shows a greyed "D". Otherwise the
                                ' reading is shown, yellow unless it is "N".
                                If allGiDevices(MainForm.CurDevInd).PresAlarmMode = "D" Then
                                    PresAlarmPanel.GetInstance.lblPAlarmStatus.Text = "D"
                                    PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.WhiteSmoke
                                    PresAlarmPanel.GetInstance.lblPAlarmStatus.Enabled = False
                                Else
                                    PresAlarmPanel.GetInstance.lblPAlarmStatus.Enabled = True
                                    PresAlarmPanel.GetInstance.lblPAlarmStatus.Text = Reply
                                    If Not (Reply = "N") Then
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.Yellow
                                    Else
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.WhiteSmoke
                                    End If
                                End If
                            End If
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                End If
        End Select
        ' Reached by every non-"s" path and by an "s" branch with the wrong argument count, all of
        ' which return False.
        Return success
    End Function

#End Region
End Class
