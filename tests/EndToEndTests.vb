Imports System.IO
Imports System.Threading

''' <summary>
''' Runs a job end to end through the pieces stubs/start uses: a pty pair made by socat, the
''' stand-in meters (stubs/meter) on one end, and on the other the program's own ComPorts, opened
''' through the pty shim the test host preloads (tests/obj/EndToEnd.runsettings), and MainForm's
''' serial loop.
''' </summary>
Public Class EndToEndTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Started As New List(Of Process)

    Public Sub New()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "stubs/meter/Meter.vbproj"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Directory.CreateDirectory(Folder)
        Start("socat", "pty,rawer,link=" & Folder & "/program pty,rawer,link=" & Folder & "/meter")
        WaitFor(Function() Directory.GetFileSystemEntries(Folder).Length = 2)
        Start("mono", root & "/stubs/meter/bin/Meter.exe " & Folder & "/meter 01:Inlet:TP 02:Outlet")
    End Sub

    Private Sub Start(ByVal program As String, ByVal arguments As String)
        Started.Add(Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardInput = True}))
    End Sub

    ''' <summary>Lets the test thread's timers and the port's replies run until the condition holds.</summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            Assert.True(clock.Elapsed.TotalSeconds < seconds, "timed out")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Line.MainForm().UserPort1 IsNot Nothing Then Line.MainForm().UserPort1.CloseComPort(Line.MainForm().UserPort1.SelectedPort)
        Started.Reverse()
        For Each p As Process In Started
            If Not p.HasExited Then p.Kill()
        Next
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub MeterOnTheBusAnswersThroughThePty()
        Line.Reset()
        Dim port As ComPorts = Line.Port()
        Dim handle As IntPtr = Line.MainForm().Handle
        AddHandler ComPorts.UserInterfaceData, AddressOf Line.MainForm().AccessForm
        ComPorts.comPortExists = True
        port.SelectedPort.PortName = Folder & "/program"
        For Each command As String In {"u,s", "s,50", "t,s"}
            ComPorts.SendComandToTxQueue(command)
        Next
        WaitFor(Function()
                    port.ProcessTxQueue()
                    If port.SelectedPort.IsOpen AndAlso port.SelectedPort.BytesToRead > 0 Then port.DataReceived(Nothing, Nothing)
                    Return ComPorts.TxQueueTailIndex = 0 AndAlso port.ReadyToTransmit
                End Function)
        Thread.Sleep(1500)
        ComPorts.SendComandToTxQueue("f")
        WaitFor(Function()
                    port.ProcessTxQueue()
                    If port.SelectedPort.IsOpen AndAlso port.SelectedPort.BytesToRead > 0 Then port.DataReceived(Nothing, Nothing)
                    Return ComPorts.TxQueueTailIndex = 0 AndAlso port.ReadyToTransmit
                End Function)
        Assert.Equal("L/min", ComPorts.allGiDevices(0).VolFlowUnits)
        Assert.InRange(Val(ComPorts.allPiDevices(0).VolFlow), 45, 50)
    End Sub

End Class
