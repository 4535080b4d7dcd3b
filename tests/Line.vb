''' <summary>
''' Plays the serial line for the tests, without a port: Send takes the head of the transmit queue
''' as ProcessTxQueue and WriteCompleted do, Receive hands a reply to the program's own receive
''' path (the "AppendToReceiveCommandBufer" action of MainForm().AccessForm), framed as the meter at
''' Address frames it on the RS-485 bus.
''' </summary>
Friend Module Line

    Friend Address As String = "01"

    ''' <summary>The program's main window: the default instance every parser writes to.</summary>
    Friend Function MainForm() As MainForm
        Return Global.TalvaTo.My.MyProject.Forms.MainForm
    End Function

    Friend Function Port() As ComPorts
        If MainForm().UserPort1 Is Nothing Then MainForm().UserPort1 = New ComPorts
        Return MainForm().UserPort1
    End Function

    ''' <summary>Clears the queue and the program's run state, and selects meter 0 at Address.</summary>
    Friend Sub Reset(Optional ByVal rs232 As Boolean = False)
        ComPorts.TxQueueTailIndex = 0
        ComPorts.allGiDevices = New ComPorts.DeviceGeneralInfo(64) {}
        ComPorts.allPiDevices = New ComPorts.DeviceProcessInfo(64) {}
        MainForm().RS232 = rs232
        MainForm().CurDevInd = 0
        MainForm().strCurrentAddress = Address
        ComPorts.allGiDevices(0).RS485Address = Address
        Port().ReadyToTransmit = True
    End Sub

    ''' <summary>The commands now waiting in the transmit queue.</summary>
    Friend Function Queued() As List(Of String)
        Dim list As New List(Of String)
        For i As Integer = 0 To ComPorts.TxQueueTailIndex - 1
            list.Add(ComPorts.TxQueue(i))
        Next
        Return list
    End Function

    ''' <summary>Takes the head command off the queue as it goes out, and returns it.</summary>
    Friend Function Send() As String
        Assert.True(ComPorts.TxQueueTailIndex > 0, "nothing queued")
        Dim command As String = ComPorts.TxQueue(0)
        Port().GetTxCommandInfo(command)
        Port().RecupTxQueue()
        Port().ReadyToTransmit = False
        Return command
    End Function

    Friend Sub Receive(ByVal payload As String)
        Dim framed As String = If(MainForm().RS232, payload, "!" & Address & "," & payload)
        MainForm().AccessForm("AppendToReceiveCommandBufer", framed & vbCr, Color.Black)
    End Sub

    ''' <summary>Runs body as on a PC whose regional settings write a decimal comma.</summary>
    Friend Sub WithDecimalComma(ByVal body As Action)
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            body()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>Sends the head command, checks it, and answers it with the reply.</summary>
    Friend Sub Answer(ByVal expectedCommand As String, ByVal payload As String)
        Assert.Equal(expectedCommand, Send())
        Receive(payload)
    End Sub

End Module
