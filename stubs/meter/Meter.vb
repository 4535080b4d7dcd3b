' Stands in for the flow meters TalvaTo reads and configures, which these machines lack: it plays
' one meter on RS-232, or several meters on an RS-485 bus, on one end of a pseudo-terminal pair
' made by socat, while the program opens the other end as its serial port. Every reply is computed
' from the state each meter keeps (Meter.Answer); nothing here is the meter's own firmware.
'
'   mono stubs/meter/bin/Meter.exe <pty> [rs232] <meters file | address:tag[:TP]>...
'
' A meters file has one meter a line: "<two hex digits> <tag> [TP]". Standard input plays the
' bench the calibration dialogs ask the operator to use: "<address> t <deg C>" applies a
' temperature and "<address> p <PSIA>" a pressure to that meter.

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

''' <summary>
''' Main reads the meters from the arguments, then loops over the bytes read from the
''' pseudo-terminal, building a line up to each carriage return (line feeds are dropped) and writing
''' back Handle's reply followed by a carriage return. Handle picks the meter by the hex address
''' between "!" and the comma, or takes meter 0 alone in RS-232 mode, and Meter.Answer first calls
''' Update so that the flow, totals and events move on by the seconds since the last call before the
''' command is read or applied. A background thread applies bench lines from standard input through
''' Meter.Apply, and both threads hold the lock on Meters whenever they touch a meter.
''' </summary>
Module Program

    Private ReadOnly Meters As New List(Of Meter)
    Private Rs232 As Boolean

    Sub Main(ByVal args() As String)
        For Each arg As String In args.Skip(1)
            If arg = "rs232" Then
                Rs232 = True
            ElseIf File.Exists(arg) Then
                For Each line As String In File.ReadAllLines(arg)
                    Dim f() As String = line.Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
                    If f.Length >= 2 AndAlso Not f(0).StartsWith("#") Then Meters.Add(New Meter(f(0), f(1), f.Length > 2 AndAlso f(2) = "TP"))
                Next
            Else
                Dim f() As String = arg.Split(":"c)
                Meters.Add(New Meter(f(0), f(1), f.Length > 2 AndAlso f(2) = "TP"))
            End If
        Next
        For Each m As Meter In Meters
            Console.WriteLine("Meter " & m.Address & " " & m.Tag & If(m.TP, " (T/P)", "") & " on " & args(0) & If(Rs232, ", RS-232", ", RS-485"))
        Next
        Dim bench As New Thread(AddressOf ReadBench) With {.IsBackground = True}
        bench.Start()

        Using port As New FileStream(args(0), FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            Dim buffer(255) As Byte
            Dim line As New StringBuilder
            Do
                Dim n As Integer = port.Read(buffer, 0, buffer.Length)
                If n = 0 Then Exit Do
                For i As Integer = 0 To n - 1
                    If buffer(i) = 13 Then
                        Dim reply As String = Handle(line.ToString())
                        line.Clear()
                        If reply IsNot Nothing Then
                            Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply & vbCr)
                            port.Write(bytes, 0, bytes.Length)
                            port.Flush()
                        End If
                    ElseIf buffer(i) <> 10 Then
                        line.Append(ChrW(buffer(i)))
                    End If
                Next
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Returns the framed reply to one received line, or Nothing where the meter stays silent: a
    ''' command for another address, or a global one (address 00), which every meter obeys.
    ''' </summary>
    Private Function Handle(ByVal line As String) As String
        Dim reply As String = Nothing
        SyncLock Meters
            If Rs232 Then
                reply = Meters(0).Answer(line)
            ElseIf line.StartsWith("!") AndAlso line.IndexOf(","c) > 1 Then
                Dim comma As Integer = line.IndexOf(","c)
                Dim number As Integer = Meter.Number(line.Substring(1, comma - 1))
                For Each m As Meter In Meters
                    If number = 0 Then
                        m.Answer(line.Substring(comma + 1))
                    ElseIf Meter.Number(m.Address) = number Then
                        reply = "!" & m.Address & ","
                        reply &= m.Answer(line.Substring(comma + 1))
                    End If
                Next
            End If
        End SyncLock
        Console.Error.WriteLine(line & " -> " & If(reply, "(silent)"))
        Return reply
    End Function

    Private Sub ReadBench()
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Dim f() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            SyncLock Meters
                For Each m As Meter In Meters
                    If f.Length = 3 AndAlso Meter.Number(m.Address) = Meter.Number(f(0)) Then
                        m.Apply(f(1), Val(f(2)))
                        Console.WriteLine("Meter " & m.Address & " " & m.Tag & ": " & If(f(1) = "t", "deg C", "PSIA") & " " & Val(f(2)).ToString(CultureInfo.InvariantCulture))
                    End If
                Next
            End SyncLock
            line = Console.ReadLine()
        Loop
    End Sub

End Module

''' <summary>
''' One meter: its settings, its EEPROM image (addresses 0-72, 100-134 and 1000) and the process it
''' measures. The flow follows the set point, the totalizers count it, the alarms and the event
''' register compare the readings with their limits, and every set command changes what later
''' reads report.
''' </summary>
Public Class Meter

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    Private Shared ReadOnly Gases() As String = {"Air", "Nitrogen", "Oxygen", "Argon", "Helium", "Hydrogen", "Methane", "Carbon Dioxide", "Propane", "Other Gas"}
    ''' <summary>Gas densities, g/l at 70 F and 14.7 PSIA, in the order of Gases.</summary>
    Private Shared ReadOnly Densities() As Double = {1.204, 1.165, 1.331, 1.661, 0.1664, 0.0838, 0.668, 1.842, 1.882, 1.0}
    ''' <summary>The internal K-factor table, by index (0 none).</summary>
    Private Shared ReadOnly KFactors() As String = {"", "Acetylene", "Air", "Ammonia", "Argon", "Arsine", "Boron Trichloride", "Bromine", "Butane",
        "Carbon Dioxide", "Carbon Monoxide", "Chlorine", "Ethane", "Ethylene", "Helium", "Hydrogen", "Hydrogen Chloride", "Hydrogen Sulfide",
        "Krypton", "Methane", "Neon", "Nitric Oxide", "Nitrogen", "Nitrous Oxide", "Oxygen", "Propane", "Silane", "Sulfur Dioxide",
        "Sulfur Hexafluoride", "Xenon"}
    Private Shared ReadOnly Units() As String = {"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"}

    Friend ReadOnly Tag As String
    Friend ReadOnly TP As Boolean
    Private ReadOnly EE As New Dictionary(Of Integer, String)
    ''' <summary>Settings kept as the fields of their reply, by command or "command,subcommand".</summary>
    Private ReadOnly Fields As New Dictionary(Of String, String())
    Private ReadOnly Log As New List(Of String)
    Private ReadOnly Dac() As Double = {2048, 0, 0, 0}
    Private SetPoint, Flow, Total1, Total2, PulseQueue As Double
    Private Temperature As Double = 21.1
    Private Pressure As Double = 14.7
    Private Last, ZeroStart, ZeroEnd, MaintStart, CalStart As Double
    Private ReadOnly Born As Double = Clock.Elapsed.TotalSeconds
    Private Latched, Active, LogIndex, Rollover, ZeroValue, ZeroFrom, GasIndex As Integer
    Private Conditions As String = "STD"
    Private LcdDiag As String = "E"
    Private DacUpdate As String = "N"
    Private KUser As String = "1.0"

    Friend Sub New(ByVal address As String, ByVal tag As String, ByVal tp As Boolean)
        Me.Tag = tag
        Me.TP = tp
        For i As Integer = 0 To 134
            If i <= 72 OrElse i >= 100 Then EE(i) = "0"
        Next
        EE(1000) = "0"
        EE(1) = "TF" & (20000 + Number(address)).ToString("000000")
        EE(2) = "TF-100" & If(tp, "-TP", "-ST")
        EE(5) = "1"
        EE(7) = Number(address).ToString("X2")
        EE(21) = "D"
        EE(22) = "1.0"
        EE(23) = "60"
        EE(24) = "N"
        EE(26) = "L/min"
        EE(28) = "15"
        ' Scale and offset that map the counts of 0 and 50 deg C, and of 0 and 100 PSIA, to 0 and 1.
        EE(35) = (1 / (TemperatureCounts(50) - TemperatureCounts(0))).ToString("0.0#####", Inv)
        EE(36) = (-TemperatureCounts(0) / (TemperatureCounts(50) - TemperatureCounts(0))).ToString("0.######", Inv)
        EE(37) = (1 / (PressureCounts(100) - PressureCounts(0))).ToString("0.0#####", Inv)
        EE(38) = (-PressureCounts(0) / (PressureCounts(100) - PressureCounts(0))).ToString("0.######", Inv)
        EE(48) = "1"
        EE(100) = Gases(0)
        EE(101) = "100"
        EE(102) = "70"
        EE(103) = "14.7"
        EE(104) = Fmt(Densities(0))
        EE(105) = Gases(0)
        EE(106) = "Bench"
        EE(107) = tag
        EE(108) = Date.Today.AddDays(-30).ToString("dd/MM/yyyy", Inv)
        EE(109) = Date.Today.AddDays(335).ToString("dd/MM/yyyy", Inv)
        Linearize()
        For Each s As String In {"t=S,0,0", "t,2=D,0,0,0,0,0,0,N", "a=S,10,90", "ta=D,0,50", "pa=D,0,100",
                                 "p=D,1,100,0", "c,p=5", "c,l=0", "ao,1=1,0,1", "ao,2=3,0,50", "r=1,2",
                                 "sc,m=N", "sc,d=100", "sc,f=8,50,2", "sc,l=E", "ft,m=E", "ft,t=10", "ft,s=2", "ft,d=E", "ft,n=5", "ft,a=A,2048",
                                 "ff=1,0", "fd=0.0012", "og,m=0", "og,g=1.2", "og,r=0.075", "og,c=16.04,28.01", "og,z=28.96", "og,w=28.96",
                                 "ng,m=0", "ng,d=0.717", "ng,g=0.6", "ng,f=95,5", "ng,r=0,0", "l,m=S", "l,t=30", "l,c=8", "l,b=5",
                                 "sl,m=1FF", "sl,l=E"}
            Fields(s.Split("="c)(0)) = s.Split("="c)(1).Split(","c)
        Next
        MaintStart = Born
        CalStart = Born
        ZeroValue = 2000
        Last = Born
    End Sub

    Friend ReadOnly Property Address As String
        Get
            Return EE(7)
        End Get
    End Property

    ''' <summary>The value of a two-digit hex address, or -1 when it is none.</summary>
    Friend Shared Function Number(ByVal hexAddress As String) As Integer
        Dim value As Integer
        If Integer.TryParse(hexAddress, NumberStyles.HexNumber, Inv, value) Then Return value
        Return -1
    End Function

    ''' <summary>The bench: "t" applies a temperature (deg C), "p" a pressure (PSIA).</summary>
    Friend Sub Apply(ByVal what As String, ByVal value As Double)
        Update()
        If what = "t" Then Temperature = value
        If what = "p" Then Pressure = value
    End Sub

    ''' <summary>Answers one command (the text after "!address,"), with the reply's payload.</summary>
    Friend Function Answer(ByVal command As String) As String
        Update()
        Dim a() As String = command.Split(","c)
        Dim c As String = a(0)
        Dim n As Integer = a.Length - 1
        Dim s As String = If(n > 0, a(1), "")
        Try
            Select Case c
                Case "f"
                    Return Fmt(InUnit(Shown()))
                Case "s"
                    If n > 0 Then SetPoint = Math.Max(0, Math.Min(1, FromUnit(Val(s))))
                    Return "S:" & Fmt(InUnit(SetPoint))
                Case "u"
                    If n = 4 AndAlso s = "UD" Then
                        Dim seconds As Integer = {1, 60, 3600}("SMH".IndexOf(a(3).ToUpper()))
                        EE(22) = a(2)
                        EE(23) = CStr(seconds)
                        EE(24) = a(4).ToUpper()
                        EE(26) = "UD"
                    ElseIf n = 1 AndAlso Units.Contains(s) Then
                        EE(26) = s
                    ElseIf n > 1 OrElse (n = 1 AndAlso Not {"s", "v", "m", "t", "p"}.Contains(s)) Then
                        Return "Error#1"
                    End If
                    If s = "s" OrElse EE(26) <> "UD" Then Return "U" & EE(26)
                    Return "UUD," & EE(22) & "," & If(EE(23) = "1", "S", If(EE(23) = "3600", "H", "M")) & "," & EE(24)
                Case "g"
                    If n > 0 AndAlso s <> "s" Then
                        GasIndex = Index(s, Gases)
                        EE(100) = Gases(GasIndex)
                        EE(104) = Fmt(Densities(GasIndex))
                    End If
                    Return "GS" & GasIndex & " " & EE(100)
                Case "k"
                    Select Case s.ToUpper()
                        Case "D"
                            EE(21) = "D"
                        Case "U"
                            EE(21) = "U"
                            If n > 1 Then KUser = a(2)
                        Case "I"
                            If n > 1 Then EE(20) = CStr(Index(a(2), KFactors))
                            EE(21) = "I"
                            Return "KI," & EE(20) & "," & KFactors(Index(EE(20), KFactors))
                        Case "S"
                            If EE(21) = "I" Then Return "KI,[" & EE(20) & "]" & KFactors(Index(EE(20), KFactors))
                        Case Else
                            Return "Error#1"
                    End Select
                    Return If(EE(21) = "U", "KU," & KUser, "KD")
                Case "t"
                    Dim key As String = If(s = "2", "t,2", "t")
                    Dim f() As String = Fields(key)
                    Dim x() As String = a.Skip(If(s = "2", 3, 2)).ToArray()
                    Dim sc As String = If(s = "2", If(n > 1, a(2), ""), s)
                    Select Case sc
                        Case "r"
                            Return Fmt(If(key = "t", Total1 * VolumeFactor(), Total2Shown()))
                        Case "z"
                            If key = "t" Then Total1 = 0 Else Total2 = 0
                            Return "TZ"
                        Case "E", "D"
                            If key = "t" Then f(0) = If(sc = "E", "R", "S") : Return "T" & sc
                            f(0) = sc
                        Case "f"
                            f(1) = x(0)
                            Return "TF" & x(0)
                        Case "l"
                            f(2) = x(0)
                            Return "TL" & x(0)
                        Case "c"
                            f(1) = x(0)
                            f(2) = x(1)
                        Case "m", "p", "i", "a"
                            f(" mpia".IndexOf(sc) + 2) = x(0)
                        Case "s"
                        Case Else
                            Return "Error#1"
                    End Select
                    Return "TS:" & String.Join(",", f)
                Case "a", "ta", "pa"
                    If c <> "a" AndAlso Not TP Then Return "Error#3"
                    Dim f() As String = Fields(c)
                    Select Case s
                        Case "s"
                            Return c.ToUpper() & "S:" & String.Join(",", f)
                        Case "r"
                            Return AlarmStatus(c)
                        Case "E", "D"
                            f(0) = If(s = "E", "R", If(c = "a", "S", "D"))
                            Return c.ToUpper() & s
                        Case "h", "l"
                            f(If(s = "h", 2, 1)) = a(2)
                            Return c.ToUpper() & s.ToUpper() & a(2)
                    End Select
                    Return "Error#1"
                Case "tr"
                    Return If(TP, Fmt(Temperature), "Error#3")
                Case "pr"
                    Return If(TP, Fmt(Pressure), "Error#3")
                Case "fc"
                    If Not TP Then Return "Error#3"
                    If n > 1 AndAlso (a(2) = "STD" OrElse a(2) = "ACT") Then Conditions = a(2)
                    Return "FC " & Conditions
                Case "e"
                    If s = "c" Then Latched = 0
                    Return "E:" & Hex(Latched)
                Case "d"
                    If n > 0 Then
                        ' Any argument but E or D is the fluid density (g/l) the calibration page sends.
                        If s.ToUpper() = "E" OrElse s.ToUpper() = "D" Then LcdDiag = s.ToUpper() Else EE(104) = s
                        Return "D:" & s
                    End If
                    Return "D:" & Hex(Active) & ",L:" & If((Active And &HDF) <> 0, "R", If(Active <> 0, "Y", "G")) & "," & LcdDiag
                Case "mi"
                    Return "DI:" & EE(101) & ",F,N,O," & Fields("c,l")(0) & "," & Fields("c,p")(0)
                Case "mr"
                    If CInt(s) = 1000 Then Return "BD:" & If(EE(1000) = "1", "Y", "N")
                    Return EE(CInt(s))
                Case "mw"
                    Dim v As String = String.Join(",", a.Skip(2))
                    If Not EE.ContainsKey(CInt(s)) OrElse v = "" OrElse (CInt(s) = 7 AndAlso Number(v) < 1) Then Return "Error#1"
                    EE(CInt(s)) = If(CInt(s) = 7, Number(v).ToString("X2"), v)
                    Return "MW," & s & "," & v
                Case "read"
                    Dim counts() As Double = {0, TemperatureCounts(Temperature), Dac(1), ZeroNow(), 0, Dac(0), Dac(2), Sensor(Flow),
                                              Sensor(Flow) * (1 + (Temperature - 21.1) / 500), Dac(3), PressureCounts(Pressure), 4095 * Flow,
                                              TemperatureCounts(30 + 5 * Flow)}
                    Select Case CInt(s)
                        Case 1, 10
                            If Not TP Then Return "Error#3"
                        Case 4
                            Return DacUpdate
                        Case 13
                            Return Date.Now.ToString("dd/MM/yy HH:mm:ss", Inv)
                        Case 14
                            Return If(TP, "Y", "N")
                    End Select
                    Return CStr(CInt(Math.Max(0, Math.Min(4095, counts(CInt(s))))))
                Case "write"
                    Select Case CInt(s)
                        Case 0 To 3
                            Dac(CInt(s)) = Math.Max(0, Math.Min(4095, Val(a(2))))
                        Case 4
                            DacUpdate = a(2).ToUpper()
                        Case 5 To 7
                            Dac(CInt(s) - 4) = Math.Min(4095, 819 + 3276 * Val(a(2)))
                        Case 10
                            Linearize()
                        Case Else
                            Return "Error#1"
                    End Select
                    Return "OK"
                Case "z"
                    Select Case s
                        Case "n"
                            ZeroFrom = ZeroValue
                            ZeroStart = Last
                            ZeroEnd = Last + 5
                            Return "ZN"
                        Case "w"
                            If ZeroEnd > 0 Then ZeroValue = ZeroNow()
                            ZeroEnd = 0
                            Return "ZW"
                        Case "s"
                            Return If(ZeroEnd > 0, "ZNI," & ZeroNow(), "Error#6")
                        Case "v"
                            If n > 1 Then ZeroValue = CInt(Math.Max(0, Math.Min(4095, Val(a(2)))))
                            Return "ZV," & ZeroValue
                    End Select
                    Return "Error#1"
                Case "c"
                    Select Case s
                        Case "r"
                            Return ((Last - MaintStart) / 3600).ToString("0.0", Inv)
                        Case "c"
                            MaintStart = Last
                            Return "CC"
                        Case "t"
                            If n > 1 Then CalStart = Last
                            Return "CT:" & ((Last - CalStart) / 3600).ToString("0.0", Inv)
                        Case "f"
                            If n > 1 Then EE(101) = a(2)
                            Return "CF:" & EE(101)
                    End Select
                Case "sl"
                    Select Case s
                        Case "s"
                            Return "SLS:" & LogIndex & "," & Rollover
                        Case "r"
                            Return If(CInt(a(2)) < Log.Count, Log(CInt(a(2))), "EMPTY")
                        Case "c"
                            Log.Clear()
                            LogIndex = 0
                            Rollover = 0
                            Return "SLC"
                    End Select
                Case "l"
                    If s = "s" Then
                        If n > 1 Then EE(28) = CStr(Convert.ToInt32(a(2), 16))
                        Return "LS:" & Hex(CInt(EE(28)))
                    End If
                Case "p"
                    Dim f() As String = Fields("p")
                    Select Case s
                        Case "q"
                            Return "PQ:" & Math.Floor(PulseQueue)
                        Case "E", "D"
                            f(0) = s
                        Case "u", "t", "f"
                            f(" utf".IndexOf(s)) = a(2)
                        Case "s"
                        Case Else
                            Return "Error#1"
                    End Select
                    Return "PS:" & String.Join(",", f)
            End Select
            ' The rest are plain settings: a query answers "<COMMAND><SUB>:<fields>", and a set
            ' stores the new fields and answers the same.
            Dim keyed As Boolean = Fields.ContainsKey(c & "," & s)
            If Not keyed AndAlso Not Fields.ContainsKey(c) Then Return "Error#1"
            Dim rest() As String = a.Skip(If(keyed, 2, 1)).ToArray()
            Dim head As String = If(c = "ao", "AO" & s & "S", If(keyed, c & s, c).ToUpper())
            If rest.Length > 0 AndAlso Not (rest.Length = 1 AndAlso rest(0) = "s") Then Fields(If(keyed, c & "," & s, c)) = rest
            Return head & ":" & String.Join(",", Fields(If(keyed, c & "," & s, c)))
        Catch ex As Exception
            Return "Error#1"
        End Try
    End Function

    ''' <summary>
    ''' Brings the process up to the present: the flow settles on the set point (time constant
    ''' 0.5 s), the totalizers and the pulse queue count it, and the event register and the events
    ''' log take up the events that began or ended.
    ''' </summary>
    Private Sub Update()
        Dim now As Double = Clock.Elapsed.TotalSeconds
        Dim dt As Double = now - Last
        Last = now
        Flow += (SetPoint - Flow) * (1 - Math.Exp(-dt / 0.5))
        Dim litres As Double = Shown() * Val(EE(101)) * dt / 60
        If Fields("t")(0) = "R" AndAlso Shown() * 100 >= Num("t", 1) Then Total1 += litres
        If Fields("t,2")(0) = "E" AndAlso Shown() * 100 >= Num("t,2", 1) Then Total2 += litres
        If Num("t,2", 6) = 1 AndAlso Num("t,2", 2) > 0 AndAlso Total2 * VolumeFactor() >= Num("t,2", 2) Then Total2 = 0
        If Fields("p")(0) = "E" AndAlso Num("p", 1) > 0 AndAlso Shown() * 100 >= Num("p", 3) Then PulseQueue += litres * VolumeFactor() / Num("p", 1)
        PulseQueue = Math.Max(0, PulseQueue - dt * 500 / Math.Max(1, Num("p", 2)))
        If ZeroEnd > 0 AndAlso now >= ZeroEnd Then
            ZeroValue = ZeroTarget()
            ZeroEnd = 0
        End If
        If DacUpdate = "N" Then
            Dac(1) = 819 + 3276 * Flow
            Dac(2) = 819 + 32.76 * Temperature
            Dac(3) = 819 + 32.76 * Pressure
        End If
        Dim events As Integer = 0
        If AlarmStatus("a") = "H" Then events = 1
        If AlarmStatus("a") = "L" Then events = 2
        If Num("t", 2) > 0 AndAlso Total1 * VolumeFactor() >= Num("t", 2) Then events += 4
        If TP AndAlso AlarmStatus("ta") = "H" Then events += 8
        If TP AndAlso AlarmStatus("ta") = "L" Then events += 16
        If now - Born < 5 Then events += 32
        If ZeroEnd > 0 Then events += 256
        For bit As Integer = 0 To 8
            If ((events Xor Active) And (1 << bit)) <> 0 AndAlso Fields("sl,l")(0) = "E" AndAlso (Number(Fields("sl,m")(0)) And (1 << bit)) <> 0 Then
                Dim record As String = Date.Now.ToString("dd/MM/yy HH:mm:ss", Inv) & " E:" & (events >> bit And 1) & ":" & bit
                If Log.Count < 512 Then Log.Add(record) Else Log(LogIndex) = record
                LogIndex = (LogIndex + 1) Mod 512
                If LogIndex = 0 Then Rollover += 1
            End If
        Next
        Active = events
        Latched = Latched Or events
    End Sub

    ''' <summary>N, L or H as the reading stands to the alarm's limits; D while it is disabled.</summary>
    Private Function AlarmStatus(ByVal alarm As String) As String
        Dim f() As String = Fields(alarm)
        Dim reading As Double = If(alarm = "a", InUnit(Shown()), If(alarm = "ta", Temperature, Pressure))
        If f(0) <> "R" Then Return "D"
        If reading > Val(f(2)) Then Return "H"
        If reading < Val(f(1)) Then Return "L"
        Return "N"
    End Function

    ''' <summary>The flow as read (fraction of full scale), zero below the low flow cut-off.</summary>
    Private Function Shown() As Double
        Return If(Flow * 100 < Num("c,l", 0), 0, Flow)
    End Function

    ''' <summary>
    ''' The current unit's value of one L/min, and in minutes the time base its totals count in.
    ''' </summary>
    Private Function Factor(ByRef minutes As Double) As Double
        Dim density As Double = Val(EE(104))
        minutes = 1
        Select Case EE(26)
            Case "%"
                minutes = 1 / 60
                Return 100 / Val(EE(101))
            Case "L/h", "mL/h", "CFH", "LBPH"
                minutes = 60
        End Select
        Select Case EE(26)
            Case "mL/min", "mL/h"
                Return 1000 * minutes
            Case "CFH", "CFM"
                Return minutes / 28.316847
            Case "LBPH", "LBPM"
                Return minutes * density / 453.59237
            Case "UD"
                minutes = Val(EE(23)) / 60
                Return Val(EE(22)) * minutes * If(EE(24) = "Y", density, 1)
        End Select
        Return minutes
    End Function

    Private Function InUnit(ByVal fraction As Double) As Double
        Return fraction * Val(EE(101)) * Factor(0)
    End Function

    Private Function FromUnit(ByVal value As Double) As Double
        Return If(InUnit(1) > 0, value / InUnit(1), 0)
    End Function

    ''' <summary>The total's units (the flow unit times its time base) in one litre.</summary>
    Private Function VolumeFactor() As Double
        Dim minutes As Double
        Dim perLitre As Double = Factor(minutes)
        Return perLitre / minutes
    End Function

    Private Function Total2Shown() As Double
        If Num("t,2", 3) = 1 Then Return Num("t,2", 2) - Total2 * VolumeFactor()
        Return Total2 * VolumeFactor()
    End Function

    Private Function Num(ByVal key As String, ByVal field As Integer) As Double
        Return Val(Fields(key)(field))
    End Function

    ''' <summary>The number in text as an index of table; out of its range it throws (Error#1).</summary>
    Private Shared Function Index(ByVal text As String, ByVal table() As String) As Integer
        If CInt(text) < 0 OrElse CInt(text) >= table.Length Then Throw New ArgumentOutOfRangeException(NameOf(text))
        Return CInt(text)
    End Function

    Private Shared Function Fmt(ByVal value As Double) As String
        Return Math.Round(value, 3).ToString("0.###", Inv)
    End Function

    Private Shared Function TemperatureCounts(ByVal degrees As Double) As Double
        Return 400 + 21 * degrees
    End Function

    Private Shared Function PressureCounts(ByVal psia As Double) As Double
        Return 200 + 35 * psia
    End Function

    ''' <summary>The flow sensor's compensated counts for a flow (fraction of full scale).</summary>
    Private Shared Function Sensor(ByVal fraction As Double) As Double
        Return 120 + 3730 * Math.Sqrt(Math.Max(0, fraction))
    End Function

    ''' <summary>The sensor's zero, which a zero-now run finds; it moves with the temperature.</summary>
    Private Function ZeroTarget() As Integer
        Return CInt(2048 + 8 * (Temperature - 21.1))
    End Function

    Private Function ZeroNow() As Integer
        If ZeroEnd = 0 Then Return ZeroValue
        Return CInt(ZeroFrom + (ZeroTarget() - ZeroFrom) * Math.Min(1, (Last - ZeroStart) / (ZeroEnd - ZeroStart)))
    End Function

    ''' <summary>Sets the linearizer table to the sensor's own curve: point k at k * 10 %FS.</summary>
    Private Sub Linearize()
        For k As Integer = 0 To 10
            EE(134 - 2 * k) = Fmt(k / 10)
            EE(133 - 2 * k) = CStr(CInt(Sensor(k / 10)))
        Next
    End Sub

End Class
