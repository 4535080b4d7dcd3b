''' <summary>
''' A flowing-fluid settings panel that talks to the device only by queuing text commands through
''' ComPorts.SendComandToTxQueue. On load it hides the execute button, fills the liquid and gas
''' lists, then queues "ff" and "fd" requests before marking SetUpCompleted. Picking a liquid or gas
''' queues "ff,0,index" or "ff,1,index". The density box accepts only digits, backspace and a
''' period, and pressing Enter queues "fd,value" when the value is in range and differs from the
''' device's stored value. GetInstance creates the shared instance on first call.
''' </summary>
Public Class FF_Panel
    Inherits TaskPanelBase


    Public Shared panelInstance As FF_Panel
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As FF_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FF_Panel()
        End If
        Return panelInstance
    End Function

    Private Sub FF_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Flowing Fluid"
        Me.ExececuteMethodButton.Visible = False
        Me.InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()

        Me.UpdateParameters()
        Me.SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False
        ' Items are added only while a list is empty, so running this again does not add
        ' duplicates.
        If Me.ComboBox1.Items.Count = 0 Then
            Me.ComboBox1.Items.AddRange(New Object() {"Water", "Ammonia", "Chlorine", "Oil", "Other Liquid"})
            Me.ComboBox1.SelectedItem = "Water"
        End If
        If Me.ComboBox2.Items.Count = 0 Then
            Me.ComboBox2.Items.AddRange(New Object() {"Natural Gas", "Steam", "Air", "Argon", "Ammonia", "CO", "CO2", "Helium", "Hydrogen", "Methane", "Nitrogen", "Oxygen", "Other Gas"})
            Me.ComboBox2.SelectedItem = "Natural Gas"
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        Me.UpdateParameters()
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        ' This sets up a two-step bar starting at its first step, one step for each of the two
        ' requests queued below.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("ff")
        ComPorts.SendComandToTxQueue("fd")
    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        Me.ExececuteMethodButton.Visible = True
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        ' The index follows the AddRange order, so picking "Chlorine" sends "ff,0,2".
        Dim comStrval As String = Me.ComboBox1.SelectedIndex.ToString()
        ComPorts.SendComandToTxQueue("ff" + ",0," + comStrval)
    End Sub

    Private Sub ComboBox2_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectionChangeCommitted
        Dim comStrval As String = Me.ComboBox2.SelectedIndex.ToString()
        ' For example, "Steam" is index 1 and sends "ff,1,1".
        ComPorts.SendComandToTxQueue("ff" + ",1," + comStrval)
    End Sub

    Private Sub txtFDatSTD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFDatSTD.KeyPress


        Dim KeyAsciiCode As Integer
        KeyAsciiCode = Asc(e.KeyChar)

        ' A single character is numeric only if it is a digit; 8 is backspace and 46 is a period,
        ' and both pass through untouched.
        If Not IsNumeric(Chr(KeyAsciiCode)) And KeyAsciiCode <> 8 And KeyAsciiCode <> 46 Then
            If KeyAsciiCode = 13 Then
                ' Val reads only the leading number, so "1.5x" gives 1.5 and empty text gives 0;
                ' nothing is sent if this matches the stored device value.
                If Val(ComPorts.allGiDevices(MainForm.CurDevInd).FD_at_STD) <> Val(Me.txtFDatSTD.Text) Then
                    ' The upper bound is exclusive: 99.999 is accepted, but 100 shows the message.
                    If (Val(Me.txtFDatSTD.Text) >= 0) And (Val(Me.txtFDatSTD.Text) < 100) Then
                        ' The number checked is sent, not the text typed.
                        ComPorts.SendComandToTxQueue("fd" + "," + Val(Me.txtFDatSTD.Text).ToString(Globalization.CultureInfo.InvariantCulture))
                    Else
                        MessageBox.Show("Fluid Density Value is out of the range [0-99.999] g/cm3: " + Me.txtFDatSTD.Text + vbCrLf + "Please correct settings and try again!")
                    End If
                End If
            Else
                ' Any other key gets code 0 and is discarded below.
                KeyAsciiCode = 0
            End If
        End If

        ' Enter keeps code 13, so it is not marked handled.
        If KeyAsciiCode = 0 Then e.Handled = True

    End Sub

End Class
