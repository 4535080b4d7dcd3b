''' <summary>
''' Singleton panel that shows the meter's current gas table and switches to another. Load queues
''' g,s and the mr reads of that table's density, calibration gas and dates. Execute queues g with
''' the chosen table only when it differs from the stored GasTableNumber.
''' </summary>
Public Class GasTablePanel

    Public Shared panelInstance As GasTablePanel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As GasTablePanel
        If panelInstance Is Nothing Then
            panelInstance = New GasTablePanel
        End If
        Return panelInstance
    End Function

    Private Sub GasTablePanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Current Gas Table"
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
    End Sub

    ''' <summary>
    ''' g,s gives the table number and name; mr,104, 105, 108 and 109 the density at STD, the
    ''' calibration gas and the two calibration dates of that table.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Five reads are queued below, so from Value 1 five steps reach Maximum 6.
        MainForm.ProgressBar1.Maximum = 6
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("g,s")
        SendComandToTxQueue("mr,104")
        SendComandToTxQueue("mr,105")
        SendComandToTxQueue("mr,108")
        SendComandToTxQueue("mr,109")
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' The up-down shows the table one-based, the meter counts from 0.
        Dim TableIndex As Integer = CInt(NumericUpDown1.Value) - 1
        ' E.g. the up-down at 3 gives index 2 and queues g,2 unless the stored table number is
        ' already 2; the stored text is compared through Val.
        If TableIndex <> Val(allGiDevices(MainForm.CurDevInd).GasTableNumber) Then
            SendComandToTxQueue("g," & CStr(TableIndex))
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

End Class
