''' <summary>
''' Shows and sets the meter's System Events Log mask as sixteen check boxes. Load builds the boxes
''' once and queues "sl,m" to read the mask. A click on any box sets MaskChanged. The Execute button
''' then rebuilds the whole mask from all sixteen boxes and sends it in hex, so boxes that were not
''' clicked are sent as they show. Reset queues the read again and clears the flag.
''' </summary>
Public Class SEM_Panel

    Public Shared panelInstance As SEM_Panel

    ''' <summary>
    ''' One box per event; bit i of the System Events Log mask (sl,m) is chkMask(i).
    ''' </summary>
    Friend chkMask(15) As CheckBox
    Friend SetUpCompleted As Boolean = False
    ' The mask is kept in no device field, so a click on a box marks it to be sent.
    Private MaskChanged As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As SEM_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEM_Panel
        End If
        Return panelInstance
    End Function

    Private Sub SEM_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "System Events Log Mask"
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        ' Built once: bits 0..8 are the events of EventCodeDesc, the others are reserved.
        If chkMask(0) Is Nothing Then
            For i As Integer = 0 To 15
                chkMask(i) = New CheckBox
                chkMask(i).AutoSize = True
                ' The boxes form two columns of eight: i \ 8 picks the column and i Mod 8 the row.
                ' For example, i = 9 is placed at (215, 71).
                chkMask(i).Location = New Point(20 + (i \ 8) * 195, 45 + (i Mod 8) * 26)
                If i < EventCodeDesc.Length Then
                    chkMask(i).Text = EventCodeDesc(i)
                Else
                    chkMask(i).Text = "Reserved"
                End If
                AddHandler chkMask(i).Click, AddressOf chkMask_Click
                GroupBox2.Controls.Add(chkMask(i))
            Next
        End If
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("sl,m")
        ' A click made before this read is dropped and is not sent.
        MaskChanged = False
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim Mask As Integer = 0
        If MaskChanged Then
            For i As Integer = 0 To 15
                ' For example, with boxes 0 and 3 checked, Mask is 1 + 8 = 9 and "sl,m,9" is sent.
                ' With all sixteen checked, "sl,m,FFFF" is sent.
                If chkMask(i).Checked Then Mask = Mask Or (1 << i)
            Next
            SendComandToTxQueue("sl,m," & Hex(Mask))
            ' The flag is cleared only when a mask is sent, so the next send waits for another
            ' click.
            MaskChanged = False
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub chkMask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MaskChanged = True
    End Sub

End Class
