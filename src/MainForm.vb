Imports TalvaTo.ComPorts

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public strCurrentAddress As String
    Public strAllPI_SP_Address As String
    Public CurDevInd As Integer
    Public myDeviceName() As String

    Friend TotalPIDev As Integer
    Friend NumOfControllers As Integer
    Friend AllPISPRequest As Boolean
    Friend AllPI_SP_Index As Integer
    Friend AllPI_SP_Value As String

    Friend DeviceNum() As System.Windows.Forms.Label
    Friend TagName() As System.Windows.Forms.Label
    Friend SetPoint() As System.Windows.Forms.TextBox
    Friend FlowRate() As System.Windows.Forms.Label
    Friend Totalizer() As System.Windows.Forms.Label
    Friend FlowAlarm() As System.Windows.Forms.Label
    Friend Tot1OnOff() As System.Windows.Forms.Button
    Friend AlmOnOff() As System.Windows.Forms.Button
    Friend Tot1Panel() As Panel
    Friend AlmPanel() As Panel
    Friend cboEngUnit() As ComboBox
    Friend EUCondition() As Label
    Friend TempReading() As Label
    Friend PressReading() As Label
    Private toolTip1 As ToolTip
    Friend Shared AllPIDevIndexes() As Integer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' This rebuilds the whole device grid, one row per TotalPIDev. AllPIDevIndexes and every
    ''' control array must hold at least that many entries. A negative index leaves that row's text
    ''' blank.
    ''' </summary>
    Friend Sub InitializeTableLayout()
        Dim intAllPIGIIndex As Integer
        Dim intPos As Integer
        Dim intSpacePos As Integer
        Dim strTotalUnits As String = ""
        Dim strSubstring As String
        Dim myColumnStyle As ColumnStyle

        GroupBox1.Visible = True
        ' Layout is suspended until every cell is added, so the grid is laid out once at
        ' ResumeLayout.
        TableLayoutPanel1.SuspendLayout()
        TableLayoutPanel1.Controls.Clear()

        TableLayoutPanel1.Size = New Size(737, 25)
        ' Rows are 24 high, so about 13 rows fit in the 325 height, e.g. 13 * 24 = 312.
        TableLayoutPanel1.MaximumSize = New Size(767, 325)

        Refresh()

        ' Temperature and pressure columns are added only when at least one controller exists.
        ' They then appear on every row.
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

        TableLayoutPanel1.ColumnStyles.Clear()
        myColumnStyle = New ColumnStyle
        myColumnStyle.SizeType = SizeType.Absolute
        myColumnStyle.Width = 40
        ' The seven base widths total 40 + 140 + 120 + 30 + 160 + 50 + 70 = 610. The two
        ' controller columns bring this to 720.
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
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            Dim myRowStyle As New RowStyle
            myRowStyle.SizeType = SizeType.Absolute
            myRowStyle.Height = 24
            TableLayoutPanel1.RowStyles.Add(myRowStyle)
        Next intPos

        ' Device Numbers
        For intPos = 0 To TableLayoutPanel1.RowCount - 1
            intAllPIGIIndex = AllPIDevIndexes(intPos)
            DeviceNum(intPos) = New System.Windows.Forms.Label
            DeviceNum(intPos).Size = New System.Drawing.Size(34, 14)
            DeviceNum(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
            DeviceNum(intPos).Margin = New Padding(DeviceNum(intPos).Margin.Left, 4, DeviceNum(intPos).Margin.Right, DeviceNum(intPos).Margin.Bottom)
            If intAllPIGIIndex >= 0 Then
                ' Device numbers are shown 1-based, so index 0 shows as 1.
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
                ' Rate and units come from allPiDevices and allGiDevices at the same index, so
                ' both arrays must list devices in the same order.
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
                ' Without the TP option the condition is always STD. With it, only "S" shows STD
                ' and anything else shows ACT.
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
                strTotalUnits = GetTotalUnitsAllPI(intAllPIGIIndex)
                Totalizer(intPos).Text = allPiDevices(intAllPIGIIndex).Total1Reading & " " & strTotalUnits
            End If
            Tot1Panel(intPos) = New Panel
            Tot1Panel(intPos).Size = New System.Drawing.Size(158, 20)
            Tot1OnOff(intPos) = New Button
            Tot1OnOff(intPos).Size = New System.Drawing.Size(20, 20)
            Tot1OnOff(intPos).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Tot1OnOff(intPos).Margin = New Padding(0, 0, 0, 0)
            ' This lookup is outside the >= 0 check, so every row needs a valid device index here.
            If allGiDevices(intAllPIGIIndex).Total1Mode = "S" Then
                Tot1OnOff(intPos).BackColor = Color.Red
                Tot1OnOff(intPos).Text = "D"
            Else
                Tot1OnOff(intPos).BackColor = Color.GreenYellow
                Tot1OnOff(intPos).Text = "E"
            End If
            Tot1OnOff(intPos).Anchor = AnchorStyles.Right
            Tot1OnOff(intPos).Location = New Point(138, 0)
            ' Row r gets tab indexes 51 + 4r, 52 + 4r and 53 + 4r for totalizer, alarm and unit.
            ' Row 2 uses 59, 60 and 61, and 50 + 4r is not assigned here. The Enter handler above
            ' depends on this spacing.
            Tot1OnOff(intPos).TabIndex = intPos * 4 + 51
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
            AlmPanel(intPos).Size = New System.Drawing.Size(49, 20)
            AlmOnOff(intPos) = New Button
            AlmOnOff(intPos).Size = New System.Drawing.Size(20, 20)
            AlmOnOff(intPos).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            AlmOnOff(intPos).Margin = New Padding(0, 0, 0, 0)
            ' This lookup is outside the >= 0 check, so every row needs a valid device index here.
            If allGiDevices(intAllPIGIIndex).FlowAlarmMode = "S" Then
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
            ' The handler is attached before SelectedItem is set below, so building the table
            ' already fires cboEngUnit_All_SelectedIndexChanged for each row.
            AddHandler cboEngUnit(intPos).SelectedIndexChanged, AddressOf cboEngUnit_All_SelectedIndexChanged
            cboEngUnit(intPos).Margin = New Padding(2, 0, 0, 0)
            cboEngUnit(intPos).TabIndex = intPos * 4 + 53
            If intAllPIGIIndex >= 0 Then
                ' A newly created ComboBox is always empty, so this is true on every build.
                If cboEngUnit(intPos).Items.Count = 0 Then
                    ' Add the items to the ComboBox.
                    cboEngUnit(intPos).Items.AddRange(New Object() {"%", "L/min", "L/h", "mL/min", "mL/h", "CFH", "CFM", "LBPH", "LBPM", "UD"})
                    If Len(allGiDevices(intAllPIGIIndex).VolFlowUnits) > 0 Then
                        strSubstring = allGiDevices(intAllPIGIIndex).VolFlowUnits
                        Do
                            ' All spaces are stripped so the device's unit text matches the list
                            ' entries, e.g. "mL / min" becomes "mL/min".
                            intSpacePos = InStr(strSubstring, " ")
                            If intSpacePos Then
                                strSubstring = Microsoft.VisualBasic.Left(strSubstring, intSpacePos - 1) & Mid(strSubstring, intSpacePos + 1)
                            End If
                        Loop Until intSpacePos = 0
                        cboEngUnit(intPos).SelectedItem = strSubstring
                    Else
                        ' A device with no unit text defaults to "%".
                        cboEngUnit(intPos).SelectedItem = "%"
                    End If
                End If
            End If
            TableLayoutPanel1.Controls.Add(cboEngUnit(intPos), 6, intPos)
        Next
        If (NumOfControllers > 0) Then
            For intPos = 0 To TableLayoutPanel1.RowCount - 1
                TempReading(intPos) = New System.Windows.Forms.Label
                TempReading(intPos).Size = New System.Drawing.Size(49, 14)
                TempReading(intPos).TextAlign = System.Drawing.ContentAlignment.BottomLeft
                TempReading(intPos).Margin = New Padding(0, 4, 0, 0)
                ' This fixed text is set on every row, not only controller rows.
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
        TableLayoutPanel1.ResumeLayout()
        Refresh()
    End Sub

    Friend Sub SetPText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim lastControl As Control
        ' Was the key press a number, ., or delete ?
        Dim KeyAscii = Asc(e.KeyChar)
        Dim book As Integer
        Dim intAllPIGIIndex As Integer

        ' 8 is backspace and 46 is the period. Digits, backspace and period pass straight through;
        ' Enter is acted on; anything else is cancelled.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                lastControl = FindFocussedControl(Me)
                If lastControl.TabIndex >= 50 Then
                    ' The row comes from the focused control's TabIndex, taking each row's
                    ' controls to start at 50 + 4 * row. For example, 58 gives (58 - 50) / 4 = 2.
                    ' "/" yields a Double that is rounded when stored in the Integer.
                    book = (lastControl.TabIndex - 50) / 4
                    intAllPIGIIndex = AllPIDevIndexes(book)
                    ' An empty box lets Enter through unhandled and records nothing.
                    If Len(SetPoint(book).Text.ToString) > 0 Then
                        AllPI_SP_Index = intAllPIGIIndex
                        strAllPI_SP_Address = allGiDevices(intAllPIGIIndex).RS845Address
                        ' Val reads up to the first character it cannot parse, so "12.5.3" gives
                        ' 12.5. Its Double result is stored as text.
                        AllPI_SP_Value = Val(SetPoint(book).Text)
                        ' This only records the request and raises AllPISPRequest. No command is
                        ' queued here, unlike the single-device handler below.
                        AllPISPRequest = True
                        Return
                    End If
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

    Friend Sub SetPText_KeyPressCurrent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Was the key press a number, ., or delete ?
        Dim KeyAscii = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then
            If KeyAscii = 13 Then
                If Len(SetPoint(0).Text.ToString) > 0 Then
                    allPiDevices(CurDevInd).SetPoint = Val(SetPoint(0).Text)
                    ' The address is updated before the command goes on the queue, so it already
                    ' matches when the command is queued.
                    strCurrentAddress = allGiDevices(CurDevInd).RS845Address
                    ' The command is the letter s, a comma and the value, e.g. "s,25". It always
                    ' goes to SetPoint(0) and CurDevInd, whatever row has focus.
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
    ''' This follows ActiveControl down through nested ContainerControls and returns the innermost
    ''' one. It returns Nothing when a container has no active control.
    ''' </summary>
    Public Function FindFocussedControl(ByVal ctr As Control) As Control
        Dim container As ContainerControl = TryCast(ctr, ContainerControl)
        While container IsNot Nothing
            ctr = container.ActiveControl
            container = TryCast(ctr, ContainerControl)
        End While
        Return ctr
    End Function

End Class
