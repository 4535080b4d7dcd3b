' Runs a desktop client for flow meters on a serial RS-232 or RS-485 bus. It keeps a grid with one
' row per listed meter, built from per-row control arrays. Menu handlers queue text commands
' through ComPorts. Replies reach AccessForm on the UI thread and are split at CR. Each run is a
' chain of one-shot timers: a tick stops its timer, queues a batch of commands, and the chain goes
' on when the batch ends or tmrRxTimeOut fires. CurDevInd and strCurrentAddress pick the target
' meter, and AllPIDevIndexes maps grid rows to meter indexes. InitializeTableLayout must run only
' after TotalPIDev, AllPIDevIndexes and NumOfControllers are set.
Imports TalvaTo.ComPorts

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The RS-485 address of the meter that commands go to. Every path here that changes CurDevInd
    ''' sets this from allGiDevices(CurDevInd).RS485Address right after, which keeps the two in
    ''' step.
    ''' </summary>
    Public strCurrentAddress As String
    ''' <summary>
    ''' Set by SetPText_KeyPress to the address of the meter whose set point is pending.
    ''' </summary>
    Public strAllPI_SP_Address As String
    ''' <summary>
    ''' A zero-based meter index into allGiDevices and allPiDevices; the grid and the bus list show
    ''' it as index + 1. Runs overwrite it while they move from meter to meter, and CurDevIndexTmp
    ''' keeps the user's choice meanwhile.
    ''' </summary>
    Public CurDevInd As Integer
    ''' <summary>
    ''' 65 slots (0 to 64), indexed by meter index. DisplayDeviceAddresses fills them from the bus
    ''' table's Description column.
    ''' </summary>
    Public myDeviceName(64) As String

    ''' <summary>
    ''' The number of meters listed in AllPIDevIndexes, which is also the grid's row count.
    ''' SyncAllActiveDev keeps it between 0 and 65, matching the 65 slots of each control array.
    ''' </summary>
    Friend TotalPIDev As Integer
    ''' <summary>
    ''' The count of listed meters whose TPoption is "Y". Any value above 0 adds the temperature and
    ''' pressure columns to the grid.
    ''' </summary>
    Friend NumOfControllers As Integer
    ''' <summary>
    ''' A single pending set point. SetPText_KeyPress fills it, tmrAllPIRead_Tick sends it when
    ''' CurDevInd reaches AllPI_SP_Index, and the tick after that clears it. A second Enter before
    ''' it is sent overwrites the index and the value.
    ''' </summary>
    Friend AllPISPRequest As Boolean
    Friend AllPI_SP_Index As Integer
    Friend AllPI_SP_Value As String

    ''' <summary>
    ''' These arrays are indexed by grid row, not by meter index. Each has 65 slots, and
    ''' AllPIDevIndexes gives the meter of each row.
    ''' </summary>
    Friend DeviceNum(64) As System.Windows.Forms.Label
    Friend TagName(64) As System.Windows.Forms.Label
    Friend SetPoint(64) As System.Windows.Forms.TextBox
    Friend FlowRate(64) As System.Windows.Forms.Label
    Friend Totalizer(64) As System.Windows.Forms.Label
    Friend FlowAlarm(64) As System.Windows.Forms.Label
    Friend Tot1OnOff(64) As System.Windows.Forms.Button
    Friend AlmOnOff(64) As System.Windows.Forms.Button
    Friend Tot1Panel(64) As Panel
    Friend AlmPanel(64) As Panel
    Friend cboEngUnit(64) As ComboBox
    Friend EUCondition(64) As Label
    Friend TempReading(64) As Label
    Friend PressReading(64) As Label
    Private toolTip1 As ToolTip
    ''' <summary>
    ''' Maps a grid row to a meter index. SyncAllActiveDev sets every entry from TotalPIDev on to
    ''' -1, and the grid leaves a row with -1 blank. Being Shared, one mapping serves every instance
    ''' of the form.
    ''' </summary>
    Friend Shared AllPIDevIndexes(64) As Integer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' Rebuilds the grid from scratch. It has TotalPIDev rows, 7 or 9 data columns and, added last
    ''' by AddSetPointColumn, a set-point column. Each column gets its own loop over the rows, and
    ''' every row takes its meter from AllPIDevIndexes.
    ''' </summary>
    Friend Sub InitializeTableLayout()
        Dim intAllPIGIIndex As Integer
        Dim intPos As Integer
        Dim intSpacePos As Integer
        Dim strTotalUnits As String = ""
        Dim strUnit As String
        Dim myColumnStyle As ColumnStyle

        GroupBox1.Visible = True
        ' Paired with ResumeLayout at the end, so the many Add calls below do not each start a
        ' layout pass.
        TableLayoutPanel1.SuspendLayout()
        ' The earlier grid's controls are disposed, not only removed, so their handles go too.
        Do While TableLayoutPanel1.Controls.Count > 0
            TableLayoutPanel1.Controls(0).Dispose()
        Loop
        ' Disposing a control removes it from its parent, which is what lowers Count and ends the
        ' loop above.
        TableLayoutPanel1.Controls.Clear()

        ' The size and cap are reset on every rebuild, so the 63 pixels that AddSetPointColumn
        ' adds to MaximumSize do not pile up over repeated builds.
        TableLayoutPanel1.Size = New Size(737, 25)
        TableLayoutPanel1.MaximumSize = New Size(767, 325)

        Refresh()

        ' The column count and the visibility of the header labels Label10 and Label7 both depend
        ' on whether any listed meter has the temperature/pressure option.
        If (NumOfControllers > 0) Then
            TableLayoutPanel1.ColumnCount = 9
            Label10.Visible = True
            Label7.Visible = True
        Else
            TableLayoutPanel1.ColumnCount = 7
            Label10.Visible = False
            Label7.Visible = False
        End If
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble

        ' The widths go in column order: 40 number, 140 name, 120 flow, 30 STD/ACT, 160 totalizer
        ' panel, 50 alarm panel and 70 units. They add up to 610. Temperature (50) and pressure
        ' (60) bring the total to 720, and AddSetPointColumn sums these same widths to place its
        ' header.
        TableLayoutPanel1.ColumnStyles.Clear()
        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 40
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 140
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 30
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 160
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

        If (NumOfControllers > 0) Then
            myColumnStyle = New ColumnStyle
            myColumnStyle.SizeType = SizeType.Absolute
            myColumnStyle.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)

            myColumnStyle = New ColumnStyle
            myColumnStyle.SizeType = SizeType.Absolute
            myColumnStyle.Width = 60
            TableLayoutPanel1.ColumnStyles.Add(myColumnStyle)
        End If

        TableLayoutPanel1.RowStyles.Clear()
        ' Every row is a fixed 24 pixels high, so the grid grows 24 pixels per meter until the
        ' 325-pixel MaximumSize height stops it.
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            Dim myRowStyle As New RowStyle
            myRowStyle.SizeType = SizeType.Absolute
            myRowStyle.Height = 24
            TableLayoutPanel1.RowStyles.Add(myRowStyle)
        Next intPos

        ' Device Numbers
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            ' The number shown is the meter index + 1, so meter index 4 shows 5. A row mapped to
            ' -1 keeps an empty label.
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            DeviceNum(intPos) = New System.Windows.Forms.Label
            DeviceNum(intPos).Size = New System.Drawing.Size(34, 14)
            DeviceNum(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            DeviceNum(intPos).Margin = New Padding(DeviceNum(intPos).Margin.Left, 4, DeviceNum(intPos).Margin.Right, DeviceNum(intPos).Margin.Bottom)
            If intAllPIGIIndex >= 0 Then
                DeviceNum(intPos).Text = intAllPIGIIndex + 1
            End If
            TableLayoutPanel1.Controls.Add(DeviceNum(intPos), 0, intPos)
        Next
        ' Device Name
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            TagName(intPos) = New System.Windows.Forms.Label
            TagName(intPos).Size = New System.Drawing.Size(135, 14)
            TagName(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            TagName(intPos).Margin = New Padding(0, 4, 0, 0)
            If intAllPIGIIndex >= 0 Then
                TagName(intPos).Text = myDeviceName(intAllPIGIIndex)
            End If
            TableLayoutPanel1.Controls.Add(TagName(intPos), 1, intPos)
        Next

        ' Flow Rate
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            FlowRate(intPos) = New System.Windows.Forms.Label
            FlowRate(intPos).Size = New System.Drawing.Size(115, 14)
            FlowRate(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            FlowRate(intPos).Margin = New Padding(0, 4, 0, 0)
            If intAllPIGIIndex >= 0 Then
                ' The value comes from allPiDevices and the units from allGiDevices, both read at
                ' the same meter index.
                FlowRate(intPos).Text = allPiDevices(intAllPIGIIndex).VolFlow & " " & allGiDevices(intAllPIGIIndex).VolFlowUnits
            End If
            TableLayoutPanel1.Controls.Add(FlowRate(intPos), 2, intPos)
        Next
        ' Engineering Condition
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            EUCondition(intPos) = New System.Windows.Forms.Label
            EUCondition(intPos).Size = New System.Drawing.Size(29, 14)
            EUCondition(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            EUCondition(intPos).Margin = New Padding(0, 4, 0, 0)
            If intAllPIGIIndex >= 0 Then
                ' "ACT" appears only when the meter has TPoption "Y" and its FlowUnitsConditions
                ' is not "S". A meter without the option always shows STD.
                If (allGiDevices(intAllPIGIIndex).TPoption = "Y") Then
                    If (allGiDevices(intAllPIGIIndex).FlowUnitsConditions = "S") Then
                        EUCondition(intPos).Text = "STD"
                    Else
                        EUCondition(intPos).Text = "ACT"
                    End If
                Else
                    EUCondition(intPos).Text = "STD"
                End If
            End If
            TableLayoutPanel1.Controls.Add(EUCondition(intPos), 3, intPos)
        Next

        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            Totalizer(intPos) = New Label
            Totalizer(intPos).Size = New System.Drawing.Size(95, 14)
            Totalizer(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            Totalizer(intPos).Margin = New Padding(0, 4, 0, 0)
            Totalizer(intPos).Anchor = AnchorStyles.Left
            Totalizer(intPos).Location = New Point(0, 2)
            If intAllPIGIIndex >= 0 Then
                ' For example, "L/min" gives "L", so the label reads "<reading> L".
                strTotalUnits = GetTotalUnitsAllPI(intAllPIGIIndex)
                Totalizer(intPos).Text = allPiDevices(intAllPIGIIndex).Total1Reading & " " & strTotalUnits
            End If
            ' The 158-wide panel holds the label at its left and a 20-pixel button at x 138. The
            ' button's right edge therefore sits at 158, inside the 160-pixel column.
            Tot1Panel(intPos) = New Panel
            Tot1Panel(intPos).Size = New System.Drawing.Size(158, 20)
            Tot1OnOff(intPos) = New Button
            Tot1OnOff(intPos).Size = New System.Drawing.Size(20, 20)
            Tot1OnOff(intPos).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Tot1OnOff(intPos).Margin = New Padding(0, 0, 0, 0)
            ' A Total1Mode of "S" gives a red "D"; anything else gives a green "E". A row mapped
            ' to -1 also gets "E", because AndAlso stops before allGiDevices(-1) is read.
            If intAllPIGIIndex >= 0 AndAlso allGiDevices(intAllPIGIIndex).Total1Mode = "S" Then
                Tot1OnOff(intPos).BackColor = Color.Red
                Tot1OnOff(intPos).Text = "D"
            Else
                Tot1OnOff(intPos).BackColor = Color.GreenYellow
                Tot1OnOff(intPos).Text = "E"
            End If
            Tot1OnOff(intPos).Anchor = AnchorStyles.Right
            Tot1OnOff(intPos).Location = New Point(138, 0)
            ' Each row has four tab slots starting at 50 + 4 * row: 50 for the set point, 51 for
            ' the totalizer button, 52 for the alarm button and 53 for the units combo. Row 2 thus
            ' uses 58 to 61.
            Tot1OnOff(intPos).TabIndex = intPos * 4 + 51
            ' Every row's button shares this one handler, and the event carries only the sender.
            AddHandler Tot1OnOff(intPos).Click, AddressOf Tot1_OnOff_All_Click
            Tot1Panel(intPos).Controls.Add(Totalizer(intPos))
            Tot1Panel(intPos).Controls.Add(Tot1OnOff(intPos))
            toolTip1.SetToolTip(Tot1OnOff(intPos), "Totalizer On/Off control")
            TableLayoutPanel1.Controls.Add(Tot1Panel(intPos), 4, intPos)
        Next

        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            FlowAlarm(intPos) = New Label
            FlowAlarm(intPos).Size = New System.Drawing.Size(18, 14)
            FlowAlarm(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            FlowAlarm(intPos).Margin = New Padding(0, 0, 0, 0)
            If intAllPIGIIndex >= 0 Then
                FlowAlarm(intPos).Text = allPiDevices(intAllPIGIIndex).FlowAlarmReading
            End If
            AlmPanel(intPos) = New Panel
            ' Button x 28 plus width 20 ends at 48, inside the 49-wide panel and the 50-pixel
            ' column.
            AlmPanel(intPos).Size = New System.Drawing.Size(49, 20)
            AlmOnOff(intPos) = New Button
            AlmOnOff(intPos).Size = New System.Drawing.Size(20, 20)
            AlmOnOff(intPos).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            AlmOnOff(intPos).Margin = New Padding(0, 0, 0, 0)
            ' Uses the same red "D" / green "E" rule as the totalizer button, this time driven by
            ' FlowAlarmMode.
            If intAllPIGIIndex >= 0 AndAlso allGiDevices(intAllPIGIIndex).FlowAlarmMode = "S" Then
                AlmOnOff(intPos).BackColor = Color.Red
                AlmOnOff(intPos).Text = "D"
            Else
                AlmOnOff(intPos).BackColor = Color.GreenYellow
                AlmOnOff(intPos).Text = "E"
            End If
            AlmOnOff(intPos).Anchor = AnchorStyles.Right
            AlmOnOff(intPos).Location = New Point(28, 0)
            AlmOnOff(intPos).TabIndex = intPos * 4 + 52
            AddHandler AlmOnOff(intPos).Click, AddressOf Alm_OnOff_All_Click
            AlmPanel(intPos).Controls.Add(FlowAlarm(intPos))
            AlmPanel(intPos).Controls.Add(AlmOnOff(intPos))
            toolTip1.SetToolTip(AlmOnOff(intPos), "Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(AlmPanel(intPos), 5, intPos)
        Next
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            cboEngUnit(intPos) = New ComboBox
            cboEngUnit(intPos).Size = New System.Drawing.Size(65, 10)
            cboEngUnit(intPos).DropDownStyle = ComboBoxStyle.DropDownList
            ' The handler is attached before the items are added and selected. Setting
            ' SelectedItem below therefore already raises cboEngUnit_All_SelectedIndexChanged
            ' during the build.
            AddHandler cboEngUnit(intPos).SelectedIndexChanged, AddressOf cboEngUnit_All_SelectedIndexChanged
            cboEngUnit(intPos).Margin = New Padding(2, 0, 0, 0)
            cboEngUnit(intPos).TabIndex = intPos * 4 + 53
            If intAllPIGIIndex >= 0 Then
                ' A new ComboBox has no items, so each meter row gets the list once. Rows mapped
                ' to -1 stay empty.
                If cboEngUnit(intPos).Items.Count = 0 Then
                    ' Add the items to the ComboBox.
                    cboEngUnit(intPos).Items.AddRange(New Object() {"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"})
                    ' Spaces are removed before matching, so "L / min" becomes "L/min". Because
                    ' the list is DropDownList, a unit not in the list leaves no item selected.
                    If Len(allGiDevices(intAllPIGIIndex).VolFlowUnits) > 0 Then
                        strUnit = allGiDevices(intAllPIGIIndex).VolFlowUnits
                        Do
                            intSpacePos = InStr(strUnit, " ")
                            ' A nonzero position counts as True. Each pass removes one space,
                            ' until InStr returns 0.
                            If intSpacePos Then
                                strUnit = Microsoft.VisualBasic.Left(strUnit, intSpacePos - 1) & Mid(strUnit, intSpacePos + 1)
                            End If
                        Loop Until intSpacePos = 0
                        cboEngUnit(intPos).SelectedItem = strUnit
                    Else
                        cboEngUnit(intPos).SelectedItem = "%"
                    End If
                End If
            End If
            TableLayoutPanel1.Controls.Add(cboEngUnit(intPos), 6, intPos)
        Next
        ' These columns cover every row once any meter has the option. GetAllPITable later clears
        ' the text for meters without it.
        If (NumOfControllers > 0) Then
            For intPos = 0 To TableLayoutPanel1.RowCount - 1
                TempReading(intPos) = New System.Windows.Forms.Label
                TempReading(intPos).Size = New System.Drawing.Size(49, 14)
                TempReading(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
                TempReading(intPos).Margin = New Padding(0, 4, 0, 0)
                ' This text stays until GetAllPITable or tmrPIRead_Tick writes a real reading.
                TempReading(intPos).Text = "70.1 F"
                TableLayoutPanel1.Controls.Add(TempReading(intPos), 7, intPos)
            Next
            For intPos = 0 To TableLayoutPanel1.RowCount - 1
                PressReading(intPos) = New System.Windows.Forms.Label
                PressReading(intPos).Size = New System.Drawing.Size(59, 14)
                PressReading(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
                PressReading(intPos).Margin = New Padding(0, 4, 0, 0)
                PressReading(intPos).Text = "14.7 PSIA"
                TableLayoutPanel1.Controls.Add(PressReading(intPos), 8, intPos)
            Next
        End If
        ' The set-point column goes in last because its header position is computed from the
        ' widths of all the columns above.
        AddSetPointColumn(AddressOf SetPText_KeyPress)
        TableLayoutPanel1.ResumeLayout()
        Refresh()
    End Sub

    ''' <summary>
    ''' Handles KeyPress for the grid's set-point boxes. Digits, backspace (8) and "." (46) pass
    ''' through, and other keys are cancelled. Enter does not send anything; it records a request
    ''' that tmrAllPIRead_Tick sends on the meter's turn.
    ''' </summary>
    Friend Sub SetPText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim lastControl As Control
        ' Was the key press a number, ., or delete ?
        Dim KeyAscii = Asc(e.KeyChar)
        Dim intRow As Integer
        Dim intAllPIGIIndex As Integer

        ' IsNumeric of a single character is True only for the digits 0 to 9.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                lastControl = sender
                ' A TabIndex below 50 means the sender is not a grid set-point box, so Enter does
                ' nothing.
                If lastControl.TabIndex >= 50 Then
                    ' The row comes from the sender's TabIndex, taking each row's
                    ' controls to start at 50 + 4 * row. For example, 58 gives (58 - 50) / 4 = 2.
                    ' "/" yields a Double that is rounded when stored in the Integer.
                    intRow = (lastControl.TabIndex - 50) / 4
                    intAllPIGIIndex = AllPIDevIndexes(intRow)
                    ' Enter on an empty box records nothing. The key is also not cancelled,
                    ' because KeyAscii is still 13.
                    If Len(SetPoint(intRow).Text) > 0 Then
                        AllPI_SP_Index = intAllPIGIIndex
                        strAllPI_SP_Address = allGiDevices(intAllPIGIIndex).RS485Address
                        ' Val reads up to the first character it cannot parse, so "12.5.3" gives
                        ' 12.5. Its Double result is stored as text, with a point whatever the
                        ' regional settings.
                        AllPI_SP_Value = Val(SetPoint(intRow).Text).ToString(Globalization.CultureInfo.InvariantCulture)
                        ' Returning here leaves e.Handled False, so the Enter key itself still
                        ' reaches the box.
                        AllPISPRequest = True
                        Return
                    End If
                End If
            Else
                ' Marks every other key, such as a letter or "-", for cancelling below.
                KeyAscii = 0
            End If
        End If
        ' No keystroke passed the SetPoint textbox
        If KeyAscii = 0 Then
            ' Yes...Cancel the keystroke
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Does the same key filtering for box 0 only. On Enter it stores the parsed value in
    ''' allPiDevices(CurDevInd).SetPoint and queues it right away as "s,&lt;value&gt;"; for example
    ''' "12.5" sends "s,12.5".
    ''' </summary>
    Friend Sub SetPText_KeyPressCurrent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Was the key press a number, ., or delete ?
        Dim KeyAscii = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                If Len(SetPoint(0).Text) > 0 Then
                    allPiDevices(CurDevInd).SetPoint = Val(SetPoint(0).Text).ToString(Globalization.CultureInfo.InvariantCulture)
                    ' The address is set before queuing, in the same order every sender in this
                    ' form uses.
                    strCurrentAddress = allGiDevices(CurDevInd).RS485Address
                    ComPorts.SendComandToTxQueue("s," & allPiDevices(CurDevInd).SetPoint)
                    Return
                End If
            Else
                KeyAscii = 0
            End If
        End If
        ' No keystroke passed the SetPoint textbox
        If KeyAscii = 0 Then
            ' Yes...Cancel the keystroke
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Follows ActiveControl down through nested ContainerControls, such as forms and user
    ''' controls, and returns the innermost control. It returns ctr unchanged when ctr is not a
    ''' container, and Nothing when a container has no active control.
    ''' </summary>
    Public Function FindFocussedControl(ByVal ctr As Control) As Control
        Dim container As ContainerControl = TryCast(ctr, ContainerControl)
        While container IsNot Nothing
            ctr = container.ActiveControl
            container = TryCast(ctr, ContainerControl)
        End While
        Return ctr
    End Function


    ''' <summary>
    ''' True when cboInterface has index 1. In RS-232 mode only meter index 0 is used.
    ''' </summary>
    Friend RS232 As Boolean
    ''' <summary>
    ''' These flags track the runs. RunPIupdateActive is the single-meter live read and
    ''' RunAllPIupdateActive the all-meter read. SyncAllActive is on while listed meters are being
    ''' synchronised, and AllDevSynchronized turns on once they all are. AllPIallRead marks a
    ''' finished round of the grid.
    ''' </summary>
    Friend RunPIupdateActive As Boolean
    Friend RunAllPIupdateActive As Boolean
    Friend SyncAllActive As Boolean
    Friend SyncCurrentActive As Boolean
    Friend AllDevSynchronized As Boolean
    Friend AllPIallRead As Boolean
    ''' <summary>
    ''' Holds the user's meter during an all-meter sync. tmrSincAll_Tick and StopRuns put it back.
    ''' </summary>
    Friend CurDevIndexTmp As Integer
    ''' <summary>
    ''' The grid row read by the all-meter run. It counts from 0 to TotalPIDev - 1 and then wraps to
    ''' 0.
    ''' </summary>
    Friend AllDev As Integer
    ''' <summary>
    ''' Counts the single-meter run's time-outs; this form only increments it.
    ''' </summary>
    Friend PI_Current_TimerTimeOut As Integer
    ''' <summary>
    ''' The last flow alarm value shown in row 0. The text colour is only changed when a new value
    ''' differs from it.
    ''' </summary>
    Friend FAlarmStatusHold As String
    Friend EventCodeHold As Integer
    Friend EU_Hold As String
    ''' <summary>
    ''' Row i describes meter index i, so row order decides which meter gets which address.
    ''' </summary>
    Friend RS485BusTable As New DataTable
    ''' <summary>
    ''' LoadBusTable applies the bus table only while this is True.
    ''' </summary>
    Friend TableExsist As Boolean
    ''' <summary>
    ''' WritePILog writes this table, and nothing is logged while it is Nothing. GetAllPITable
    ''' builds tables with the same columns.
    ''' </summary>
    Friend PITable As DataTable

    ' The commands of one synchronisation of a meter. The reply to the last, t,s, ends it.
    Private Shared ReadOnly SyncQueries() As String = {"mr,1", "mr,2", "mi", "g,s", "u,s", "fc,s", "tr", "a,s", "ta,s", "pa,s", "t,s"}
    ''' <summary>
    ''' Holds any text after the last CR until the rest of that reply arrives. A time-out empties
    ''' it.
    ''' </summary>
    Private ReceiveBuffer As String = ""
    ''' <summary>
    ''' The position in AllPIDevIndexes of the meter being synchronised. It starts at -1 so the
    ''' first tick makes it 0.
    ''' </summary>
    Private SyncAllPos As Integer
    ''' <summary>
    ''' Records which grid request the last cycle sent: 0 none, 1 totalizer mode, 2 units, 3 alarm,
    ''' 4 set point. The next tick clears that request's flag.
    ''' </summary>
    Private AllPIRequestSent As Integer
    Private PILogActive As Boolean
    ''' <summary>
    ''' The log goes in the application's startup folder.
    ''' </summary>
    Friend PILogFile As String = IO.Path.Combine(Application.StartupPath, "PILog.csv")

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ComPorts.FindComPorts()
        If Not ComPorts.comPortExists Then MessageBox.Show(ComPorts.noComPortsMessage)
        ' UserPort1 is created before any step below calls AccessForm or SetSelectedPort, both of
        ' which read it.
        UserPort1 = New ComPorts
        AddHandler ComPorts.UserInterfaceData, AddressOf AccessForm

        ' The saved choice of port and interface, or the first port found.
        UserPort1.SavedPortName = My.Settings.PortName
        ' Falls back to the first port found only when no name was saved.
        If UserPort1.SavedPortName = "" And ComPorts.comPortExists Then UserPort1.SavedPortName = ComPorts.myPortNames(0)
        If ComPorts.comPortExists Then cboPortName.Items.AddRange(ComPorts.myPortNames)
        ' A saved port that is not present now is still added to the list, so it can stay
        ' selected.
        If UserPort1.SavedPortName <> "" And Not cboPortName.Items.Contains(UserPort1.SavedPortName) Then cboPortName.Items.Add(UserPort1.SavedPortName)
        ' Selecting the item raises cboPortName_SelectedIndexChanged, which saves the name and
        ' already runs SetSelectedPort. The explicit call below covers the case where nothing was
        ' selected.
        cboPortName.SelectedItem = UserPort1.SavedPortName
        ' This raises cboInterface_SelectedIndexChanged, which reads allGiDevices(CurDevInd). The
        ' meter data must therefore exist before Load runs.
        If My.Settings.RS232 Then cboInterface.SelectedIndex = 1 Else cboInterface.SelectedIndex = 0
        SetSelectedPort()
        LoadBusTable()

        ' tmrTxQueue keeps sending queued commands for the whole life of the form.
        tmrTxQueue.Start()
        ' Mono's SerialPort never raises DataReceived, so the port is polled instead.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then tmrRxPoll.Start()
    End Sub

    ''' <summary>
    ''' Loads the RS-485 bus list from My.Settings into the meters, as BusSettingsDialog saves it.
    ''' </summary>
    Friend Sub LoadBusTable()
        Dim intPos As Integer
        Dim intActive As Integer = 0
        Dim row As DataRow
        ' The table is replaced only when the setting holds entries; otherwise the existing
        ' RS485BusTable stays.
        If My.Settings.RS485Bus IsNot Nothing AndAlso My.Settings.RS485Bus.Count > 0 Then
            RS485BusTable = BusSettingsDialog.GetBusTable()
        End If
        If TableExsist Then
            For intPos = 0 To RS485BusTable.Rows.Count - 1
                row = RS485BusTable.Rows(intPos)
                allGiDevices(intPos).RS485Address = row("Address").ToString
                ' A meter counts as present only when its Active cell reads exactly "1".
                allGiDevices(intPos).PresentOnBus = (row("Active").ToString = "1")
                If allGiDevices(intPos).PresentOnBus Then intActive = intActive + 1
            Next
            DisplayDeviceAddresses()
            ' For example, 5 rows of which 3 are active show "Total Devices: 5/3".
            ToolStripStatusLabel8.Text = "Total Devices: " & RS485BusTable.Rows.Count & "/" & intActive
        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every timer stops before the port closes, so no tick can queue or read on a closed port.
        tmrTxQueue.Stop()
        tmrRxTimeOut.Stop()
        tmrPIRead.Stop()
        tmrAllPIRead.Stop()
        tmrSincAll.Stop()
        tmrRxPoll.Stop()
        If UserPort1 IsNot Nothing Then
            UserPort1.CloseComPort(UserPort1.SelectedPort)
            ' UserInterfaceData is reached through the class name, so it is a Shared event.
            ' Removing the handler stops it from holding on to this closed form.
            RemoveHandler ComPorts.UserInterfaceData, AddressOf AccessForm
        End If
    End Sub

    ''' <summary>
    ''' Gives the port the saved name, bit rate and handshake. A fresh SerialPort replaces the old
    ''' one, which OpenComPort closes as PreviousPort, so DataReceived is never attached twice.
    ''' </summary>
    Private Sub SetSelectedPort()
        ' Keeping the old port in PreviousPort lets OpenComPort close it later.
        UserPort1.PreviousPort = UserPort1.SelectedPort
        UserPort1.SelectedPort = New System.IO.Ports.SerialPort
        If UserPort1.SavedPortName <> "" Then UserPort1.SelectedPort.PortName = UserPort1.SavedPortName
        UserPort1.SelectedPort.BaudRate = UserPort1.SavedBitRate
        UserPort1.SelectedPort.Handshake = UserPort1.SavedHandshake
        ' With PortOpen False, the next OpenPort call opens the new port.
        UserPort1.PortChanged = True
        UserPort1.PortOpen = False
        AccessForm("DisplayCurrentSettings", "", Color.Black)
    End Sub

    Private Sub cboPortName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPortName.SelectedIndexChanged
        ' This returns while UserPort1 does not yet exist during Load, and when the selection is
        ' cleared.
        If UserPort1 Is Nothing Or cboPortName.SelectedIndex < 0 Then Return
        UserPort1.SavedPortName = cboPortName.SelectedItem.ToString
        My.Settings.PortName = UserPort1.SavedPortName
        SetSelectedPort()
    End Sub

    Private Sub cboInterface_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboInterface.SelectedIndexChanged
        ' Index 0 is RS-485 and index 1 is RS-232.
        RS232 = (cboInterface.SelectedIndex = 1)
        My.Settings.RS232 = RS232
        If UserPort1 IsNot Nothing Then UserPort1.SavedInterface = RS232
        ' RS-232 reaches one meter, number 1 (index 0).
        ToolStripComboBox1.Enabled = Not RS232
        If RS232 Then
            ' RS-232 always points at meter index 0. RS-485 takes the meter chosen in the toolbar
            ' list, if any.
            CurDevInd = 0
        ElseIf ToolStripComboBox1.SelectedIndex >= 0 Then
            CurDevInd = ToolStripComboBox1.SelectedIndex
        End If
        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        If UserPort1 IsNot Nothing Then AccessForm("DisplayCurrentSettings", "", Color.Black)
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        If ToolStripComboBox1.SelectedIndex >= 0 Then
            ' The list index is the meter index, as DisplayDeviceAddresses fills it.
            CurDevInd = ToolStripComboBox1.SelectedIndex
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        End If
    End Sub

    ''' <summary>
    ''' Lists the bus table's meters in ToolStripComboBox1; item i is meter index i.
    ''' </summary>
    Friend Sub DisplayDeviceAddresses()
        Dim intPos As Integer
        Dim row As DataRow
        ToolStripComboBox1.Items.Clear()
        For intPos = 0 To RS485BusTable.Rows.Count - 1
            row = RS485BusTable.Rows(intPos)
            myDeviceName(intPos) = row("Description").ToString
            ' For example, Number "3", Address "12" and Description "Line A" give the item "3: 12
            ' Line A".
            ToolStripComboBox1.Items.Add(row("Number").ToString & ": " & row("Address").ToString & " " & myDeviceName(intPos))
        Next
        ' Restores the selection only when that index exists. Doing so raises
        ' ToolStripComboBox1_SelectedIndexChanged, which refreshes strCurrentAddress.
        If CurDevInd < ToolStripComboBox1.Items.Count Then ToolStripComboBox1.SelectedIndex = CurDevInd
    End Sub

    ''' <summary>
    ''' Runs every ComPorts.UserInterfaceData action on the UI thread, where the parsers' default
    ''' form instances live.
    ''' </summary>
    Friend Sub AccessForm(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)
        Dim intPos As Integer
        Dim reply As String
        ' BeginInvoke posts the call to the UI thread and returns without waiting, so the calling
        ' thread is not held up. Posted calls run in the order they were posted.
        If InvokeRequired Then
            BeginInvoke(New AccessFormMarshalDelegate(AddressOf AccessForm), action, textToAdd, textColor)
            Return
        End If
        Select Case action
            Case "AppendToReceiveCommandBufer"
                ' A reply ends at CR; LF and empty pieces are dropped. Each piece leaves the buffer
                ' before it is parsed, and the queue is freed only after the parser has used
                ' myCommandInfo.
                ReceiveBuffer = ReceiveBuffer & textToAdd
                ' For example, "OK\r\nV" yields the reply "OK" and leaves "\nV". The leading LF is
                ' removed when the next CR completes that reply.
                intPos = InStr(ReceiveBuffer, vbCr)
                Do While intPos > 0
                    reply = Replace(Strings.Left(ReceiveBuffer, intPos - 1), vbLf, "")
                    ReceiveBuffer = Mid(ReceiveBuffer, intPos + 1)
                    If Len(reply) > 0 Then
                        ' Each complete reply stops the time-out for the command it answers.
                        ' Setting ReadyToTransmit after ProcessRxMessage lets tmrTxQueue send the
                        ' next command.
                        tmrRxTimeOut.Stop()
                        UserPort1.ProcessRxMessage(reply)
                        UserPort1.ReadyToTransmit = True
                    End If
                    intPos = InStr(ReceiveBuffer, vbCr)
                Loop
            Case "AppendToMonitorTextBox"
                ' LFs are removed first and CRs then become LFs, so both CRLF and a lone CR end up
                ' as one line break.
                AppendToMonitor(Replace(Replace(textToAdd, vbLf, ""), vbCr, vbLf), textColor)
            Case "DisplayTransmitedDataInTr"
                AppendToMonitor(textToAdd & vbLf, textColor)
            Case "DisplayStatus"
                If Len(textToAdd) > 0 Then
                    ToolStripStatusLabel2.Text = textToAdd
                ElseIf UserPort1.SelectedPort.IsOpen Then
                    ToolStripStatusLabel2.Text = "Port open"
                Else
                    ToolStripStatusLabel2.Text = "Port closed"
                End If
                ToolStripStatusLabel2.ForeColor = textColor
            Case "DisplayCurrentSettings"
                ToolStripStatusLabel1.Text = UserPort1.SelectedPort.PortName & " " & UserPort1.SelectedPort.BaudRate & " " & UserPort1.SelectedPort.Handshake.ToString & IIf(RS232, " RS-232", " RS-485") & IIf(UserPort1.SelectedPort.IsOpen, " open", " closed")
            Case "UpdateStatusLabel"
                ' A command has gone out: its reply is due within tmrRxTimeOut.Interval.
                tmrRxTimeOut.Stop()
                tmrRxTimeOut.Start()
                ' The label shows the queue tail index, and its background goes back to normal
                ' when that index is 0.
                ToolStripStatus_TQ.Text = "TQ:" & ComPorts.TxQueueTailIndex
                If ComPorts.TxQueueTailIndex = 0 Then ToolStripStatus_TQ.BackColor = SystemColors.Control
        End Select
    End Sub

    Private Sub AppendToMonitor(ByVal text As String, ByVal textColor As Color)
        ' Clears the monitor once it passes 20000 characters, which keeps its size bounded.
        If rtbMonitor.TextLength > 20000 Then rtbMonitor.Clear()
        ' Moving the caret to the end first makes SelectionColor apply only to the appended text.
        rtbMonitor.SelectionStart = rtbMonitor.TextLength
        rtbMonitor.SelectionColor = textColor
        rtbMonitor.AppendText(text)
        rtbMonitor.ScrollToCaret()
    End Sub

    Private Sub tmrTxQueue_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrTxQueue.Tick
        UserPort1.ProcessTxQueue()
    End Sub

    Private Sub tmrRxPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrRxPoll.Tick
        ' DataReceived is called with Nothing for both the sender and the event arguments.
        If UserPort1.SelectedPort.IsOpen AndAlso UserPort1.SelectedPort.BytesToRead > 0 Then UserPort1.DataReceived(Nothing, Nothing)
        ' Mono ends a modal dialog that hides itself (the dialogs' Cancel) without enabling this
        ' window again.
        If Not Enabled Then
            For Each open As Form In Application.OpenForms
                ' The window stays disabled while any modal dialog is still visible.
                If open.Modal AndAlso open.Visible Then Return
            Next
            Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' No reply came: frees the queue and drops the partial reply. A sync of all meters skips the
    ''' silent meter, the all-meter run moves to the next one, and the current-meter run reads again.
    ''' </summary>
    Friend Sub tmrRxTimeOut_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrRxTimeOut.Tick
        tmrRxTimeOut.Stop()
        ' Already free: the reply came before the transmission was reported.
        If UserPort1.ReadyToTransmit Then Return
        UserPort1.ReadyToTransmit = True
        ReceiveBuffer = ""
        ' The time-out message is not shown while an address search is running.
        If Not HW_RS485Find.SearchAddress_Active Then AccessForm("DisplayStatus", ComPorts.Rx_TimeOutComPortsMessage, Color.Red)
        ' During a sync of all meters the queue tail is reset and tmrSincAll moves on, so the
        ' silent meter's remaining sync is given up.
        If SyncAllActive Then
            ComPorts.TxQueueTailIndex = 0
            tmrSincAll.Start()
        ElseIf RunAllPIupdateActive And AllDevSynchronized Then
            ComPorts.TxQueueTailIndex = 0
            allPiDevices(CurDevInd).AllPIErrorCounter = allPiDevices(CurDevInd).AllPIErrorCounter + 1
            If AllDev < TotalPIDev - 1 Then
                AllDev = AllDev + 1
            Else
                AllDev = 0
                AllPIallRead = True
            End If
            CurDevInd = AllPIDevIndexes(AllDev)
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
            tmrAllPIRead.Start()
        ElseIf RunPIupdateActive And ComPorts.TxQueueTailIndex = 0 Then
            PI_Current_TimerTimeOut = PI_Current_TimerTimeOut + 1
            tmrPIRead.Start()
        End If
    End Sub

    ' Opens the port as the menu handlers do before they queue commands.
    Private Sub OpenPort()
        If Not UserPort1.PortOpen Then
            ' PortOpen stores OpenComPort's result, so a failed open is tried again on the next
            ' call.
            UserPort1.PortOpen = UserPort1.OpenComPort()
            ' Marks the port free so the queue can start sending at once.
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
    End Sub

    ' Shows the progress of count commands; the menus come back when the last one is sent.
    Private Sub StartProgress(ByVal count As Integer)
        ' tmrSincAll_Tick turns the menus back on at the end of a sync of all meters.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = count
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        ProgressBar1.Visible = True
        MenuStrip1.Enabled = False
        ToolStrip1.Enabled = False
    End Sub

    ' Ends the runs; the all-meter run hands the current meter back.
    Private Sub StopRuns()
        tmrPIRead.Stop()
        tmrAllPIRead.Stop()
        ' The user's meter is put back only after an all-meter run, because only that run moved
        ' CurDevInd. StopRuns does not stop tmrSincAll or clear SyncAllActive.
        If RunAllPIupdateActive Then
            CurDevInd = CurDevIndexTmp
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        End If
        RunPIupdateActive = False
        RunAllPIupdateActive = False
        PILogActive = False
        btnPILogControl.Text = "Start PI Log"
    End Sub

    ''' <summary>
    ''' Synchronises the current meter; with live, its grid row is then read by tmrPIRead.
    ''' </summary>
    Private Sub SyncCurrent(ByVal live As Boolean)
        ' Stopping the runs first keeps a run timer from queuing reads in the middle of this
        ' meter's sync queries.
        StopRuns()
        OpenPort()
        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        RunPIupdateActive = live
        SyncCurrentActive = True
        If live Then
            ' Clears the event display left over from the previous live read.
            EventCodeHold = 0
            txtEvRegister.Text = "0"
            lblDEventsList.Text = ""
            lblPIData.Visible = True
            txtEvRegister.Visible = True
            lblDEventsList.Visible = True
            cmdResetDER.Visible = True
        End If
        ' One progress step per query, so 11 in total.
        StartProgress(SyncQueries.Length)
        For Each query As String In SyncQueries
            ComPorts.SendComandToTxQueue(query)
        Next
    End Sub

    Private Sub SynchronizeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SynchronizeToolStripMenuItem.Click
        SyncCurrent(False)
    End Sub

    Private Sub ReadLiveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadLiveToolStripMenuItem.Click
        SyncCurrent(True)
    End Sub

    ''' <summary>
    ''' The next t,r reply, with no run on, hides the live controls.
    ''' </summary>
    Private Sub StopToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StopToolStripMenuItem.Click
        StopRuns()
        ComPorts.SendComandToTxQueue("t,r")
    End Sub

    ''' <summary>
    ''' Shows the last readings in row 0, then queues the next read cycle, which ends with t,r:
    ''' its reply starts this timer again. The e reply shows the events register itself.
    ''' </summary>
    Friend Sub tmrPIRead_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPIRead.Tick
        ' Stopping first makes each tick run once per cycle. The Return ends the chain after
        ' StopRuns.
        tmrPIRead.Stop()
        If Not RunPIupdateActive Then Return
        FlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & GetTotalUnitsAllPI(CurDevInd)
        FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading
        If allPiDevices(CurDevInd).FlowAlarmReading <> FAlarmStatusHold Then
            FAlarmStatusHold = allPiDevices(CurDevInd).FlowAlarmReading
            ' "H" and "L" show in red, and any other value in black.
            If FAlarmStatusHold = "H" Or FAlarmStatusHold = "L" Then FlowAlarm(0).ForeColor = Color.Red Else FlowAlarm(0).ForeColor = Color.Black
        End If
        ' Temperature and pressure are shown and read only for meters with TPoption "Y".
        If allGiDevices(CurDevInd).TPoption = "Y" Then
            TempReading(0).Text = allPiDevices(CurDevInd).TempReading
            PressReading(0).Text = allPiDevices(CurDevInd).PressReading
            TempAlarm(0).Text = allPiDevices(CurDevInd).TempAlarmReading
            PressAlarm(0).Text = allPiDevices(CurDevInd).PressAlarmReading
        End If

        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        ' The order is f, e, a,r, then tr, ta,r, pr and pa,r for optioned meters, with t,r always
        ' last so its reply closes the cycle.
        ComPorts.SendComandToTxQueue("f")
        ComPorts.SendComandToTxQueue("e")
        ComPorts.SendComandToTxQueue("a,r")
        If allGiDevices(CurDevInd).TPoption = "Y" Then
            ComPorts.SendComandToTxQueue("tr")
            ComPorts.SendComandToTxQueue("ta,r")
            ComPorts.SendComandToTxQueue("pr")
            ComPorts.SendComandToTxQueue("pa,r")
        End If
        ComPorts.SendComandToTxQueue("t,r")
    End Sub

    Private Sub cmdResetDER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdResetDER.Click
        ComPorts.SendComandToTxQueue("e,c")
    End Sub

    ''' <summary>
    ''' Lists the meters present on the bus (on RS-232 meter 0 only) in AllPIDevIndexes and starts
    ''' synchronising them one by one with tmrSincAll.
    ''' </summary>
    Friend Sub SyncAllActiveDev()
        Dim i As Integer
        Dim n As Integer = 0
        OpenPort()
        ' Scans all 65 meter indexes. On RS-232 only index 0 is taken, whatever its PresentOnBus
        ' says. For example, present meters 2, 5 and 7 give {2, 5, 7, -1, ...} and a TotalPIDev of
        ' 3.
        For i = 0 To 64
            If (RS232 And i = 0) Or (Not RS232 And allGiDevices(i).PresentOnBus) Then
                AllPIDevIndexes(n) = i
                n = n + 1
            End If
        Next
        For i = n To 64
            AllPIDevIndexes(i) = -1
        Next
        TotalPIDev = n
        If n = 0 Then
            RunAllPIupdateActive = False
            MessageBox.Show("No meter is marked present on the bus. Check the Bus Settings.")
            Return
        End If
        ' Saves the user's meter before the sync starts moving CurDevInd.
        CurDevIndexTmp = CurDevInd
        ' The requests of the earlier grid go with it, so every command of this synchronisation
        ' goes to the meter being synchronised.
        AllPI_TM1_Request = False
        AllPI_TM2_Request = False
        AllPI_Alm_Request = False
        AllPISPRequest = False
        SyncAllActive = True
        AllDevSynchronized = False
        ' Starting at -1 makes the first tick pick list position 0.
        SyncAllPos = -1
        ' For example, 3 meters give 3 × 11 + 1 = 34 steps.
        StartProgress(n * SyncQueries.Length + 1)
        tmrSincAll.Start()
    End Sub

    Private Sub SynchronizeAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SynchronizeAllToolStripMenuItem.Click
        StopRuns()
        SyncAllActiveDev()
    End Sub

    Private Sub ReadAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadAllToolStripMenuItem.Click
        StopRuns()
        ' Set before SyncAllActiveDev so that the end of the sync starts the read run.
        ' SyncAllActiveDev turns it off again when no meter is listed.
        RunAllPIupdateActive = True
        SyncAllActiveDev()
    End Sub

    ''' <summary>
    ''' Synchronises the next listed meter; after the last one builds the all-meter grid and starts
    ''' the all-meter run or the gas mixture.
    ''' </summary>
    Friend Sub tmrSincAll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrSincAll.Tick
        Dim i As Integer
        tmrSincAll.Stop()
        If Not SyncAllActive Then Return
        SyncAllPos = SyncAllPos + 1
        ' Each tick queues one meter's 11 queries. The timer ticks again after that meter ends, or
        ' after a time-out.
        If SyncAllPos < TotalPIDev Then
            CurDevInd = AllPIDevIndexes(SyncAllPos)
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
            For Each query As String In SyncQueries
                ComPorts.SendComandToTxQueue(query)
            Next
            Return
        End If
        ' After the last meter, the user's meter comes back, the optioned meters are counted and
        ' the grid is rebuilt with that count.
        SyncAllActive = False
        AllDevSynchronized = True
        CurDevInd = CurDevIndexTmp
        strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        NumOfControllers = 0
        For i = 0 To TotalPIDev - 1
            If allGiDevices(AllPIDevIndexes(i)).TPoption = "Y" Then NumOfControllers = NumOfControllers + 1
        Next
        ' The single-meter grid's temperature and pressure alarm headers have no column here.
        GroupBox1.Text = "Bus PI Data"
        Label11.Visible = False
        Label12.Visible = False
        Label7.Location = New Point(693, 13)
        InitializeTableLayout()
        ProgressBar1.Visible = False
        MenuStrip1.Enabled = True
        ToolStrip1.Enabled = True
        ' The read run starts at row 0 with the round flag clear, so nothing is logged until a
        ' full round is done.
        If RunAllPIupdateActive Then
            btnPILogControl.Enabled = True
            AllDev = 0
            AllPIallRead = False
            AllPIRequestSent = 0
            CurDevInd = AllPIDevIndexes(0)
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
            tmrAllPIRead.Start()
        End If
        ' The mixture dialog opens only after the grid is built, and the flag is cleared once it
        ' closes.
        If MixtureActive Then
            Mixture.ShowDialog()
            MixtureActive = False
        End If
    End Sub

    ''' <summary>
    ''' Turns one pending grid request into its command, then queues the read cycle of the meter in
    ''' row AllDev, ending with t,r: its reply moves to the next row and starts this timer again.
    ''' A request sent in the last cycle has had its reply, or its time-out, by now.
    ''' </summary>
    Friend Sub tmrAllPIRead_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAllPIRead.Tick
        tmrAllPIRead.Stop()
        If Not RunAllPIupdateActive Then Return
        ' For example, AllPIRequestSent 2 clears AllPI_TM2_Request, because the units command went
        ' out last cycle.
        Select Case AllPIRequestSent
            Case 1
                AllPI_TM1_Request = False
            Case 2
                AllPI_TM2_Request = False
            Case 3
                AllPI_Alm_Request = False
            Case 4
                AllPISPRequest = False
        End Select
        AllPIRequestSent = 0
        ' Logging happens once per full round, after AllDev has wrapped back to row 0.
        If AllPIallRead Then
            AllPIallRead = False
            If PILogActive Then WritePILog()
        End If

        ' At most one request is sent per cycle, taken in the order totalizer, units, alarm, set
        ' point. Any later ones wait for following cycles.
        If AllPI_TM1_Request Then
            ComPorts.SendComandToTxQueue("t," & AllPI_TM1_Value)
            AllPIRequestSent = 1
        ElseIf AllPI_TM2_Request Then
            If EU_All_PI_Command = "UD" Then
                ComPorts.SendComandToTxQueue(UDUnitsCommand(AllPI_TM2_Index))
            Else
                ComPorts.SendComandToTxQueue("u," & AllPI_TM2_Value)
            End If
            AllPIRequestSent = 2
        ElseIf AllPI_Alm_Request Then
            ComPorts.SendComandToTxQueue("a," & AllPI_Alm_Value)
            AllPIRequestSent = 3
        ElseIf AllPISPRequest And CurDevInd = AllPI_SP_Index Then
            ' Set points have no route of their own: this one waits for its meter's turn.
            ComPorts.SendComandToTxQueue("s," & AllPI_SP_Value)
            AllPIRequestSent = 4
        End If

        ' The read commands follow any request. t,r stays last so its reply moves the run on.
        ComPorts.SendComandToTxQueue("f")
        ComPorts.SendComandToTxQueue("a,r")
        If allGiDevices(CurDevInd).TPoption = "Y" Then
            ComPorts.SendComandToTxQueue("tr")
            ComPorts.SendComandToTxQueue("pr")
        End If
        ComPorts.SendComandToTxQueue("t,r")
    End Sub

    ''' <summary>
    ''' Shows the latest readings in the existing rows of the all-meter grid and returns them, one
    ''' row per meter.
    ''' </summary>
    Friend Function GetAllPITable() As DataTable
        ' Writes to the grid's labels for rows 0 to TotalPIDev - 1, so it needs a grid built for
        ' the current list. Rows mapped to -1 are skipped. Number is meter index + 1, and the
        ' temperature and pressure fields are filled for every meter.
        Dim intPos As Integer
        Dim i As Integer
        Dim table As New DataTable("PITable")
        table.Columns.Add("Number")
        table.Columns.Add("Tag")
        table.Columns.Add("Flow")
        table.Columns.Add("Units")
        table.Columns.Add("Totalizer")
        table.Columns.Add("Alarm")
        table.Columns.Add("Temperature")
        table.Columns.Add("Pressure")
        For intPos = 0 To TotalPIDev - 1
            i = AllPIDevIndexes(intPos)
            If i >= 0 Then
                FlowRate(intPos).Text = allPiDevices(i).VolFlow & " " & allGiDevices(i).VolFlowUnits
                Totalizer(intPos).Text = allPiDevices(i).Total1Reading & " " & GetTotalUnitsAllPI(i)
                FlowAlarm(intPos).Text = allPiDevices(i).FlowAlarmReading
                ' The temperature and pressure labels exist only when those columns were created,
                ' hence this guard.
                If NumOfControllers > 0 Then
                    If allGiDevices(i).TPoption = "Y" Then
                        TempReading(intPos).Text = allPiDevices(i).TempReading
                        PressReading(intPos).Text = allPiDevices(i).PressReading
                    Else
                        TempReading(intPos).Text = ""
                        PressReading(intPos).Text = ""
                    End If
                End If
                table.Rows.Add(i + 1, myDeviceName(i), allPiDevices(i).VolFlow, allGiDevices(i).VolFlowUnits, allPiDevices(i).Total1Reading, allPiDevices(i).FlowAlarmReading, allPiDevices(i).TempReading, allPiDevices(i).PressReading)
            End If
        Next
        Return table
    End Function

    Private Sub btnPILogControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPILogControl.Click
        ' Only the flag changes here. tmrAllPIRead_Tick writes the log after each round while the
        ' flag is on.
        PILogActive = Not PILogActive
        If PILogActive Then btnPILogControl.Text = "Stop PI Log" Else btnPILogControl.Text = "Start PI Log"
    End Sub

    ' Appends PITable to the CSV log, one line per meter, after every full round of the grid.
    Private Sub WritePILog()
        ' The check runs before the writer opens, because opening in append mode creates the file.
        ' The header is written only to a new file.
        Dim newFile As Boolean = Not IO.File.Exists(PILogFile)
        If PITable Is Nothing Then Return
        Using writer As New IO.StreamWriter(PILogFile, True)
            If newFile Then writer.WriteLine("Time,Number,Tag,Flow,Units,Totalizer,Alarm,Temperature,Pressure")
            For Each row As DataRow In PITable.Rows
                ' Each line is a timestamp in yyyy-MM-dd HH:mm:ss form followed by the row's eight
                ' fields, joined with commas.
                writer.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & "," & String.Join(",", row.ItemArray))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The totalizer unit of a meter: the volume before "/", or CF, Lb, UD and %*s for the flow
    ''' units without one, as Total1Panel shows it.
    ''' </summary>
    Friend Function GetTotalUnitsAllPI(ByVal devIndex As Integer) As String
        ' InStr is 1-based, so "mL/h" gives position 3 and Left returns "mL". Units with no "/" go
        ' through the table below, and any unit it does not list gives "".
        Dim strUnits As String = allGiDevices(devIndex).VolFlowUnits
        Dim intPos As Integer = InStr(strUnits, "/")
        If intPos > 0 Then Return Strings.Left(strUnits, intPos - 1)
        Select Case strUnits
            Case "CFH", "CFM"
                Return "CF"
            Case "LBPH", "LBPM"
                Return "Lb"
            Case "UD"
                Return "UD"
            Case "%"
                Return "%*s"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Adds the set point column at the right of the grid, one box per row with TabIndex
    ''' 50 + 4 * row, the row the set point handlers read.
    ''' </summary>
    Private Sub AddSetPointColumn(ByVal keyHandler As KeyPressEventHandler)
        Dim intPos As Integer
        ' Starts at the grid's left edge + 3 and adds each column width + 3 for the border. Seven
        ' columns give Left + 3 + 610 + 21 = Left + 634, and nine columns give Left + 750.
        Dim x As Single = TableLayoutPanel1.Left + 3
        For Each style As ColumnStyle In TableLayoutPanel1.ColumnStyles
            x = x + style.Width + 3
        Next
        lblSetPointHeader.Location = New Point(CInt(x), 13)
        ' The column count is raised first, so the new column's index is ColumnCount - 1: 7 or 9.
        TableLayoutPanel1.ColumnCount = TableLayoutPanel1.ColumnCount + 1
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 60))
        ' Widens the cap by 63: the 60-pixel column plus 3 for its border.
        TableLayoutPanel1.MaximumSize = New Size(TableLayoutPanel1.MaximumSize.Width + 63, TableLayoutPanel1.MaximumSize.Height)
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            SetPoint(intPos) = New TextBox
            SetPoint(intPos).Size = New Size(55, 20)
            SetPoint(intPos).Margin = New Padding(2, 0, 0, 0)
            SetPoint(intPos).TabIndex = intPos * 4 + 50
            ' Every box gets the key handler the caller passes in.
            AddHandler SetPoint(intPos).KeyPress, keyHandler
            toolTip1.SetToolTip(SetPoint(intPos), "Set point: type the value and press Enter")
            TableLayoutPanel1.Controls.Add(SetPoint(intPos), TableLayoutPanel1.ColumnCount - 1, intPos)
        Next
    End Sub

    ' Widens the window to the grid during a run.
    Private Sub GroupBox1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.SizeChanged
        ' Grows the window by exactly the overflow. For example, a Right of 800 with a
        ' ClientSize.Width of 780 adds 44 to the Width.
        If GroupBox1.Visible And GroupBox1.Right + 24 > ClientSize.Width Then Width = Width + GroupBox1.Right + 24 - ClientSize.Width
    End Sub

    Private Sub MeterSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MeterSettingsToolStripMenuItem.Click
        ' The port is opened before the dialog appears, so commands the dialog queues have an open
        ' port.
        OpenPort()
        MeterSettingsDialog.ShowDialog()
    End Sub

    Private Sub BusSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BusSettingsToolStripMenuItem.Click
        ' BusSettingsDialog is the default form instance. After Dispose, the next use of the name
        ' creates a new one.
        BusSettingsDialog.ShowDialog()
        ' Mono's grid keeps the state of a row added before, so each opening gets a new dialog.
        BusSettingsDialog.Dispose()
    End Sub

    Private Sub ExportConfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportConfigToolStripMenuItem.Click
        OpenPort()
        CF_Export.ShowDialog()
        ' A read left unfinished by Cancel starts again at the next opening, which Load runs only
        ' for a new dialog.
        If Not CF_Export.EE_Loaded Then CF_Export.Dispose()
    End Sub

    Private Sub ImportConfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImportConfigToolStripMenuItem.Click
        OpenPort()
        CF_Import.ShowDialog()
    End Sub

    Private Sub DiagnosticToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DiagnosticToolStripMenuItem.Click
        OpenPort()
        Diagnostic.ShowDialog()
    End Sub

    Private Sub EditConfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditConfigToolStripMenuItem.Click
        OpenPort()
        EditConfig.ShowDialog()
    End Sub

    Private Sub EventsLogFromFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EventsLogFromFileToolStripMenuItem.Click
        EL_FromFile.ShowDialog()
    End Sub

    ' LTCalibration's Cancel sends EU_Hold back if the calibration changed the units.
    Private Sub LTCalibrationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LTCalibrationToolStripMenuItem.Click
        OpenPort()
        ' Saves the current units before the calibration dialog can change them.
        EU_Hold = allGiDevices(CurDevInd).VolFlowUnits
        LTCalibration.ShowDialog()
    End Sub

End Class
