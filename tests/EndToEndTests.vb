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
        ' Closing stops the main window's timers, closes the port and lets go of ComPorts' events.
        Line.MainForm().Close()
        Global.TalvaTo.My.Settings.RS485Bus.Clear()
        Global.TalvaTo.My.Settings.PortName = ""
        Started.Reverse()
        For Each p As Process In Started
            If Not p.HasExited Then p.Kill()
        Next
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub AMeterReadLiveFollowsItsSetPoint()
        Dim f As MainForm = Line.MainForm()
        Using boxes As New MessageBoxes()
            f.Show()
        End Using
        Line.Reset()
        f.tmrTxQueue.Start()
        f.tmrRxPoll.Start()
        f.cboPortName.Items.Add(Folder & "/program")
        f.cboPortName.SelectedItem = Folder & "/program"
        f.cboInterface.SelectedIndex = 0
        Global.TalvaTo.My.Settings.RS485Bus = New Specialized.StringCollection From {"1,01,Inlet,1", "2,02,Outlet,1"}
        f.LoadBusTable()
        f.ToolStripComboBox1.SelectedIndex = 0

        f.ReadLiveToolStripMenuItem.PerformClick()
        WaitFor(Function() f.FlowRate(0) IsNot Nothing AndAlso f.FlowRate(0).Text = "0 L/min")
        Assert.Equal("S/N: TF020001", f.ToolStripStatusLabel6.Text)
        Assert.Equal("21.1", f.TempReading(0).Text)

        f.SetPoint(0).Text = "40"
        f.SetPText_KeyPressCurrent(f.SetPoint(0), New KeyPressEventArgs(ChrW(13)))
        WaitFor(Function() Math.Abs(Val(f.FlowRate(0).Text) - 40) < 0.5)
        Assert.EndsWith(" L/min", f.FlowRate(0).Text)

        ' A global command, which no meter answers, leaves the queue once it is sent.
        f.StopToolStripMenuItem.PerformClick()
        WaitFor(Function() ComPorts.TxQueueTailIndex = 0 And f.UserPort1.ReadyToTransmit)
        f.strCurrentAddress = "00"
        ComPorts.SendComandToTxQueue("u,s")
        WaitFor(Function() ComPorts.TxQueueTailIndex = 0, 5)
    End Sub

End Class
