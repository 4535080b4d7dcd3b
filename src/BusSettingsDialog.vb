Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Environment
Imports System.IO
Imports System.ComponentModel

Public Class BusSettingsDialog
    ''' <summary>
    ''' Holds slots 0 to 64, and PrintColumns fills one slot per table row, so Save refuses a table
    ''' with more than 65 rows.
    ''' </summary>
    Private CSFStringArray(64) As String
    Private dRow As DataRow
    Friend ActiveDeviceNumber As Integer = 0

    'EXTRACT INFORMATION TO DisplayInformation BOX
    Private Sub BusSettingsDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MainForm.RS485BusTable = GetBusTable()

        DataGridView1.DataSource = MainForm.RS485BusTable
        AddHandler MainForm.RS485BusTable.TableNewRow, AddressOf BusTable_TableNewRow

        DataGridView1.Columns.Remove("Active")


        ' This code is required to add a checkbox to the table that is created when the project
        ' (MANUAL) is opened. It is not in the XML file and will always be there and modified for
        ' each project that is opened.
        ' Add a CheckBoxColumn to the DataGridView at run time.
        Dim checkboxColumn As New DataGridViewCheckBoxColumn()

        checkboxColumn.TrueValue = True
        checkboxColumn.FalseValue = False

        ' Set the Name property to the value of the Checkbox
        checkboxColumn.Name = "PresentOnBus"


        DataGridView1.Columns.Add(checkboxColumn)

        ActiveDeviceNumber = 0
        Dim j As Integer = 0
        Dim iRow As DataGridViewRow

        iRow = DataGridView1.Rows(j)

        For Each dRow In MainForm.RS485BusTable.Rows
            ' Any value other than "0", including an empty one, counts as present.
            If dRow("Active").ToString = "0" Then
                iRow.Cells("PresentOnBus").Value = False
            Else
                iRow.Cells("PresentOnBus").Value = True
                ActiveDeviceNumber = ActiveDeviceNumber + 1
            End If
            j = j + 1
            ' Rows(j) is read again after the last table row, so this loop relies on the grid
            ' holding one row more than the table, the blank new-row line at the bottom.
            iRow = DataGridView1.Rows(j)

        Next
        ' Four columns means Number, Address, Description and PresentOnBus. A fifth column is the
        ' bound Active column, which comes back whenever the grid is rebound.
        If DataGridView1.Columns.Count > 4 Then
            DataGridView1.Columns.Remove("Active")
        End If

        lblActiveDev.Text = ActiveDeviceNumber.ToString
        lblTotalDev.Text = MainForm.RS485BusTable.Rows.Count

        Timer1.Start()


    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Remove the checkboxes from the data table since they are only used for display purposes
        ' and do not need to be stored in the XML file
        DataGridView1.Columns.Remove("PresentOnBus")
        DataGridView1.Columns.Clear()


        ' The one-shot refresh of the check boxes must not run on the cleared grid.
        Timer1.Stop()
        ' Hide keeps this instance, and Form.Load fires only the first time a form is shown.
        Me.Hide()
    End Sub

    Public Function GetBusTable() As DataTable
        Dim RowInfo As DataRow
        Dim StringBreakOut() As String

        ' Create a new DataTable.
        Dim BusTable As DataTable = New DataTable()

        'Create a new DataArray primary key
        Dim BusFields(1, 1) As String
        Dim RS485BusSettingsPK(1) As DataColumn

        ' Add columns.
        BusTable.Columns.Add("Number", Type.GetType("System.String"))
        BusTable.Columns.Add("Address", Type.GetType("System.String"))
        ' Address is the primary key, so two rows with the same address make Rows.Add throw
        ' ConstraintException.
        RS485BusSettingsPK(0) = BusTable.Columns(1)
        BusTable.Columns.Add("Description", Type.GetType("System.String"))
        BusTable.Columns.Add("Active", Type.GetType("System.String"))

        BusTable.PrimaryKey = RS485BusSettingsPK

        Try


            Dim RowSize As Integer = My.Settings.RS485Bus.Count
            ' Each entry holds Number, Address, Description and Active. An entry with fewer fields
            ' throws, and the Catch shows the message.
            Dim Rowlength As Integer = 3
            ReDim BusFields(RowSize, Rowlength)
            For NumberLoc = 0 To RowSize - 1

                ' A description may hold commas: everything between the address and the last
                ' field, Active, is the description, e.g. "3,1A,Pump, north,1".
                StringBreakOut = (My.Settings.RS485Bus.Item(NumberLoc).Split(","))
                StringBreakOut = {StringBreakOut(0), StringBreakOut(1), String.Join(",", StringBreakOut, 2, StringBreakOut.Length - 3), StringBreakOut(StringBreakOut.Length - 1)}

                For i = 0 To Rowlength
                    BusFields(NumberLoc, i) = StringBreakOut(i)
                    Dim iLeft As Integer
                    Do
                        ' Removes every line feed inside the field, so "1A" followed by a line
                        ' feed becomes "1A".
                        iLeft = InStr(BusFields(NumberLoc, i), vbLf)
                        If iLeft Then BusFields(NumberLoc, i) = Microsoft.VisualBasic.Left(BusFields(NumberLoc, i), iLeft - 1) & Mid(BusFields(NumberLoc, i), iLeft + 1)
                    Loop While iLeft

                Next i
            Next NumberLoc
            ' This is set only after every entry has been split, before any row is added. On an
            ' empty setting Item(0) throws, so the flag stays unchanged and an empty table is
            ' returned.
            MainForm.TableExsist = True
            For NumberLoc = 0 To RowSize - 1
                RowInfo = BusTable.NewRow()
                RowInfo("Number") = BusFields(NumberLoc, 0)
                RowInfo("Address") = BusFields(NumberLoc, 1)
                RowInfo("Description") = BusFields(NumberLoc, 2)
                RowInfo("Active") = BusFields(NumberLoc, 3)

                BusTable.Rows.Add(RowInfo)

            Next NumberLoc

        Catch evt As Exception
            MessageBox.Show(evt.Message)
        End Try

        Return (BusTable)

    End Function

    ''' <summary>
    ''' A row the grid adds gets the next number and the first free two-digit hex address, since
    ''' the Address key refuses an empty address.
    ''' </summary>
    Private Sub BusTable_TableNewRow(sender As Object, e As DataTableNewRowEventArgs)
        Dim address As Integer = 1
        Do While e.Row.Table.Rows.Find(address.ToString("X2")) IsNot Nothing
            address = address + 1
        Loop
        e.Row("Number") = (e.Row.Table.Rows.Count + 1).ToString
        e.Row("Address") = address.ToString("X2")
    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' The edited row goes into the bus table at once. Mono's grid cancels a row edit still
        ' pending when it then adds a row, and ends the program when a new row's edit ends pending.
        DataGridView1.BindingContext(DataGridView1.DataSource).EndCurrentEdit()
    End Sub

    Private Sub PrintColumns(ByVal reader As DataTableReader)
        Dim nRow As Integer = 0
        Dim nField As Integer
        While reader.Read()
            For nField = 0 To reader.FieldCount - 1
                If (nField < reader.FieldCount - 1) Then
                    ' Fields are joined in column order Number, Address, Description, Active, the
                    ' same order GetBusTable reads them back, e.g. "3,1A,Pump,1".
                    CSFStringArray(nRow) = CSFStringArray(nRow) & reader.Item(nField).ToString & ","
                Else
                    CSFStringArray(nRow) = CSFStringArray(nRow) & reader.Item(nField).ToString
                End If
            Next
            nRow = nRow + 1
        End While
    End Sub

    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MessageBox.Show("Duplicated value in the Address Field: " & e.ToString)
    End Sub
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim i As Integer
        Dim DeviceCount As Integer = 0
        Dim row As DataRow
        Dim NumberActiveGiDevices As Integer
        Dim sort As String = "Number ASC"
        Dim filter As String = "Number >= 0"
        Dim foundRows As DataRow()
        Dim Datarow As DataRow
        Dim CurrentRow As DataGridViewRow
        Dim count As Integer
        Dim rowIndex As Integer
        Dim RowSize As Integer
        Dim PresentOnBus As Boolean
        Dim t As DataTable = New DataTable()

        Dim RS485BusSettingsPK(1) As DataColumn


        ' PrintColumns appends to these strings, so each slot must start empty or a second save
        ' would add onto the previous text.
        For i = 0 To UBound(CSFStringArray)
            CSFStringArray(i) = ""
        Next

        Dim CurrentRowSize As Integer
        CurrentRowSize = MainForm.RS485BusTable.Rows.Count

        RowSize = DataGridView1.Rows.Count
        ' The meters, their grids and this list hold 65 meters at most; the blank new-row line
        ' is not a meter.
        If RowSize - 1 > CSFStringArray.Length Then
            MessageBox.Show("The bus list holds at most " & CSFStringArray.Length & " meters: " & (RowSize - 1) & vbCrLf & "Please delete the meters not wanted and try again!")
            Exit Sub
        End If

        'Updates MainForm.RS485BusTable based on new changes 
        t.Columns.Add("Number", Type.GetType("System.String"))
        t.Columns.Add("Address", Type.GetType("System.String"))


        RS485BusSettingsPK(0) = t.Columns(1)


        t.Columns.Add("Description", Type.GetType("System.String"))
        t.Columns.Add("Active", Type.GetType("System.String"))

        t.PrimaryKey = RS485BusSettingsPK

        ' The last grid row is the blank new-row line and is skipped. For example, 5 grid rows
        ' give table rows 0 to 3.
        For count = 0 To RowSize - 2
            Datarow = t.NewRow
            CurrentRow = DataGridView1.Rows(count)
            ' A grid row not tied to a bus table row holds no meter.
            If CurrentRow.DataBoundItem Is Nothing Then Continue For
            Datarow("Number") = CurrentRow.Cells("Number").Value.ToString
            Datarow("Address") = CurrentRow.Cells("Address").Value.ToString
            Datarow("Description") = CurrentRow.Cells("Description").Value.ToString
            ' A new row whose box was never ticked holds Nothing, which converts to False.
            PresentOnBus = CurrentRow.Cells("PresentOnBus").Value
            If PresentOnBus = False Then
                Datarow("Active") = "0"
            Else
                Datarow("Active") = "1"
            End If
            t.Rows.Add(Datarow)
        Next count

        MainForm.RS485BusTable = t



        ' Updates the active state of each device
        CurrentRowSize = MainForm.RS485BusTable.Rows.Count
        NumberActiveGiDevices = 0
        ' allGiDevices is indexed by row position, so it must have at least as many entries as the
        ' table. Grid row n and table row n are the same device because t was built in grid order.
        For rowIndex = 0 To CurrentRowSize - 1
            row = MainForm.RS485BusTable.Rows(rowIndex)
            If row("Active").ToString = "1" Then
                NumberActiveGiDevices = NumberActiveGiDevices + 1
                'ACTIVE GI DEVICE
                ComPorts.allGiDevices(rowIndex).PresentOnBus = True
                ComPorts.allGiDevices(rowIndex).RS485Address = DataGridView1.Rows.Item(rowIndex).Cells("Address").Value.ToString


            Else
                'Not an active GI DEVICE
                ComPorts.allGiDevices(rowIndex).PresentOnBus = False
            End If
        Next rowIndex

        i = 0
        foundRows = MainForm.RS485BusTable.Select(filter, sort)

        For count = 0 To foundRows.GetUpperBound(0)
        Next count

        ' Get the DataRow collection.
        Dim tables(0) As DataTable
        tables(0) = MainForm.RS485BusTable
        Dim reader As DataTableReader
        ' Create the DataTableReader and print it to the screen.

        reader = New DataTableReader(tables)
        Try
            DeviceCount = MainForm.RS485BusTable.Rows.Count()
            ' For Each Item String Array inside CSFStringArray

            Do

                PrintColumns(reader)
            Loop While (reader.NextResult())

        Finally
            ' Close the reader.
            If (reader IsNot Nothing) Then
                reader.Dispose()
            End If
        End Try
        Try
            My.Settings.RS485Bus.Clear()
            ' Re-adds all the Item string in the Array to the settings
            For i = 0 To DeviceCount - 1
                ' One entry is written per table row, which replaces the whole stored list.
                My.Settings.RS485Bus.Add(CSFStringArray(i))
            Next
            ' Assigned, so that the settings are saved even when the list was the default one.
            My.Settings.RS485Bus = My.Settings.RS485Bus
            MainForm.ToolStripComboBox1.Items.Clear()
            MainForm.DisplayDeviceAddresses()
        Catch evt As Exception
            MessageBox.Show(evt.Message)
        End Try
        'Adjusts the lower right status bar that shows the Active devices on the bus
        MainForm.ToolStripStatusLabel8.Text = "Total Devices: " & DeviceCount & "/" & NumberActiveGiDevices
        ActiveDeviceNumber = NumberActiveGiDevices

        ' Remove the checkboxes from the data table since they are only used for display purposes
        ' and do not need to be stored in the XML file
        DataGridView1.Columns.Remove("PresentOnBus")
        DataGridView1.Columns.Clear()

        Timer1.Stop()
        ' Close the setting form
        Me.Hide()
    End Sub


    Private Sub DataGridView1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Dim currentRow As Integer = DataGridView1.CurrentCell.RowIndex
        Dim currentCol As Integer = DataGridView1.CurrentCell.ColumnIndex

        Console.WriteLine("Raw: " & currentRow & "Col: " & currentCol)
    End Sub

    Private Sub DataGridView1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress

    End Sub


    Private Sub CheckCell(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim checkASCII As Short = Asc(e.KeyChar)

        ' Only the digits, backspace (8), A to F and a to f are let through.
        If Not IsNumeric(Chr(checkASCII)) And Not (checkASCII = 8) Then
            If (checkASCII >= 65 And checkASCII <= 70) Then 'Upper Case
                ' 65 = A, 70 = F
            ElseIf (checkASCII >= 97 And checkASCII <= 102) Then 'Lower Case
            Else
                e.Handled = True

            End If
        End If
        ' A NUL character is always blocked.
        If checkASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        Dim currentCol As Integer = DataGridView1.CurrentCell.ColumnIndex
        Try 'Creates Special handler for the address columns
            ' Column 1 is Address. The same editing control is reused for every column, so the key
            ' filter must be removed again for the other columns.
            If currentCol = 1 Then
                AddHandler e.Control.KeyPress, AddressOf CheckCell

            Else 'Removes the special handler for the address columns
                RemoveHandler e.Control.KeyPress, AddressOf CheckCell
                RemoveHandler e.Control.KeyPress, AddressOf CheckCell
            End If
        Catch ex As Exception

        End Try
    End Sub



    Private Sub DataGridView1_DataBindingComplete(sender As System.Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataGridView1.DataBindingComplete
        ' The count is reset here because the Timer tick adds to it again.
        ActiveDeviceNumber = 0
        If DataGridView1.Columns.Count > 4 Then
            DataGridView1.Columns.Remove("Active")
        End If
    End Sub

    Public Enum ColumnName
        Number
        Address
        Description
        PresentOnBus
    End Enum

    Private Sub DataGridView1_CellLeave(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave

    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim j As Integer = 0

        ' Stopping first makes this tick run only once, one second (Interval 1000) after Load.
        Timer1.Stop()

        ' Refresh the check boxes from the bus table
        Try
            Dim iRow As DataGridViewRow

            iRow = DataGridView1.Rows(j)

            For Each dRow In MainForm.RS485BusTable.Rows
                If dRow("Active").ToString = "0" Then
                    iRow.Cells("PresentOnBus").Value = False
                Else
                    iRow.Cells("PresentOnBus").Value = True
                    ActiveDeviceNumber = ActiveDeviceNumber + 1
                End If
                j = j + 1
                ' Like Load, this reads one row past the table, so it relies on the blank new-row
                ' line. Any error is shown by the Catch.
                iRow = DataGridView1.Rows(j)

            Next
        Catch evt As Exception
            MessageBox.Show(evt.Message)
        End Try
    End Sub
End Class
