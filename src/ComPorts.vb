Imports System
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Runtime.Remoting.Messaging

Partial Public Class ComPorts

    Private Const ModuleName As String = "ComPorts"

    ''' <summary>
    ''' Nine texts, indices 0..8.
    ''' </summary>
    Friend Shared EventCodeDesc() As String =
        {"High Flow Alarm",
         "Low Flow Alarm",
         "Totalizer#1 > Limit",
         "Sensor Temperature too High",
         "Sensor Temperature too Low",
         "Sensor in the Warm up Stage",
         "CPU Temp. High",
         "FATAL ERROR",
         "Auto Zero is Running"}
    ''' <summary>
    ''' 65 elements, indices 0..64.
    ''' </summary>
    Friend Shared allPiDevices() As DeviceProcessInfo = New DeviceProcessInfo(64) {}
    Friend Shared allGiDevices() As DeviceGeneralInfo = New DeviceGeneralInfo(64) {}
    ''' <summary>
    ''' Number of queued commands and index of the next free slot; the head is always slot 0.
    ''' </summary>
    Friend Shared TxQueueTailIndex As Integer = 0 ' can be shared
    Friend myDblArray() As Double =
        {0, 0.0166666, 1, 60, 1440,
         0.0000166, 0.001, 0.06, 1.44,
         0.0005886, 0.035315, 2.1189, 50.8536,
         0.0044029, 0.264172, 15.8505, 380.412,
         0.0036661, 0.2199691, 13.198301, 316.759232,
         0.0000000166, 0.000001, 0.00006, 0.00144,
         0.00010483, 0.0062898, 0.3773928, 9.0574286,
         1}
    Friend Shared comPortExists As Boolean
    Friend Shared myPortNames() As String
    Friend Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."
    Friend Shared myCommandInfo As CommandInfo
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Slave device. Please check address or connection cable."
    Private Const MaxTxQueueLen As Integer = 20
    Private Const MaxSteps As Integer = 16
    ''' <summary>
    ''' VB gives this array MaxTxQueueLen + 1 = 21 slots; only 0..19 are used.
    ''' </summary>
    Friend Shared TxQueue(MaxTxQueueLen) As String
    Friend Shared TxQueueHeadIndex As Integer = 0 ' can be shared
    ''' <summary>
    ''' 17 slots, indices 0..MaxSteps.
    ''' </summary>
    Friend Shared PSPsetPoint(MaxSteps) As String
    Friend Shared PSPtime(MaxSteps) As String
    Friend Shared PSPmask(MaxSteps) As Boolean
    Friend Shared TempSensorCal As Integer = 0
    Friend Shared PresSensorCal As Integer = 0

    Friend WriteToComPortDelegate1 As New WriteToComPortDelegate(AddressOf WriteToComPort)
    Private SerialDataReceivedEventHandler1 As New SerialDataReceivedEventHandler(AddressOf DataReceived)
    Private SerialErrorReceivedEventHandler1 As New SerialErrorReceivedEventHandler(AddressOf ErrorReceived)
    Private WritenText As String
    Private TxCommand As String = ""
    Private m_RxString As String
    Private m_ReadyToTransmit As Boolean
    Private m_ParameterChanged As Boolean
    Private m_PortChanged As Boolean
    Private m_PortOpen As Boolean
    Private m_PreviousPort As New SerialPort
    Private m_ReceivedDataLength As Integer
    Private m_SavedBitRate As Integer = 9600
    Private m_SavedHandshake As Handshake = Handshake.None
    Private m_SavedPortName As String = ""
    Private m_SelectedPort As New SerialPort
    Private m_SavedInterface As Boolean = False
    Private m_SavedTxRxMonitor As Boolean = False
    Friend Shared Event UserInterfaceData As UserInterfaceDataEventHandler

    Friend Property ReadyToTransmit() As Boolean
        Get
            Return m_ReadyToTransmit
        End Get
        Set(ByVal Value As Boolean)
            m_ReadyToTransmit = Value
        End Set
    End Property

    Friend Property SavedTxRxMonitor() As Boolean
        Get
            Return m_SavedTxRxMonitor
        End Get
        Set(ByVal Value As Boolean)
            m_SavedTxRxMonitor = Value
        End Set
    End Property

    Friend Property SavedInterface() As Boolean
        Get
            Return m_SavedInterface
        End Get
        Set(ByVal Value As Boolean)
            m_SavedInterface = Value
        End Set
    End Property

    Friend Property ParameterChanged() As Boolean
        Get
            Return m_ParameterChanged
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterChanged = Value
        End Set
    End Property

    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get
        Set(ByVal Value As Boolean)
            m_PortChanged = Value
        End Set
    End Property

    Friend Property PortOpen() As Boolean
        Get
            Return m_PortOpen
        End Get
        Set(ByVal Value As Boolean)
            m_PortOpen = Value
        End Set
    End Property

    Friend Property PreviousPort() As SerialPort
        Get
            Return m_PreviousPort
        End Get
        Set(ByVal Value As SerialPort)
            m_PreviousPort = Value
        End Set
    End Property

    Friend Property ReceivedDataLength() As Integer
        Get
            Return m_ReceivedDataLength
        End Get
        Set(ByVal Value As Integer)
            m_ReceivedDataLength = Value
        End Set
    End Property

    Friend Property SavedBitRate() As Integer
        Get
            Return m_SavedBitRate
        End Get
        Set(ByVal Value As Integer)
            m_SavedBitRate = Value
        End Set
    End Property

    Friend Property SavedHandshake() As Handshake
        Get
            Return m_SavedHandshake
        End Get
        Set(ByVal Value As Handshake)
            m_SavedHandshake = Value
        End Set
    End Property

    Friend Property SavedPortName() As String
        Get
            Return m_SavedPortName
        End Get
        Set(ByVal Value As String)
            m_SavedPortName = Value
        End Set
    End Property

    Friend Property SelectedPort() As SerialPort
        Get
            Return m_SelectedPort
        End Get
        Set(ByVal Value As SerialPort)
            m_SelectedPort = Value
        End Set
    End Property

    Friend Property RxString() As String
        Get
            Return m_RxString
        End Get
        Set(ByVal Value As String)
            m_RxString = Value
        End Set
    End Property

    Friend Sub CloseComPort(ByVal portToClose As SerialPort)
        Try
            RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
            If Not IsNothing(portToClose) Then
                If portToClose.IsOpen Then
                    portToClose.Close()
                    RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                End If
            End If
        Catch ex As InvalidOperationException
            ' Flags make the next write reopen the port with fresh settings.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As System.IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Try
            ' Runs on a SerialPort worker thread. ReadExisting returns only what is buffered, so
            ' one reply may arrive split across several events. ReceivedDataLength is a running
            ' total over all events.
            Dim receivedData As String = SelectedPort.ReadExisting()
            ReceivedDataLength += receivedData.Length
            RaiseEvent UserInterfaceData("AppendToReceiveCommandBufer", receivedData, Color.Black)
            RaiseEvent UserInterfaceData("AppendToMonitorTextBox", receivedData, Color.Black)
        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        Dim errorMessage As String
        ' TargetSite is the method that threw, which may be a SerialPort method rather than one in
        ' this class.
        errorMessage = "Exception: " & ex.Message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        RaiseEvent UserInterfaceData("DisplayStatus", errorMessage, Color.Red)
    End Sub

    ''' <summary>
    ''' Serial line errors are written only to the console, never to the user interface.
    ''' </summary>
    Private Sub ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)
        Dim errorType As SerialError = e.EventType
        Select Case errorType
            Case SerialError.Frame
                Console.WriteLine("Framing error.")
            Case SerialError.Overrun
                Console.WriteLine("Character buffer overrun.")
            Case SerialError.RXOver
                Console.WriteLine("Input buffer overflow.")
            Case SerialError.RXParity
                Console.WriteLine("Parity error.")
            Case SerialError.TXFull
                Console.WriteLine("Output buffer full.")
        End Select
    End Sub

    ' Searches for COM ports and sets comPortExists if one or more are found.
    Friend Shared Sub FindComPorts()
        ' GetPortNames returns an empty array when there are no ports. Sorting is by string, so
        ' "COM10" comes before "COM2".
        myPortNames = SerialPort.GetPortNames()
        If myPortNames.Length > 0 Then
            comPortExists = True
            Array.Sort(myPortNames)
        Else
            comPortExists = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when this call opened the port. It returns False if no ports were found,
    ''' if the port was already open and unchanged, or if opening failed.
    ''' </summary>
    Friend Function OpenComPort() As Boolean
        OpenComPort = False
        Try
            If comPortExists Then
                If PreviousPort.IsOpen Then
                    CloseComPort(PreviousPort)
                End If
                ' Reopens when PortChanged requests it, as set after new settings or an earlier
                ' failure.
                If ((SelectedPort.IsOpen = False) Or (PortChanged = True)) Then
                    SelectedPort.Open()
                    If SelectedPort.IsOpen Then
                        ' Milliseconds: blocking reads and writes give up after 5 s.
                        SelectedPort.ReadTimeout = 5000
                        SelectedPort.WriteTimeout = 5000
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                        RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
                        OpenComPort = True
                        PortChanged = False
                    End If
                End If
            End If
        Catch ex As InvalidOperationException
            ' Setting PortChanged makes the next WriteToComPort try to open the port again.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As System.IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs as the callback of the BeginInvoke in ProcessTxQueue, on a thread-pool thread, after
    ''' WriteToComPort returns. It removes the sent command from the queue and sets ReadyToTransmit.
    ''' </summary>
    Friend Sub WriteCompleted(ar As IAsyncResult)
        Dim del As WriteToComPortDelegate
        Dim p As Integer
        Dim q As Integer
        Dim sKey As String
        Dim xs As String
        sKey = "!"
        Dim stringToWrite As String = CStr(ar.AsyncState)
        Dim aw As AsyncResult = DirectCast(ar, AsyncResult)
        del = DirectCast(aw.AsyncDelegate, WriteToComPortDelegate)
        ' EndInvoke returns WriteToComPort's result. After a failed write nothing is dequeued and
        ' ReadyToTransmit is left unchanged, so the same head command is sent again.
        If del.EndInvoke(ar) = True Then
            TxCommand = TxCommand + WritenText
            Do
                p = InStr(TxCommand, vbCr)
                If p Then
                    q = InStr(TxCommand, sKey)
                    ' An addressed command starts with "!" and the next two characters are the
                    ' address, e.g. "!05,f" gives "05". For any address except "00" the head is
                    ' dropped and further sends are held until ReadyToTransmit is set again.
                    If q = 1 Then
                        xs = Mid$(TxCommand, q + 1, 2)
                        If xs <> "00" Then
                            ReadyToTransmit = False
                            If TxQueueTailIndex > 0 Then
                                RecupTxQueue()
                            End If
                        Else
                            ' For address "00" ReadyToTransmit stays True and the head command is
                            ' not removed here.
                            ReadyToTransmit = True
                        End If
                    Else
                        ' An unaddressed command (RS232 mode) is always dequeued and holds further
                        ' sends.
                        ReadyToTransmit = False
                        If TxQueueTailIndex > 0 Then
                            RecupTxQueue()
                        End If
                    End If
                    xs = Left$(TxCommand, p - 1)
                    TxCommand = Mid$(TxCommand, p + 1)
                    RaiseEvent UserInterfaceData("DisplayTransmitedDataInTr", xs, Color.Red)
                    ' Clearing here discards anything after the first CR and ends the loop on its
                    ' next pass.
                    TxCommand = ""
                End If
            Loop Until p = 0
            RaiseEvent UserInterfaceData("UpdateStatusLabel", "", Color.Black)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread through WriteToComPortDelegate1.BeginInvoke and opens the port
    ''' on demand. Returns False if the port stays closed or a caught exception occurs. WritenText
    ''' is set only after a successful write, for WriteCompleted to use.
    ''' </summary>
    Friend Function WriteToComPort(ByVal textToWrite As String) As Boolean


        Try
            If SelectedPort IsNot Nothing Then
                If ((SelectedPort.IsOpen = False) Or (PortChanged = True)) Then
                    PortOpen = OpenComPort()
                End If
            End If
            If SelectedPort.IsOpen Then
                SelectedPort.Write(textToWrite)
                WritenText = textToWrite
                Return True
            End If
        Catch ex As System.TimeoutException
            DisplayException(ModuleName, ex)
        Catch ex As InvalidOperationException
            DisplayException(ModuleName, ex)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        Catch ex As UnauthorizedAccessException
            DisplayException(ModuleName, ex)
            CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End Try

    End Function

    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean
        ' The queue holds at most MaxTxQueueLen = 20 commands, in slots 0..19. When it is full the
        ' command is dropped, False is returned and only the console is told.
        If TxQueueTailIndex < MaxTxQueueLen Then
            TxQueue(TxQueueTailIndex) = textToWrite
            TxQueueTailIndex += 1
            Return True
        End If
        Console.WriteLine("TxQueue is overloaded: " + CStr(TxQueueTailIndex))
        Return False
    End Function

    ''' <summary>
    ''' Splits a command on commas into myCommandInfo. "t,D" gives Command "t", Arguments(0) "D",
    ''' NumOfArg 1. "f" gives Command "f", NumOfArg 0. "u," gives Command "u", NumOfArg 0, because
    ''' an empty last field is not stored. Returns False only for an empty string, which leaves
    ''' Command as it was.
    ''' </summary>
    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean
        Dim s As String = ","
        Dim p As Integer
        Dim q As Integer
        Dim flagF As Boolean
        ' Five argument slots (0..4); a sixth argument raises IndexOutOfRangeException.
        ReDim myCommandInfo.Arguments(4)
        Dim xs As String
        Dim xa As String
        xs = Command
        q = 0
        Do
            p = InStr(xs, s)
            If (p > 0) Then
                xa = Left$(xs, p - 1)
                xs = Mid$(xs, p + 1)
                If (q = 0) Then
                    myCommandInfo.Command = xa
                Else
                    myCommandInfo.Arguments(q - 1) = xa
                End If
                q = q + 1
            Else
                If (Len(xs) > 0) And (q > 0) Then
                    myCommandInfo.Arguments(q - 1) = xs
                    q = q + 1
                End If
            End If
        Loop Until p = 0
        If q > 0 Then
            myCommandInfo.NumOfArg = q - 1
            flagF = True
        Else
            If Len(xs) > 0 Then
                flagF = True
                myCommandInfo.Command = xs
                q = 0
                myCommandInfo.NumOfArg = 0
            Else
                flagF = False
            End If
        End If
        myCommandInfo.ValidationField = ""
        Return flagF
    End Function

    Friend Function ProcessTxQueue() As Boolean
        Dim sAddress As String = ""
        Dim flagF As Boolean = False
        If TxQueueTailIndex > 0 Then
            If ReadyToTransmit Then
                GetTxCommandInfo(TxQueue(0))

                ' On the multi-drop bus every command gets a "!address," prefix. During the all-PI
                ' update only the listed commands go to the TM1, TM2 or alarm address; all others
                ' go to strCurrentAddress.
                If MainForm.RS232 = False Then
                    If (MainForm.RunAllPIupdateActive And MainForm.AllPI_TM1_Request) Then
                        If (myCommandInfo.Command = "t" And myCommandInfo.NumOfArg = 1 And (myCommandInfo.Arguments(0) = "D" Or myCommandInfo.Arguments(0) = "E")) Then
                            sAddress = "!" & MainForm.strAllPI_TM1_Address & ","
                        Else
                            sAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf (MainForm.RunAllPIupdateActive And MainForm.AllPI_TM2_Request) Then
                        If (myCommandInfo.Command = "u" And myCommandInfo.NumOfArg > 0) Then
                            sAddress = "!" & MainForm.strAllPI_TM2_Address & ","
                        Else
                            sAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf (MainForm.RunAllPIupdateActive And MainForm.AllPI_Alm_Request) Then
                        If (myCommandInfo.Command = "a" And myCommandInfo.NumOfArg = 1 And (myCommandInfo.Arguments(0) = "D" Or myCommandInfo.Arguments(0) = "E")) Then
                            sAddress = "!" & MainForm.strAllPI_Alm_Address & ","
                        Else
                            sAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    Else
                        sAddress = "!" & MainForm.strCurrentAddress & ","
                    End If
                End If

                ' Address "05" with head "f" sends "!05,f" followed by CR. In RS232 mode sAddress
                ' stays empty, so only the command and CR are sent.
                Dim sxstring As String = sAddress + TxQueue(0) + vbCr
                Dim time As DateTime = DateTime.Now
                Dim sx As String = time.ToString
                ' The head is not removed here; WriteCompleted removes it once the write has
                ' finished.
                Dim ar As IAsyncResult = WriteToComPortDelegate1.BeginInvoke(sxstring, AddressOf WriteCompleted, sx)
                MainForm.ToolStripStatus_TQ.BackColor = Color.Yellow
                MainForm.ProgressBar1.PerformStep()
                If MainForm.ProgressBar1.Value = MainForm.ProgressBar1.Maximum Then
                    MainForm.ProgressBar1.Visible = False
                    MainForm.MenuStrip1.Enabled = True
                    MainForm.ToolStrip1.Enabled = True
                End If
            End If
        End If

        ' End of Procedure.
        Return flagF
    End Function

    ''' <summary>
    ''' Precondition: TxQueueTailIndex &gt; 0, which both callers check. Slots 1..19 are copied down
    ''' to 0..18 (19 moves). Entries at or past the new tail are stale and ignored.
    ''' </summary>
    Friend Sub RecupTxQueue()
        Dim Indx As Integer = 0
        Dim iCount As Integer = MaxTxQueueLen - 1
        Do
            TxQueue(Indx) = TxQueue(Indx + 1)
            Indx = Indx + 1
            iCount = iCount - 1
        Loop Until iCount = 0
        TxQueueTailIndex = TxQueueTailIndex - 1
    End Sub

    Friend Function ProcessRxMessage(ByVal ReplyString As String) As Boolean
        Dim flagF As Boolean = False
        Dim xs As String
        Dim xr As String
        Dim pp As Integer
        Dim vv As Char
        Dim s As String = ","
        ' On the multi-drop bus a reply must start with "!" and contain a comma. Everything up to
        ' the first comma is stripped, e.g. "!05,12.5" leaves "12.5". Any other reply returns
        ' False unparsed.
        If MainForm.RS232 = False Then
            vv = ReplyString.Chars(0)
            If vv = "!"c Then
                pp = InStr(ReplyString, s)
                If pp > 0 Then
                    xr = Mid$(ReplyString, pp + 1)
                Else
                    Return flagF
                End If
            Else
                Return flagF
            End If
        Else
            xr = ReplyString
        End If


        ' The parser is chosen by the last command parsed in GetTxCommandInfo, not by the reply
        ' itself. Only tr, pr, g and e set the result; every other command returns False.
        If Len(myCommandInfo.Command) > 0 Then
            Select Case myCommandInfo.Command
                Case "f"
                    Process_F_Message(xr)
                Case "tr"
                    flagF = Process_TR_Message(xr)
                Case "pr"
                    flagF = Process_PR_Message(xr)
                Case "g"
                    flagF = Process_G_Message(xr)
                Case "e"
                    flagF = Process_E_Message(xr)
                Case "u"
                    Process_U_Message(xr)
                Case "fc"
                    Process_FC_Message(xr)
                Case "mr"
                    Process_MR_Message(xr)
                Case "a"
                    Process_A_Message(xr)
                Case "ta"
                    Process_TA_Message(xr)
                Case "pa"
                    Process_PA_Message(xr)
                Case "t"
                    Process_T_Message(xr)
                Case "r"
                    Process_R_Message(xr)
                Case "mw"
                    Process_MW_Message(xr)
                Case "df"
                    Process_DF_Message(xr)
                Case "ps"
                    Process_PS_Message(xr)
                Case "fp"
                    Process_FP_Message(xr)
                Case "k"
                    Process_K_Message(xr)
                Case "n"
                    Process_N_Message(xr)
                Case "d"
                    Process_D_Message(xr)
                Case "c"
                    Process_C_Message(xr)
                Case "z"
                    Process_Z_Message(xr)
                Case "dm"
                    Process_DM_Message(xr)
                Case "sl"
                    Process_SL_Message(xr)
                Case "dl"
                    Process_DL_Message(xr)
                Case "read"
                    Process_READ_Message(xr)
                Case Else
            End Select
        End If
        Return flagF
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_E_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_A_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_R_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_DF_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_PS_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_FP_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

    ' SCAFFOLD: replaced by the real parser.
    Friend Function Process_READ_Message(ByVal Reply As String) As Boolean
        Return False
    End Function

End Class
