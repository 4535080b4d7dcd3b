''' <summary>
''' Calibrates the analog outputs: page 0 (TabPage2) flow on DAC1, page 1 temperature on DAC2 and
''' page 2 pressure on DAC3, the DACs Diagnostic writes with "write,1|2|3,&lt;counts&gt;". The caller
''' has queued "mw,1000,1" and "write,4,D" (automatic DAC updates off) and started Timer3, which
''' writes the shown counts to the page's DAC whenever they change. The counts at which the
''' operator's current meter reads 4 mA and 20 mA are stored with "mw"; Close turns the automatic
''' updates back on with "write,4,N".
''' </summary>
Public Class AnalogOutCalDialog
    ''' <summary>
    ''' The counts found for 4 mA and 20 mA, per page; they start at the ends of the DAC range.
    ''' </summary>
    Friend Counts4() As Decimal = {0, 0, 0}
    Friend Counts20() As Decimal = {4095, 4095, 4095}
    ''' <summary>
    ''' EE addresses of the 4 mA counts per page; the 20 mA counts follow at the next address.
    ''' </summary>
    Friend CalAddress() As Integer = {39, 41, 43}
    Friend SentDAC As Integer = 0
    Friend SentCounts As Decimal = -1

    Private Function PageOf(ByVal sender As Object) As Integer
        If sender Is RadioButton1 Or sender Is RadioButton2 Or sender Is NumericUpDown1 Then Return 0
        If sender Is RadioButton3 Or sender Is RadioButton4 Or sender Is NumericUpDown2 Then Return 1
        Return 2
    End Function

    Private Function CountsBox(ByVal page As Integer) As NumericUpDown
        Return {NumericUpDown1, NumericUpDown2, NumericUpDown3}(page)
    End Function

    Private Function Point20(ByVal page As Integer) As RadioButton
        Return {RadioButton2, RadioButton4, RadioButton6}(page)
    End Function

    Private Sub ShowPoints(ByVal page As Integer)
        Dim lbl As Label = {lblPoints1, lblPoints2, lblPoints3}(page)
        lbl.Text = "4 mA: " & CStr(Counts4(page)) & " counts      20 mA: " & CStr(Counts20(page)) & " counts"
    End Sub

    Private Sub AnalogOutCalDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SentCounts = -1
        For i As Integer = 0 To 2
            ShowPoints(i)
        Next
    End Sub

    ''' <summary>
    ''' Selecting a point shows the counts found for it so far; choosing 20 mA allows Save.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged
        Dim page As Integer = PageOf(sender)
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        If Point20(page).Checked Then
            CountsBox(page).Value = Counts20(page)
            Button2.Enabled = True
        Else
            CountsBox(page).Value = Counts4(page)
        End If
    End Sub

    Private Sub NumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged, NumericUpDown2.ValueChanged, NumericUpDown3.ValueChanged
        Dim page As Integer = PageOf(sender)
        If Point20(page).Checked Then
            Counts20(page) = CountsBox(page).Value
        Else
            Counts4(page) = CountsBox(page).Value
        End If
        ShowPoints(page)
    End Sub

    ''' <summary>
    ''' Writes the selected page's counts to its DAC when they differ from the last write.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim page As Integer = TabControl1.SelectedIndex
        If page < 0 Or Not TabControl1.SelectedTab.Enabled Then Exit Sub
        If page + 1 <> SentDAC Or CountsBox(page).Value <> SentCounts Then
            SentDAC = page + 1
            SentCounts = CountsBox(page).Value
            ComPorts.SendComandToTxQueue("write," & CStr(SentDAC) & "," & CStr(SentCounts))
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim page As Integer = TabControl1.SelectedIndex
        ComPorts.SendComandToTxQueue("mw," & CStr(CalAddress(page)) & "," & CStr(Counts4(page)))
        ComPorts.SendComandToTxQueue("mw," & CStr(CalAddress(page) + 1) & "," & CStr(Counts20(page)))
        MessageBox.Show(TabControl1.SelectedTab.Text & " Analog Output Calibration Parameters have been saved." & vbCrLf & _
                        "Click [OK] to continue.")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer3.Stop()
        ComPorts.SendComandToTxQueue("write,4,N")
        MainForm.AnalogCalActive = False
        Me.Hide()
    End Sub

End Class
