Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' The dialogs' jobs, each through the dialog's own handlers and the replies the parsers take.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Hands back the project's My.Forms collection, whose properties give each form's default
    ''' instance; the tests depend on the menus showing these same instances, since WhileModal waits
    ''' for the instance it is given to become visible.
    ''' </summary>
    Private Shared Function Forms() As Global.TalvaTo.My.MyProject.MyForms
        Return Global.TalvaTo.My.MyProject.Forms
    End Function

    ''' <summary>Runs the message loop until done() holds; fails after ten seconds.</summary>
    Private Shared Sub Pump(ByVal done As Func(Of Boolean), ByVal what As String)
        ' The deadline is fixed once, before the first check, so the ten seconds cover the whole
        ' wait rather than each pass.
        Dim limit As DateTime = DateTime.Now.AddSeconds(10)
        Do Until done()
            Assert.True(DateTime.Now < limit, "timed out waiting for " & what)
            ' DoEvents runs the queued window messages on this thread, which lets the dialogs'
            ' timers and handlers run while the test waits; the 10 ms sleep keeps the loop from
            ' spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Waits until the command heads the transmit queue, then answers it.</summary>
    Private Shared Sub AnswerWhenQueued(ByVal command As String, ByVal payload As String)
        ' Count is checked first so that AndAlso never indexes an empty queue; the failure text
        ' lists the whole queue, so a timeout shows what the dialog queued instead.
        Pump(Function() Line.Queued().Count > 0 AndAlso Line.Queued()(0) = command, command & " (queued: " & String.Join(" ", Line.Queued()) & ")")
        Line.Answer(command, payload)
    End Sub

    ''' <summary>Types one key into a box, as the keyboard does.</summary>
    Private Shared Sub PressKey(ByVal box As Control, ByVal key As Char)
        ' OnKeyPress is protected, so reflection calls it on the box directly; this raises the
        ' box's KeyPress handlers without a real keystroke or focus, and ChrW(13) plays the Enter
        ' key.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(key)})
    End Sub

    ''' <summary>
    ''' Opens a modal dialog with opener and runs body inside its modal loop; a failure in body
    ''' hides the dialog and is thrown here.
    ''' </summary>
    Private Shared Sub WhileModal(ByVal dialog As Form, ByVal opener As Action, ByVal body As Action)
        ' The exception is captured with ExceptionDispatchInfo so that rethrowing it after the
        ' modal loop keeps the assertion's own stack trace.
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        ' A Windows Forms timer (it has Tick), so its ticks run on the test thread inside the
        ' modal loop that opener enters.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Ticks that come before the dialog is shown are let pass, so body
                               ' never runs ahead of the dialog.
                               If Not dialog.Visible Then Exit Sub
                               ' The timer is stopped before body because body pumps messages
                               ' itself through Pump, and a running timer would tick again and
                               ' start body a second time.
                               t.Stop()
                               Try
                                   body()
                               Catch ex As Exception
                                   failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                   ' Hiding a modal dialog ends its modal loop, so opener returns
                                   ' and the failure is thrown below instead of the test hanging.
                                   dialog.Hide()
                               End Try
                           End Sub
        t.Start()
        ' When opener shows the dialog modally, this call returns only once the dialog closes or
        ' hides, so a body that passes has to leave the dialog closed itself.
        opener()
        t.Dispose()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Opens the dialog from the main window's menu and runs body while it is up.</summary>
    Private Shared Sub FromMenu(ByVal item As ToolStripMenuItem, ByVal dialog As Form, ByVal body As Action)
        ' PerformClick runs the menu item's Click handler; the dialog passed must be the instance
        ' that handler shows, or the timer never sees it visible.
        WhileModal(dialog, Sub() item.PerformClick(), body)
    End Sub

    ''' <summary>
    ''' Prints to the file; without any printer installed (CI installs the CUPS-PDF printer) shows
    ''' it got as far as the printer.
    ''' </summary>
    Private Shared Sub Print(ByVal button As Button, ByVal file As String)
        ' The old file is removed first so that the check below proves this click produced it.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            Assert.Throws(Of InvalidPrinterException)(Sub() button.PerformClick())
        Else
            button.PerformClick()
            Assert.True(IO.File.Exists(file), file & " not printed")
        End If
    End Sub

    ''' <summary>How many colours the printed page shows, rendered by Ghostscript (CUPS-PDF's own).</summary>
    Private Shared Function PrintedColours(ByVal file As String) As Integer
        Dim png As String = file & ".png"
        ' Ghostscript renders the file at 50 dpi into a 24-bit PNG, and WaitForExit makes sure the
        ' image is complete before it is opened.
        Process.Start("gs", "-q -dSAFER -dBATCH -dNOPAUSE -sDEVICE=png16m -r50 -sOutputFile=" & png & " " & file).WaitForExit()
        Dim colours As New HashSet(Of Integer)
        ' The bitmap is disposed before the PNG is deleted, because a Bitmap made from a file
        ' keeps that file open while it lives.
        Using page As New Bitmap(png)
            For x As Integer = 0 To page.Width - 1
                For y As Integer = 0 To page.Height - 1
                    ' Each pixel's ARGB value goes into the set, so the result counts distinct
                    ' colours, not pixels.
                    colours.Add(page.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
        IO.File.Delete(png)
        Return colours.Count
    End Function

    <Fact>
    Public Sub ZeroAdjust_ReadsWritesAndRunsZeroNow()
        Line.Reset()
        Dim f As EL_FromEE = Forms().EL_FromEE
        ' The Zero Adjust menu item opens the EL_FromEE dialog, which asks for the zero value with
        ' z,v as it opens; the reply 2000 becomes the up-down's value.
        FromMenu(Line.MainForm().ZeroAdjustToolStripMenuItem, f,
                 Sub()
                     Line.Answer("z,v", "ZV,2000")
                     Assert.Equal(2000D, f.NumericUpDown1.Value)
                     f.NumericUpDown1.Value = 2100
                     ' Button4 writes the new value and then sends z,w, and the two are answered
                     ' here in that order.
                     f.Button4.PerformClick()
                     Line.Answer("z,v,2100", "ZV,2100")
                     Line.Answer("z,w", "ZW")

                     ' Button5 starts a zero-now run, which keeps the group box and buttons 2 and
                     ' 5 disabled until the run ends.
                     f.Button5.PerformClick()
                     Assert.False(f.GroupBox1.Enabled Or f.Button2.Enabled Or f.Button5.Enabled)
                     Line.Answer("z,n", "ZN")
                     ' z,s is polled from the dialog's timer, so the test waits for it; 1024
                     ' counts show on the bar and as 25.01 %, which is 1024 / 4095 = 25.006 % to
                     ' two places.
                     AnswerWhenQueued("z,s", "ZNI,1024")
                     Assert.Equal("1024", f.lblDacZeroCounts.Text)
                     Assert.Equal(1024, f.ProgressBar1.Value)
                     Assert.Equal("25.01 %", f.Label3.Text)
                     ' An Error#6 reply to z,s ends the run: the flag and the timer go off and the
                     ' controls come back.
                     AnswerWhenQueued("z,s", "Error#6")
                     Assert.False(f.DoZeroNow_Active Or f.Timer1.Enabled)
                     Assert.True(f.GroupBox1.Enabled And f.Button2.Enabled And f.Button5.Enabled)
                     ' Button2 closes the dialog, which ends the modal loop that WhileModal waits
                     ' on.
                     f.Button2.PerformClick()
                 End Sub)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EventsLog_ReadFromMeterSavedThenOpenedAndPrinted()
        Line.Reset()
        ' A fixed temp file, deleted first, so the lines read back at the end can only come from
        ' this run's save.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "talvato_events.dal")
        If IO.File.Exists(path) Then IO.File.Delete(path)
        Dim f As EL_FromEE = Forms().EL_FromEE
        Dim g As EL_FromFile = Forms().EL_FromFile
        ' The expected first line holds the record index, date, time, event code and that code's
        ' description, joined by tabs; the code is the number after the last colon of the meter's
        ' record, 3 in "E:1:3".
        Dim first As String = "0" & vbTab & "01/02/25" & vbTab & "10:00:00" & vbTab & "3" & vbTab & ComPorts.EventCodeDesc(3)
        ' The same menu item opens EL_FromEE, which asks z,v first; Button1 then reads the events
        ' log.
        FromMenu(Line.MainForm().ZeroAdjustToolStripMenuItem, f,
                 Sub()
                     Line.Answer("z,v", "ZV,0")
                     f.Button1.PerformClick()
                     ' SLS:2,0 reports two records, so the dialog asks for records 0 and 1 with
                     ' sl,r, one at a time, and each is awaited.
                     Line.Answer("sl,s", "SLS:2,0")
                     AnswerWhenQueued("sl,r,0", "01/02/25 10:00:00 E:1:3")
                     AnswerWhenQueued("sl,r,1", "01/02/25 11:30:00 E:1:7")
                     ' Button6, the save, is enabled once the log is in; by then the text box
                     ' lists record 0, then a line for record 1.
                     Pump(Function() f.Button6.Enabled, "the log")
                     Assert.StartsWith(first & vbNewLine & "1" & vbTab, f.TextBox1.Text)
                     ' MessageBoxes collects the texts of the message boxes shown in its scope,
                     ' and FileDialogs takes the save to path.
                     Using boxes As New MessageBoxes(), dialogs As New FileDialogs(path)
                         f.Button6.PerformClick()
                         Assert.Contains("Alarm Events Log has been Saved." & vbCrLf & "Click [OK] to continue.", boxes.Texts)
                     End Using
                     f.Button2.PerformClick()
                 End Sub)
        ' Read after the dialog has closed, so the save is already complete on disk; record 1's
        ' code 7 comes from "E:1:7".
        Assert.Equal({first, "1" & vbTab & "01/02/25" & vbTab & "11:30:00" & vbTab & "7" & vbTab & ComPorts.EventCodeDesc(7)}, IO.File.ReadAllLines(path))

        ' The record array is cleared so that the checks below can pass only if opening the file
        ' through EL_FromFile fills it again, since the loaded records land in f's array.
        Array.Clear(f.allELRecords, 0, f.allELRecords.Length)
        FromMenu(Line.MainForm().EventsLogFromFileToolStripMenuItem, g,
                 Sub()
                     Using dialogs As New FileDialogs(path)
                         ' Button3 opens the saved file, and Label3 then shows the record count,
                         ' 2.
                         g.Button3.PerformClick()
                     End Using
                     Assert.Equal("2", g.Label3.Text)
                     Assert.Equal("1", f.allELRecords(1).EventIndex)
                     ' Printing goes to a PostScript file in the temp folder, which Print then
                     ' checks for.
                     g.PrintDocument1.PrinterSettings.PrintToFile = True
                     g.PrintDocument1.PrinterSettings.PrintFileName = IO.Path.Combine(IO.Path.GetTempPath(), "talvato_events.ps")
                     Print(g.Button4, g.PrintDocument1.PrinterSettings.PrintFileName)
                     g.Button2.PerformClick()
                 End Sub)
        f.Dispose()
        g.Dispose()
    End Sub

    <Fact>
    Public Sub AnalogOutputCalibration_FromTheMenu()
        Line.Reset()
        Line.Port().PortOpen = True
        Dim d As AnalogOutCalDialog = Forms().AnalogOutCalDialog
        ' This scope answers the message boxes shown in it with OK, so the save confirmation does
        ' not stop the dialog.
        Using boxes As New MessageBoxes(DialogResult.OK)
            FromMenu(Line.MainForm().AnalogOutCalibrationToolStripMenuItem1, d,
                     Sub()
                         Assert.Same(d.TabPage2, d.TabControl1.SelectedTab)
                         Assert.False(d.TabControl1.TabPages(1).Enabled)
                         ' On opening, the dialog writes 1 to address 1000, sets the DAC update to
                         ' D, then drives DAC 1 to 0 counts for the low point.
                         Line.Answer("mw,1000,1", "MW,1000,1")
                         Line.Answer("write,4,D", "OK")
                         AnswerWhenQueued("write,1,0", "OK")
                         ' Each change of the up-down writes its value to DAC 1 at once, so 812
                         ' goes out as write,1,812.
                         d.NumericUpDown1.Value = 812
                         AnswerWhenQueued("write,1,812", "OK")
                         Assert.False(d.Button2.Enabled)
                         ' RadioButton2 selects the high point, which starts DAC 1 at the top of
                         ' its range, 4095 counts, before it is trimmed to 4010.
                         d.RadioButton2.Checked = True
                         AnswerWhenQueued("write,1,4095", "OK")
                         d.NumericUpDown1.Value = 4010
                         AnswerWhenQueued("write,1,4010", "OK")
                         ' Button2 saves the last value written at each end: 812 to address 39 and
                         ' 4010 to address 40.
                         d.Button2.PerformClick()
                         Line.Answer("mw,39,812", "MW,39,812")
                         Line.Answer("mw,40,4010", "MW,40,4010")
                         d.Button1.PerformClick()
                     End Sub)
            Assert.Contains("Flow Analog Output Calibration Parameters have been saved." & vbCrLf & "Click [OK] to continue.", boxes.Texts)
        End Using
        ' Closing queues write,4,N, unanswered here, which turns back the write,4,D sent on
        ' opening, and it clears the main form's calibration flag.
        Assert.Equal({"write,4,N"}, Line.Queued())
        Assert.False(Line.MainForm().AnalogCalActive)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub SetSpan_FromTheMenuInitialisesTheCurrentGasTable()
        Line.Reset()
        Line.Port().PortOpen = True
        Dim d As SetSpanForm = Forms().SetSpanForm
        Using boxes As New MessageBoxes(DialogResult.OK)
            FromMenu(Line.MainForm().SetSpanToolStripMenuItem, d,
                     Sub()
                         ' GS2 gives gas index 2; the label shows it one higher and with two
                         ' digits, GT:03, and Button1 later sends the same index 2 back as
                         ' write,10,2.
                         Line.Answer("g,s", "GS2 Air")
                         Line.Answer("mw,1000,1", "MW,1000,1")
                         ' The flow is polled by the dialog's timer, so the test waits for f and
                         ' then for both labels to show the readings.
                         AnswerWhenQueued("f", "98.5")
                         Pump(Function() d.lblGasTable.Text <> "" And d.lblFlowRate.Text.StartsWith("98.5"), "the readings")
                         Assert.Equal("GT:03 Air", d.lblGasTable.Text)
                         d.Button1.PerformClick()
                         Assert.Equal("write,10,2", Line.Queued().Last())
                         d.Button2.PerformClick()
                     End Sub)
        End Using
        Assert.False(d.Timer1.Enabled Or Line.MainForm().SetSpanActive)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub GasMixture_SetsEachMeterInTurn()
        Line.Reset()
        ' Bus device 1 is given address 02, the address the second component is sent to.
        ComPorts.allGiDevices(1).RS485Address = "02"
        Line.MainForm().MixtureActive = True
        Dim m As Mixture = Forms().Mixture
        ' Mixture is shown with ShowDialog directly rather than from a menu, with the main form's
        ' MixtureActive already set.
        WhileModal(m, Sub() m.ShowDialog(),
                   Sub()
                       ' Rows 0 and 2 carry the components, device 1 at 60 % and device 2 at 40 %
                       ' of a total flow of 10, so their set points are 10 × 0.6 = 6.0 and 10 ×
                       ' 0.4 = 4.0.
                       m.numDevNum(0).Value = 1 : m.numShare(0).Value = 60
                       m.numDevNum(2).Value = 2 : m.numShare(2).Value = 40
                       m.txtTotalFlow.Text = "10"
                       m.Button1.PerformClick()
                       ' Before each set point goes out, the current address is switched to that
                       ' meter's: 01 for the first and 02 for the second, and it returns to 01
                       ' once the mixture ends.
                       Pump(Function() Line.Queued().Count > 0, "the first set point")
                       Assert.Equal("01", Line.MainForm().strCurrentAddress)
                       Line.Answer("s,6.0", "S:6.0")
                       Pump(Function() Line.Queued().Count > 0, "the second set point")
                       Assert.Equal("02", Line.MainForm().strCurrentAddress)
                       Line.Answer("s,4.0", "S:4.0")
                       ' Button1 comes back enabled when the mixture has finished.
                       Pump(Function() m.Button1.Enabled, "the end of the mixture")
                       Assert.Equal("01", Line.MainForm().strCurrentAddress)
                       m.Button2.PerformClick()
                   End Sub)
        ' The answered set points are kept per device, in the order the components were set.
        Assert.Equal("6.0", ComPorts.allPiDevices(0).SetPoint)
        Assert.Equal("4.0", ComPorts.allPiDevices(1).SetPoint)
        Assert.False(Line.MainForm().MixtureActive Or m.MixtureConfLoaded)
        m.Dispose()
    End Sub

    <Fact>
    Public Sub Diagnostic_PollsReadingsAndWritesTheDACs()
        Line.Reset()
        Dim d As Diagnostic = Forms().Diagnostic
        FromMenu(Line.MainForm().DiagnosticToolStripMenuItem, d,
                 Sub()
                     Assert.True(d.FormCompLoaded)
                     ' Setting Checked does not raise Click, so the click handler is called
                     ' directly to start reading channel 1; the read,1 reply 2048 becomes that
                     ' channel's label.
                     d.chkMask(1).Checked = True
                     d.CheckBox_Click(d.chkMask(1), EventArgs.Empty)
                     AnswerWhenQueued("read,1", "2048")
                     Assert.Equal("2048", d.lblDescr(1).Text)
                     d.Button2.PerformClick()

                     ' CheckBox3 enables direct DAC writes: the group box opens and write,4,D is
                     ' sent.
                     d.CheckBox3.Checked = True
                     Assert.True(d.GroupBox2.Enabled)
                     Line.Answer("write,4,D", "OK")
                     d.txtDAC2Reg.Text = "1000"
                     ' Enter in a DAC box sends its value, so 1000 counts go to DAC 1 as
                     ' write,1,1000.
                     PressKey(d.txtDAC2Reg, ChrW(13))
                     Line.Answer("write,1,1000", "OK")
                     d.txtDAC1Reg.Text = "50"
                     ' This box takes a percentage and sends it as a fraction, so 50 becomes
                     ' write,5,0.5.
                     PressKey(d.txtDAC1Reg, ChrW(13))
                     Line.Answer("write,5,0.5", "OK")
                     d.Button1.PerformClick()
                 End Sub)
        ' Nothing sent on closing is answered, so both commands remain queued.
        Assert.Equal({"write,4,n", "write,4,N"}, Line.Queued())
        d.Dispose()
    End Sub

    <Fact>
    Public Sub LinearizerTable_CalibratedAndPrinted()
        Line.Reset()
        ' With % as the unit, the table's flow points show as percent of full scale.
        ComPorts.allGiDevices(0).VolFlowUnits = "%"
        Dim d As LTCalibration = Forms().LTCalibration
        FromMenu(Line.MainForm().LTCalibrationToolStripMenuItem, d,
                 Sub()
                     ' Addresses 134 down to 114 hold the points' flow fractions; point k answers
                     ' k / 10, so point 5, at address 124, reads 0.5.
                     For k As Integer = 0 To 10
                         Line.Answer("mr," & CStr(134 - 2 * k), Format(k / 10, "0.0"))
                     Next
                     ' Addresses 133 down to 113 hold the points' counts, answered as 120 + 300 k;
                     ' they are asked one at a time, so each is awaited.
                     For k As Integer = 0 To 10
                         AnswerWhenQueued("mr," & CStr(133 - 2 * k), CStr(120 + 300 * k))
                     Next
                     ' Point 5 shows 0.5 of full scale as 50.0 %, and 120 + 300 × 5 = 1620 counts.
                     Assert.Equal("50.0", d.txtPFS(5).Text)
                     Assert.Equal("1620", d.txtFreqVal(5).Text)
                     AnswerWhenQueued("f", "50.5")
                     Line.Answer("read,7", "1600")
                     ' cmdStartStop starts the live readings, and the read,7 reply is shown as the
                     ' sensor counts, 1600.
                     d.cmdStartStop.PerformClick()
                     Assert.Equal("1600", d.lblSensorCounts.Text)

                     ' Choosing point 5 unlocks only that point's two boxes.
                     d.rdButton(5).PerformClick()
                     Assert.True(d.txtPFS(5).Enabled And d.txtFreqVal(5).Enabled And Not d.txtFreqVal(4).Enabled)
                     d.txtFreqVal(5).Text = "1650"
                     ' Enter writes the box at once: point 5's counts go to address 123, and 51 %
                     ' goes to address 124 as the fraction 0.51.
                     PressKey(d.txtFreqVal(5), ChrW(13))
                     d.txtPFS(5).Text = "51"
                     PressKey(d.txtPFS(5), ChrW(13))
                     Using boxes As New MessageBoxes()
                         ' 150 % is outside 0 to 100, so it only raises a message, and the queue
                         ' holds just the two writes.
                         d.txtPFS(5).Text = "150"
                         PressKey(d.txtPFS(5), ChrW(13))
                         Assert.StartsWith("PFS Value is out of the range [0-100.0] %F.S.: 150", boxes.Texts.Last())
                     End Using
                     Assert.Equal({"mw,123,1650", "mw,124,0.51"}, Line.Queued())

                     ' PrintForm1 prints the dialog's own image, here to a PostScript file in the
                     ' temp folder.
                     d.PrintForm1.PrintAction = PrintAction.PrintToFile
                     d.PrintForm1.PrintFileName = IO.Path.Combine(IO.Path.GetTempPath(), "talvato_table.ps")
                     Print(d.Button2, d.PrintForm1.PrintFileName)
                     ' The dialog as it shows, not one flat colour.
                     If PrinterSettings.InstalledPrinters.Count > 0 Then Assert.True(PrintedColours(d.PrintForm1.PrintFileName) > 20)
                     Assert.StartsWith("Linearizer Table Device S/N:", d.GroupBox1.Text)
                     d.Button1.PerformClick()
                 End Sub)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub Configuration_ExportedToEprAndImportedBack()
        Line.Reset()
        ' A fixed temp file, removed first so that the export has to write it anew.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "talvato_config.epr")
        If IO.File.Exists(path) Then IO.File.Delete(path)
        Dim ex As CF_Export = Forms().CF_Export
        Dim im As CF_Import = Forms().CF_Import
        FromMenu(Line.MainForm().ExportConfigToolStripMenuItem, ex,
                 Sub()
                     ' A 10 ms interval speeds up the export's reading.
                     ex.Timer1.Interval = 10
                     ' Each queued command is sent and answered with V plus the command from its
                     ' fourth character on: mr,100 gets V100, so each address's value names that
                     ' address.
                     Pump(Function()
                              If Line.Queued().Count > 0 Then
                                  Dim command As String = Line.Send()
                                  Line.Receive("V" & Mid(command, 4))
                              End If
                              Return ex.EE_Loaded
                          End Function, "the export")
                     Using boxes As New MessageBoxes(), dialogs As New FileDialogs(path)
                         ex.Button1.PerformClick()
                     End Using
                 End Sub)
        Dim lines() As String = IO.File.ReadAllLines(path)
        ' The exported file holds 108 lines of address, tab and value, and line index 73 is
        ' address 100.
        Assert.Equal(108, lines.Length)
        Assert.Equal("100" & vbTab & "V100", lines(73))

        Dim sent As New List(Of String)
        Using boxes As New MessageBoxes()
            FromMenu(Line.MainForm().ImportConfigToolStripMenuItem, im,
                     Sub()
                         ' A file cut short: each missing line is an error, and nothing is uploaded.
                         Dim shortFile As String = path & ".short.epr"
                         IO.File.WriteAllLines(shortFile, lines.Take(50))
                         Using dialogs As New FileDialogs(shortFile)
                             im.Button3.PerformClick()
                         End Using
                         ' 108 lines expected minus 50 present gives 58.
                         Assert.Equal("Read Errors: 58", im.lblError.Text)
                         Assert.False(im.Button1.Enabled)
                         IO.File.Delete(shortFile)
                         ' Loading the full file clears the error label and enables the upload.
                         Using dialogs As New FileDialogs(path)
                             im.Button3.PerformClick()
                         End Using
                         Assert.False(im.lblError.Visible)
                         Assert.True(im.Button1.Enabled)
                         im.Button1.PerformClick()
                         im.Timer1.Interval = 10
                         ' Each write is sent and answered by echoing it from its third character
                         ' after MW, so mw,4,V4 gets MW,4,V4; the wait ends when the dialog hides
                         ' itself after the upload.
                         Pump(Function()
                                  If Line.Queued().Count > 0 Then
                                      sent.Add(Line.Send())
                                      Line.Receive("MW" & Mid(sent(sent.Count - 1), 3))
                                  End If
                                  Return Not im.Visible
                              End Function, "the import")
                     End Sub)
            Assert.StartsWith("Device Configuration Parameters Table has been Up Loaded", boxes.Texts(0))
        End Using
        ' 104 writes for 108 lines: four lines are not uploaded, the first write goes to address
        ' 4, and write 69 is address 100, the file's line index 73.
        Assert.Equal(104, sent.Count)
        Assert.Equal("mw,4,V4", sent(0))
        Assert.Equal("mw,100,V100", sent(69))
        ' The value uploaded to address 100 becomes the device's flowing fluid.
        Assert.Equal("V100", ComPorts.allGiDevices(0).FlowingFluid)
        ex.Dispose()
        im.Dispose()
    End Sub

    <Fact>
    Public Sub GasTableParameters_EditedAndSaved()
        Line.Reset()
        ComPorts.allGiDevices(0).GasTableNumber = "0"
        Dim d As EditConfig = Forms().EditConfig
        Using boxes As New MessageBoxes()
            FromMenu(Line.MainForm().EditConfigToolStripMenuItem, d,
                     Sub()
                         ' The dialog reads addresses 100 to 109 into its ten boxes, and the
                         ' answers P0 to P9 let each box be matched to its address.
                         For k As Integer = 0 To 9
                             Line.Answer("mr," & CStr(100 + k), "P" & CStr(k))
                         Next
                         Assert.Equal("P9", d.txtBoxes(9).Text)
                         d.txtBoxes(0).Text = "Argon"
                         ' Button2 uploads the ten boxes as mw writes, one per address in order,
                         ' each acknowledged by echoing it after MW; box 0 goes to address 100 as
                         ' Argon.
                         d.Button2.PerformClick()
                         d.Timer1.Interval = 10
                         For k As Integer = 0 To 9
                             Dim command As String = "mw," & CStr(100 + k) & "," & d.txtBoxes(k).Text
                             AnswerWhenQueued(command, "MW" & Mid(command, 3))
                         Next
                         ' The upload ends with the dialog hiding itself, which also ends the
                         ' modal loop.
                         Pump(Function() Not d.Visible, "the end of the upload")
                     End Sub)
            Assert.StartsWith("Gas Table Configuration Parameters have been Up Loaded", boxes.Texts(0))
        End Using
        ' As with the import, the value written to address 100 becomes the device's flowing fluid.
        Assert.Equal("Argon", ComPorts.allGiDevices(0).FlowingFluid)
        Assert.False(d.ReadyToReadEE)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub EEPROM_OneAddressReadAndWritten()
        Line.Reset()
        Dim d As EE_Access = Forms().EE_Access
        FromMenu(Line.MainForm().EEMemoryAccessToolStripMenuItem, d,
                 Sub()
                     d.numAddress.Value = 50
                     ' Reading address 50 sends mr,50, and the reply is shown as it comes.
                     d.btnRead.PerformClick()
                     Line.Answer("mr,50", "17")
                     Assert.Equal("17", d.lblMR_Reply.Text)
                     Using boxes As New MessageBoxes(DialogResult.OK)
                         ' Checking CheckBox1 brings up a message box, which the scope around it
                         ' answers with OK.
                         d.CheckBox1.Checked = True
                     End Using
                     d.numAddWrite.Value = 50
                     d.txtWriteVal.Text = "18"
                     d.btnWrite.PerformClick()
                     Line.Answer("mw,50,18", "MW,50,18")
                     Assert.Equal("MW,50,18", d.Label5.Text)
                     d.btnCancel.PerformClick()
                 End Sub)
        Assert.False(d.EE_Access_Active)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub RS485Address_FoundAndChanged()
        Line.Reset()
        Dim d As HW_RS485Find = Forms().HW_RS485Find
        Using boxes As New MessageBoxes(DialogResult.OK)
            FromMenu(Line.MainForm().HWRS485AddressToolStripMenuItem, d,
                     Sub()
                         ' The search probes the addresses in turn, starting at 01.
                         d.btnStartSearch.PerformClick()
                         Assert.Equal("01", Line.MainForm().strCurrentAddress)
                         ' The probe to 01 is taken off the queue and left unanswered, and marking
                         ' the port ready to transmit lets the search move on to 02.
                         Line.Send()
                         Line.Port().ReadyToTransmit = True
                         Pump(Function() Line.Queued().Count > 0, "the second probe")
                         Assert.Equal("02", Line.MainForm().strCurrentAddress)
                         ' 02 answers u,s with U%, which ends the search as found, after which the
                         ' current address is 01.
                         Line.Answer("u,s", "U%")
                         Pump(Function() d.lblNotify.Visible, "the search result")
                         Assert.Equal("Success: TORVEDOR H/W Address is FOUND!", d.lblNotify.Text)
                         Assert.Equal("01", Line.MainForm().strCurrentAddress)

                         ' The change goes out while the current address is 00 and gets no answer;
                         ' the check that follows probes the new address, shown with two digits as
                         ' 05.
                         d.txtNewAddress.Text = "5"
                         d.btnChangeAddress.PerformClick()
                         Assert.Equal("00", Line.MainForm().strCurrentAddress)
                         Line.Send()
                         Line.Port().ReadyToTransmit = True
                         AnswerWhenQueued("u,s", "U%")
                         Assert.Equal("05", Line.MainForm().strCurrentAddress)
                         Assert.Equal("Success: new address is 05", d.lblNotify1.Text)
                         d.btnCancel.PerformClick()
                     End Sub)
        End Using
        Assert.Equal("01", Line.MainForm().strCurrentAddress)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub TemperatureSensor_TwoPointCalibration()
        Line.Reset()
        ' A meter with T/P, as its synchronisation reports it; this enables the calibration menus.
        ComPorts.SendComandToTxQueue("fc,s")
        Line.Answer("fc,s", "FC STD")
        Dim d As TemperatureSensorCal = Forms().TemperatureSensorCal
        Using boxes As New MessageBoxes(DialogResult.OK)
            FromMenu(Line.MainForm().TempSensorCalibrationToolStripMenuItem, d,
                     Sub()
                         ' Start begins the two-point calibration: mw,1000,1 first, then read,1 at
                         ' each point.
                         d.btnStartCal1.PerformClick()
                         d.Timer1.Interval = 10
                         Line.Answer("mw,1000,1", "MW,1000,1")
                         Pump(Function() Line.Queued().Count > 0, "the first reading")
                         ' The Pump before the loop makes sure the queue is not empty when it is
                         ' indexed; the reply is 3000 counts while TempSensorCal is 1 and 1500
                         ' otherwise.
                         Do While Line.Queued()(0) = "read,1"
                             Line.Answer("read,1", If(ComPorts.TempSensorCal = 1, "3000", "1500"))
                             Pump(Function() Line.Queued().Count > 0, "the next reading")
                         Loop
                         d.Button1.PerformClick()
                     End Sub)
            Assert.Contains("Temperature Sensor Calibration Parameters have been saved." & vbCrLf & "Click [OK] to continue.", boxes.Texts)
        End Using
        ' The saved scale and offset take the two counts to 0 and 1: 1 / (3000 − 1500) = 0.000667
        ' and −1500 / (3000 − 1500) = −1.
        Assert.Equal({"mw,35,0.000667", "mw,36,-1"}, Line.Queued())
        d.Dispose()
    End Sub

    <Fact>
    Public Sub PressureSensor_TwoPointCalibration()
        Line.Reset()
        ' A meter with T/P, as its synchronisation reports it; this enables the calibration menus.
        ComPorts.SendComandToTxQueue("fc,s")
        Line.Answer("fc,s", "FC STD")
        Dim d As PressureSensCal = Forms().PressureSensCal
        Using boxes As New MessageBoxes(DialogResult.OK)
            ' On a PC that writes a decimal comma the values still go with a point.
            Line.WithDecimalComma(
                Sub() FromMenu(Line.MainForm().PressSensorCalibrationToolStripMenuItem, d,
                     Sub()
                         d.btnStartCal1.PerformClick()
                         d.Timer1.Interval = 10
                         Line.Answer("mw,1000,1", "MW,1000,1")
                         Pump(Function() Line.Queued().Count > 0, "the first reading")
                         Do While Line.Queued()(0) = "read,10"
                             ' The reply is 3000 counts while PresSensorCal is 1... no: 3600
                             ' counts while PresSensorCal is 1 and 400 otherwise.
                             Line.Answer("read,10", If(ComPorts.PresSensorCal = 1, "3600", "400"))
                             Pump(Function() Line.Queued().Count > 0, "the next reading")
                         Loop
                         d.Button1.PerformClick()
                     End Sub))
            Assert.Contains("Pressuree Sensor Calibration has been completed." & vbCrLf & "Click [OK] to continue.", boxes.Texts)
        End Using
        ' 1 / (3600 − 400) = 0.0003125, which goes out as 0.000313, and −400 / (3600 − 400) =
        ' −0.125.
        Assert.Equal({"mw,37,0.000313", "mw,38,-0.125"}, Line.Queued())
        d.Dispose()
    End Sub

    <Fact>
    Public Sub BusList_EditedAndSaved()
        Line.Reset()
        ' Each bus entry holds an index, an address, a description, and 1 or 0 for present on the
        ' bus.
        Dim bus As Specialized.StringCollection = Global.TalvaTo.My.MySettings.Default.RS485Bus
        bus.Clear()
        bus.Add("1,01,Meter A,1")
        bus.Add("2,02,Meter B,0")
        Dim d As BusSettingsDialog = Forms().BusSettingsDialog
        FromMenu(Line.MainForm().BusSettingsToolStripMenuItem, d,
                 Sub()
                     ' One of the two entries is present, so the active count reads 1.
                     Assert.Equal("1", d.lblActiveDev.Text)
                     Dim grid As DataGridView = d.DataGridView1
                     grid.CurrentCell = grid.Rows(1).Cells("Address")
                     ' The address is entered through the editing control, as if typed, so it
                     ' passes through the grid's own edit handling; the other two cells are set
                     ' directly.
                     grid.BeginEdit(True)
                     grid.EditingControl.Text = "1C"
                     grid.EndEdit()
                     grid.Rows(1).Cells("PresentOnBus").Value = True
                     grid.Rows(1).Cells("Description").Value = "Meter C, north"
                     d.btnSave.PerformClick()
                 End Sub)
        Assert.Equal({"1,01,Meter A,1", "2,1C,Meter C, north,1"}, bus.Cast(Of String)().ToArray())
        ' The saved list is read back with the comma in its description.
        Line.MainForm().LoadBusTable()
        Assert.Contains("2: 1C Meter C, north", Line.MainForm().ToolStripComboBox1.Items.Cast(Of String)())
        Assert.True(ComPorts.allGiDevices(1).PresentOnBus)
        Assert.Equal("1C", ComPorts.allGiDevices(1).RS485Address)
        ' Both entries are now present, 2 of 2.
        Assert.Equal("Total Devices: 2/2", Line.MainForm().ToolStripStatusLabel8.Text)
        d.Dispose()
        ' The settings list is emptied again so that it does not carry into other tests.
        bus.Clear()
    End Sub

    ''' <summary>Entering the grid's blank new row adds a meter at a free address.</summary>
    <Fact>
    Public Sub BusList_AMeterAddedIsSavedAndOffered()
        Line.Reset()
        Dim bus As Specialized.StringCollection = Global.TalvaTo.My.MySettings.Default.RS485Bus
        bus.Clear()
        bus.Add("1,01,Meter A,1")
        bus.Add("2,02,Meter B,1")
        FromMenu(Line.MainForm().BusSettingsToolStripMenuItem, Forms().BusSettingsDialog,
                 Sub()
                     Dim grid As DataGridView = Forms().BusSettingsDialog.DataGridView1
                     ' Entering the new row's Description cell and committing it creates row 2,
                     ' which takes index 3 and the next free address, 03.
                     grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("Description")
                     grid.BeginEdit(True)
                     grid.EditingControl.Text = "Burner"
                     grid.EndEdit()
                     grid.Rows(2).Cells("PresentOnBus").Value = True
                     Forms().BusSettingsDialog.btnSave.PerformClick()
                 End Sub)
        ' The check reads the serialized settings value, so the entry has been written through the
        ' settings and not only into the collection.
        Assert.Contains("<string>3,03,Burner,1</string>", CStr(Global.TalvaTo.My.MySettings.Default.PropertyValues("RS485Bus").SerializedValue))
        Assert.Contains("3: 03 Burner", Line.MainForm().ToolStripComboBox1.Items.Cast(Of String)())
        bus.Clear()
    End Sub

    ''' <summary>The mistakes the dialogs refuse: each shows its message and sends nothing.</summary>
    <Fact>
    Public Sub Mistakes_AreRefusedWithAMessage()
        Line.Reset()
        Dim ee As EE_Access = Forms().EE_Access
        Dim m As Mixture = Forms().Mixture
        Dim dg As Diagnostic = Forms().Diagnostic
        Dim bs As BusSettingsDialog = Forms().BusSettingsDialog
        Try
            Using boxes As New MessageBoxes(DialogResult.OK)
                ' These dialogs are shown modelessly with Show, so the test drives them directly,
                ' without WhileModal.
                ee.Show()
                ee.CheckBox1.Checked = True
                ' Address 4 is below 5, so the write is refused.
                ee.numAddWrite.Value = 4
                ee.txtWriteVal.Text = "1"
                ee.btnWrite.PerformClick()
                Assert.StartsWith("EE Addresses below 5 are Write Protected! Not Valid Address: 4", boxes.Texts.Last())

                m.Show()
                m.numDevNum(0).Value = 1 : m.numShare(0).Value = 60
                m.numDevNum(1).Value = 2 : m.numShare(1).Value = 30
                ' 60 + 30 = 90 %, not 100 %, so the mixture does not start and its timer stays
                ' off.
                m.Button1.PerformClick()
                Assert.StartsWith("The Mixture Components Shares add up to 90 %, not 100 %!", boxes.Texts.Last())
                Assert.False(m.Timer1.Enabled)

                dg.Show()
                dg.CheckBox3.Checked = True
                ' Setting the tail index to 0 empties the transmit queue of what CheckBox3 queued,
                ' so the last check sees only what the refused entries might have sent.
                ComPorts.TxQueueTailIndex = 0
                ' 5000 is above 4095; an empty box is refused as well, and its message ends with
                ' the empty value.
                dg.txtDAC2Reg.Text = "5000"
                PressKey(dg.txtDAC2Reg, ChrW(13))
                Assert.StartsWith("Flow Analog Output [DAC1] Value is out of the range [0-4095] counts: 5000", boxes.Texts.Last())
                dg.txtDAC2Reg.Text = ""
                PressKey(dg.txtDAC2Reg, ChrW(13))
                Assert.StartsWith("Flow Analog Output [DAC1] Value is out of the range [0-4095] counts: " & vbCrLf, boxes.Texts.Last())
                ' txtDAC1 is the Sensor Zero Control box, DAC0, and it refuses an empty value in
                ' the same way.
                dg.txtDAC1.Text = ""
                PressKey(dg.txtDAC1, ChrW(13))
                Assert.StartsWith("Sensor Zero Control [DAC0] Value is out of the range [0-4095] counts: " & vbCrLf, boxes.Texts.Last())

                Dim bus As Specialized.StringCollection = Global.TalvaTo.My.MySettings.Default.RS485Bus
                bus.Clear()
                bus.Add("1,01,Meter A,1")
                bus.Add("2,02,Meter B,1")
                bs.Show()
                Dim grid As DataGridView = bs.DataGridView1
                grid.CurrentCell = grid.Rows(1).Cells("Address")
                grid.BeginEdit(True)
                grid.EditingControl.Text = "01"
                grid.EndEdit()
                ' EndCurrentEdit commits the row to its binding, which is where the duplicate
                ' address 01 is found, and the cell keeps 02.
                grid.BindingContext(grid.DataSource).EndCurrentEdit()
                ' The stored list is cleared now, so an empty list at the end shows that the
                ' refused save wrote nothing.
                bus.Clear()
                Assert.StartsWith("Duplicated value in the Address Field", boxes.Texts.Last())
                Assert.Equal("02", grid.Rows(1).Cells("Address").Value)
                ' Rows 3 to 66 add 64 meters to the two already there, 66 in all, one over the
                ' limit of 65.
                For n As Integer = 3 To 66
                    Line.MainForm().RS485BusTable.Rows.Add(CStr(n), n.ToString("X2"), "Meter", "1")
                Next
                bs.btnSave.PerformClick()
                Assert.StartsWith("The bus list holds at most 65 meters: 66", boxes.Texts.Last())
                Assert.Empty(bus)
            End Using
            Assert.Empty(Line.Queued())
        Finally
            ' The forms are disposed in Finally, so a failed assertion does not leave them open
            ' for later tests.
            ee.Dispose()
            m.Dispose()
            dg.Dispose()
            bs.Dispose()
        End Try
    End Sub

End Class
