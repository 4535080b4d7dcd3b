' Drives a serial link to one or more flow meters. It finds and opens COM ports, queues outgoing
' text commands and sends them one at a time, then parses each reply into the shared per-device
' tables and any open settings panel. SendComandToTxQueue adds a command. While ReadyToTransmit is
' True, ProcessTxQueue parses the queue head into the shared myCommandInfo, prefixes "!<address>,"
' unless MainForm.RS232 is set, and writes it asynchronously through WriteToComPort.
' WriteCompleted then drops the head and holds further sends for every command except an addressed
' one to "00". ProcessRxMessage dispatches a reply on the command still held in myCommandInfo, so
' that command must be the one the reply answers.
Imports System
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Runtime.Remoting.Messaging

Partial Public Class ComPorts

    ''' <summary>
    ''' Passed to DisplayException so that each status message names this module as the source of
    ''' the error.
    ''' </summary>
    Private Const ModuleName As String = "ComPorts"

    ''' <summary>
    ''' Entry i describes bit i of the event register that Process_E_Message decodes, so the nine
    ''' entries cover bits 0 to 8. Changing the order changes which bit each description is shown
    ''' for.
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
    ''' Both device tables hold 65 entries, indices 0 to 64, and are indexed by MainForm.CurDevInd,
    ''' or by a row index during the all-device update. allPiDevices takes live readings such as
    ''' flow, the event register and the alarm reading. allGiDevices takes configured settings such
    ''' as alarm limits, outputs and fluid.
    ''' </summary>
    Friend Shared allPiDevices() As DeviceProcessInfo = New DeviceProcessInfo(64) {}
    Friend Shared allGiDevices() As DeviceGeneralInfo = New DeviceGeneralInfo(64) {}
    ''' <summary>
    ''' Count of queued commands, which is also the slot the next command goes into. The head is
    ''' always TxQueue(0), and RecupTxQueue shifts the rest down when the head is removed.
    ''' </summary>
    Friend Shared TxQueueTailIndex As Integer = 0 ' can be shared
    ''' <summary>
    ''' Indexed by a device's VolFlowEUindex in Process_AO_Message to scale full-scale fractions
    ''' into the unit the panels show. The table has 30 entries, indices 0 to 29. EU index 0 is
    ''' handled there as percent, so its entry is not used as a factor.
    ''' </summary>
    Friend VolFlowUnitFactors() As Double =
        {0, 0.0166666, 1, 60, 1440,
         0.0000166, 0.001, 0.06, 1.44,
         0.0005886, 0.035315, 2.1189, 50.8536,
         0.0044029, 0.264172, 15.8505, 380.412,
         0.0036661, 0.2199691, 13.198301, 316.759232,
         0.0000000166, 0.000001, 0.00006, 0.00144,
         0.00010483, 0.0062898, 0.3773928, 9.0574286,
         1}
    ''' <summary>
    ''' Set only by FindComPorts. OpenComPort does nothing while it is False, so FindComPorts must
    ''' run before the first open.
    ''' </summary>
    Friend Shared comPortExists As Boolean
    Friend Shared myPortNames() As String
    Friend Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."
    ''' <summary>
    ''' Holds the command last taken from the queue head by ProcessTxQueue. ProcessRxMessage and
    ''' each Process_*_Message read its Command, Arguments and NumOfArg to decide how to read a
    ''' reply, so it must not change between sending a command and parsing its reply.
    ''' </summary>
    Friend Shared myCommandInfo As CommandInfo
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Slave device. Please check address or connection cable."
    ''' <summary>
    ''' SendComandToTxQueue accepts at most 20 commands, in slots 0 to 19. The array declared with
    ''' this bound has a 21st slot, which neither the queue nor RecupTxQueue touches.
    ''' </summary>
    Private Const MaxTxQueueLen As Integer = 20
    ''' <summary>
    ''' Upper bound of the three step arrays, so they hold steps 0 to 16, which is 17 entries.
    ''' Process_PS_Message accepts step numbers only in that range.
    ''' </summary>
    Private Const MaxSteps As Integer = 16
    Friend Shared TxQueue(MaxTxQueueLen) As String
    Friend Shared TxQueueHeadIndex As Integer = 0 ' can be shared
    Friend Shared PSPsetPoint(MaxSteps) As String
    Friend Shared PSPtime(MaxSteps) As String
    ''' <summary>
    ''' True where a programmed step is enabled. Every entry is set from the mask bits by a plain
    ''' "ps" reply, and one entry is set from its E/D field by a "ps,&lt;n&gt;" reply.
    ''' </summary>
    Friend Shared PSPmask(MaxSteps) As Boolean
    ''' <summary>
    ''' Selects which label Process_READ_Message fills for read,1: 1 the span label, 2 the offset
    ''' label, any other value none. PresSensorCal does the same for read,10.
    ''' </summary>
    Friend Shared TempSensorCal As Integer = 0
    Friend Shared PresSensorCal As Integer = 0

    ''' <summary>
    ''' ProcessTxQueue calls this delegate with BeginInvoke, so the port write runs on a thread-pool
    ''' thread and WriteCompleted runs there as its callback once the write returns.
    ''' </summary>
    Friend WriteToComPortDelegate1 As New WriteToComPortDelegate(AddressOf WriteToComPort)
    ''' <summary>
    ''' The handlers are kept in fields so that OpenComPort can remove the very same delegate
    ''' instances before adding them again. A new delegate created at each open could not be
    ''' removed.
    ''' </summary>
    Private SerialDataReceivedEventHandler1 As New SerialDataReceivedEventHandler(AddressOf DataReceived)
    Private SerialErrorReceivedEventHandler1 As New SerialErrorReceivedEventHandler(AddressOf ErrorReceived)
    ''' <summary>
    ''' Holds the text of the last successful write. WriteToComPort sets it before returning and
    ''' WriteCompleted appends it to TxCommand.
    ''' </summary>
    Private WritenText As String
    ''' <summary>
    ''' Collects written text until it contains a carriage return. WriteCompleted then handles that
    ''' command and empties it.
    ''' </summary>
    Private TxCommand As String = ""
    Private m_RxString As String
    Private m_ReadyToTransmit As Boolean
    Private m_ParameterChanged As Boolean
    Private m_PortChanged As Boolean
    Private m_PortOpen As Boolean
    ''' <summary>
    ''' OpenComPort closes this port, if it is still open, before the selected port is opened.
    ''' </summary>
    Private m_PreviousPort As New SerialPort
    Private m_ReceivedDataLength As Integer
    ''' <summary>
    ''' Defaults in effect until other settings are saved: 9600 bit/s, no handshake and no port
    ''' name.
    ''' </summary>
    Private m_SavedBitRate As Integer = 9600
    Private m_SavedHandshake As Handshake = Handshake.None
    Private m_SavedPortName As String = ""
    Private m_SelectedPort As New SerialPort
    Private m_SavedInterface As Boolean = False
    Private m_SavedTxRxMonitor As Boolean = False
    ''' <summary>
    ''' Every user-interface update from this class goes out through this event as a name, a text
    ''' and a colour. The handler decides what each name means, such as "DisplayStatus" or
    ''' "AppendToMonitorTextBox".
    ''' </summary>
    Friend Shared Event UserInterfaceData As UserInterfaceDataEventHandler

    ''' <summary>
    ''' Gates ProcessTxQueue, which sends nothing while this is False. WriteCompleted sets it after
    ''' each successful write, keeping it True only for an addressed command to "00".
    ''' </summary>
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

    ''' <summary>
    ''' When True, OpenComPort and WriteToComPort open the selected port again even if it already
    ''' reports open. Each caught port error sets it, and a successful open clears it.
    ''' </summary>
    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get
        Set(ByVal Value As Boolean)
            m_PortChanged = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the result of the most recent OpenComPort call made from WriteToComPort.
    ''' </summary>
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

    ''' <summary>
    ''' Running count of received characters. DataReceived adds the length of each chunk it reads.
    ''' </summary>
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

    ''' <summary>
    ''' Closes the port only if it is open. A port that is Nothing or already closed gets only the
    ''' empty status event. A caught error sets both change flags, so the next WriteToComPort call
    ''' goes through OpenComPort again.
    ''' </summary>
    Friend Sub CloseComPort(ByVal portToClose As SerialPort)
        Try
            ' Raised before the close, so the status line gets an empty text even when nothing is
            ' closed.
            RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
            If Not IsNothing(portToClose) Then
                If portToClose.IsOpen Then
                    portToClose.Close()
                    ' Raised only after a real close, so the settings display can show the new
                    ' port state.
                    RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                End If
            End If
        Catch ex As InvalidOperationException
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

    ''' <summary>
    ''' Runs on the port's event thread each time data arrives. ReadExisting returns only what is
    ''' buffered at that moment, so one reply may reach the handlers in several pieces, each passed
    ''' on as soon as it is read.
    ''' </summary>
    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Try
            Dim receivedData As String = SelectedPort.ReadExisting()
            ReceivedDataLength += receivedData.Length
            ' Each chunk goes unchanged both to the receive buffer and to the monitor. Joining the
            ' pieces and finding the end of a reply is left to the handlers.
            RaiseEvent UserInterfaceData("AppendToReceiveCommandBufer", receivedData, Color.Black)
            RaiseEvent UserInterfaceData("AppendToMonitorTextBox", receivedData, Color.Black)
        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds "Exception: &lt;message&gt; Module: &lt;module&gt;. Method: &lt;name&gt;", taking the
    ''' method name from where the exception was thrown, and shows it in red through the status
    ''' event.
    ''' </summary>
    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        Dim errorMessage As String
        errorMessage = "Exception: " & ex.Message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        RaiseEvent UserInterfaceData("DisplayStatus", errorMessage, Color.Red)
    End Sub

    ''' <summary>
    ''' Only writes a console line for each known error type. The port stays open, no flag changes
    ''' and nothing reaches the user interface. SerialError values not listed are ignored.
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
        ' GetPortNames returns the names in no set order, so they are sorted as text. For example,
        ' COM1, COM10 and COM2 sort in that order.
        myPortNames = SerialPort.GetPortNames()
        If myPortNames.Length > 0 Then
            comPortExists = True
            Array.Sort(myPortNames)
        Else
            comPortExists = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when this call opened the port; the function value starts as False. It
    ''' does nothing when FindComPorts found no port. It closes PreviousPort first so that two ports
    ''' are not left open together.
    ''' </summary>
    Friend Function OpenComPort() As Boolean
        OpenComPort = False
        Try
            If comPortExists Then
                If PreviousPort.IsOpen Then
                    CloseComPort(PreviousPort)
                End If
                ' Both sides of Or are evaluated. The port is opened when it is closed or when a
                ' change has been flagged.
                If ((SelectedPort.IsOpen = False) Or (PortChanged = True)) Then
                    SelectedPort.Open()
                    If SelectedPort.IsOpen Then
                        ' Five-second read and write timeouts. A write that cannot finish in that
                        ' time raises TimeoutException in WriteToComPort.
                        SelectedPort.ReadTimeout = 5000
                        SelectedPort.WriteTimeout = 5000
                        ' Removed first, as a port opened again keeps the handlers added before.
                        RemoveHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        RemoveHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                        RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
                        OpenComPort = True
                        ' Cleared only on success, so a failed open leaves PortChanged True and
                        ' the next write tries to open the port again.
                        PortChanged = False
                    End If
                End If
            End If
        Catch ex As InvalidOperationException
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
    ''' Callback of the BeginInvoke in ProcessTxQueue. EndInvoke returns WriteToComPort's result, so
    ''' after a failed write nothing here runs: the command stays at the queue head and
    ''' ReadyToTransmit keeps its value, so the same command can be sent again.
    ''' </summary>
    Friend Sub WriteCompleted(ar As IAsyncResult)
        Dim del As WriteToComPortDelegate
        Dim crPos As Integer
        Dim addressMarkPos As Integer
        Dim sKey As String
        sKey = "!"
        ' The IAsyncResult of a delegate BeginInvoke is an AsyncResult, and its AsyncDelegate is
        ' the delegate that was invoked, which is needed to call EndInvoke.
        Dim result As AsyncResult = DirectCast(ar, AsyncResult)
        del = DirectCast(result.AsyncDelegate, WriteToComPortDelegate)
        If del.EndInvoke(ar) = True Then
            ' Written text is appended until a carriage return is present, so a command is handled
            ' only once its end has been written.
            TxCommand = TxCommand + WritenText
            ' At most one command is handled per call. TxCommand is emptied at the end of the
            ' first pass, so the next InStr returns 0 and the loop ends.
            Do
                crPos = InStr(TxCommand, vbCr)
                If crPos Then
                    addressMarkPos = InStr(TxCommand, sKey)
                    ' An addressed command starts with "!" and the next two characters are the
                    ' address, e.g. "!05,f" gives "05". The head is dropped; for any address
                    ' except "00" further sends are held until ReadyToTransmit is set again.
                    If addressMarkPos = 1 Then
                        If Mid$(TxCommand, addressMarkPos + 1, 2) <> "00" Then
                            ReadyToTransmit = False
                            ' RecupTxQueue removes the command just sent from the head. The count
                            ' check keeps an empty queue from being shifted and its count from
                            ' going below zero.
                            If TxQueueTailIndex > 0 Then
                                RecupTxQueue()
                            End If
                        Else
                            ' No meter answers a global command at address "00", so
                            ' ReadyToTransmit stays True.
                            ReadyToTransmit = True
                            If TxQueueTailIndex > 0 Then
                                RecupTxQueue()
                            End If
                        End If
                    Else
                        ' Text without a leading "!", as written when MainForm.RS232 is True, also
                        ' holds the queue until ReadyToTransmit is set again.
                        ReadyToTransmit = False
                        If TxQueueTailIndex > 0 Then
                            RecupTxQueue()
                        End If
                    End If
                    ' Shows the command without its carriage return. For example, "!05,f" plus a
                    ' carriage return shows as "!05,f".
                    RaiseEvent UserInterfaceData("DisplayTransmitedDataInTr", Left$(TxCommand, crPos - 1), Color.Red)
                    TxCommand = ""
                End If
            Loop Until crPos = 0
            RaiseEvent UserInterfaceData("UpdateStatusLabel", "", Color.Black)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the text was written. A closed port, a timeout or a caught error
    ''' returns False, the function's default value. The port is opened on demand, so callers need
    ''' not open it first.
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
                ' Kept for WriteCompleted, which runs after this function returns and appends this
                ' text to TxCommand.
                WritenText = textToWrite
                Return True
            End If
        Catch ex As System.TimeoutException
            ' On a timeout the port stays open and no flag changes; only the status line shows the
            ' error.
            DisplayException(ModuleName, ex)
        Catch ex As InvalidOperationException
            DisplayException(ModuleName, ex)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        Catch ex As UnauthorizedAccessException
            DisplayException(ModuleName, ex)
            ' An access error closes the port. Because the port is then closed, the next call
            ' reopens it.
            CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End Try

    End Function

    ''' <summary>
    ''' Adds a command at the tail. For example, with three commands queued the new one goes into
    ''' slot 3 and the count becomes 4. When 20 are queued it writes a console line and returns
    ''' False, and the command is not stored.
    ''' </summary>
    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean
        If TxQueueTailIndex < MaxTxQueueLen Then
            TxQueue(TxQueueTailIndex) = textToWrite
            TxQueueTailIndex += 1
            Return True
        End If
        Console.WriteLine("TxQueue is overloaded: " + CStr(TxQueueTailIndex))
        Return False
    End Function

    ''' <summary>
    ''' Splits a command on commas into the shared myCommandInfo. "a,E" gives Command "a",
    ''' Arguments(0) "E" and NumOfArg 1. "f" gives Command "f" with NumOfArg 0. A trailing comma, as
    ''' in "a,", adds no empty argument.
    ''' </summary>
    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean
        Dim commaPos As Integer
        Dim fieldCount As Integer
        Dim hasCommand As Boolean
        ' ReDim without Preserve empties the argument slots 0 to 4, so no argument of the previous
        ' command remains. At most five arguments fit.
        ReDim myCommandInfo.Arguments(4)
        Dim rest As String
        Dim field As String
        rest = Command
        fieldCount = 0
        Do
            ' Each pass takes the text before the first comma. The first field becomes the command
            ' and later fields become arguments, while rest keeps the text after that comma.
            commaPos = InStr(rest, ",")
            If (commaPos > 0) Then
                field = Left$(rest, commaPos - 1)
                rest = Mid$(rest, commaPos + 1)
                If (fieldCount = 0) Then
                    myCommandInfo.Command = field
                Else
                    myCommandInfo.Arguments(fieldCount - 1) = field
                End If
                fieldCount = fieldCount + 1
            Else
                ' The last field, after the final comma, is stored only when some comma was found.
                ' A command with no comma at all is handled after the loop.
                If (Len(rest) > 0) And (fieldCount > 0) Then
                    myCommandInfo.Arguments(fieldCount - 1) = rest
                    fieldCount = fieldCount + 1
                End If
            End If
        Loop Until commaPos = 0
        If fieldCount > 0 Then
            ' fieldCount also counts the command itself, hence the minus one. For example, "ps,3"
            ' counts 2 fields, so NumOfArg is 1.
            myCommandInfo.NumOfArg = fieldCount - 1
            hasCommand = True
        Else
            If Len(rest) > 0 Then
                hasCommand = True
                myCommandInfo.Command = rest
                fieldCount = 0
                myCommandInfo.NumOfArg = 0
            Else
                ' An empty command returns False and leaves Command and NumOfArg as they were,
                ' though the ReDim has already emptied Arguments.
                hasCommand = False
            End If
        End If
        myCommandInfo.ValidationField = ""
        Return hasCommand
    End Function

    ''' <summary>
    ''' Sends the queue head only when the queue is not empty and ReadyToTransmit is True. It does
    ''' not remove the head; WriteCompleted does that once the write succeeds.
    ''' </summary>
    Friend Function ProcessTxQueue() As Boolean
        Dim sAddress As String = ""
        If TxQueueTailIndex > 0 Then
            If ReadyToTransmit Then
                ' Parsed here, before sending, because the reply parsers read myCommandInfo to
                ' know which command the reply answers.
                GetTxCommandInfo(TxQueue(0))

                ' When MainForm.RS232 is False, each command is given an "!<address>," head. When
                ' it is True, sAddress stays empty and the command is sent bare.
                If MainForm.RS232 = False Then
                    ' During the all-device update, a pending row request sends only its own
                    ' command to that row's address: t,D or t,E for AllPI_TM1, u with arguments
                    ' for AllPI_TM2, and a,D or a,E for AllPI_Alm. Any other command still goes to
                    ' the current address. When several requests are pending, the first one in
                    ' this order is checked.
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

                ' For example, queue head "f" with current address "05" gives "!05,f" followed by
                ' a carriage return. With RS232 True the same head gives "f" and a carriage
                ' return.
                Dim textToWrite As String = sAddress + TxQueue(0) + vbCr
                Dim sendTime As String = DateTime.Now.ToString
                ' Returns at once. The write and WriteCompleted then run on a thread-pool thread,
                ' while the status and progress updates below run on the calling thread.
                WriteToComPortDelegate1.BeginInvoke(textToWrite, AddressOf WriteCompleted, sendTime)
                MainForm.ToolStripStatus_TQ.BackColor = Color.Yellow
                ' Steps the bar once per sent command. When it reaches its maximum, the bar is
                ' hidden and the menu and tool strip are enabled again.
                MainForm.ProgressBar1.PerformStep()
                If MainForm.ProgressBar1.Value = MainForm.ProgressBar1.Maximum Then
                    MainForm.ProgressBar1.Visible = False
                    MainForm.MenuStrip1.Enabled = True
                    MainForm.ToolStrip1.Enabled = True
                End If
            End If
        End If

        ' End of Procedure.
        Return False
    End Function

    ''' <summary>
    ''' Removes the head by copying slots 1 to 19 down into 0 to 18 and lowering the count by one.
    ''' It moves 19 slots whatever the count is, so each caller first checks that the count is above
    ''' zero.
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

    ''' <summary>
    ''' Strips the address head when RS232 is False; for example, "!05,E:1F" leaves "E:1F". A reply
    ''' without a leading "!" or without a comma returns False. The parser is then chosen from the
    ''' command in myCommandInfo, not from the reply text.
    ''' </summary>
    Friend Function ProcessRxMessage(ByVal ReplyString As String) As Boolean
        Dim parsed As Boolean = False
        Dim ReplyData As String
        Dim commaPos As Integer
        If MainForm.RS232 = False Then
            If ReplyString.Chars(0) = "!"c Then
                commaPos = InStr(ReplyString, ",")
                If commaPos > 0 Then
                    ReplyData = Mid$(ReplyString, commaPos + 1)
                Else
                    Return parsed
                End If
            Else
                Return parsed
            End If
        Else
            ReplyData = ReplyString
        End If


        ' With an empty Command, no parser runs and False is returned.
        If Len(myCommandInfo.Command) > 0 Then
            Select Case myCommandInfo.Command
                Case "f"
                    Process_F_Message(ReplyData)
                Case "tr"
                    parsed = Process_TR_Message(ReplyData)
                Case "pr"
                    parsed = Process_PR_Message(ReplyData)
                Case "g"
                    parsed = Process_G_Message(ReplyData)
                Case "e"
                    parsed = Process_E_Message(ReplyData)
                Case "u"
                    Process_U_Message(ReplyData)
                Case "fc"
                    Process_FC_Message(ReplyData)
                Case "mr"
                    Process_MR_Message(ReplyData)
                Case "a"
                    Process_A_Message(ReplyData)
                Case "ta"
                    Process_TA_Message(ReplyData)
                Case "pa"
                    Process_PA_Message(ReplyData)
                Case "t"
                    Process_T_Message(ReplyData)
                Case "r"
                    Process_R_Message(ReplyData)
                Case "mw"
                    Process_MW_Message(ReplyData)
                Case "df"
                    Process_DF_Message(ReplyData)
                Case "ps"
                    Process_PS_Message(ReplyData)
                Case "fp"
                    Process_FP_Message(ReplyData)
                Case "k"
                    Process_K_Message(ReplyData)
                Case "n"
                    Process_N_Message(ReplyData)
                Case "d"
                    Process_D_Message(ReplyData)
                Case "c"
                    Process_C_Message(ReplyData)
                Case "z"
                    Process_Z_Message(ReplyData)
                Case "dm"
                    Process_DM_Message(ReplyData)
                Case "sl"
                    Process_SL_Message(ReplyData)
                Case "dl"
                    Process_DL_Message(ReplyData)
                Case "read"
                    Process_READ_Message(ReplyData)
                Case "mi"
                    Process_DI_Message(ReplyData)
                Case "og"
                    Process_OG_Message(ReplyData)
                Case "ng"
                    Process_NG_Message(ReplyData)
                Case "l"
                    Process_L_Message(ReplyData)
                Case "de"
                    Process_DE_Message(ReplyData)
                Case "s"
                    Process_S_Message(ReplyData)
                Case "ao"
                    Process_AO_Message(ReplyData)
                Case "sc"
                    Process_SC_Message(ReplyData)
                Case "ft"
                    Process_FT_Message(ReplyData)
                Case "ff"
                    Process_FF_Message(ReplyData)
                Case "fd"
                    Process_FD_Message(ReplyData)
                Case "p"
                    Process_P_Message(ReplyData)
                Case Else
            End Select
        End If
        ' The result is True only when the command was tr, pr, g or e and that parser succeeded;
        ' the other branches leave parsed False whatever their parser returned.
        Return parsed
    End Function

    ''' <summary>
    ''' Returns the text after "Header:" in a reply such as "SCD:20", or "" with a console line when
    ''' the colon, the header or the data is missing.
    ''' </summary>
    Private Function GetReplyData(ByVal Reply As String, ByVal Header As String) As String
        ' Only the first colon counts, so the data after it may itself contain colons or commas,
        ' which callers then split.
        Dim colonpos As Integer = InStr(Reply, ":")
        If colonpos > 0 Then
            If Left(Reply, colonpos - 1) = Header Then
                If Len(Reply) > colonpos Then Return Mid(Reply, colonpos + 1)
                Console.WriteLine("Data Field #1 is missing")
            Else
                Console.WriteLine("Command is not: " & Header)
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Parses the reply to F, the flow reading as a bare number in the meter's current volumetric
    ''' units, e.g. "12.345". It is stored as received, with the TR/PR gating, and Diagnostic shows
    ''' it as reading 0.
    ''' </summary>
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean
        Process_F_Message = False
        If Len(Reply) > 0 And IsNumeric(Reply) Then
            ' Stored outside both update modes and during the all-device update, never during
            ' sync-all.
            If Not MainForm.SyncAllActive Then allPiDevices(MainForm.CurDevInd).VolFlow = Reply
            ' Outside the runs, whose timers show it, the current meter's row of the grid shows it.
            If Not (MainForm.RunPIupdateActive Or MainForm.RunAllPIupdateActive Or MainForm.SyncAllActive) Then
                ' Rows are matched by the device number they display, which is CurDevInd + 1. For
                ' example, device index 2 updates the row showing "3". A row without a DeviceNum
                ' control is skipped.
                For row As Integer = 0 To MainForm.TotalPIDev - 1
                    If MainForm.DeviceNum(row) IsNot Nothing AndAlso MainForm.DeviceNum(row).Text = CStr(MainForm.CurDevInd + 1) Then MainForm.FlowRate(row).Text = Reply & " " & allGiDevices(MainForm.CurDevInd).VolFlowUnits
                Next
            End If
            ' Shown only when the Diagnostic form has loaded its controls.
            If Diagnostic.FormCompLoaded Then Diagnostic.lblDescr(0).Text = Reply
            Process_F_Message = True
        Else
            Console.WriteLine("Flow reading is not a number: " & Reply)
        End If
    End Function

    ''' <summary>
    ''' Parses "E:&lt;hex&gt;", the event register: bit i set means EventCodeDesc(i) is active. The hex
    ''' text is kept for the current device; during a live read the main window shows it and the
    ''' list of active events. Returns True when the register parses.
    ''' </summary>
    Friend Function Process_E_Message(ByVal Reply As String) As Boolean
        Dim Data As String = GetReplyData(Reply, "E")
        Dim EventCode As Integer
        Dim EventsList As String = ""
        Process_E_Message = False
        If Len(Data) > 0 Then
            ' IsNumeric and CInt accept the "&H" prefix, so hex digits pass. A reply such as
            ' "E:G1" fails and prints the console line.
            If IsNumeric("&H" & Data) Then
                EventCode = CInt("&H" & Data)
                allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = Data
                If MainForm.RunPIupdateActive Then
                    ' For example, "E:05" gives 5, which sets bits 0 and 2 and lists "High Flow
                    ' Alarm" and "Totalizer#1 > Limit", each followed by a line break.
                    For i As Integer = 0 To 8
                        If (EventCode And (1 << i)) > 0 Then EventsList = EventsList & EventCodeDesc(i) & vbCrLf
                    Next
                    MainForm.txtEvRegister.Text = Data
                    MainForm.lblDEventsList.Text = EventsList
                    MainForm.EventCodeHold = EventCode
                End If
                Process_E_Message = True
            Else
                Console.WriteLine("Event register is not hex: " & Data)
            End If
        End If
    End Function

    ''' <summary>
    ''' Parses a reply to an A (flow alarm) command, like Process_TA_Message: "AS:&lt;R|S&gt;,&lt;low&gt;,&lt;high&gt;"
    ''' for a,s; "AE"/"AD" for a,E/a,D; "AH&lt;v&gt;"/"AL&lt;v&gt;" for a,h/a,l; "N", "L", "H" or "D" for a,r.
    ''' The E/D reply is handled like T's: during the all-device update it goes to the row that
    ''' asked (AllPI_Alm_Index), otherwise to the current device.
    ''' </summary>
    Friend Function Process_A_Message(ByVal Reply As String) As Boolean
        Dim Fields() As String
        Dim ReplyDataString As String
        Dim panelNotOpen As Boolean
        Process_A_Message = False
        ' Checked once. Panel fields are written only when a panel instance exists, so replies
        ' still update the device table while the panel is closed.
        panelNotOpen = (FlowAlarmPanel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    ' Split with a limit of 3, so "AS:R,1.5,90" gives R, 1.5 and 90. Any further
                    ' commas stay inside the high-limit field.
                    Fields = Split(GetReplyData(Reply, "AS"), ",", 3)
                    If UBound(Fields) = 2 And Len(Fields(0)) > 0 Then
                        ' The mode is stored as given, R (enabled) or S (disabled), as TS: does for
                        ' Total1Mode.
                        allGiDevices(MainForm.CurDevInd).FlowAlarmMode = Fields(0)
                        ' Val reads the leading number and gives 0 for text that does not start
                        ' with one.
                        allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(Fields(1))
                        allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(Fields(2))
                        If Not panelNotOpen Then
                            FlowAlarmPanel.GetInstance.RadioButton1.Checked = (Fields(0) = "R")
                            FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = Fields(1)
                            FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = Fields(2)
                        End If
                        Process_A_Message = True
                    Else
                        Console.WriteLine("A,S reply is not AS:<mode>,<low>,<high>: " & Reply)
                    End If
                End If
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    If Reply = "AE" Or Reply = "AD" Then
                        ' Drops the leading "A", so "AE" gives "E" and "AD" gives "D".
                        ReplyDataString = Mid(Reply, 2)
                        If MainForm.RunAllPIupdateActive Then
                            ' Used once per request, for the row whose button was clicked.
                            If MainForm.AllPI_Alm_Request Then
                                ' The device table is indexed by AllPI_Alm_Index, while the
                                ' table's button is indexed by AllPI_Alm_RawIndex.
                                allGiDevices(MainForm.AllPI_Alm_Index).FlowAlarmMode = ReplyDataString
                                If ReplyDataString = "D" Then
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.Red
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "D"
                                Else
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.GreenYellow
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "E"
                                End If
                                MainForm.AllPI_Alm_Request = False
                            End If
                        Else
                            allGiDevices(MainForm.CurDevInd).FlowAlarmMode = ReplyDataString
                        End If
                        If Not panelNotOpen Then
                            ' Reads the current device's mode, so during the all-device update the
                            ' panel shows the current device rather than the row that asked.
                            FlowAlarmPanel.GetInstance.RadioButton1.Checked = (allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "E")
                        End If
                        ' In single-device mode the only table row is 0.
                        If MainForm.RunPIupdateActive Then
                            ' The single-device table cell is not updated while SyncCurrentActive
                            ' is set.
                            If Not MainForm.SyncCurrentActive Then
                                If ReplyDataString = "D" Then
                                    MainForm.AlmOnOff(0).BackColor = Color.Red
                                    MainForm.AlmOnOff(0).Text = "D"
                                Else
                                    MainForm.AlmOnOff(0).BackColor = Color.GreenYellow
                                    MainForm.AlmOnOff(0).Text = "E"
                                End If
                            End If
                        End If
                        Process_A_Message = True
                    Else
                        Console.WriteLine("Command is not: A,E or A,D")
                    End If
                End If
            Case "h", "l"
                If myCommandInfo.NumOfArg = 2 Then
                    ' Drops the two-letter head, so "AH12.5" gives "12.5". The request must carry
                    ' two arguments, as in "a,h,12.5".
                    ReplyDataString = Mid(Reply, 3)
                    If Left(Reply, 2) = "AH" And Len(ReplyDataString) > 0 Then
                        allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(ReplyDataString)
                        If Not panelNotOpen Then FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = ReplyDataString
                        Process_A_Message = True
                    ElseIf Left(Reply, 2) = "AL" And Len(ReplyDataString) > 0 Then
                        allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(ReplyDataString)
                        If Not panelNotOpen Then FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = ReplyDataString
                        Process_A_Message = True
                    Else
                        Console.WriteLine("Command is not: A,H or A,L")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    ' Any reply other than these four letters fails and leaves the stored reading
                    ' unchanged.
                    If Reply = "N" Or Reply = "L" Or Reply = "H" Or Reply = "D" Then
                        allPiDevices(MainForm.CurDevInd).FlowAlarmReading = Reply
                        If Not panelNotOpen Then
                            ' A disabled alarm shows a greyed "D", whatever the reading.
                            If allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "S" Or allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
                                FlowAlarmPanel.GetInstance.lblFAlarmStatus.Text = "D"
                                FlowAlarmPanel.GetInstance.lblFAlarmStatus.BackColor = Color.WhiteSmoke
                                FlowAlarmPanel.GetInstance.lblFAlarmStatus.Enabled = False
                            Else
                                FlowAlarmPanel.GetInstance.lblFAlarmStatus.Enabled = True
                                FlowAlarmPanel.GetInstance.lblFAlarmStatus.Text = Reply
                                If Not (Reply = "N") Then
                                    FlowAlarmPanel.GetInstance.lblFAlarmStatus.BackColor = Color.Yellow
                                Else
                                    FlowAlarmPanel.GetInstance.lblFAlarmStatus.BackColor = Color.WhiteSmoke
                                End If
                            End If
                        End If
                        Process_A_Message = True
                    Else
                        Console.WriteLine("A,R reply is not N, L, H or D: " & Reply)
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Parses "R:&lt;o1&gt;,&lt;o2&gt;", the two relay outputs (r,s and r,&lt;o1&gt;,&lt;o2&gt;). Each is 0..9: 0 not
    ''' assigned, k the event EventCodeDesc(k - 1).
    ''' </summary>
    Friend Function Process_R_Message(ByVal Reply As String) As Boolean
        ' For example, "R:3,0" sets output 1 to 3 and output 2 to 0. A value outside 0 to 9, a
        ' missing field or a third field fails and prints the console line.
        Dim Fields() As String = Split(GetReplyData(Reply, "R"), ",")
        Process_R_Message = False
        If UBound(Fields) = 1 Then
            If IsNumeric(Fields(0)) And IsNumeric(Fields(1)) Then
                If Val(Fields(0)) >= 0 And Val(Fields(0)) <= 9 And Val(Fields(1)) >= 0 And Val(Fields(1)) <= 9 Then
                    allGiDevices(MainForm.CurDevInd).DigOptOut1 = Fields(0)
                    allGiDevices(MainForm.CurDevInd).DigOptOut2 = Fields(1)
                    If Not OptOutPanel.panelInstance Is Nothing Then
                        ' The code is used directly as the list index, so each list's entries run
                        ' in code order from 0 to 9.
                        OptOutPanel.GetInstance.cmbOutput1.SelectedIndex = CInt(Fields(0))
                        OptOutPanel.GetInstance.cmbOutput2.SelectedIndex = CInt(Fields(1))
                    End If
                    Process_R_Message = True
                    Return Process_R_Message
                End If
            End If
        End If
        Console.WriteLine("R reply is not R:<0..9>,<0..9>: " & Reply)
    End Function

    ''' <summary>
    ''' The reply "DF:&lt;value&gt;" is only checked, since no field is its own.
    ''' </summary>
    Friend Function Process_DF_Message(ByVal Reply As String) As Boolean
        Return Len(GetReplyData(Reply, "DF")) > 0
    End Function

    ''' <summary>
    ''' Parses the programmed set point steps. "ps" gives
    ''' "PSP:&lt;loop&gt;,&lt;run Y|N&gt;,&lt;step mask hex&gt;"; "ps,&lt;n&gt;" gives step n (0..MaxSteps) as
    ''' "PSP:&lt;n&gt;,&lt;set point&gt;,&lt;time&gt;,&lt;E|D&gt;".
    ''' </summary>
    Friend Function Process_PS_Message(ByVal Reply As String) As Boolean
        Dim Fields() As String = Split(GetReplyData(Reply, "PSP"), ",")
        Dim StepMask As Integer
        Process_PS_Message = False
        If myCommandInfo.NumOfArg = 0 Then
            If UBound(Fields) = 2 Then
                If IsNumeric("&H" & Fields(2)) Then
                    allGiDevices(MainForm.CurDevInd).PSP_Loop = Fields(0)
                    allGiDevices(MainForm.CurDevInd).PSP_RunFlag = (Fields(1) = "Y")
                    allGiDevices(MainForm.CurDevInd).PSP_Mask = Fields(2)
                    ' For example, "PSP:2,Y,1F" gives mask 31, which enables steps 0 to 4 and
                    ' disables steps 5 to 16.
                    StepMask = CInt("&H" & Fields(2))
                    For i As Integer = 0 To MaxSteps
                        PSPmask(i) = (StepMask And (1 << i)) > 0
                    Next
                    Process_PS_Message = True
                End If
            End If
        ElseIf myCommandInfo.NumOfArg = 1 Then
            ' The step number must echo the one asked for.
            If UBound(Fields) = 3 Then
                ' The step number is compared as text, so a reply "03" to "ps,3" is rejected.
                If Fields(0) = myCommandInfo.Arguments(0) And Val(Fields(0)) >= 0 And Val(Fields(0)) <= MaxSteps Then
                    PSPsetPoint(CInt(Val(Fields(0)))) = Fields(1)
                    PSPtime(CInt(Val(Fields(0)))) = Fields(2)
                    PSPmask(CInt(Val(Fields(0)))) = (Fields(3) = "E")
                    Process_PS_Message = True
                End If
            End If
        End If
        If Not Process_PS_Message Then Console.WriteLine("PS reply is not valid: " & Reply)
    End Function

    ''' <summary>
    ''' The reply "FP:&lt;value&gt;" is only checked, since no field is its own.
    ''' </summary>
    Friend Function Process_FP_Message(ByVal Reply As String) As Boolean
        Return Len(GetReplyData(Reply, "FP")) > 0
    End Function

    ''' <summary>
    ''' Parses the bare reply to read,n: ADC counts for n = 1..3 and 5..12, "D"/"N" for read,4, the
    ''' meter clock for read,13 and "Y"/"N" for read,14. Each goes where its caller reads it: the
    ''' span or offset label of the sensor calibration running (read,1 temperature, read,10
    ''' pressure), LTCalibration's sensor counts (read,7) and Diagnostic's readings.
    ''' </summary>
    Friend Function Process_READ_Message(ByVal Reply As String) As Boolean
        ' The read number comes from the first argument; for example, "read,10" gives 10.
        Dim n As Integer = CInt(Val(myCommandInfo.Arguments(0)))
        Process_READ_Message = False
        ' An empty reply always fails. A non-numeric reply passes only for read,4, read,13 and
        ' read,14.
        If Len(Reply) = 0 Or (Not IsNumeric(Reply) And n <> 4 And n <> 13 And n <> 14) Then
            Console.WriteLine("READ reply is not valid: " & Reply)
            Return Process_READ_Message
        End If
        Select Case n
            Case 1
                ' TempSensorCal is 1 while the span temperature is applied and 2 for the offset.
                If TempSensorCal = 1 Then
                    TemperatureSensorCal.lblADCSpan.Text = Reply
                ElseIf TempSensorCal = 2 Then
                    TemperatureSensorCal.lblADCOffset.Text = Reply
                End If
            Case 7
                LTCalibration.lblSensorCounts.Text = Reply
            Case 10
                ' PcalOption 1 is the voltage-source path, 2 the actual-pressure path.
                If PresSensorCal = 1 Then
                    If PressureSensCal.PcalOption = 1 Then
                        PressureSensCal.lblADCSpan.Text = Reply
                    Else
                        PressureSensCal.lblHiCounts.Text = Reply
                    End If
                ElseIf PresSensorCal = 2 Then
                    If PressureSensCal.PcalOption = 1 Then
                        PressureSensCal.lblADCOffset.Text = Reply
                    Else
                        PressureSensCal.lblLowCounts.Text = Reply
                    End If
                End If
        End Select
        If Diagnostic.FormCompLoaded Then
            If n = 4 Then Diagnostic.lblADUstatus.Text = "Update Disabled: " & Reply
            ' For n from 1 to 16, Diagnostic's label n shows the reading whenever that label
            ' exists.
            If n > 0 And n <= 16 Then
                If Diagnostic.lblDescr(n) IsNot Nothing Then Diagnostic.lblDescr(n).Text = Reply
            End If
        End If
        Process_READ_Message = True
    End Function

    ''' <summary>
    ''' Parses "AO&lt;n&gt;S:&lt;pv&gt;,&lt;4 mA value&gt;,&lt;20 mA value&gt;" for ao,n (n = 1 or 2). A volumetric flow PV
    ''' (pv 1) comes back as fractions of full scale, as the panels send it; the values are turned
    ''' back into the engineering units the panels show and compare (the inverse of their ENGtoPFS).
    ''' </summary>
    Friend Function Process_AO_Message(ByVal Reply As String) As Boolean
        ' The header includes the output number, so ao,2 expects "AO2S:". A reply for the other
        ' output fails below.
        Dim Fields() As String = Split(GetReplyData(Reply, "AO" & myCommandInfo.Arguments(0) & "S"), ",")
        Dim EUindex As Integer = CInt(Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex))
        Process_AO_Message = False
        If UBound(Fields) = 2 Then
            ' The PV code must be 0 to 4, since it is used as the combo box index.
            If IsNumeric(Fields(0)) And IsNumeric(Fields(1)) And IsNumeric(Fields(2)) And Val(Fields(0)) >= 0 And Val(Fields(0)) <= 4 Then
                If Val(Fields(0)) = 1 Then
                    ' EU index 0 is percent: 0.25 shows as 25. Otherwise the fraction is scaled
                    ' by the full scale in the current unit.
                    For i As Integer = 1 To 2
                        If EUindex = 0 Then
                            Fields(i) = Format(Val(Fields(i)) * 100.0, "#0.0###")
                        Else
                            ' For example, 0.25 with FullScaleFlow 100 and EU index 2, whose table
                            ' factor is 1, gives 25 and shows as "25.0". The format keeps one to
                            ' four decimals.
                            Fields(i) = Format(Val(Fields(i)) * Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) * VolFlowUnitFactors(EUindex), "#0.0###")
                        End If
                    Next
                End If
                ' Any output number other than "1" updates output 2.
                If myCommandInfo.Arguments(0) = "1" Then
                    allGiDevices(MainForm.CurDevInd).AO1PV = Fields(0)
                    allGiDevices(MainForm.CurDevInd).AO1Value4mA = Fields(1)
                    allGiDevices(MainForm.CurDevInd).AO1Value20mA = Fields(2)
                    If Not AOut1Panel.panelInstance Is Nothing Then
                        AOut1Panel.GetInstance.cmbFlowAlarmPV.SelectedIndex = CInt(Fields(0))
                        ' The 4 mA value goes to txtAlarmHFL and the 20 mA value to txtAlarmLFL.
                        ' The same mapping applies to output 2.
                        AOut1Panel.GetInstance.txtAlarmHFL.Text = Fields(1)
                        AOut1Panel.GetInstance.txtAlarmLFL.Text = Fields(2)
                    End If
                Else
                    allGiDevices(MainForm.CurDevInd).AO2PV = Fields(0)
                    allGiDevices(MainForm.CurDevInd).AO2Value4mA = Fields(1)
                    allGiDevices(MainForm.CurDevInd).AO2Value20mA = Fields(2)
                    If Not AOut2Panel.panelInstance Is Nothing Then
                        AOut2Panel.GetInstance.cmbFlowAlarmPV.SelectedIndex = CInt(Fields(0))
                        AOut2Panel.GetInstance.txtAlarmHFL.Text = Fields(1)
                        AOut2Panel.GetInstance.txtAlarmLFL.Text = Fields(2)
                    End If
                End If
                Process_AO_Message = True
                Return Process_AO_Message
            End If
        End If
        Console.WriteLine("AO reply is not AO<n>S:<pv>,<4mA>,<20mA>: " & Reply)
    End Function

    ''' <summary>
    ''' Parses the signal conditioner replies of PWM_DSP_Panel: "SCM:&lt;N|F|A&gt;", "SCD:&lt;ms&gt;",
    ''' "SCF:&lt;samples&gt;,&lt;time&gt;,&lt;error %FS&gt;" and "SCL:&lt;E|D&gt;", chosen by Arguments(0).
    ''' </summary>
    Friend Function Process_SC_Message(ByVal Reply As String) As Boolean
        ' The header is built from the argument in upper case, so sc,d expects "SCD:". A reply
        ' with another header gives empty data and fails below.
        Dim Data As String = GetReplyData(Reply, "SC" & UCase(myCommandInfo.Arguments(0)))
        Dim Fields() As String = Split(Data, ",")
        Dim panelNotOpen As Boolean = (PWM_DSP_Panel.panelInstance Is Nothing)
        Process_SC_Message = False
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                If Data = "N" Or Data = "F" Or Data = "A" Then
                    allGiDevices(MainForm.CurDevInd).PWM_VortexFreqSource = Data
                    ' The list order is N, F, A.
                    If Not panelNotOpen Then PWM_DSP_Panel.GetInstance.ComboBox1.SelectedIndex = InStr("NFA", Data) - 1
                    Process_SC_Message = True
                End If
            Case "d"
                If IsNumeric(Data) Then
                    allGiDevices(MainForm.CurDevInd).PWM_FlowDamping = Data
                    ' The text goes through Val and then CDec. A value outside the control's range
                    ' makes the assignment throw.
                    If Not panelNotOpen Then PWM_DSP_Panel.GetInstance.numFlowDamp.Value = CDec(Val(Data))
                    Process_SC_Message = True
                End If
            Case "f"
                If UBound(Fields) = 2 Then
                    If IsNumeric(Fields(0)) And IsNumeric(Fields(1)) And IsNumeric(Fields(2)) Then
                        ' All three fields must be numeric before any is stored, so a partly valid
                        ' reply changes nothing.
                        allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl = Fields(0)
                        allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit = Fields(1)
                        allGiDevices(MainForm.CurDevInd).PWM_NRF_ErrorLimit = Fields(2)
                        If Not panelNotOpen Then
                            PWM_DSP_Panel.GetInstance.numNRF_SN.Value = CDec(Val(Fields(0)))
                            PWM_DSP_Panel.GetInstance.numNRF_TL.Value = CDec(Val(Fields(1)))
                            PWM_DSP_Panel.GetInstance.txtNRF_EL.Text = Fields(2)
                        End If
                        Process_SC_Message = True
                    End If
                End If
            Case "l"
                If Data = "E" Or Data = "D" Then
                    allGiDevices(MainForm.CurDevInd).PWM_FlowLinearizer = Data
                    If Not panelNotOpen Then
                        PWM_DSP_Panel.GetInstance.RadioButton1.Checked = (Data = "E")
                        PWM_DSP_Panel.GetInstance.RadioButton2.Checked = (Data = "D")
                    End If
                    Process_SC_Message = True
                End If
        End Select
        If Not Process_SC_Message Then Console.WriteLine("SC reply is not valid: " & Reply)
    End Function

    ''' <summary>
    ''' Parses the FFT replies of FFT_DSP_Panel: "FTM:&lt;E|D&gt;", "FTT:&lt;n&gt;", "FTS:&lt;0..5&gt;", "FTD:&lt;E|D&gt;",
    ''' "FTN:&lt;n&gt;" and "FTA:&lt;A|M&gt;,&lt;0..4095&gt;", chosen by Arguments(0).
    ''' </summary>
    Friend Function Process_FT_Message(ByVal Reply As String) As Boolean
        ' Same scheme as Process_SC_Message: ft,t expects "FTT:", and a mismatched header gives
        ' empty data that every case rejects.
        Dim Data As String = GetReplyData(Reply, "FT" & UCase(myCommandInfo.Arguments(0)))
        Dim Fields() As String = Split(Data, ",")
        Dim panelNotOpen As Boolean = (FFT_DSP_Panel.panelInstance Is Nothing)
        Process_FT_Message = False
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                If Data = "E" Or Data = "D" Then
                    allGiDevices(MainForm.CurDevInd).FFT_Mode = Data
                    If Not panelNotOpen Then
                        FFT_DSP_Panel.GetInstance.RadioButton1.Checked = (Data = "E")
                        FFT_DSP_Panel.GetInstance.RadioButton2.Checked = (Data = "D")
                    End If
                    Process_FT_Message = True
                End If
            Case "t"
                If IsNumeric(Data) Then
                    allGiDevices(MainForm.CurDevInd).FFT_TriggerLevel = Data
                    ' As with the signal conditioner values, a number outside the control's range
                    ' makes this assignment throw.
                    If Not panelNotOpen Then FFT_DSP_Panel.GetInstance.numFFTtrigLevel.Value = CDec(Val(Data))
                    Process_FT_Message = True
                End If
            Case "s"
                ' Stored as the list index text, which the panel compares with CStr(SelectedIndex).
                If Len(Data) = 1 And InStr("012345", Data) > 0 Then
                    allGiDevices(MainForm.CurDevInd).FFT_SampleRate = Data
                    If Not panelNotOpen Then FFT_DSP_Panel.GetInstance.ComboBox1.SelectedIndex = CInt(Data)
                    Process_FT_Message = True
                End If
            Case "d"
                If Data = "E" Or Data = "D" Then
                    allGiDevices(MainForm.CurDevInd).FFT_DampingMode = Data
                    If Not panelNotOpen Then
                        FFT_DSP_Panel.GetInstance.RadioButton4.Checked = (Data = "E")
                        FFT_DSP_Panel.GetInstance.RadioButton3.Checked = (Data = "D")
                    End If
                    Process_FT_Message = True
                End If
            Case "n"
                If IsNumeric(Data) Then
                    allGiDevices(MainForm.CurDevInd).FFT_NoizeThresh = Data
                    If Not panelNotOpen Then FFT_DSP_Panel.GetInstance.numFFT_MNT.Value = CDec(Val(Data))
                    Process_FT_Message = True
                End If
            Case "a"
                If UBound(Fields) = 1 Then
                    If (Fields(0) = "A" Or Fields(0) = "M") And IsNumeric(Fields(1)) Then
                        allGiDevices(MainForm.CurDevInd).FFT_AttMode = Fields(0)
                        allGiDevices(MainForm.CurDevInd).FFT_TargetLevel = Fields(1)
                        If Not panelNotOpen Then
                            ' The list order is Automatic, Manual.
                            FFT_DSP_Panel.GetInstance.ComboBox2.SelectedIndex = InStr("AM", Fields(0)) - 1
                            FFT_DSP_Panel.GetInstance.numFFT_TL.Value = CDec(Val(Fields(1)))
                        End If
                        Process_FT_Message = True
                    End If
                End If
        End Select
        If Not Process_FT_Message Then Console.WriteLine("FT reply is not valid: " & Reply)
    End Function

    ''' <summary>
    ''' Parses "FF:&lt;0|1&gt;,&lt;index&gt;", the flowing fluid: list 0 liquids, 1 gases, and the index in that
    ''' list, as FF_Panel's two lists send it.
    ''' </summary>
    Friend Function Process_FF_Message(ByVal Reply As String) As Boolean
        ' For example, "FF:1,4" selects index 4 in the gas list. A reply with a first field other
        ' than 0 or 1 fails.
        Dim Fields() As String = Split(GetReplyData(Reply, "FF"), ",")
        Process_FF_Message = False
        If UBound(Fields) = 1 Then
            If (Fields(0) = "0" Or Fields(0) = "1") And IsNumeric(Fields(1)) Then
                allGiDevices(MainForm.CurDevInd).FF_Type = Fields(0)
                allGiDevices(MainForm.CurDevInd).FF_Index = Fields(1)
                If Not FF_Panel.panelInstance Is Nothing Then
                    If Fields(0) = "0" Then
                        FF_Panel.GetInstance.ComboBox1.SelectedIndex = CInt(Fields(1))
                        FF_Panel.GetInstance.lblSFType.Text = "Liquid"
                        ' Read after the index is set, so the label shows the name of the item
                        ' just selected.
                        FF_Panel.GetInstance.lblCSFluid.Text = FF_Panel.GetInstance.ComboBox1.Text
                    Else
                        FF_Panel.GetInstance.ComboBox2.SelectedIndex = CInt(Fields(1))
                        FF_Panel.GetInstance.lblSFType.Text = "Gas"
                        FF_Panel.GetInstance.lblCSFluid.Text = FF_Panel.GetInstance.ComboBox2.Text
                    End If
                End If
                Process_FF_Message = True
                Return Process_FF_Message
            End If
        End If
        Console.WriteLine("FF reply is not FF:<0|1>,<index>: " & Reply)
    End Function

    ''' <summary>
    ''' Parses "FD:&lt;g/cm3&gt;", the fluid density at standard conditions.
    ''' </summary>
    Friend Function Process_FD_Message(ByVal Reply As String) As Boolean
        Dim Data As String = GetReplyData(Reply, "FD")
        Process_FD_Message = False
        ' Empty data fails IsNumeric, so a wrong header also ends at the console line.
        If IsNumeric(Data) Then
            allGiDevices(MainForm.CurDevInd).FD_at_STD = Data
            If Not FF_Panel.panelInstance Is Nothing Then FF_Panel.GetInstance.txtFDatSTD.Text = Data
            Process_FD_Message = True
        Else
            Console.WriteLine("FD reply is not FD:<density>: " & Reply)
        End If
    End Function

    ''' <summary>
    ''' Parses the pulse output replies: "PQ:&lt;pulses&gt;" for p,q, and for p,s and every p set
    ''' "PS:&lt;E|D&gt;,&lt;units per pulse&gt;,&lt;active time ms&gt;,&lt;start flow %FS&gt;".
    ''' </summary>
    Friend Function Process_P_Message(ByVal Reply As String) As Boolean
        Dim Fields() As String
        Dim panelNotOpen As Boolean = (PulseOutput.panelInstance Is Nothing)
        Process_P_Message = False
        If myCommandInfo.Arguments(0) = "q" Then
            Dim Data As String = GetReplyData(Reply, "PQ")
            ' The pulse count is only shown on the panel, not stored in the device table.
            If IsNumeric(Data) Then
                If Not panelNotOpen Then PulseOutput.GetInstance.lblPoutQueue.Text = Data
                Process_P_Message = True
            End If
        Else
            ' For example, "PS:E,10,50,5" means enabled, 10 units per pulse, 50 ms active time and
            ' 5 %FS start flow.
            Fields = Split(GetReplyData(Reply, "PS"), ",")
            If UBound(Fields) = 3 Then
                If Fields(0) = "E" Or Fields(0) = "D" Then
                    ' Kept as text: the panel compares the active time and start flow as text.
                    allGiDevices(MainForm.CurDevInd).POMode = Fields(0)
                    allGiDevices(MainForm.CurDevInd).POUnitPerPulse = Fields(1)
                    allGiDevices(MainForm.CurDevInd).POActiveTime = Fields(2)
                    allGiDevices(MainForm.CurDevInd).POStartFlow = Fields(3)
                    If Not panelNotOpen Then
                        PulseOutput.GetInstance.RadioButton1.Checked = (Fields(0) = "E")
                        PulseOutput.GetInstance.RadioButton2.Checked = (Fields(0) = "D")
                        ' Units per pulse goes to txtAlarmHFL and active time to txtAlarmLFL.
                        PulseOutput.GetInstance.txtAlarmHFL.Text = Fields(1)
                        PulseOutput.GetInstance.txtAlarmLFL.Text = Fields(2)
                        PulseOutput.GetInstance.txtStartFlow.Text = Fields(3)
                    End If
                    Process_P_Message = True
                End If
            End If
        End If
        If Not Process_P_Message Then Console.WriteLine("P reply is not valid: " & Reply)
    End Function

End Class
