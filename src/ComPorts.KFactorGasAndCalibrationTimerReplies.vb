Partial Public Class ComPorts

    ''' <summary>
    ''' Parses the reply to a K-factor command. The branch is chosen by the first argument of the
    ''' command sent, not by the reply. Reply text that does not match what that branch expects is
    ''' logged to the console and ends the function early. Record writes go to
    ''' allGiDevices(MainForm.CurDevInd).
    ''' </summary>
    Friend Function Process_K_Message(ByVal Reply As String) As Boolean
        Dim NumOfMyDataField As Integer
        Dim delimInd As Integer
        Dim CurCommand As String
        Dim NumOfDataField As Integer
        Dim success As Boolean = False
        Dim CurDelimiter As String
        Dim panelNotOpen As Boolean
        CurDelimiter = ","              'Most of the commands delimiter is comma, we will assign a dfefault here and change it when we find out the delimiter is different
        panelNotOpen = False
        ' This is sampled once before parsing. Every panel write below is skipped when the panel
        ' is not open, while the device record is still updated.
        panelNotOpen = (FindDirectoriesPanel.panelInstance Is Nothing)
        'Next string Is Reply with [] removed Or changed.
        Dim tmpReply As String, KFIndex As String, KFIIName As String, KFValue As String, KFMode As String
        'The Value of myCommand.Argument is expected for the first letter of Every Message. Select case based on it
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                'myCommandInfo.NumOfArg is 1 or 2, since Index:Name is only present if KFactor mode is set to I. 1 is total minus the First data field which is variable period 
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'CurCommand is the next character after first command name.  Can be a s, S, m, M, g, r, c, C, z, or z
                CurCommand = Mid$(Reply, 1, 1)
                'Processing Message depends on what is after 'K' command.
                Select Case CurCommand
                    ' This branch parses by position, not by delimiter. Character 1 must be "K",
                    ' character 2 is the mode letter, and the value starts at character 4.
                    Case "K"
                        'Any message associate with Kfactor
                        KFMode = Mid$(Reply, 2, 1)
                        ' Only a single-argument command changes the record or the panel. For any
                        ' other count the reply is read no further than its first two characters.
                        If myCommandInfo.NumOfArg = 1 Then
                            Select Case KFMode
                                Case "D"
                                    ' reply in form "KD", and NOT "K,D"
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = KFMode
                                    ' user defined value is returned here since KF mode is torvedor standard instead of  0.0 Or "", 
                                    allGiDevices(MainForm.CurDevInd).KFUserDefindVal = "1.0"
                                    'update panel only if it is open
                                    If panelNotOpen = False Then
                                        tmpReply = "Disabled"
                                        ' SelectedItem is matched against the combo's items, so
                                        ' "Disabled", "Internal" and "User Defined" must stay
                                        ' spelled exactly as the items are.
                                        FindDirectoriesPanel.GetInstance.cmbKFMode.SelectedItem = tmpReply
                                    End If
                                Case "I"
                                    'delimInd is returned number from instr function
                                    delimInd = InStr(Reply, "[")
                                    'KFIIName now has all the characters after the "["
                                    KFIIName = Mid$(Reply, delimInd + 1)
                                    ' This position is relative to KFIIName, not to Reply, so it
                                    ' is counted from the first character after "[".
                                    delimInd = InStr(KFIIName, "]")
                                    If delimInd = 0 Then
                                        Console.WriteLine("Delimiter ']' is missing")
                                        Return success
                                    End If
                                    'KFIndex is the text between "[" and "]"
                                    KFIndex = Mid$(KFIIName, 1, delimInd - 1)
                                    ' If the KF mode is internal, the value is hex and not decimal and can be long. We save it as value and not number 
                                    KFValue = Mid$(Reply, 4)
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = KFMode
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndex = KFIndex
                                    ' delimInd + 1 skips the "]", so everything after it becomes
                                    ' the name. A reply ending at "]" stores an empty name.
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndexName = Mid$(KFIIName, delimInd + 1)
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndexValue = KFValue
                                    'update panel only if it is open
                                    If panelNotOpen = False Then
                                        tmpReply = "Internal"
                                        FindDirectoriesPanel.GetInstance.numInternalIndex.Value = Val(KFIndex)
                                        ' Val returns 0 for "0" and for text that does not start
                                        ' with a number, so in those cases the name label keeps
                                        ' its old text. The name shown comes from the KF_II_Name
                                        ' lookup, not from the reply.
                                        If CDec(Val(KFIndex)) > 0 Then FindDirectoriesPanel.GetInstance.lblKFIIName.Text = FindDirectoriesPanel.KF_II_Name(KFIndex)
                                        FindDirectoriesPanel.GetInstance.cmbKFMode.SelectedItem = tmpReply
                                    End If
                                Case "U"
                                    ' For "KU,1.25" the mode is "U", and Mid$ from position 4
                                    ' skips "KU," and gives "1.25".
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = KFMode
                                    'The value is user defined and can be decimal For Stardard and Internal Indexes
                                    KFValue = Mid$(Reply, 4)
                                    'user defined value is returned here since KF mode is  user defined, 
                                    allGiDevices(MainForm.CurDevInd).KFUserDefindVal = KFValue
                                    'update panel only if it is open
                                    If panelNotOpen = False Then
                                        tmpReply = "User Defined"
                                        FindDirectoriesPanel.GetInstance.txtUDKfactor.Text = KFValue
                                        FindDirectoriesPanel.GetInstance.cmbKFMode.SelectedItem = tmpReply
                                    End If
                            End Select
                        End If
                        'We have found the expected data field
                        NumOfDataField = NumOfDataField + 1
                    Case Else
                        ' CurCommand holds only the first character, so any reply that does not
                        ' start with "K" ends here.
                        Console.WriteLine("Command is not: K")
                        Return success
                End Select

            Case "D"
                'Process KD command
                If (myCommandInfo.NumOfArg = 1) Then
                    NumOfMyDataField = 1
                    ' Only the exact text "KD" is accepted. Any extra character, trailing or
                    ' leading, sends it to Case Else.
                    Select Case Reply
                        Case "KD"
                            ' Unlike a "KD" reply read under "s", this sets only the mode. It
                            ' leaves KFUserDefindVal as it was and does not touch the panel.
                            allGiDevices(MainForm.CurDevInd).KfactorMode = "D"
                            NumOfDataField = NumOfDataField + 1
                        Case Else
                            Console.WriteLine("Command is not: K,D")
                            Return success
                    End Select
                End If

            Case "I"
                'Process KI command
                If (myCommandInfo.NumOfArg = 1) Or (myCommandInfo.NumOfArg = 2) Then
                    NumOfMyDataField = 2
                    'Find the "," and the Data before ','
                    delimInd = InStr(Reply, CurDelimiter)
                    'If there was no ":" then Delimiter is wrong and return failure
                    If (delimInd > 0) Then
                        ' A reply that starts with a comma gives an empty CurCommand, which falls
                        ' to Case Else.
                        CurCommand = Left$(Reply, delimInd - 1)
                        Select Case CurCommand
                            Case "KI"
                                'After finding KI, find the  value between the first ":" and the first "," after that
                                KFIndex = Mid$(Reply, delimInd + 1)
                                CurDelimiter = ","
                                delimInd = InStr(KFIndex, CurDelimiter)
                                If delimInd > 0 Then
                                    CurCommand = Left$(KFIndex, delimInd - 1)
                                    ' The mode and index are stored before the name is checked, so
                                    ' a reply that lacks the name returns early with these two
                                    ' fields already changed.
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = "I"
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndex = CurCommand
                                    NumOfDataField = NumOfDataField + 1
                                    'Now Find what after the first "," up to the CR
                                    KFIndex = Mid$(KFIndex, delimInd + 1)
                                    If Len(KFIndex) > 0 Then
                                        allGiDevices(MainForm.CurDevInd).KFInternalIndexName = KFIndex
                                        'update panel only if it is open
                                        If panelNotOpen = False Then FindDirectoriesPanel.GetInstance.lblKFIIName.Text = KFIndex
                                        NumOfDataField = NumOfDataField + 1
                                    Else
                                        Console.WriteLine("Data Field #2 is missing")
                                        Return success
                                    End If
                                Else
                                    Console.WriteLine("Data Field #1 is missing")
                                    Return success
                                End If
                            Case Else
                                Console.WriteLine("Command is not: K,I")
                                Return success
                        End Select
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success
                    End If
                End If

            Case "U"
                'Process KU command
                If (myCommandInfo.NumOfArg = 1) Or (myCommandInfo.NumOfArg = 2) Then
                    NumOfMyDataField = 1
                    'Find the "," and the Data before ','
                    delimInd = InStr(Reply, CurDelimiter)
                    'If there was no ey then Delimiter is wrong and return failure
                    If (delimInd > 0) Then
                        CurCommand = Left$(Reply, delimInd - 1)
                        Select Case CurCommand
                            Case "KU"
                                'After finding KU, find the Data after the first ","
                                KFValue = Mid$(Reply, delimInd + 1)
                                'If we have chaar before cr then we have found the user defined data field
                                If Len(KFValue) > 0 Then
                                    ' The mode is set only together with a non-empty value, so
                                    ' "KU," leaves the previous mode and value untouched. Only the
                                    ' record is updated here; the panel is not.
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = "U"
                                    allGiDevices(MainForm.CurDevInd).KFUserDefindVal = KFValue
                                    NumOfDataField = NumOfDataField + 1
                                Else
                                    Console.WriteLine("Argument#1 is missing")
                                    Return success
                                End If
                            Case Else
                                Console.WriteLine("Command is not: K,U")
                                Return success
                        End Select
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return success

                    End If
                End If

            Case Else
                ' not valid command
        End Select
        If (NumOfDataField = NumOfMyDataField) Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Parses OG replies of the form prefix:data, for example "OGZ:28.9". The prefix must be "OG"
    ''' followed by the upper-case form of Arguments(0). Only the "m" reply is saved to the device
    ''' record; the other replies reach OtherGasPanel text boxes and nothing else.
    ''' </summary>
    Friend Function Process_OG_Message(ByVal Reply As String) As Boolean

        Dim NumOfMyDataField As Integer
        Dim delimInd As Integer
        Dim CurCommand As String
        Dim NumOfDataField As Integer
        Dim success As Boolean = False
        Dim CurDelimiter As String
        Dim panelNotOpen As Boolean
        ' Every OG reply uses ":" between prefix and data. The "c" branch switches to "," only
        ' inside the data part.
        CurDelimiter = ":"              'Most of the commands delimiter is comma, we will assign a dfefault here and change it when we find out the delimiter is different
        panelNotOpen = False
        panelNotOpen = (OtherGasPanel.panelInstance Is Nothing)

        'Next string Is Reply with [] removed Or changed.
        Dim tmpReply As String

        'The Value of myCommand.Argument is expected for the first letter of Every Message. Select case based on it
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is miscellaneous message
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                ' A reply without ":" is rejected before the prefix is checked. A reply that
                ' starts with ":" gives an empty prefix and falls to Case Else.
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGM"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                allGiDevices(MainForm.CurDevInd).OG_DensityMode = CurCommand
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then
                                        ' Val returns 0 for "0" and for any text that does not
                                        ' start with a number, so both cases select RadioButton1.
                                        ' Any other number selects RadioButton2.
                                        If Val(CurCommand) = 0 Then
                                            OtherGasPanel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            OtherGasPanel.GetInstance.RadioButton2.Checked = True
                                        End If
                                    End If
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,M")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "g"
                'Case "g" is Gas Density mode
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Gas Density  and name is What we expect
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGG"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            ' This value reaches only TextBox1, and only for a single-argument
                            ' command. It is not written to the device record, yet it is counted
                            ' for any argument count.
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox1.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,G")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "r"
                'Case "r" is Rho  which is Gas Density in lb/ft3
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Rho which is Gas Density in lb/ft3 and reply is appropriate
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGR"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox2.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,R")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "c"
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 2
                'must receive one of the commands, here is miscellaneous message
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGC"
                            'This is molecular weight of the combustibles and inerts composition mesage
                            'tmpReply now has all the characters after the ':' to CR
                            tmpReply = Mid$(Reply, delimInd + 1)
                            CurDelimiter = ","
                            delimInd = InStr(tmpReply, CurDelimiter)
                            If delimInd > 0 Then
                                CurCommand = Left$(tmpReply, delimInd - 1)
                                If myCommandInfo.NumOfArg = 1 Then
                                    'Each write and reply makes sense so the command will always check and save the data 
                                    'update panel only if it is open
                                    If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox3.Text = CurCommand
                                End If
                                'We have found the expected Data Field #1
                                NumOfDataField = NumOfDataField + 1

                                'Now Find what is after the ',' up to the CR
                                CurCommand = Mid$(tmpReply, delimInd + 1)
                                If Len(CurCommand) > 0 Then
                                    'Each Write and REPLY makes sense so the command will always Check and save the data 
                                    If myCommandInfo.NumOfArg = 1 Then
                                        'update panel only if it is open
                                        If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox4.Text = CurCommand
                                    End If
                                    NumOfDataField = NumOfDataField + 1
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,C")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "z"
                'Case "z" is Molecular Weight
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Molecular Weight and reply is appropriate
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGZ"
                            'This is molecular weight of the air + combustibles mesage
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox5.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,Z")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "w"
                'Case "w" is Molecular Weight of the gas
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Molecular Weight of the Gas and reply is appropriate
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "OGW"
                            'This is molecular weight of the Gas message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then OtherGasPanel.GetInstance.TextBox6.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: OG,W")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case Else
                ' not valid command
        End Select
        If (NumOfDataField = NumOfMyDataField) Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Parses NG replies in the same form as OG: the prefix is "NG" plus the upper-case argument
    ''' letter, then ":", then the data. Only NG_Panel is updated; no branch writes a device record
    ''' field.
    ''' </summary>
    Friend Function Process_NG_Message(ByVal Reply As String) As Boolean

        Dim NumOfMyDataField As Integer
        Dim delimInd As Integer
        Dim CurCommand As String
        Dim NumOfDataField As Integer
        Dim success As Boolean = False
        Dim CurDelimiter As String
        Dim panelNotOpen As Boolean
        CurDelimiter = ":"              'Most of the commands delimiter is comma, we will assign a dfefault here and change it when we find out the delimiter is different
        panelNotOpen = False
        panelNotOpen = (NG_Panel.panelInstance Is Nothing)

        'Next string Is Reply with [] removed Or changed.
        Dim tmpReply As String

        'The Value of myCommand.Argument is expected for the first letter of Every Message. Select case based on it
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is miscellaneous message
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "NGM"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then
                                        ' As with OG, a value of "0" or any non-numeric text
                                        ' selects RadioButton1.
                                        If Val(CurCommand) = 0 Then
                                            NG_Panel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            NG_Panel.GetInstance.RadioButton2.Checked = True
                                        End If
                                    End If
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: NG,M")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "d"
                'Case "d" is Density mode
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Density mode  and name is What we expect
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "NGD"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then NG_Panel.GetInstance.TextBox1.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: NG,D")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "g"
                'Case "g" is Gas Density mode
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 1
                'must receive one of the commands, here is Gas Density  and name is What we expect
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "NGG"
                            'This is density message
                            CurCommand = Mid$(Reply, delimInd + 1)
                            If Len(CurCommand) > 0 Then
                                'Each write and reply makes sense so the command will always check and save the data 
                                If myCommandInfo.NumOfArg = 1 Then
                                    'update panel only if it is open
                                    If panelNotOpen = False Then NG_Panel.GetInstance.TextBox2.Text = CurCommand
                                End If
                                'We have found the expected data field
                                NumOfDataField = NumOfDataField + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: NG,G")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "f"
                '        "Random Flowing composition message"
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 2
                'must receive one of the commands, here is miscellaneous message
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "NGF"
                            'This is molecular weight of the combustibles and inerts composition mesage
                            'tmpReply now has all the characters after the ':' to CR
                            tmpReply = Mid$(Reply, delimInd + 1)
                            CurDelimiter = ","
                            delimInd = InStr(tmpReply, CurDelimiter)
                            If delimInd > 0 Then
                                CurCommand = Left$(tmpReply, delimInd - 1)
                                If myCommandInfo.NumOfArg = 1 Then
                                    'Each write and reply makes sense so the command will always check and save the data 
                                    'update panel only if it is open
                                    If panelNotOpen = False Then NG_Panel.GetInstance.TextBox3.Text = CurCommand
                                End If
                                'We have found the expected Data Field #1
                                NumOfDataField = NumOfDataField + 1

                                'Now Find what is after the ',' up to the CR
                                CurCommand = Mid$(tmpReply, delimInd + 1)
                                If Len(CurCommand) > 0 Then
                                    'Each Write and REPLY makes sense so the command will always Check and save the data 
                                    If myCommandInfo.NumOfArg = 1 Then
                                        'update panel only if it is open
                                        If panelNotOpen = False Then NG_Panel.GetInstance.TextBox4.Text = CurCommand
                                    End If
                                    NumOfDataField = NumOfDataField + 1
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: NG,F")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case "r"
                '       "Random Reacted mode message"
                'NumOfMyDataField shows how many data fields we expect to receive 
                NumOfMyDataField = 2
                'must receive one of the commands, here is miscellaneous message
                'IF a delimiter is return, then test for other commands that have the same message, IF NOT then error. The First letter uniquely IDs the message
                delimInd = InStr(Reply, CurDelimiter)
                If (delimInd > 0) Then
                    'CurCommand gets the characters of Reply before the delimiter
                    CurCommand = Left$(Reply, delimInd - 1)
                    Select Case CurCommand
                        Case "NGR"
                            'This is Reacted composition mesage
                            'tmpReply now has all the characters after the ':' to CR
                            tmpReply = Mid$(Reply, delimInd + 1)
                            CurDelimiter = ","
                            delimInd = InStr(tmpReply, CurDelimiter)
                            If delimInd > 0 Then
                                CurCommand = Left$(tmpReply, delimInd - 1)
                                If myCommandInfo.NumOfArg = 1 Then
                                    'Each write And reply makes sense so the command will always check And save the data 
                                    'update panel only if it is open
                                    If panelNotOpen = False Then NG_Panel.GetInstance.TextBox5.Text = CurCommand
                                End If
                                'We have found the expected Data Field #1
                                NumOfDataField = NumOfDataField + 1

                                'Now Find what is after the ',' up To the CR
                                CurCommand = Mid$(tmpReply, delimInd + 1)
                                If Len(CurCommand) > 0 Then
                                    'Each Write and REPLY makes sense so the command will always Check and save the data 
                                    If myCommandInfo.NumOfArg = 1 Then
                                        'update panel only if it is open
                                        If panelNotOpen = False Then NG_Panel.GetInstance.TextBox6.Text = CurCommand
                                    End If
                                    NumOfDataField = NumOfDataField + 1
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return success
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return success
                            End If
                        Case Else
                            Console.WriteLine("Command is not: NG,R")
                            Return success

                    End Select
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return success
                End If

            Case Else
                ' not valid command
        End Select
        If (NumOfDataField = NumOfMyDataField) Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Handles calibration-timer replies, and Arguments(0) is matched in either case. "r" stores
    ''' the reply text verbatim as CalTimerReading. "c" expects exactly "CC" and then sets the
    ''' reading to "0.0" locally rather than reading it back. Writes go to allPiDevices, not
    ''' allGiDevices.
    ''' </summary>
    Friend Function Process_C_Message(ByVal Reply As String) As Boolean

        Dim panelNotOpen As Boolean
        Dim success As Boolean = False
        panelNotOpen = False
        panelNotOpen = (FUC_Panel.panelInstance Is Nothing)
        'The Value of myCommand.Argument is expected for the first letter of Every Message. Select case based on it
        Select Case myCommandInfo.Arguments(0)
            Case "r", "R"
                ' "r" mode is get time from FUC
                If (myCommandInfo.NumOfArg = 1) Then
                    If Len(Reply) > 0 Then
                        ' Any non-empty text is accepted and stored as is; no numeric check is
                        ' made.
                        allPiDevices(MainForm.CurDevInd).CalTimerReading = Reply
                        'update panel only if it is open
                        If panelNotOpen = False Then FUC_Panel.GetInstance.lblMaintTimer.Text = Reply
                        success = True
                    Else
                        Console.WriteLine("Response missing on C,R command")
                        Return success
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for C,R command")
                    Return success
                End If
            Case "c", "C"
                ' "c" action is to reset the calibration timer on the FUC
                If (myCommandInfo.NumOfArg = 1) Then
                    If Reply = "CC" Then
                        ' The record and the label both get the fixed text "0.0", so they match
                        ' until the next "r" reply.
                        allPiDevices(MainForm.CurDevInd).CalTimerReading = "0.0"
                        'update panel only if it is open
                        If panelNotOpen = False Then FUC_Panel.GetInstance.lblMaintTimer.Text = "0.0"
                        success = True
                    Else
                        Console.WriteLine("Not a C,C command")
                        Return success
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for C,C command")
                    Return success
                End If
            Case "p", "f", "t", "l"
                ' CalibrationPanel's parameters: "CP:<power on delay s>", "CF:<full scale L/min>",
                ' "CT:<calibration timer hours>" (c,t,z answers "CT:0.0") and "CL:<low flow cut off
                ' %FS>"; a set answers the same shape with the new value.
                Dim Data As String = GetReplyData(Reply, "C" & UCase(myCommandInfo.Arguments(0)))
                Dim calPanelNotOpen As Boolean = (CalibrationPanel.panelInstance Is Nothing)
                If IsNumeric(Data) Then
                    Select Case myCommandInfo.Arguments(0)
                        Case "p"
                            allGiDevices(MainForm.CurDevInd).PowerOnDelay = Data
                            If Not calPanelNotOpen Then CalibrationPanel.GetInstance.numPUDelay.Value = CDec(Val(Data))
                        Case "f"
                            allGiDevices(MainForm.CurDevInd).FullScaleFlow = Data
                            If Not calPanelNotOpen Then CalibrationPanel.GetInstance.txtFSrange.Text = Data
                        Case "t"
                            If Not calPanelNotOpen Then CalibrationPanel.GetInstance.lblCalTimer.Text = Data
                        Case "l"
                            allGiDevices(MainForm.CurDevInd).LowFlowCutOff = Data
                            If Not calPanelNotOpen Then CalibrationPanel.GetInstance.txtLowFlowCO.Text = Data
                    End Select
                    success = True
                Else
                    Console.WriteLine("C reply is not valid: " & Reply)
                End If
            Case Else
                ' not valid command
        End Select
        Return success
    End Function

End Class
