Partial Public Class CF_Export
    Public myIndex(137) As String
    Public myValue(137) As String
    Public EE_Export_Active As Boolean = False
    Public EE_Address As Integer
    Public EE_Loaded As Boolean = False
    Public intInd As Integer = 0
    Private StringToPrint As String
   
    Private Sub CF_Export_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Stop()
        EE_Export_Active = False
    End Sub

    ''' <summary>
    ''' Load runs only the first time this form instance is shown, so showing a hidden instance
    ''' again keeps the earlier list and does not rescan. An instance whose read was left
    ''' unfinished is disposed by the main window, so the next opening reads again.
    ''' </summary>
    Private Sub CF_Export_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        EE_Export_Active = True
        Label2.Visible = False
        EE_Address = 0
        intInd = 0
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer2.Interval = 200
        TextBox1.Text = ""
        Button3.Enabled = False
        ' The gas table number is shown one-based, so a stored "0" is displayed as GT:1.
        Me.Text = "Device Configuration Parameters Export from GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
        LoadEEtoArray()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The form is hidden, not closed, so FormClosing does not run and the timer and flag are
        ' reset here by hand.
        Timer1.Stop()
        EE_Export_Active = False
        Me.Hide()
    End Sub
    Private Function LoadEEtoArray() As Boolean
        LoadEEtoArray = True   'Good until prooven otherwise
        EE_Loaded = False
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ' The 108 PerformStep calls take the bar from 1 to exactly 109.
        ProgressBar1.Maximum = 109
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Label1.Visible = True
        Label1.Text = "0 %"
        EE_Address = 0
        intInd = 0
        Timer1.Interval = 200
        Timer1.Enabled = True
        Timer1.Start()
        Label2.Visible = True
        Button1.Enabled = False
    End Function

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped while a command is queued and restarted afterwards, so each tick
        ' sends at most one command and requests stay 200 ms apart.
        Timer1.Stop()
        If (EE_Address < 135) Then   'When Address = 135, it's the end of data though it doesn't SEEM to be 
            ' intInd counts reads already sent, out of 109. For example, 54 gives 50 %.
            Dim progPercent As Integer = CInt(intInd / 109 * 100)
            Label1.Text = CStr(progPercent) & " %"
            SendComandToTxQueue("mr," & CStr(EE_Address))
            EE_Address = EE_Address + 1
            intInd = intInd + 1
            ' After the 73rd read (addresses 0 to 72) the scan jumps to address 100, so addresses
            ' 73 to 99 are never requested. Addresses 100 to 134 add 35 more reads, 108 in all.
            If intInd = 73 Then EE_Address = 100
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            Timer1.Enabled = False
            ' Save becomes available once all 108 commands are queued, but its handler still
            ' refuses to write until EE_Loaded is set.
            Button1.Enabled = True
        End If
    End Sub
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Dim depInd As Integer = 0
        ProgressBar1.Visible = False
        Label1.Visible = False
        Dim Ind As Integer
        Dim strHeader, strMyOutput As String
        strHeader = "[Gas Independent Variables]" & vbCrLf
        TextBox1.AppendText(strHeader)
        TextBox1.ScrollToCaret()
        For Ind = 0 To 72
            strMyOutput = myIndex(Ind) & vbTab & myValue(Ind) & vbCrLf   'Here's where to strip out zero or multiple values for Gas table Block entries
            TextBox1.AppendText(strMyOutput)
            TextBox1.ScrollToCaret()
        Next
        strHeader = "[Gas Dependent Variables]" & vbCrLf : Ind = 100
        TextBox1.AppendText(strHeader)
        TextBox1.ScrollToCaret()
        For depInd = 0 To 34
            ' The 35 gas-dependent entries sit in slots 73 to 107, after the 73 gas-independent
            ' ones, not at their device addresses 100 to 134.
            strMyOutput = myIndex(depInd + 73) & vbTab & myValue(depInd + 73) & vbCrLf
            TextBox1.AppendText(strMyOutput)
            TextBox1.ScrollToCaret()
        Next
        Label2.Visible = False
        ' EE_Loaded is set and Print enabled only here, after the list has been written to the
        ' text box.
        EE_Loaded = True
        Button3.Enabled = True
        Timer2.Stop()
        Timer2.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If EE_Loaded = True Then
            Dim SaveFileDialog1 As New SaveFileDialog

            SaveFileDialog1.Filter = "EEPROM Files (*.EPR)|*.epr|All Files (*.*)|*.*"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True


            Dim strFilename As String = myValue(1)
            Dim p As Integer
            ' Keeps only the text after the last colon, so "A:B:C" becomes "C". A value with no
            ' colon is used whole.
            Do
                p = InStr(strFilename, ":")
                If p <> 0 Then strFilename = Mid(strFilename, p + 1)
            Loop While p <> 0
            SaveFileDialog1.FileName = strFilename

            Try
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim MyStream As System.IO.Stream
                    MyStream = SaveFileDialog1.OpenFile()
                    If Not (MyStream Is Nothing) Then
                        ' Code to write the stream goes here.
                        Using sw As New System.IO.StreamWriter(MyStream)
                            ' Writes 108 lines for slots 0 to 107, one per read. Slots 108 to 137
                            ' are not written.
                            For IndX = 0 To 107
                                sw.WriteLine(myIndex(IndX) & vbTab & myValue(IndX))
                            Next
                            sw.Close()
                        End Using

                        MyStream.Close()
                        MessageBox.Show("Device Configuration Parameters Table has been Saved." & vbCrLf & _
                                        "Click [OK] to continue.", "System Monitor")
                    End If
                Else
                    'the task was canceled, so continue to monitor for events
                End If
            Catch ex As Exception
                'something bad occured 
                MessageBox.Show(ex.Message)

            End Try
        Else
            MessageBox.Show("Device Configuration Parameters have not been Loaded from EEPROM!" & vbCrLf & _
                            "Please try again! Click [OK] to continue.", "System Monitor")

        End If
        EE_Export_Active = False
        Me.Hide()
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim _intLines As Integer
        Dim _intCharacters As Integer
        Dim printText As String
        Dim stringFormat As New StringFormat
        stringFormat.Trimming = StringTrimming.Word

        ' Which font do we going to use for printing.
        Dim printFont As Font = TextBox1.Font
        Dim leftMarginx As Single = e.MarginBounds.Left
        Dim topMarginx As Single = e.MarginBounds.Top
        Dim printableArea As New RectangleF( _
        leftMarginx, _
        topMarginx, _
        e.MarginBounds.Width, _
        e.MarginBounds.Height)
        ' The text is measured in a box one line shorter than the drawn rectangle, so the counted
        ' characters fit with a line to spare.
        Dim layoutSize As New SizeF( _
        e.MarginBounds.Width, _
        e.MarginBounds.Height - printFont.GetHeight(e.Graphics))

        ' These are four tab stops 100 page units apart, each offset measured from the previous
        ' stop.
        Dim tabStops() As Single = New Single(3) {100.0F, 100.0F, 100.0F, 100.0F}

        ' Set the tab stops.
        stringFormat.SetTabStops(0.0F, tabStops)

        ' Find how much of the text fits on this page.
        e.Graphics.MeasureString( _
        StringToPrint, _
        printFont, _
        layoutSize, _
        stringFormat, _
        _intCharacters, _
        _intLines)

        ' Print each page of text until all text has been used.
        printText = StringToPrint.Substring(0, _intCharacters)
        e.Graphics.DrawString( _
        printText, _
        printFont, _
        Brushes.Black, _
        printableArea, _
        stringFormat)

        ' If more lines exist, print another page.
        If (_intCharacters < StringToPrint.Length) Then
            ' The printed part is dropped so the next PrintPage call starts where this page ended.
            StringToPrint = StringToPrint.Substring(_intCharacters)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        Dim pdlg As PrintDialog = New PrintDialog()
        ' Set the document to that of the PrintDocument object.
        ' This links the document with the print dialog.
        pdlg.Document = Me.PrintDocument1
        ' Use the print dialog to select a printer.
        If (EE_Loaded) Then
            ' This is reloaded on each print, since printing leaves only the unprinted tail in
            ' StringToPrint.
            StringToPrint = Me.TextBox1.Text
            Dim result As DialogResult = pdlg.ShowDialog()
            ' If OK, print the document using the printer that was chosen.
            If (result = DialogResult.OK) Then
                Me.PrintDocument1.Print()
            End If
        End If

    End Sub

End Class
