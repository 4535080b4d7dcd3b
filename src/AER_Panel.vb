' Lays out a ten-row grid of system event register entries and asks the device for new values over
' the serial link. One shared panel is created on demand by GetInstance. Load builds the grid
' once, guarded by FormCompLoaded, then UpdateParameters resets the main form's progress bar and
' queues the "d" command. The reset button repeats that whole request, and the update button
' queues only the command. SetUpCompleted becomes true only after the first load has built the
' grid and queued the first request.
Partial Public Class AER_Panel
    ''' <summary>
    ''' The arrays have an upper bound of 16, so each holds 17 slots. Only indices 0 to 9 are
    ''' filled, which leaves slots 10 to 16 as Nothing.
    ''' </summary>
    Dim labels(16) As Label
    Dim lblDescr(16) As Label
    ''' <summary>
    ''' Friend, so other code can change a row's status text. Ulabels(i) sits in column 2, row i of
    ''' TableLayoutPanel1.
    ''' </summary>
    Friend Ulabels(16) As Label
    Friend chkMask(16) As CheckBox
    ''' <summary>
    ''' Set after the grid is built so a repeated Load does not add a second set of labels to the
    ''' same table cells.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False

    ''' <summary>
    ''' Stays False until Load has finished building the controls and queued the first request, so
    ''' other code can test it before touching the panel.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Holds the instance handed out by GetInstance. Because New is public, a panel made with New
    ''' is a separate object and is not this one.
    ''' </summary>
    Public Shared panelInstance As AER_Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As AER_Panel
        If (panelInstance Is Nothing) Then
            panelInstance = New AER_Panel
        End If
        Return (panelInstance)

    End Function

    ''' <summary>
    ''' Building the controls between SuspendLayout and ResumeLayout lets the table lay out once for
    ''' all 30 labels instead of once per label. Update repaints the panel before the request is
    ''' queued.
    ''' </summary>
    Private Sub AER_Panel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.SuspendLayout()
        GroupBox2.Text = "System Events Register"
        Call InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()

        Call UpdateParameters()
        SetUpCompleted = True
    End Sub
    ''' <summary>
    ''' MethodNameLabel is cleared and hidden on every call, but the grid is built only when
    ''' FormCompLoaded is still False.
    ''' </summary>
    Private Sub InitializeUserControls()

        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

        If (FormCompLoaded = False) Then
            ' Single borders draw a line around every cell, which separates the number,
            ' description and status columns.
            Me.TableLayoutPanel1.CellBorderStyle = Windows.Forms.TableLayoutPanelCellBorderStyle.Single
            '
            '   Create labels 1 thru 10 
            '
            labels(0) = New Label : labels(0).Size = New Size(30, 20) : labels(0).TextAlign = ContentAlignment.MiddleLeft : labels(0).Text = "1" : TableLayoutPanel1.Controls.Add(labels(0), 0, 0)
            ' Column 0 numbers the rows 1 to 9 and then A. Rows 0 to 3 and row 9 get an explicit
            ' 30 by 20 size, while rows 4 to 8 keep the default Label size.
            labels(1) = New Label : labels(1).Size = New Size(30, 20) : labels(1).TextAlign = ContentAlignment.MiddleLeft : labels(1).Text = "2" : TableLayoutPanel1.Controls.Add(labels(1), 0, 1)
            labels(2) = New Label : labels(2).Size = New Size(30, 20) : labels(2).TextAlign = ContentAlignment.MiddleLeft : labels(2).Text = "3" : TableLayoutPanel1.Controls.Add(labels(2), 0, 2)
            labels(3) = New Label : labels(3).Size = New Size(30, 20) : labels(3).TextAlign = ContentAlignment.MiddleLeft : labels(3).Text = "4" : TableLayoutPanel1.Controls.Add(labels(3), 0, 3)
            labels(4) = New Label : labels(4).TextAlign = ContentAlignment.MiddleLeft : labels(4).Text = "5" : TableLayoutPanel1.Controls.Add(labels(4), 0, 4)
            labels(5) = New Label : labels(5).TextAlign = ContentAlignment.MiddleLeft : labels(5).Text = "6" : TableLayoutPanel1.Controls.Add(labels(5), 0, 5)
            labels(6) = New Label : labels(6).TextAlign = ContentAlignment.MiddleLeft : labels(6).Text = "7" : TableLayoutPanel1.Controls.Add(labels(6), 0, 6)
            labels(7) = New Label : labels(7).TextAlign = ContentAlignment.MiddleLeft : labels(7).Text = "8" : TableLayoutPanel1.Controls.Add(labels(7), 0, 7)
            labels(8) = New Label : labels(8).TextAlign = ContentAlignment.MiddleLeft : labels(8).Text = "9" : TableLayoutPanel1.Controls.Add(labels(8), 0, 8)
            labels(9) = New Label : labels(9).Size = New Size(30, 20) : labels(9).TextAlign = ContentAlignment.MiddleLeft : labels(9).Text = "A" : TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            ' Column 1 holds the descriptions. Rows 3 to 9 are widened to 130 pixels (row 5 to
            ' 140) so the longer texts fit, and rows 0 to 2 keep the default width.
            lblDescr(0) = New Label : lblDescr(0).TextAlign = ContentAlignment.MiddleLeft : lblDescr(0).Text = "High Flow Alarm" : TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)
            lblDescr(1) = New Label : lblDescr(1).TextAlign = ContentAlignment.MiddleLeft : lblDescr(1).Text = "Lowh Flow Alarm" : TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)
            lblDescr(2) = New Label : lblDescr(2).TextAlign = ContentAlignment.MiddleLeft : lblDescr(2).Text = "Totalizer > Limit" : TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)
            lblDescr(3) = New Label : lblDescr(3).Size = New Size(130, 20) : lblDescr(3).TextAlign = ContentAlignment.MiddleLeft : lblDescr(3).Text = "Sensor Temp. too High" : TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)
            lblDescr(4) = New Label : lblDescr(4).Size = New Size(130, 20) : lblDescr(4).TextAlign = ContentAlignment.MiddleLeft : lblDescr(4).Text = "Sensor Temp. too Low" : TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)
            lblDescr(5) = New Label : lblDescr(5).Size = New Size(140, 20) : lblDescr(5).TextAlign = ContentAlignment.MiddleLeft : lblDescr(5).Text = "Sensor Warm Up Active" : TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)
            lblDescr(6) = New Label : lblDescr(6).Size = New Size(130, 20) : lblDescr(6).TextAlign = ContentAlignment.MiddleLeft : lblDescr(6).Text = "CPU Temp. too High" : TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)
            lblDescr(7) = New Label : lblDescr(7).Size = New Size(130, 20) : lblDescr(7).TextAlign = ContentAlignment.MiddleLeft : lblDescr(7).Text = "Auto Zero Error" : TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)
            lblDescr(8) = New Label : lblDescr(8).Size = New Size(130, 20) : lblDescr(8).TextAlign = ContentAlignment.MiddleLeft : lblDescr(8).Text = "Auto Zero is Acive" : TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)
            lblDescr(9) = New Label : lblDescr(9).Size = New Size(130, 20) : lblDescr(9).TextAlign = ContentAlignment.MiddleLeft : lblDescr(9).Text = "Reserved" : TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)

            ' Column 2 starts every row with the text "O" until other code sets it through the
            ' Friend Ulabels array.
            Ulabels(0) = New Label : Ulabels(0).Size = New Size(30, 20) : Ulabels(0).TextAlign = ContentAlignment.MiddleLeft : Ulabels(0).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(0), 2, 0)
            Ulabels(1) = New Label : Ulabels(1).Size = New Size(30, 20) : Ulabels(1).TextAlign = ContentAlignment.MiddleLeft : Ulabels(1).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(1), 2, 1)
            Ulabels(2) = New Label : Ulabels(2).Size = New Size(30, 20) : Ulabels(2).TextAlign = ContentAlignment.MiddleLeft : Ulabels(2).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(2), 2, 2)
            Ulabels(3) = New Label : Ulabels(3).Size = New Size(30, 20) : Ulabels(3).TextAlign = ContentAlignment.MiddleLeft : Ulabels(3).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(3), 2, 3)
            Ulabels(4) = New Label : Ulabels(4).TextAlign = ContentAlignment.MiddleLeft : Ulabels(4).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(4), 2, 4)
            Ulabels(5) = New Label : Ulabels(5).TextAlign = ContentAlignment.MiddleLeft : Ulabels(5).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(5), 2, 5)
            Ulabels(6) = New Label : Ulabels(6).TextAlign = ContentAlignment.MiddleLeft : Ulabels(6).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(6), 2, 6)
            Ulabels(7) = New Label : Ulabels(7).TextAlign = ContentAlignment.MiddleLeft : Ulabels(7).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(7), 2, 7)
            Ulabels(8) = New Label : Ulabels(8).TextAlign = ContentAlignment.MiddleLeft : Ulabels(8).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(8), 2, 8)
            Ulabels(9) = New Label : Ulabels(9).Size = New Size(30, 20) : Ulabels(9).TextAlign = ContentAlignment.MiddleLeft : Ulabels(9).Text = "O" : TableLayoutPanel1.Controls.Add(Ulabels(9), 2, 9)
            ' Marks the grid as built so later calls skip this block.
            FormCompLoaded = True

        End If
    End Sub
    ''' <summary>
    ''' Repeats the full request from Load, including the progress bar reset, without rebuilding the
    ''' grid.
    ''' </summary>
    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click

    End Sub
    ''' <summary>
    ''' With Minimum 1, Maximum 2, Value 1 and Step 1, a single step moves the bar from 1 to 2,
    ''' which is its full range.
    ''' </summary>
    Private Sub UpdateParameters()
        My.Forms.MainForm.ProgressBar1.Visible = True
        My.Forms.MainForm.ProgressBar1.Minimum = 1
        My.Forms.MainForm.ProgressBar1.Maximum = 2
        My.Forms.MainForm.ProgressBar1.Value = 1
        My.Forms.MainForm.ProgressBar1.Step = 1
        ' Queues the same one-letter command that cmdUpdate sends.
        ComPorts.SendComandToTxQueue("d")

    End Sub

    ''' <summary>
    ''' Queues the request without touching the main form's progress bar, unlike UpdateParameters.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        ComPorts.SendComandToTxQueue("d")
    End Sub
End Class
