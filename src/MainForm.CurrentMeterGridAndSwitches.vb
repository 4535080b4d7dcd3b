' Builds and drives the meter grid for the one device at CurDevInd, and handles the unit,
' totalizer and alarm controls of the multi-row grid. InitializeTableLayoutCurrent disposes the
' old grid and fills row 0 of TableLayoutPanel1 with that device's readings, STD/ACT condition,
' enable buttons and a unit combo, adding temperature and pressure columns when TPoption is "Y".
' The row-0 handlers read the button text or combo selection set during that build and queue a
' command at once through ComPorts.SendComandToTxQueue. The _All_ handlers instead find the row
' from the sender's TabIndex, map it to a device through AllPIDevIndexes, and store a pending
' request in one of three field slots. The gas mixture menu item opens UserPort1 if it is closed
' and resets AllPIDevIndexes before calling SyncAllActiveDev.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opened on demand by GasMixtureToolStripMenuItem_Click when its PortOpen is False.
    ''' </summary>
    Public UserPort1 As ComPorts  'UserCOMport
    ''' <summary>
    ''' Three pending-request slots, one per kind: TM1 for totalizer enable, TM2 for flow units and
    ''' Alm for flow alarm enable. Each _All_ handler fills Index (device index from
    ''' AllPIDevIndexes), RawIndex (grid row), Address (the device's RS485Address) and Value, then
    ''' sets Request to True. A second event of the same kind overwrites the slot.
    ''' </summary>
    Friend AllPI_TM1_Index As Integer
    Friend AllPI_TM2_Index As Integer
    Friend AllPI_Alm_Index As Integer
    Friend AllPI_TM1_Value As String
    Friend AllPI_TM2_Value As String
    Friend AllPI_Alm_Value As String
    Public strAllPI_TM1_Address As String
    Public strAllPI_TM2_Address As String
    Public strAllPI_Alm_Address As String
    Friend AllPI_TM1_Request As Boolean
    Friend AllPI_TM2_Request As Boolean
    Friend AllPI_Alm_Request As Boolean
    Friend AllPI_TM1_RawIndex As Integer
    Friend AllPI_TM2_RawIndex As Integer
    Friend AllPI_Alm_RawIndex As Integer
    ''' <summary>
    ''' "UD" when the pending units request is for the user-defined unit, empty for a fixed unit;
    ''' set only together with AllPI_TM2_Request.
    ''' </summary>
    Friend EU_All_PI_Command As String
    ''' <summary>
    ''' Declared with upper bound 64, so each array has 65 elements, 0 to 64; this file fills only
    ''' element 0.
    ''' </summary>
    Friend TAlmOnOff(64) As Button
    Friend TAlmPanel(64) As Panel
    Friend PAlmOnOff(64) As Button
    Friend PAlmPanel(64) As Panel
    Friend TempAlarm(64) As Label
    Friend PressAlarm(64) As Label
    ''' <summary>
    ''' Set to True by the gas mixture menu item; nothing in this file sets it back.
    ''' </summary>
    Friend MixtureActive As Boolean

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label


    ''' <summary>
    ''' Rebuilds TableLayoutPanel1 with only row 0 filled, for device CurDevInd. The TPoption test
    ''' at the start indexes allGiDevices with CurDevInd before any CurDevInd &gt;= 0 guard, so the
    ''' method needs a valid device index. Layout stays suspended through the whole rebuild.
    ''' </summary>
    Friend Sub InitializeTableLayoutCurrent()
        Dim intSpacePos As Integer
        Dim m As Integer
        Dim myMargin As Padding
        Dim strTot1Units As String = ""
        GroupBox1.Text = "Meter PI Data"
        GroupBox1.Visible = True
        TableLayoutPanel1.SuspendLayout()
        ' The earlier grid's controls are disposed, not only removed, so their handles go too.
        Do While TableLayoutPanel1.Controls.Count > 0
            TableLayoutPanel1.Controls(0).Dispose()
        Loop
        TableLayoutPanel1.Controls.Clear()
        ' TPoption "Y" adds four columns of 50, 50, 60 and 50 px, so the absolute widths total 820
        ' px, inside the 857 px start width; the seven-column grid fits in 757 px.
        If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
            TableLayoutPanel1.ColumnCount = 11
            TableLayoutPanel1.Size = New Size(857, 25)
            TableLayoutPanel1.MaximumSize = New Size(880, 325)
        Else
            TableLayoutPanel1.ColumnCount = 7
            TableLayoutPanel1.Size = New Size(757, 25)
            TableLayoutPanel1.MaximumSize = New Size(780, 325)
        End If
        ' One 24 px absolute row is made for each of TotalPIDev rows, though this method puts
        ' controls only in row 0.
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble

        Refresh()
        ' Header labels for the extra columns are shown only with the TP option and placed at x
        ' 690, 740 and 800 above them.
        If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
            Label10.Visible = True
            Label11.Visible = True
            Label7.Visible = True
            Label12.Visible = True
            Label11.Location = New Point(690, 13)
            Label7.Location = New Point(740, 13)
            Label12.Location = New Point(800, 13)
        Else
            Label10.Visible = False
            Label7.Visible = False
            Label11.Visible = False
            Label12.Visible = False
        End If

        TableLayoutPanel1.ColumnStyles.Clear()

        ' The seven base widths total 610 px.
        Dim Column1 As ColumnStyle = New ColumnStyle()
        Column1.SizeType = SizeType.Absolute
        Column1.Width = 40
        TableLayoutPanel1.ColumnStyles.Add(Column1)

        Dim Column2 As ColumnStyle = New ColumnStyle()
        Column2.SizeType = SizeType.Absolute
        Column2.Width = 140
        TableLayoutPanel1.ColumnStyles.Add(Column2)

        Dim Column3 As ColumnStyle = New ColumnStyle()
        Column3.SizeType = SizeType.Absolute
        Column3.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(Column3)

        Dim Column4 As ColumnStyle = New ColumnStyle()
        Column4.SizeType = SizeType.Absolute
        Column4.Width = 30
        TableLayoutPanel1.ColumnStyles.Add(Column4)

        Dim Column5 As ColumnStyle = New ColumnStyle()
        Column5.SizeType = SizeType.Absolute
        Column5.Width = 160
        TableLayoutPanel1.ColumnStyles.Add(Column5)

        Dim Column6 As ColumnStyle = New ColumnStyle()
        Column6.SizeType = SizeType.Absolute
        Column6.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(Column6)

        Dim Column7 As ColumnStyle = New ColumnStyle()
        Column7.SizeType = SizeType.Absolute
        Column7.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(Column7)

        If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
            Dim Column8 As ColumnStyle = New ColumnStyle()
            Column8.SizeType = SizeType.Absolute
            Column8.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(Column8)

            Dim Column9 As ColumnStyle = New ColumnStyle()
            Column9.SizeType = SizeType.Absolute
            Column9.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(Column9)

            Dim Column10 As ColumnStyle = New ColumnStyle()
            Column10.SizeType = SizeType.Absolute
            Column10.Width = 60
            TableLayoutPanel1.ColumnStyles.Add(Column10)

            Dim Column11 As ColumnStyle = New ColumnStyle()
            Column11.SizeType = SizeType.Absolute
            Column11.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(Column11)
        End If

        TableLayoutPanel1.RowStyles.Clear()
        For m = 0 To TableLayoutPanel1.RowCount - 1
            Dim rowSty As RowStyle = New RowStyle()
            rowSty.SizeType = SizeType.Absolute
            rowSty.Height = 24
            TableLayoutPanel1.RowStyles.Add(rowSty)
        Next

        ' Each control is created new and stored in element 0 of the shared arrays, replacing the
        ' reference to the disposed one; the row-0 click handlers read these same elements.
        DeviceNum(0) = New Label
        DeviceNum(0).Size = New Size(34, 14)
        DeviceNum(0).TextAlign = ContentAlignment.BottomLeft
        myMargin = DeviceNum(0).Margin
        DeviceNum(0).Margin = New Padding(myMargin.Left, 4, myMargin.Right, myMargin.Bottom)
        ' Shown 1-based, so CurDevInd 0 displays "1".
        If CurDevInd >= 0 Then DeviceNum(0).Text = CStr(CurDevInd + 1)
        TableLayoutPanel1.Controls.Add(DeviceNum(0), 0, 0)

        TagName(0) = New Label
        TagName(0).Size = New Size(135, 14)
        TagName(0).TextAlign = ContentAlignment.BottomLeft
        TagName(0).Margin = New Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then TagName(0).Text = myDeviceName(CurDevInd)
        TableLayoutPanel1.Controls.Add(TagName(0), 1, 0)

        FlowRate(0) = New Label
        FlowRate(0).Size = New Size(115, 14)
        FlowRate(0).TextAlign = ContentAlignment.BottomLeft
        FlowRate(0).Margin = New Padding(0, 4, 0, 0)
        ' Reading and units are joined by one space, e.g. VolFlow "12.5" and VolFlowUnits "L/min"
        ' give "12.5 L/min".
        If CurDevInd >= 0 Then FlowRate(0).Text = ComPorts.allPiDevices(CurDevInd).VolFlow & " " & ComPorts.allGiDevices(CurDevInd).VolFlowUnits
        TableLayoutPanel1.Controls.Add(FlowRate(0), 2, 0)

        EUCondition(0) = New Label
        EUCondition(0).Size = New Size(29, 14)
        EUCondition(0).TextAlign = ContentAlignment.BottomLeft
        EUCondition(0).Margin = New Padding(0, 4, 0, 0)
        ' With the TP option, FlowUnitsConditions "S" shows STD and any other value ACT; without
        ' it the column always shows STD.
        If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
            If ComPorts.allGiDevices(CurDevInd).FlowUnitsConditions = "S" Then
                EUCondition(0).Text = "STD"
            Else
                EUCondition(0).Text = "ACT"
            End If
        Else
            EUCondition(0).Text = "STD"
        End If
        TableLayoutPanel1.Controls.Add(EUCondition(0), 3, 0)

        Totalizer(0) = New Label
        Totalizer(0).Size = New Size(128, 14)
        Totalizer(0).TextAlign = ContentAlignment.BottomLeft
        Totalizer(0).Margin = New Padding(0, 4, 0, 0)
        Totalizer(0).Anchor = AnchorStyles.Left
        ' Label and button share one 158 px panel so a single cell holds both; the 20 px button at
        ' x 138 ends at the panel's right edge.
        Totalizer(0).Location = New Point(0, 2)
        If CurDevInd >= 0 Then
            strTot1Units = GetTotalUnitsAllPI(CurDevInd)
            Totalizer(0).Text = ComPorts.allPiDevices(CurDevInd).Total1Reading & " " & strTot1Units
        End If

        Tot1Panel(0) = New Panel
        Tot1Panel(0).Size = New Size(158, 20)

        Tot1OnOff(0) = New Button
        Tot1OnOff(0).Size = New Size(20, 20)
        Tot1OnOff(0).TextAlign = ContentAlignment.MiddleCenter
        Tot1OnOff(0).Margin = New Padding(0, 0, 0, 0)
        ' Colour and text record the state: Total1Mode "S" shows a red "D", any other value a
        ' green "E". Tot1_OnOff_Click picks its command from this text.
        If ComPorts.allGiDevices(CurDevInd).Total1Mode = "S" Then
            Tot1OnOff(0).BackColor = Color.Red
            Tot1OnOff(0).Text = "D"
        Else
            Tot1OnOff(0).BackColor = Color.GreenYellow
            Tot1OnOff(0).Text = "E"
        End If
        Tot1OnOff(0).Anchor = AnchorStyles.Right
        Tot1OnOff(0).Location = New Point(138, 0)
        AddHandler Tot1OnOff(0).Click, AddressOf Tot1_OnOff_Click
        Tot1Panel(0).Controls.Add(Totalizer(0))
        Tot1Panel(0).Controls.Add(Tot1OnOff(0))
        toolTip1.SetToolTip(Tot1OnOff(0), "Totalizer On/Off control")
        TableLayoutPanel1.Controls.Add(Tot1Panel(0), 4, 0)

        FlowAlarm(0) = New Label
        FlowAlarm(0).Size = New Size(18, 14)
        FlowAlarm(0).TextAlign = ContentAlignment.BottomLeft
        FlowAlarm(0).Margin = New Padding(0, 0, 0, 0)
        If CurDevInd >= 0 Then FlowAlarm(0).Text = ComPorts.allPiDevices(CurDevInd).FlowAlarmReading

        AlmPanel(0) = New Panel
        AlmPanel(0).Size = New Size(49, 20)

        AlmOnOff(0) = New Button
        AlmOnOff(0).Size = New Size(20, 20)
        AlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
        AlmOnOff(0).Margin = New Padding(0, 0, 0, 0)
        ' The flow alarm tests FlowAlarmMode for "S", while the temperature and pressure alarms
        ' below test their modes for "D".
        If ComPorts.allGiDevices(CurDevInd).FlowAlarmMode = "S" Then
            AlmOnOff(0).BackColor = Color.Red
            AlmOnOff(0).Text = "D"
        Else
            AlmOnOff(0).BackColor = Color.GreenYellow
            AlmOnOff(0).Text = "E"
        End If
        AlmOnOff(0).Anchor = AnchorStyles.Right
        ' At x 28 the 20 px button ends at 48, inside the 49 px panel.
        AlmOnOff(0).Location = New Point(28, 0)
        AddHandler AlmOnOff(0).Click, AddressOf Alm_OnOff_Click
        AlmPanel(0).Controls.Add(FlowAlarm(0))
        AlmPanel(0).Controls.Add(AlmOnOff(0))
        toolTip1.SetToolTip(AlmOnOff(0), "Alarm On/Off control")
        TableLayoutPanel1.Controls.Add(AlmPanel(0), 5, 0)

        cboEngUnit(0) = New ComboBox
        cboEngUnit(0).Size = New Size(65, 10)
        cboEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
        ' The handler is attached before the list is filled, so setting SelectedItem below already
        ' raises SelectedIndexChanged. A fixed unit that matches VolFlowUnits then queues nothing,
        ' "%" chosen for empty units queues "u,%", and a selected "UD" queues UDUnitsCommand.
        AddHandler cboEngUnit(0).SelectedIndexChanged, AddressOf cboEngUnit_SelectedIndexChanged
        cboEngUnit(0).Margin = New Padding(2, 0, 0, 0)
        ' A newly created ComboBox has no items, so this block always fills the list here.
        If cboEngUnit(0).Items.Count = 0 Then
            cboEngUnit(0).Items.AddRange(New Object() {"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"})
            If Len(ComPorts.allGiDevices(CurDevInd).VolFlowUnits) > 0 Then
                Dim strUnit As String = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
                ' Removes spaces one at a time until InStr finds none, e.g. "mL / min" becomes
                ' "mL/min", which matches the list entry and the Replace used by the change
                ' handler.
                Do
                    intSpacePos = InStr(strUnit, " ")
                    If (intSpacePos <> 0) Then strUnit = Strings.Left(strUnit, intSpacePos - 1) & Mid(strUnit, intSpacePos + 1)
                Loop While (intSpacePos <> 0)
                cboEngUnit(0).SelectedItem = strUnit
            Else
                cboEngUnit(0).SelectedItem = "%"
            End If
        End If
        TableLayoutPanel1.Controls.Add(cboEngUnit(0), 6, 0)

        ' The four TP controls go in columns 7 to 10, after the unit combo.
        If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
            TempReading(0) = New Label
            TempReading(0).Size = New Size(49, 14)
            TempReading(0).TextAlign = ContentAlignment.BottomLeft
            TempReading(0).Margin = New Padding(0, 4, 0, 0)
            ' Temperature and pressure readings get fixed text at build time and are not read from
            ' allPiDevices here.
            TempReading(0).Text = "70.1 F"
            TableLayoutPanel1.Controls.Add(TempReading(0), 7, 0)

            TempAlarm(0) = New Label
            TempAlarm(0).Size = New Size(18, 14)
            TempAlarm(0).TextAlign = ContentAlignment.BottomLeft
            TempAlarm(0).Margin = New Padding(0, 0, 0, 0)
            If CurDevInd >= 0 Then TempAlarm(0).Text = ComPorts.allPiDevices(CurDevInd).TempAlarmReading

            TAlmPanel(0) = New Panel
            TAlmPanel(0).Size = New Size(49, 20)

            TAlmOnOff(0) = New Button
            TAlmOnOff(0).Size = New Size(20, 20)
            TAlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
            TAlmOnOff(0).Margin = New Padding(0, 0, 0, 0)
            ' TempAlarmMode "D" shows a red "D"; any other value, empty included, shows a green
            ' "E".
            If ComPorts.allGiDevices(CurDevInd).TempAlarmMode = "D" Then
                TAlmOnOff(0).BackColor = Color.Red
                TAlmOnOff(0).Text = "D"
            Else
                TAlmOnOff(0).BackColor = Color.GreenYellow
                TAlmOnOff(0).Text = "E"
            End If
            TAlmOnOff(0).Anchor = AnchorStyles.Right
            TAlmOnOff(0).Location = New Point(28, 0)
            AddHandler TAlmOnOff(0).Click, AddressOf TAlm_OnOff_Click
            TAlmPanel(0).Controls.Add(TempAlarm(0))
            TAlmPanel(0).Controls.Add(TAlmOnOff(0))
            toolTip1.SetToolTip(TAlmOnOff(0), "Temperature Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(TAlmPanel(0), 8, 0)

            PressReading(0) = New Label
            PressReading(0).Size = New Size(59, 14)
            PressReading(0).TextAlign = ContentAlignment.BottomLeft
            PressReading(0).Margin = New Padding(0, 4, 0, 0)
            PressReading(0).Text = "14.7 PSIA"
            TableLayoutPanel1.Controls.Add(PressReading(0), 9, 0)

            PressAlarm(0) = New Label
            PressAlarm(0).Size = New Size(18, 14)
            PressAlarm(0).TextAlign = ContentAlignment.BottomLeft
            PressAlarm(0).Margin = New Padding(0, 0, 0, 0)
            If CurDevInd >= 0 Then PressAlarm(0).Text = ComPorts.allPiDevices(CurDevInd).PressAlarmReading

            PAlmPanel(0) = New Panel
            PAlmPanel(0).Size = New Size(49, 20)

            PAlmOnOff(0) = New Button
            PAlmOnOff(0).Size = New Size(20, 20)
            PAlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
            PAlmOnOff(0).Margin = New Padding(0, 0, 0, 0)
            ' Same rule as the temperature alarm, using PresAlarmMode.
            If ComPorts.allGiDevices(CurDevInd).PresAlarmMode = "D" Then
                PAlmOnOff(0).BackColor = Color.Red
                PAlmOnOff(0).Text = "D"
            Else
                PAlmOnOff(0).BackColor = Color.GreenYellow
                PAlmOnOff(0).Text = "E"
            End If
            PAlmOnOff(0).Anchor = AnchorStyles.Right
            PAlmOnOff(0).Location = New Point(28, 0)
            AddHandler PAlmOnOff(0).Click, AddressOf PAlm_OnOff_Click
            PAlmPanel(0).Controls.Add(PressAlarm(0))
            PAlmPanel(0).Controls.Add(PAlmOnOff(0))
            toolTip1.SetToolTip(PAlmOnOff(0), "Pressure Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(PAlmPanel(0), 10, 0)
        End If

        ' Added while layout is still suspended, so ResumeLayout lays out the set point column
        ' with the rest in one pass.
        AddSetPointColumn(AddressOf SetPText_KeyPressCurrent)
        TableLayoutPanel1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Queues the unit change at once rather than through a request slot; no selection
    ''' (SelectedIndex -1) sends nothing.
    ''' </summary>
    Private Sub cboEngUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If cboEngUnit(0).SelectedIndex >= 0 Then
            ' Indexes 0 to 8 are the fixed units and 9 is "UD", which also carries K-factor, time
            ' base and density. A fixed unit is sent only when it differs from VolFlowUnits
            ' without its spaces, as the list shows it.
            If cboEngUnit(0).SelectedIndex < 9 Then
                ' E.g. VolFlowUnits "L / h" and a selection of "L/h" send nothing, while "CFM"
                ' queues "u,CFM".
                If cboEngUnit(0).SelectedItem.ToString <> Replace(ComPorts.allGiDevices(CurDevInd).VolFlowUnits, " ", "") Then
                    ComPorts.SendComandToTxQueue("u," & cboEngUnit(0).SelectedItem.ToString)
                End If
            Else
                ' "UD" has no comparison, so reselecting it queues the command again.
                ComPorts.SendComandToTxQueue(UDUnitsCommand(CurDevInd))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The "u,UD,..." command for meter devIndex, with its stored K-factor, time base and density.
    ''' </summary>
    Private Function UDUnitsCommand(ByVal devIndex As Integer) As String
        Dim strKfactor As String
        Dim strUDTimeBase As String
        Dim strUDDensity As String
        ' A time base other than "S", "M" or "H" becomes "M", and a density flag other than "Y" or
        ' "N" becomes "N".
        strUDTimeBase = ComPorts.allGiDevices(devIndex).UDUnitTimeBase
        If strUDTimeBase <> "S" And strUDTimeBase <> "M" And strUDTimeBase <> "H" Then strUDTimeBase = "M"
        strUDDensity = ComPorts.allGiDevices(devIndex).UDUnitUseDensity
        If strUDDensity <> "Y" And strUDDensity <> "N" Then strUDDensity = "N"
        ' Val reads the leading number: "2.5" keeps the stored string, while "0" or "abc" falls
        ' back to "1.0". With time base "X" and density "" the result is "u,UD,1.0,M,N".
        If Val(ComPorts.allGiDevices(devIndex).UDUnitKfactor) > 0 Then
            strKfactor = ComPorts.allGiDevices(devIndex).UDUnitKfactor
        Else
            strKfactor = "1.0"
        End If
        Return "u,UD," & strKfactor & "," & strUDTimeBase & "," & strUDDensity
    End Function
    ''' <summary>
    ''' Handler for a unit combo in the multi-row grid; it fills the TM2 slot instead of queueing a
    ''' command.
    ''' </summary>
    Private Sub cboEngUnit_All_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim RawIndex As Integer
        Dim myctrl As Control = sender


        ' Controls with a TabIndex below 50 are ignored, so they queue nothing.
        If myctrl.TabIndex >= 50 Then
            ' The row comes from the TabIndex of the sender, the row's own combo. Unit combos
            ' sit at 53 + 4 × row, so TabIndex 61 gives (61 - 53) / 4 = 2. CInt rounds a
            ' fractional quotient, so 1.5 becomes 2 and picks a neighbouring row.
            RawIndex = CInt((myctrl.TabIndex - 53) / 4)
            ' The device index comes from AllPIDevIndexes, so the unit comparison below uses that
            ' device's VolFlowUnits, not CurDevInd's.
            i = AllPIDevIndexes(RawIndex)
            AllPI_TM2_Index = i
            AllPI_TM2_RawIndex = RawIndex
            strAllPI_TM2_Address = ComPorts.allGiDevices(i).RS485Address
            If cboEngUnit(RawIndex).SelectedIndex < 9 Then
                If cboEngUnit(RawIndex).SelectedItem.ToString <> Replace(ComPorts.allGiDevices(i).VolFlowUnits, " ", "") Then
                    AllPI_TM2_Value = cboEngUnit(RawIndex).SelectedItem.ToString
                    ' Empty marks a fixed unit; the value is the unit text itself.
                    EU_All_PI_Command = ""
                    AllPI_TM2_Request = True
                End If
            Else
                AllPI_TM2_Value = cboEngUnit(RawIndex).SelectedItem.ToString
                ' Only "UD" is stored; the K-factor, time base and density are not carried in the
                ' slot.
                EU_All_PI_Command = "UD"
                AllPI_TM2_Request = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles by the row-0 button text whatever the sender: "D" queues "t,E" and anything else
    ''' "t,D".
    ''' </summary>
    Private Sub Tot1_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Tot1OnOff(0).Text = "D" Then ComPorts.SendComandToTxQueue("t,E") Else ComPorts.SendComandToTxQueue("t,D")
    End Sub

    Private Sub Tot2_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Same toggle for the flow alarm, with prefix "a".
    ''' </summary>
    Private Sub Alm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If AlmOnOff(0).Text = "D" Then ComPorts.SendComandToTxQueue("a,E") Else ComPorts.SendComandToTxQueue("a,D")
    End Sub
    ''' <summary>
    ''' Same toggle with "ta" for the temperature alarm and "pa" for the pressure alarm below.
    ''' </summary>
    Private Sub TAlm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TAlmOnOff(0).Text = "D" Then ComPorts.SendComandToTxQueue("ta,E") Else ComPorts.SendComandToTxQueue("ta,D")
    End Sub
    Private Sub PAlm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If PAlmOnOff(0).Text = "D" Then ComPorts.SendComandToTxQueue("pa,E") Else ComPorts.SendComandToTxQueue("pa,D")
    End Sub

    ''' <summary>
    ''' Fills the TM1 slot with the opposite of the row's totalizer state. The offsets 51 here, 52
    ''' for the alarm and 53 for units mean each row's three controls take consecutive TabIndex
    ''' values plus 4 per row.
    ''' </summary>
    Private Sub Tot1_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim RawIndex As Integer
        Dim myctrl As Control = sender

        If myctrl.TabIndex >= 50 Then
            ' E.g. TabIndex 59 gives (59 - 51) / 4 = 2, row 2.
            RawIndex = CInt((myctrl.TabIndex - 51) / 4)
            i = AllPIDevIndexes(RawIndex)
            AllPI_TM1_Index = i
            AllPI_TM1_RawIndex = RawIndex
            strAllPI_TM1_Address = ComPorts.allGiDevices(i).RS485Address
            ' Button "D" requests "E", anything else requests "D".
            If Tot1OnOff(RawIndex).Text = "D" Then
                AllPI_TM1_Value = "E"
            Else
                AllPI_TM1_Value = "D"
            End If
            AllPI_TM1_Request = True
        End If

    End Sub
    Private Sub Tot2_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Fills the Alm slot the same way, e.g. TabIndex 56 gives (56 - 52) / 4 = 1.
    ''' </summary>
    Private Sub Alm_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim RawIndex As Integer
        Dim myctrl As Control = sender
        If myctrl.TabIndex >= 50 Then
            RawIndex = CInt((myctrl.TabIndex - 52) / 4)
            i = AllPIDevIndexes(RawIndex)
            AllPI_Alm_Index = i
            AllPI_Alm_RawIndex = RawIndex
            strAllPI_Alm_Address = ComPorts.allGiDevices(i).RS485Address
            If AlmOnOff(RawIndex).Text = "D" Then
                AllPI_Alm_Value = "E"
            Else
                AllPI_Alm_Value = "D"
            End If
            AllPI_Alm_Request = True
        End If
    End Sub

    Private Sub SetPointToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub GasMixtureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)  'SetupGasMix Screen
        MixtureActive = True
        ' The port is opened only if closed; PortOpen takes the result of OpenComPort, and the two
        ' display updates run only on this path.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' All 64 entries, 0 to 63, are set to -1 before SyncAllActiveDev runs, so no index from an
        ' earlier mapping is left in the map.
        For i As Integer = 0 To 63
            AllPIDevIndexes(i) = -1
        Next
        Call SyncAllActiveDev()
    End Sub
End Class
