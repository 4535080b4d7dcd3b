''' <summary>
''' Shows the settings of the currently selected device as a tree of categories on the left and a
''' swappable panel on the right. Load titles the window from MainForm.CurDevInd and the
''' RS-232/RS-485 mode, then builds the fixed tree and expands its root. Selecting a node is matched
''' by its label text and replaces the right-hand panel with the one returned by that category's
''' GetInstance. Cancel hides the dialog and empties the tree.
''' </summary>
Public Class MeterSettingsDialog

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The form is hidden rather than closed, so the same instance survives for the next use.
        Me.Hide()
        ' InitializeTreeView only adds nodes, so the tree is emptied here to keep a later rebuild
        ' from duplicating every entry.
        TreeView1.Nodes.Clear()

    End Sub

    Private Sub MeterSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If MainForm.RS232 Then
            ' CurDevInd is zero-based and is shown one-based: index 0 appears as "Device Number:
            ' 1". In RS-232 mode no bus address applies, so N/A is shown.
            Me.Text = "TORVEDOR Settings: Device Number: " + CStr(MainForm.CurDevInd + 1) + "    RS-232 Address: N/A"
        Else
            Me.Text = "TORVEDOR Settings: Device Number: " + CStr(MainForm.CurDevInd + 1) + "    RS-485 Address: " + MainForm.strCurrentAddress
        End If

        InitializeTreeView()
        ' Only the root node is expanded; the Alarms, System Events and Flowing Fluid subtrees
        ' start collapsed.
        TreeView1.Nodes.Item(0).Expand()
    End Sub

    Private Sub InitializeTreeView()
        ' BeginUpdate/EndUpdate stop the control from redrawing after each of the many Add calls.
        TreeView1.BeginUpdate()
        TreeView1.Nodes.Add("Device Parameters")
        TreeView1.Nodes.Item(0).Nodes.Add("General Info")
        TreeView1.Nodes.Item(0).Nodes.Add("Measuring Units & K-Factors")
        TreeView1.Nodes.Item(0).Nodes.Add("Current Gas Table")
        TreeView1.Nodes.Item(0).Nodes.Add("Alarms")
        ' Item(3) is the fourth child, "Alarms", so the three alarm nodes depend on it being added
        ' fourth; inserting a child above it would attach them to the wrong parent.
        TreeView1.Nodes.Item(0).Nodes.Item(3).Nodes.Add("Flow Alarm")
        TreeView1.Nodes.Item(0).Nodes.Item(3).Nodes.Add("Temperature Alarm")
        TreeView1.Nodes.Item(0).Nodes.Item(3).Nodes.Add("Pressure Alarm")
        TreeView1.Nodes.Item(0).Nodes.Add("Flow Totalizer")
        TreeView1.Nodes.Item(0).Nodes.Add("Relays Assignment")
        TreeView1.Nodes.Item(0).Nodes.Add("General Settings")
        ' Nodes.Add returns the new TreeNode, so the With block adds children straight under
        ' "System Events" without indexing.
        With TreeView1.Nodes.Item(0).Nodes.Add("System Events")
            .Nodes.Add("System Events Register")
            .Nodes.Add("System Events Log")
            .Nodes.Add("System Events Log Mask")
        End With
        TreeView1.Nodes.Item(0).Nodes.Add("Analog Output #1")
        TreeView1.Nodes.Item(0).Nodes.Add("Analog Output #2")
        TreeView1.Nodes.Item(0).Nodes.Add("Pulse Output")
        TreeView1.Nodes.Item(0).Nodes.Add("Flow Totalizer #2")
        TreeView1.Nodes.Item(0).Nodes.Add("Calibration Parameters")
        With TreeView1.Nodes.Item(0).Nodes.Add("Flowing Fluid")
            .Nodes.Add("Natural Gas Data")
            .Nodes.Add("Other Gas Data")
        End With
        TreeView1.Nodes.Item(0).Nodes.Add("FFT DSP Parameters")
        TreeView1.Nodes.Item(0).Nodes.Add("Signal Conditioner")
        TreeView1.Nodes.Item(0).Nodes.Add("LCD Settings")
        TreeView1.EndUpdate()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Matching is by node text, so these labels must match InitializeTreeView exactly. "Device
        ' Parameters", "Alarms" and "System Events" fall to Case Else and leave the current panel
        ' shown.
        Select Case e.Node.Text
            Case "General Info"
                ' Each case clears Panel2 before adding its panel, so exactly one panel is shown.
                ' Clear removes the previous panel without disposing it, so GetInstance can hand
                ' the same panel back on a later selection.
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(CopyFilePanel.GetInstance)


            Case "Measuring Units & K-Factors"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(FindDirectoriesPanel.GetInstance)


            Case "Current Gas Table"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(GasTablePanel.GetInstance)

            Case "Flow Alarm"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(FlowAlarmPanel.GetInstance)


            Case "Temperature Alarm"
                ' For a meter whose TPoption is not "Y", the panel area is cleared and left empty
                ' instead of showing the alarm panel.
                SplitContainer1.Panel2.Controls.Clear()
                If ComPorts.allGiDevices(MainForm.CurDevInd).TPoption = "Y" Then
                    SplitContainer1.Panel2.Controls.Add(TempAlarmPanel.GetInstance)
                End If


            Case "Pressure Alarm"
                SplitContainer1.Panel2.Controls.Clear()
                If ComPorts.allGiDevices(MainForm.CurDevInd).TPoption = "Y" Then
                    SplitContainer1.Panel2.Controls.Add(PresAlarmPanel.GetInstance)
                End If


            Case "Flow Totalizer"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(Total1Panel.GetInstance)

            Case "Relays Assignment"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(OptOutPanel.GetInstance)

            Case "General Settings"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(FUC_Panel.GetInstance)

            Case "System Events Register"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(AER_Panel.GetInstance)

            Case "System Events Log"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(SEL_Panel.GetInstance)

            Case "System Events Log Mask"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(SEM_Panel.GetInstance)

            Case "Analog Output #1"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(AOut1Panel.GetInstance)

            Case "Analog Output #2"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(AOut2Panel.GetInstance)

            Case "Pulse Output"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(PulseOutput.GetInstance)

            Case "Flow Totalizer #2"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(Total2Panel.GetInstance)

            Case "Calibration Parameters"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(CalibrationPanel.GetInstance)

            Case "Flowing Fluid"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(FF_Panel.GetInstance)

            Case "Natural Gas Data"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(NG_Panel.GetInstance)

            Case "Other Gas Data"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(OtherGasPanel.GetInstance)

            Case "FFT DSP Parameters"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(FFT_DSP_Panel.GetInstance)

            Case "Signal Conditioner"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(PWM_DSP_Panel.GetInstance)

            Case "LCD Settings"
                SplitContainer1.Panel2.Controls.Clear()
                SplitContainer1.Panel2.Controls.Add(LCD_Panel.GetInstance)

            ' A node with no matching label, such as a category header, returns without clearing
            ' Panel2.
            Case Else
                Return
        End Select
    End Sub
End Class
