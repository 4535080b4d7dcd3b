' Imports device configuration parameters from an EEPROM text file into the shared
' CF_Export.myValue array, lists and prints them, and uploads them to the current device. Opening
' a file parses tab- or comma-separated lines into 108 slots, fills TextBox1 and sets Array_Loaded
' and FileReadError. Upload then starts Timer1, and each tick queues one write command through
' ComPorts until every slot is handled. EE_Address is shared by reading, listing and uploading as
' a running device address, so each path resets it before use. Slots 0 to 72 map to addresses 0 to
' 72, and slots 73 to 107 map to addresses 100 to 134.
Imports System.IO
Public Class CF_Import
    ''' <summary>
    ''' EE_Address is the device address paired with the current slot, intInd is the slot being
    ''' uploaded, and FileReadError counts unreadable lines of the last file.
    ''' </summary>
    Public EE_Address, intInd, FileReadError As Integer
    ''' <summary>
    ''' Set only after a file was parsed, and checked by both upload and printing.
    ''' </summary>
    Public Array_Loaded As Boolean = False
    ''' <summary>
    ''' Text still to be printed; each printed page removes the part it drew.
    ''' </summary>
    Dim StringToPrint As String
    ''' <summary>
    ''' Resets the form to its no-file state, with Upload and Print disabled and the error and
    ''' progress controls hidden.
    ''' </summary>
    Private Sub CF_Import_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Button4.Enabled = False
        EE_Address = 0
        FileReadError = 0
        lblError.Visible = False
        Label2.Visible = False
        ProgressBar1.Visible = False
        Array_Loaded = False
        Button1.Enabled = False
        TextBox1.Text = ""
        ' The title shows the stored gas table number plus one, so 0 appears as 1.
        Me.Text = "Device Configuration Parameters: Import to GT:" + Format(CInt(Val(ComPorts.allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") + " " + ComPorts.allGiDevices(MainForm.CurDevInd).FlowingFluid
    End Sub
    ''' <summary>
    ''' Cancels any running upload and hides the form; hiding keeps the instance, so Load does not
    ''' run again when the form is shown next.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Label2.Visible = False
        Timer1.Stop()
        Timer1.Enabled = False
        ProgressBar1.Visible = False
        Button3.Enabled = True
        Me.Hide()
    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim myStream As Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog()
        Dim ReadFromFile As String
        ' Tab is tried first; the first line without a tab switches the separator to comma for all
        ' later lines.
        Dim firstDataSeparator As String = vbTab
        Dim secondDataSeparator As String = ","
        Dim thirdDataSeparator As String = """"
        Dim isCommaSeparator As Boolean = False
        ' Makes the slot-73 skip in comma files happen only once.
        Dim isRestart As Boolean = False
        Dim ind As Integer

        EE_Address = 0
        FileReadError = 0
        lblError.Visible = False
        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "EEPROM Files (*.EPR)|*.epr|All Files (*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        ind = 0
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                myStream = openFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then
                    Using objSR As StreamReader = New StreamReader(myStream)
                        Do
                            ReadFromFile = objSR.ReadLine()
                            ' At end of file ReadLine returns Nothing and InStr gives 0, so each
                            ' slot of the 108 that a short file leaves unread counts as a bad line.
                            Dim i As Integer = InStr(ReadFromFile, firstDataSeparator)
                            If i = 0 Then
                                firstDataSeparator = secondDataSeparator
                                i = InStr(ReadFromFile, firstDataSeparator)
                                If i > 0 Then
                                    isCommaSeparator = True
                                End If
                            End If
                            If i > 0 Then
                                ' Everything after the first separator is the value; the text
                                ' before it is dropped.
                                Dim value As String = Microsoft.VisualBasic.Mid(ReadFromFile, i + 1)  ' Get Data Value
                                If isCommaSeparator Then
                                    Dim j As Integer
                                    ' Removes one double quote per pass until InStr finds none, so
                                    ' "12" becomes 12.
                                    Do ' Check for Quotes
                                        j = InStr(value, thirdDataSeparator)
                                        If j > 0 Then
                                            value = Microsoft.VisualBasic.Left(value, j - 1) &
                                                    Microsoft.VisualBasic.Mid(value, j + 1)
                                        End If
                                    Loop Until j = 0
                                    If isCommaSeparator Then
                                        ' In comma files the line read at slot 73 is discarded.
                                        ' ind and EE_Address step back to 72, the increments below
                                        ' bring them to 73 again, and the next line fills that
                                        ' slot. Without isRestart this would repeat at every pass.
                                        If (ind = 73) And (Not isRestart) Then
                                            ind = 72
                                            EE_Address = EE_Address - 1
                                            isRestart = True
                                        Else
                                            CF_Export.myValue(ind) = value
                                        End If
                                    Else
                                        CF_Export.myValue(ind) = value
                                    End If
                                Else
                                    CF_Export.myValue(ind) = value
                                End If
                            Else
                                ' Only the first 108 slots count as errors, and a line read at
                                ' index 73 is exempt, matching the line skipped in comma files.
                                If (ind < 108) Then
                                    If (Not ind = 73) Or ReadFromFile Is Nothing Then
                                        ' The ERROR marker stays in the slot, and the count in
                                        ' FileReadError keeps Upload disabled.
                                        CF_Export.myValue(EE_Address) = "ERROR"
                                        FileReadError += 1
                                    End If
                                End If
                            End If
                            ' Both counters advance together, so they stay equal while reading.
                            ' The loop ends only once the file is exhausted and at least 108 slots
                            ' were visited.
                            EE_Address += 1
                            ind += 1
                        Loop Until ReadFromFile Is Nothing And ind >= 108
                    End Using
                    TextBox1.Text = ""
                    EE_Address = 0
                    ' Lists all 108 slots with their device address: after slot 72 the address
                    ' jumps to 100, so slot 73 shows 100 and slot 107 shows 134.
                    Dim ii As Integer = 0
                    Do While ii <= 107
                        If CF_Export.myValue(ii) = "ERROR" Then TextBox1.ForeColor = Color.Red
                        Dim Part = (CStr(EE_Address) + vbTab + CF_Export.myValue(ii) + vbNewLine)
                        TextBox1.AppendText(Part)
                        TextBox1.ScrollToCaret()
                        TextBox1.ForeColor = Color.Black
                        EE_Address += 1
                        If (ii = 72) Then EE_Address = 100
                        ii += 1
                    Loop
                    If FileReadError > 0 Then
                        lblError.Visible = True
                        lblError.Text = "Read Errors: " + FileReadError.ToString
                    End If
                    ' Print is enabled after a full read, Upload only when no line was
                    ' unreadable; a failed read leaves them as they were.
                    Array_Loaded = True
                    Button1.Enabled = (FileReadError = 0)
                    Button4.Enabled = True
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Runs also when parsing threw, after the message was shown.
                If (myStream IsNot Nothing) Then myStream.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Starts the upload only after a file was loaded; the bar runs from 1 to 108, one step per
    ''' slot, and Open stays disabled until the upload ends or is cancelled.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Array_Loaded Then
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 108
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            Label1.Visible = True
            Label1.Text = "0 %"
            EE_Address = 0
            intInd = 0
            Label2.Visible = True
            Button3.Enabled = False
            ' One slot is handled per tick, so 108 slots take about 108 ticks of 400 ms, roughly
            ' 43 seconds.
            Timer1.Interval = 400
            Timer1.Enabled = True
            Timer1.Start()
        Else
            MessageBox.Show("Device Configuration Parameters have not been Loaded from *.EPR file!" + Chr(13) + Chr(10) + "Please try [Open File] again! Click [OK] to continue.", "System Monitor")

        End If
    End Sub
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim percentDone As Integer
        ' The timer is stopped while a tick works and restarted at its end, so ticks never
        ' overlap.
        Timer1.Stop()

        ' Addresses run from 0 to 72 and then from 100 to 134, so reaching 135 means every slot
        ' was handled.
        If EE_Address < 135 Then
            ' The percentage is computed before the slot is sent: intInd 0 gives 0 %, 54 gives 50
            ' % (50.47 rounded), and 107 gives 100 %.
            percentDone = CInt(intInd / (107) * 100)
            Label1.Text = CStr(percentDone) + " %"
            ' Slots at addresses 0 to 3 are counted and stepped but never written to the device.
            If EE_Address > 3 Then
                ' Queues a text command of the form mw,address,value, so slot 73 is sent as mw,100
                ' followed by its value.
                ComPorts.SendComandToTxQueue("mw," + CStr(EE_Address) + "," + CF_Export.myValue(intInd))
            End If
            EE_Address += 1
            intInd += 1
            ' Slot 73 goes to address 100, matching the listing built when the file was read.
            If (intInd = 73) Then EE_Address = 100
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            Label2.Visible = False
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            Button3.Enabled = True
            MessageBox.Show("Device Configuration Parameters Table has been Up Loaded to the EEPROM." + Chr(13) + Chr(10) + "Click [OK] to continue.", "System Monitor")
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Prints as much of StringToPrint as fits inside the margins, leaving one line of height free,
    ''' and keeps the rest for the next page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim charsFitted As Integer, intLinesNumber As Integer
        Dim font As Drawing.Font, rectPrintingArea As RectangleF, sizeTextArea As SizeF, strDrawing As String
        Dim sf As New Drawing.StringFormat
        Dim intTabStops As Single() = {100, 100, 100, 100}
        font = TextBox1.Font
        rectPrintingArea = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        sizeTextArea = New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - font.GetHeight(e.Graphics))
        sf.Trimming = StringTrimming.Word
        sf.SetTabStops(0, intTabStops)
        ' charsFitted returns how many characters fit with word trimming, and that prefix is what
        ' gets drawn.
        e.Graphics.MeasureString(StringToPrint, font, sizeTextArea, sf, charsFitted, intLinesNumber)
        strDrawing = StringToPrint.Substring(0, charsFitted)
        e.Graphics.DrawString(strDrawing, font, Brushes.Black, rectPrintingArea, sf)
        ' Setting HasMorePages makes the print engine call this handler again with the shortened
        ' string.
        If charsFitted < StringToPrint.Length Then
            StringToPrint = StringToPrint.Substring(charsFitted)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim dlgResult As DialogResult
        Dim PrintDialog1 As New PrintDialog
        PrintDialog1.Document = PrintDocument1
        If Array_Loaded = True Then
            ' StringToPrint is refilled before each print because the page handler consumes it.
            StringToPrint = TextBox1.Text
            dlgResult = PrintDialog1.ShowDialog()
            If dlgResult = Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closing resets the upload state like Cancel, and stopping the timer means no further
    ''' commands are queued.
    ''' </summary>
    Private Sub CF_Import_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Label2.Visible = False
        Timer1.Stop()
        Timer1.Enabled = False
        ProgressBar1.Visible = False
        Button3.Enabled = True
    End Sub
End Class
