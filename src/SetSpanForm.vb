''' <summary>
''' Span initialisation of the current gas table's linearizer. The caller has queued "g,s" (the
''' current table) and "mw,1000,1" (factory writes) and started Timer1 at 750 ms: each tick shows
''' the table and the flow and asks for the next flow reading. [Set Span] sends "write,10,&lt;table&gt;",
''' the initialisation PWM_DSP_Panel sends as "write,10,99" for its own linearizer, here for the
''' gas table the warning named.
''' </summary>
Public Class SetSpanForm

    Private Sub SetSpanForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblGasTable.Text = ""
        lblFlowRate.Text = ""
        lblNotify.Text = ""
        Button1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The table number is shown one-based, as in the caller's warning.
        lblGasTable.Text = "GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "0#") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
        lblFlowRate.Text = allPiDevices(MainForm.CurDevInd).VolFlow & " " & allGiDevices(MainForm.CurDevInd).VolFlowUnits
        If ComPorts.TxQueueTailIndex > 17 Then Exit Sub
        ComPorts.SendComandToTxQueue("f")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        ComPorts.SendComandToTxQueue("write,10," & CStr(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber))))
        Button1.Enabled = False
        lblNotify.Text = "Gas Linearizer Table#" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "0#") & " Span has been Initialized."
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Timer1.Stop()
        MainForm.SetSpanActive = False
        Me.Hide()
    End Sub

End Class
