Public Class CopyFilePanel

    Public Shared panelInstance As CopyFilePanel

    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As CopyFilePanel
        ' Created on the first call; every later call returns the same panel.
        If panelInstance Is Nothing Then
            panelInstance = New CopyFilePanel
        End If
        Return panelInstance
    End Function

    Private Sub CopyFilePanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "General Info"
        ' The page only shows the meter's identity, so there is nothing to set.
        Me.ExececuteMethodButton.Visible = False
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
    ''' The replies fill the labels: mr,1 and mr,2 the serial and model numbers, mi the full scale,
    ''' function and T/P option (DI reply), g,s the flowing fluid of the current gas table.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 5
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("mr,1")
        SendComandToTxQueue("mr,2")
        SendComandToTxQueue("mi")
        SendComandToTxQueue("g,s")
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

End Class
