' Parses device replies of the form prefix, ':' and data for event-mask, event-log and LCD
' commands. Each Process_ function checks the prefix and picks its branch from the pending command
' in myCommandInfo, using the argument count and the first argument. It stores values in
' allGiDevices(MainForm.CurDevInd) or EL_FromEE.allELRecords, and copies them onto the matching
' panel only while that panel's instance exists. Hex masks are decoded bit by bit into labels or
' check boxes. Each function compares the number of fields it parsed with the number it expects
' and returns True only when they match, while failures print a console message.
Imports System.IO.Ports
Imports TalvaTo.MainForm


Partial Public Class ComPorts

#Region "Declarations: Variables, Arrays & Constants"

#End Region
#Region "Procedures"
#Region "Process the Replies"

    ''' <summary>
    ''' Handles a DE reply. The two top-level branches do the same work: one runs when the command
    ''' had no arguments, the other when its first argument is "r". Both decode the hex field into
    ''' 14 label states on the AER panel.
    ''' </summary>
    Friend Function Process_DE_Message(Reply As String) As Boolean
        Dim SL, Masked As Integer
        Dim Data As String
        Dim DataF, delimInd As Integer
        Dim InnerDelimit As String
        Dim success As Boolean
        success = False
        InnerDelimit = ":"
        Dim panelNotOpen As Boolean = False
        ' panelNotOpen is True when no AER panel instance exists, so every "If Not panelNotOpen"
        ' block touches the panel only while it exists. Parsing and counting still run without it.
        panelNotOpen = AER_Panel.panelInstance Is Nothing
        ' One data field is expected. NumOfDataField has no initializer, so it starts at 0 and
        ' rises to 1 once the hex field is decoded.
        Dim NumOfMyDataField As Integer = 1
        Dim NumOfDataField As Integer
        Dim dataString As String

        ' With no arguments the ElseIf below is never evaluated, so Arguments(0) is only read when
        ' at least one argument exists. If arguments exist but the first is not "r", nothing is
        ' parsed and NumOfDataField stays 0.
        If myCommandInfo.NumOfArg = 0 Then 'DE message for display purposes only!
            ' InStr is 1-based and gives 0 when the delimiter is absent. For "DE:3FFF", delimInd is
            ' 3, the prefix is "DE" and the data is "3FFF".
            delimInd = InStr(Reply, InnerDelimit)
            ' A reply with no ':' fails here, even one that is just "DE".
            If delimInd > 0 Then
                Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                ' The prefix comparison is exact, so a reply such as "DM:0005" reaching this
                ' function prints the message below and returns False.
                If Data = "DE" Then
                    dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)

                    ' An empty field after the colon, as in "DE:", fails here before any
                    ' conversion.
                    If Len(dataString) > 0 Then
                        Data = "&H" & dataString
                        ' CInt on an "&H"-prefixed string parses it as hex, so "DE:0005" gives 5.
                        ' A field that is not valid hex makes CInt throw, and nothing here catches
                        ' it, so the exception reaches the caller whether or not the panel is
                        ' open.
                        DataF = CInt(Data)

                        If Not panelNotOpen Then
                            ' Bits 0 to 13 map one-to-one onto Ulabels(0) to Ulabels(13), and
                            ' higher bits are ignored. With DataF = 5 (binary 101), bits 0 and 2
                            ' give Masked > 0, so labels 0 and 2 show a red X and the other twelve
                            ' show a green O.
                            For i As Byte = 0 To 13
                                SL = 1 << i
                                Masked = SL And DataF
                                If Masked > 0 Then
                                    AER_Panel.GetInstance().Ulabels(i).Text = "X"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Color.Red
                                Else
                                    AER_Panel.GetInstance().Ulabels(i).Text = "O"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Color.Green
                                End If
                            Next
                        End If
                        ' The field counts whether or not the panel was updated, so a valid reply
                        ' succeeds even when the panel is closed.
                        NumOfDataField += 1
                    Else
                        Console.WriteLine("Data Field #1 is missing")
                        Return success
                    End If
                Else
                    Console.WriteLine("Command is not: DE")
                    Return success
                End If
            Else
                Console.WriteLine("Delimiter ':' is missing")
                Return success
            End If

        ElseIf myCommandInfo.Arguments(0) = "r" Then
            delimInd = InStr(Reply, InnerDelimit)
            If delimInd > 0 Then
                Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                If Data = "DE" Then
                    dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)

                    If Len(dataString) > 0 Then
                        Data = "&H" & dataString
                        DataF = CInt(Data)

                        If Not panelNotOpen Then
                            For i As Byte = 0 To 13
                                SL = 1 << i
                                Masked = SL And DataF
                                If Masked > 0 Then
                                    AER_Panel.GetInstance().Ulabels(i).Text = "X"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Color.Red
                                Else
                                    AER_Panel.GetInstance().Ulabels(i).Text = "O"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Color.Green
                                End If
                            Next
                        End If
                        NumOfDataField += 1
                    Else
                        Console.WriteLine("Data Field #1 is missing")
                        Return success
                    End If
                Else
                    Console.WriteLine("Command is not: DE")
                    Return success
                End If
            Else
                Console.WriteLine("Delimiter ':' is missing")
                Return success
            End If
        End If

        ' NumOfDataField counts the data fields parsed. success becomes True only when that count
        ' equals NumOfMyDataField. Every earlier failure path returns while it is still False.
        If NumOfDataField = NumOfMyDataField Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Handles a DM reply: the prefix must be exactly "DM" and the hex field is shown on
    ''' AER_Panel.chkMask(0) to chkMask(13). The check boxes are set only when the command had no
    ''' arguments. With arguments, the field is still converted and counted.
    ''' </summary>
    Friend Function Process_DM_Message(Reply As String) As Boolean
        Dim SL, Masked As Integer
        Dim Data As String
        Dim DataF, delimInd As Integer
        Dim InnerDelimit As String
        Dim success As Boolean
        success = False
        InnerDelimit = ":"
        Dim panelNotOpen As Boolean = False
        panelNotOpen = AER_Panel.panelInstance Is Nothing
        Dim NumOfMyDataField As Integer = 1
        Dim NumOfDataField As Integer
        Dim dataString As String

        delimInd = InStr(Reply, InnerDelimit)
        If delimInd > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
            If Data = "DM" Then
                dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)

                If Len(dataString) > 0 Then
                    Data = "&H" & dataString
                    ' The hex conversion runs before the argument check, so a non-hex field throws
                    ' even for commands whose reply is not shown on the panel.
                    DataF = CInt(Data)
                    If myCommandInfo.NumOfArg = 0 Then

                        If Not panelNotOpen Then
                            ' Example: "DM:3FFF" gives 16383, with all of bits 0 to 13 set, so all
                            ' fourteen boxes are checked. "DM:0" clears them all.
                            For i As Byte = 0 To 13
                                SL = 1 << i
                                Masked = SL And DataF
                                If Masked > 0 Then
                                    AER_Panel.GetInstance().chkMask(i).Checked = True
                                Else
                                    AER_Panel.GetInstance().chkMask(i).Checked = False
                                End If
                            Next
                        End If

                    End If
                    ' Counting happens outside the argument check, so a DM reply with a valid hex
                    ' field succeeds for every argument count.
                    NumOfDataField += 1
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Return success
                End If
            Else
                Console.WriteLine("Command is not: DM")
                Return success
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return success
        End If

        If NumOfDataField = NumOfMyDataField Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Follows the same steps as Process_DM_Message but for a "DL" prefix, showing the bits on
    ''' SEM_Panel.chkMask(0) to chkMask(13) instead of the AER panel.
    ''' </summary>
    Friend Function Process_DL_Message(Reply As String) As Boolean
        Dim SL, Masked As Integer
        Dim Data As String
        Dim DataF, delimInd As Integer
        Dim InnerDelimit As String
        Dim success As Boolean
        success = False
        InnerDelimit = ":"
        Dim panelNotOpen As Boolean = False
        ' This checks the SEM panel rather than the AER panel, because only SEM_Panel controls are
        ' written here.
        panelNotOpen = SEM_Panel.panelInstance Is Nothing
        Dim NumOfMyDataField As Integer = 1
        Dim NumOfDataField As Integer
        Dim dataString As String


        delimInd = InStr(Reply, InnerDelimit)
        If delimInd > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
            If Data = "DL" Then
                dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)

                If Len(dataString) > 0 Then
                    Data = "&H" & dataString
                    DataF = CInt(Data)

                    If myCommandInfo.NumOfArg = 0 Then


                        If Not panelNotOpen Then
                            ' Only 14 bits are shown here, while the SL,M path in
                            ' Process_SL_Message writes 16 bits into the same SEM_Panel.chkMask
                            ' array. That array must hold at least 16 boxes for both paths to
                            ' work.
                            For i As Byte = 0 To 13
                                SL = 1 << i
                                Masked = SL And DataF
                                If Masked > 0 Then
                                    SEM_Panel.GetInstance().chkMask(i).Checked = True
                                Else
                                    SEM_Panel.GetInstance().chkMask(i).Checked = False

                                End If
                            Next
                        End If
                    End If
                    ' The field is counted even when the command had arguments and the panel was
                    ' left untouched.
                    NumOfDataField += 1
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Return success
                End If
            Else
                Console.WriteLine("Command is not: DL")
                Return success
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return success
        End If

        If NumOfDataField = NumOfMyDataField Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Handles SL replies and chooses the parse from the first command argument. "s" reads two
    ''' comma-separated fields, "m" a hex mask, "r" one event-log record at the index given by the
    ''' second argument, and "l" a single value that must be "E" or "D".
    ''' </summary>
    Friend Function Process_SL_Message(Reply As String) As Boolean
        Dim SL, Masked As Integer
        Dim Data As String
        Dim DataF, RecordIndex, delimInd, SEL_CI As Integer
        Dim InnerDelimit As String
        Dim success As Boolean
        success = False
        InnerDelimit = ":"
        Dim panelNotOpen As Boolean = False
        Dim semPanelNotOpen As Boolean = False
        ' panelNotOpen is True when no SEL panel instance exists, and every SEL panel update in this
        ' function is gated on it; semPanelNotOpen gates the SEM panel mask.
        panelNotOpen = SEL_Panel.panelInstance Is Nothing
        ' This flag is needed only by the "m" path, which writes to the SEM panel instead of the
        ' SEL panel.
        semPanelNotOpen = SEM_Panel.panelInstance Is Nothing
        Dim dataString As String
        Dim NumOfMyDataField As Integer
        Dim NumOfDataField As Integer


        '==========================================================================================================
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                NumOfMyDataField = 2
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    ' The reply prefix is the command letters run together, "SLS" for SL,S, even
                    ' though the error text shows them with a comma.
                    If Data = "SLS" Then
                        dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        ' From here on the data part is split at its first comma: "SLS:5,12" gives
                        ' "5" as the first field and "12" as the second.
                        InnerDelimit = ","
                        delimInd = InStr(dataString, InnerDelimit)
                        If delimInd > 0 Then
                            Data = Microsoft.VisualBasic.Left(dataString, delimInd - 1)
                            ' The raw text is stored on the current device before any numeric
                            ' check, so a non-numeric value is kept exactly as received.
                            allGiDevices(MainForm.CurDevInd).SEL_CI = Data
                            If Not panelNotOpen Then
                                SEL_Panel.GetInstance().lblSEL_CI.Text = Data
                                ' Val reads the leading number and yields 0 for text with none.
                                ' Values above 0 are shown one lower, so "5" sets the spinner to
                                ' 4, while values of 0 or less pass unchanged. NumericUpDown
                                ' throws if the value lies outside its Minimum to Maximum range.
                                SEL_CI = CInt(Val(Data))
                                If SEL_CI > 0 Then
                                    SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Data)) - 1
                                Else
                                    SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Data))
                                End If
                            End If
                            NumOfDataField += 1

                            ' Everything after the first comma, further commas included, becomes
                            ' the second field. "SLS:5," has an empty second field and fails with
                            ' only one of the two fields counted.
                            Data = Microsoft.VisualBasic.Mid(dataString, delimInd + 1)
                            If Len(Data) > 0 Then
                                allGiDevices(MainForm.CurDevInd).SEL_RC = Data
                                If Not panelNotOpen Then
                                    SEL_Panel.GetInstance().lblSEL_RC.Text = Data
                                End If
                                NumOfDataField += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: SL,S")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If
                '==========================================================================================================
            Case "m"
                ' With exactly one argument, the hex mask is shown on the SEM panel across bits 0
                ' to 15. "SLM:0101" gives 257, so boxes 0 and 8 are checked and the rest are
                ' cleared.
                If myCommandInfo.NumOfArg = 1 Then
                    delimInd = InStr(Reply, InnerDelimit)
                    If delimInd > 0 Then
                        Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                        If Data = "SLM" Then
                            dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                            If Len(dataString) > 0 Then
                                Data = "&H" & dataString
                                DataF = CInt(Data)

                                ' This path is gated on the SEM panel, unlike the rest of this
                                ' function, which writes to the SEL panel.
                                If Not semPanelNotOpen Then
                                    For i As Byte = 0 To 15
                                        SL = 1 << i
                                        Masked = SL And DataF
                                        If Masked > 0 Then
                                            SEM_Panel.GetInstance().chkMask(i).Checked = True
                                        Else
                                            SEM_Panel.GetInstance().chkMask(i).Checked = False
                                        End If
                                    Next
                                End If
                                NumOfDataField += 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Command is not: SL,M")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If

                Else
                    ' With any other argument count, the reply is validated and counted as above,
                    ' but no check box is changed.
                    delimInd = InStr(Reply, InnerDelimit)
                    If delimInd > 0 Then
                        Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                        If Data = "SLM" Then
                            dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                            If Len(dataString) > 0 Then
                                Data = "&H" & dataString
                                DataF = CInt(Data)

                                If Not panelNotOpen Then
                                    For i As Byte = 0 To 15
                                        SL = 1 << i
                                        Masked = SL And DataF
                                    Next
                                End If
                                NumOfDataField += 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Command is not: SL,M")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                End If
                '==========================================================================================================
            Case "r"
                ' The "r" path runs only when the command carries a second argument, the record
                ' index. Val turns it into a number, so non-numeric text gives record 0, and the
                ' index must lie within EL_FromEE.allELRecords.
                If myCommandInfo.NumOfArg = 2 Then
                    NumOfMyDataField = 3
                    RecordIndex = CInt(Val(myCommandInfo.Arguments(1)))
                    InnerDelimit = "EMPTY"
                    ' Any reply containing "EMPTY" anywhere is treated as an unused log slot. The
                    ' current device's event fields are cleared, the panel shows EMPTY, and
                    ' NumOfDataField stays 0.
                    delimInd = InStr(Reply, InnerDelimit)
                    If delimInd > 0 Then
                        ' An empty slot clears the device's stored date, time and code but leaves
                        ' the EL_FromEE record untouched. With 3 fields expected and none counted,
                        ' this path returns False.
                        allGiDevices(MainForm.CurDevInd).SEL_Date = ""
                        allGiDevices(MainForm.CurDevInd).SEL_Time = ""
                        allGiDevices(MainForm.CurDevInd).SEL_Code = ""
                        If Not panelNotOpen Then
                            SEL_Panel.GetInstance().lblDate.Text = ""
                            SEL_Panel.GetInstance().lblTime.Text = ""
                            SEL_Panel.GetInstance().lblEventCode.Text = ""
                            SEL_Panel.GetInstance().lblEventDesc.Text = "EMPTY"
                        End If
                        If EL_FromEE.EL_Active Then
                        End If
                    Else

                        ' The record index is written before any field is parsed. A reply that
                        ' fails part-way therefore leaves this record with its index and whatever
                        ' fields were read before the failure.
                        EL_FromEE.allELRecords(RecordIndex).EventIndex = RecordIndex.ToString

                        ' The record fields are separated by single spaces: in "D T a:b:12", the
                        ' date is "D", the time "T" and the rest "a:b:12". Two spaces in a row
                        ' give an empty field.
                        InnerDelimit = " "
                        delimInd = InStr(Reply, InnerDelimit)
                        If delimInd > 0 Then
                            Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                            allGiDevices(MainForm.CurDevInd).SEL_Date = Data
                            EL_FromEE.allELRecords(RecordIndex).EL_Date = Data
                            If Not panelNotOpen Then
                                SEL_Panel.GetInstance().lblDate.Text = Data
                            End If
                            NumOfDataField += 1
                            ' dataString now holds everything after the first space, and the same
                            ' space delimiter finds the time inside it.
                            dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                            delimInd = InStr(dataString, InnerDelimit)
                            If delimInd > 0 Then
                                Data = Microsoft.VisualBasic.Left(dataString, delimInd - 1)
                                allGiDevices(MainForm.CurDevInd).SEL_Time = Data
                                EL_FromEE.allELRecords(RecordIndex).EL_Time = Data
                                If Not panelNotOpen Then
                                    SEL_Panel.GetInstance().lblTime.Text = Data
                                End If
                                NumOfDataField += 1
                                ' The third field keeps all the text after the second space,
                                ' including any further spaces.
                                Data = Microsoft.VisualBasic.Mid(dataString, delimInd + 1)
                                If Len(Data) > 0 Then
                                    'Process Event Code #
                                    InnerDelimit = ":"
                                    ' The event code is whatever follows the second ':' in the
                                    ' third field: "a:b:12" gives "12". If the third field has
                                    ' fewer than two ':' or nothing after the second, no message
                                    ' is logged and NumOfDataField stops at 2.
                                    delimInd = InStr(Data, InnerDelimit)
                                    If delimInd > 0 Then
                                        dataString = Microsoft.VisualBasic.Mid(Data, delimInd + 1)
                                        delimInd = InStr(dataString, InnerDelimit)
                                        If delimInd > 0 Then
                                            ' Everything after the second ':' is the code, so
                                            ' "a:b:12:7" yields "12:7", which Val reads as 12 for
                                            ' the description lookup.
                                            Data = Microsoft.VisualBasic.Mid(dataString, delimInd + 1)
                                            If Len(Data) > 0 Then
                                                allGiDevices(MainForm.CurDevInd).SEL_Code = Data
                                                EL_FromEE.allELRecords(RecordIndex).EventCode = Data
                                                ' Val reads the leading number of the code, so "12"
                                                ' looks up EventCodeDesc(12). The code must be a
                                                ' valid index into that array, or the lookup throws.
                                                EL_FromEE.allELRecords(RecordIndex).EventDescription = EventCodeDesc(CInt(Val(Data)))
                                                If Not panelNotOpen Then
                                                    SEL_Panel.GetInstance().lblEventCode.Text = Data
                                                    SEL_Panel.GetInstance().lblEventDesc.Text = EventCodeDesc(CInt(Val(Data)))
                                                End If
                                                ' When the event-log window is active, each parsed
                                                ' record is appended as one tab-separated line
                                                ' holding the index, date, time, code and
                                                ' description, followed by a newline.
                                                If EL_FromEE.EL_Active Then
                                                    dataString = EL_FromEE.allELRecords(RecordIndex).EventIndex & vbTab & EL_FromEE.allELRecords(RecordIndex).EL_Date & vbTab & EL_FromEE.allELRecords(RecordIndex).EL_Time & vbTab & EL_FromEE.allELRecords(RecordIndex).EventCode & vbTab & EL_FromEE.allELRecords(RecordIndex).EventDescription & vbNewLine
                                                    EL_FromEE.TextBox1.AppendText(dataString)
                                                End If
                                                ' Only this step raises the count to 3, so a record
                                                ' succeeds only when the date, the time and a
                                                ' non-empty code were all read.
                                                NumOfDataField += 1
                                            End If
                                        Else
                                            Console.WriteLine("Data Field #3 is missing")
                                            Return success
                                        End If
                                    End If
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Else
                            ' This message is printed when the reply contains no space at all,
                            ' because the delimiter searched here is a space.
                            Console.WriteLine("Delimiter ':' is missing")
                            Return success
                        End If
                    End If

                End If
                '==========================================================================================================
            Case "l"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    If Data = "SLL" Then
                        dataString = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        If Len(dataString) > 0 Then
                            ' Only the exact strings "E" and "D" are accepted. Anything else, such
                            ' as "ED", is rejected before being stored.
                            If dataString = "E" Or dataString = "D" Then
                                ' The value is stored for every command form, but the radio
                                ' buttons follow it only when the command had exactly one
                                ' argument. "E" checks RadioButton1 and "D" checks RadioButton2,
                                ' and each clears the other.
                                allGiDevices(MainForm.CurDevInd).SEL_LM = dataString
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelNotOpen Then
                                        If dataString = "E" Then
                                            SEL_Panel.GetInstance().RadioButton1.Checked = True
                                            SEL_Panel.GetInstance().RadioButton2.Checked = False
                                        Else
                                            SEL_Panel.GetInstance().RadioButton1.Checked = False
                                            SEL_Panel.GetInstance().RadioButton2.Checked = True
                                        End If
                                    End If
                                End If

                                NumOfDataField += 1
                            Else
                                Console.WriteLine("Value of Loop Mode is out of range.")
                                Return success
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: SL,L")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

        End Select

        If NumOfDataField = NumOfMyDataField Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Handles L replies, choosing by the first command argument among "m", "t", "c", "b" and "s".
    ''' Each expects one field after its two-letter prefix: "LM", "LT", "LC", "LB" or "LS". Panel
    ''' controls change only when the command had exactly one argument and the LCD panel exists.
    ''' </summary>
    Friend Function Process_L_Message(Reply As String) As Boolean
        Dim SL, Masked As Integer
        Dim Data As String
        Dim DataF, delimInd, i As Integer
        Dim InnerDelimit As String
        Dim success As Boolean
        success = False
        InnerDelimit = ":"
        Dim panelNotOpen As Boolean = False
        ' panelNotOpen is True when no LCD panel instance exists, so panel controls are set only
        ' when one does.
        panelNotOpen = LCD_Panel.panelInstance Is Nothing
        Dim NumOfMyDataField As Integer
        Dim NumOfDataField As Integer = 0

        ' Arguments(0) is read unconditionally, so the command must carry at least one argument.
        Select Case myCommandInfo.Arguments(0)

            Case "m"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    If Data = "LM" Then
                        Data = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        If Len(Data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not panelNotOpen Then
                                    ' "S" selects the first ComboBox1 entry, and any other
                                    ' non-empty value selects the second, so an unexpected value
                                    ' still lands on index 1. This path stores nothing in
                                    ' allGiDevices.
                                    If Data = "S" Then
                                        LCD_Panel.GetInstance().ComboBox1.SelectedIndex = 0
                                    Else
                                        LCD_Panel.GetInstance().ComboBox1.SelectedIndex = 1
                                    End If
                                End If
                            End If
                            NumOfDataField += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: L,M")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If
            Case "t"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)

                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)

                    If Data = "LT" Then
                        Data = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)

                        If Len(Data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not panelNotOpen Then
                                    ' The value is only shown, not stored on the device record.
                                    ' Val gives 0 for non-numeric text, and the spinner throws if
                                    ' the number is outside its range.
                                    LCD_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Data))
                                End If
                            End If
                            NumOfDataField += 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: L,T")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If
            Case "c"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    If Data = "LC" Then
                        Data = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        If Len(Data) > 0 Then
                            ' The raw text is stored on the device before the panel update, so the
                            ' stored value stays a string and is kept even when the panel is
                            ' closed.
                            allGiDevices(MainForm.CurDevInd).LCD_Contrast = Data
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not panelNotOpen Then
                                    LCD_Panel.GetInstance().NumLCDContrast.Value = CInt(Val(Data))
                                End If
                            End If
                            NumOfDataField += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: L,C")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "b"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    If Data = "LB" Then
                        Data = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        If Len(Data) > 0 Then
                            ' This works like the contrast reply: the text is stored first, then
                            ' shown through Val on NumLCD_BL when the panel is open and the
                            ' command had one argument.
                            allGiDevices(MainForm.CurDevInd).LCD_BackLight = Data
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not panelNotOpen Then
                                    LCD_Panel.GetInstance().NumLCD_BL.Value = CInt(Val(Data))
                                End If
                            End If
                            NumOfDataField += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: L,B")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "s"
                NumOfMyDataField = 1
                delimInd = InStr(Reply, InnerDelimit)
                If delimInd > 0 Then
                    Data = Microsoft.VisualBasic.Left(Reply, delimInd - 1)
                    If Data = "LS" Then
                        Data = Microsoft.VisualBasic.Mid(Reply, delimInd + 1)
                        If Len(Data) > 0 Then
                            ' Here the field is stored and counted before any panel work, so
                            ' success does not depend on the panel state.
                            allGiDevices(MainForm.CurDevInd).LCD_Mask = Data
                            NumOfDataField += 1
                            If Not panelNotOpen Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    ' The hex conversion runs only when the panel is open and the
                                    ' command had one argument, so a non-hex value throws only in
                                    ' that case. "LS:A" gives 10, binary 1010, so chkMask(1) and
                                    ' chkMask(3) are checked and chkMask(0) and chkMask(2) are
                                    ' cleared. Bits above 3 are ignored.
                                    DataF = CInt("&H" & Data)
                                    For i = 0 To 3
                                        SL = 1 << i
                                        Masked = SL And DataF
                                        If Masked > 0 Then
                                            LCD_Panel.GetInstance().chkMask(i).Checked = True
                                        Else
                                            LCD_Panel.GetInstance().chkMask(i).Checked = False
                                        End If
                                    Next

                                End If
                            End If

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return success
                        End If
                    Else
                        Console.WriteLine("Command is not: L,S")
                        Return success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

        End Select


        ' Every Case here expects one field, so a reply whose field was parsed returns True.
        If NumOfDataField = NumOfMyDataField Then success = True
        Return success
    End Function


#End Region

#End Region

End Class
