Imports System.IO

''' <summary>
''' Zero adjustment of the current meter (the stored zero value, "z,v", and the Zero Now run,
''' "z,n" then "z,s" polled by Timer1 until the meter ends it) and its Alarm Events Log, read
''' record by record with "sl,r,n" into allELRecords and saved as the tab-separated .DAL file that
''' EL_FromFile opens. The Z and SL replies fill the controls and records by this form's name.
''' </summary>
Public Class EL_FromEE
    Friend DoZeroNow_Active As Boolean = False
    Friend EL_Active As Boolean = False
    ''' <summary>
    ''' One slot per record of the meter's log, 0 to 511 as in SEL_Panel's record selector.
    ''' </summary>
    Friend allELRecords(511) As EventLogRecord
    ''' <summary>
    ''' Log reading runs in stages on Timer2: 0 waits for the SLS reply, 1 requests the records
    ''' one per tick, 2 waits for the last reply and lists the records.
    ''' </summary>
    Friend ELStage As Integer = 0
    Friend ELCount As Integer = 0
    Friend ELRecInd As Integer = 0

    Friend Structure EventLogRecord
        Friend EventIndex As String
        Friend EL_Date As String
        Friend EL_Time As String
        Friend EventCode As String
        Friend EventDescription As String
    End Structure

    Private Sub EL_FromEE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoZeroNow_Active = False
        EL_Active = False
        Button5.Enabled = True
        GroupBox1.Enabled = True
        Button2.Enabled = True
        ProgressBar1.Visible = False
        Label3.Visible = False
        Label5.Visible = False
        lblDacZeroCounts.Text = ""
        Button1.Enabled = True
        Button6.Enabled = False
        ProgressBar2.Visible = False
        TextBox1.Text = ""
        Me.Text = "Zero Adjustment and Alarm Events Log: Device #" & CStr(MainForm.CurDevInd + 1)
        ' The stored zero value is read on every opening; the ZV reply sets NumericUpDown1.
        ComPorts.SendComandToTxQueue("z,v")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Timer1.Stop()
        Timer2.Stop()
        DoZeroNow_Active = False
        EL_Active = False
        Me.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ComPorts.SendComandToTxQueue("z,v")
    End Sub

    ''' <summary>
    ''' Sets the zero value, then asks the meter to keep it ("z,w").
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ComPorts.SendComandToTxQueue("z,v," & CStr(NumericUpDown1.Value))
        ComPorts.SendComandToTxQueue("z,w")
    End Sub

    ''' <summary>
    ''' Starts a Zero Now run. The controls locked here are given back by the Z parser when the
    ''' meter answers "z,s" with Error#6, or with any reply other than ZNI.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DoZeroNow_Active = True
        Button5.Enabled = False
        GroupBox1.Enabled = False
        Button2.Enabled = False
        lblDacZeroCounts.Text = ""
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Label3.Text = ""
        Label3.Visible = True
        ComPorts.SendComandToTxQueue("z,n")
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' As in Diagnostic, a round is skipped while the transmit queue is nearly full.
        If ComPorts.TxQueueTailIndex > 17 Then Exit Sub
        ComPorts.SendComandToTxQueue("z,s")
    End Sub

    ''' <summary>
    ''' Reads the log: "sl,s" gives the current index and the rollover counter, then every used
    ''' record is requested. After a rollover all 512 records are in use.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Array.Clear(allELRecords, 0, allELRecords.Length)
        ComPorts.allGiDevices(MainForm.CurDevInd).SEL_CI = ""
        EL_Active = True
        ELStage = 0
        TextBox1.Text = ""
        Button1.Enabled = False
        Button6.Enabled = False
        ComPorts.SendComandToTxQueue("sl,s")
        Timer2.Interval = 200
        Timer2.Start()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        Select Case ELStage
            Case 0
                If Len(ComPorts.allGiDevices(MainForm.CurDevInd).SEL_CI) > 0 Then
                    If Val(ComPorts.allGiDevices(MainForm.CurDevInd).SEL_RC) > 0 Then
                        ELCount = allELRecords.Length
                    Else
                        ELCount = CInt(Val(ComPorts.allGiDevices(MainForm.CurDevInd).SEL_CI))
                    End If
                    ELRecInd = 0
                    ProgressBar2.Minimum = 0
                    ProgressBar2.Maximum = ELCount
                    ProgressBar2.Value = 0
                    ProgressBar2.Visible = True
                    ELStage = 1
                End If
            Case 1
                If ELRecInd < ELCount Then
                    If ComPorts.TxQueueTailIndex < 18 Then
                        ComPorts.SendComandToTxQueue("sl,r," & CStr(ELRecInd))
                        ELRecInd += 1
                        ProgressBar2.PerformStep()
                    End If
                Else
                    ELStage = 2
                End If
            Case 2
                ' The last record is in once the queue is empty and the line is free again. The SL
                ' parser has listed each record in TextBox1 as it came.
                If ComPorts.TxQueueTailIndex = 0 And MainForm.UserPort1.ReadyToTransmit Then
                    EL_Active = False
                    ProgressBar2.Visible = False
                    Button1.Enabled = True
                    Button6.Enabled = True
                    Exit Sub
                End If
        End Select
        Timer2.Start()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim SaveFileDialog1 As New SaveFileDialog

        SaveFileDialog1.Filter = "TORVEDOR Alarm Events Log Files (*.DAL)|*.dal|All Files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.FileName = "EventsLog"

        Try
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Using sw As New StreamWriter(SaveFileDialog1.OpenFile())
                    For Each recordLine As String In TextBox1.Lines
                        If Len(recordLine) > 0 Then sw.WriteLine(recordLine)
                    Next
                End Using
                MessageBox.Show("Alarm Events Log has been Saved." & vbCrLf & _
                                "Click [OK] to continue.", "System Monitor")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
