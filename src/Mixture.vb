''' <summary>
''' Blends a gas mixture from up to four bus meters: each row names a meter (numDevNum, the
''' 1-based meter number, 0 for none) and its share of the total flow. [Set] sends each listed
''' meter its set point, total flow times share, as "s,&lt;value&gt;" to that meter's address, one
''' meter at a time; MixDevInd is the row being set, so Process_S_Message stores each reply
''' against its row's meter while MixtureConfLoaded is set.
''' </summary>
Public Class Mixture
    Friend FormCompLoaded As Boolean = False
    Friend MixtureConfLoaded As Boolean = False
    Friend MixDevInd As Integer = 0
    Friend numDevNum(3) As NumericUpDown
    Friend numShare(3) As NumericUpDown
    Friend lblSetPoint(3) As Label
    Private labels(3) As Label

    Private Sub Mixture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is reused, so the rows are built only once.
        If Not FormCompLoaded Then
            For i As Integer = 0 To 3
                labels(i) = New Label : labels(i).Size = New Size(70, 20) : labels(i).TextAlign = ContentAlignment.MiddleLeft : labels(i).Text = "Component " & CStr(i + 1) : TableLayoutPanel1.Controls.Add(labels(i), 0, i)
                numDevNum(i) = New NumericUpDown : numDevNum(i).Size = New Size(60, 20) : numDevNum(i).Maximum = 64 : TableLayoutPanel1.Controls.Add(numDevNum(i), 1, i)
                numShare(i) = New NumericUpDown : numShare(i).Size = New Size(60, 20) : numShare(i).Maximum = 100 : numShare(i).DecimalPlaces = 1 : TableLayoutPanel1.Controls.Add(numShare(i), 2, i)
                lblSetPoint(i) = New Label : lblSetPoint(i).Size = New Size(70, 20) : lblSetPoint(i).TextAlign = ContentAlignment.MiddleLeft : lblSetPoint(i).Text = "" : TableLayoutPanel1.Controls.Add(lblSetPoint(i), 3, i)
            Next
            FormCompLoaded = True
        End If
        MixtureConfLoaded = False
        lblNotify.Text = ""
        Button1.Enabled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim total As Double = 0

        For i As Integer = 0 To 3
            If numDevNum(i).Value > 0 Then total = total + numShare(i).Value
        Next
        If total <> 100 Then
            MessageBox.Show("The Mixture Components Shares add up to " & CStr(total) & " %, not 100 %!" & vbCrLf & "Please correct the Shares and try again!")
            Exit Sub
        End If
        For i As Integer = 0 To 3
            If numDevNum(i).Value > 0 Then
                lblSetPoint(i).Text = (Val(txtTotalFlow.Text) * numShare(i).Value / 100).ToString("#0.0##", Globalization.CultureInfo.InvariantCulture)
            Else
                lblSetPoint(i).Text = ""
            End If
        Next
        MixDevInd = -1
        Button1.Enabled = False
        lblNotify.Text = "Setting the meters..."
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Moves to the next row once the previous set point has been answered (nothing queued and
    ''' the line free), so each reply is stored while MixDevInd still points at its row.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim meter As Integer

        Timer1.Stop()
        If ComPorts.TxQueueTailIndex > 0 Or Not MainForm.UserPort1.ReadyToTransmit Then
            Timer1.Start()
            Exit Sub
        End If
        Do
            MixDevInd += 1
        Loop While MixDevInd < 4 AndAlso numDevNum(MixDevInd).Value = 0
        If MixDevInd < 4 Then
            meter = CInt(numDevNum(MixDevInd).Value) - 1
            MainForm.strCurrentAddress = allGiDevices(meter).RS485Address
            MixtureConfLoaded = True
            ComPorts.SendComandToTxQueue("s," & lblSetPoint(MixDevInd).Text)
            Timer1.Start()
        Else
            ' Back to the meter the main window works with.
            MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address
            MixtureConfLoaded = False
            Button1.Enabled = True
            lblNotify.Text = "The Mixture has been set."
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Timer1.Stop()
        MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address
        MixtureConfLoaded = False
        MainForm.MixtureActive = False
        Me.Hide()
    End Sub

End Class
