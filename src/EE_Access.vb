''' <summary>
''' Lets the user read and write EEPROM addresses on a device by building text commands and passing
''' them to SendComandToTxQueue: "mr,&lt;address&gt;" to read and "mw,&lt;address&gt;,&lt;value&gt;"
''' to write. Reads can be sent from the Read button, from Enter in the read address box, or from a
''' click on that box. Writes are possible only after the user ticks CheckBox1 and confirms a
''' warning, which enables GroupBox2. Every path accepts only addresses below 73 or from 100 to 134,
''' so 72 and 100 pass while 73, 99 and 135 fail. Cancel hides the form and re-locks the write
''' controls.
''' </summary>
Public Class EE_Access

    ''' <summary>
    ''' Cancel resets this flag to False.
    ''' </summary>
    Public EE_Access_Active As Boolean = False

    Private Sub EE_Access_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Each time the form loads, it starts with write access locked.
        CheckBox1.Checked = False
        GroupBox2.Enabled = False
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' The form is only hidden, not closed, so the write lock must be reset here for the next
        ' showing to start locked again.
        EE_Access_Active = False
        CheckBox1.Checked = False
        GroupBox2.Enabled = False
        Me.Hide()
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        If (numAddress.Value < 73) Or ((numAddress.Value >= 100) And (numAddress.Value < 135)) Then
            SendComandToTxQueue("mr," & CStr(numAddress.Value))
        Else
            MessageBox.Show("EE Address Value is out of the range [0-72] and [100-134]: " & CStr(numAddress.Value) & vbCrLf & "Please correct EE Address and try again!")
            Exit Sub
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim ee_msg As String
        Dim ee_status As Microsoft.VisualBasic.MsgBoxResult
        ee_msg = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters and Setting!" & vbCrLf & _
        "Do You Want Open Direct Write Access to EEPROM Memory?"
        If CheckBox1.Checked = True Then
            ' DefaultButton2 makes Cancel the default button, so pressing Enter declines the
            ' warning.
            ee_status = MsgBox(ee_msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
            If ee_status = MsgBoxResult.Ok Then
                GroupBox2.Enabled = True
            Else
                ' Unchecking the box raises this handler again, which then takes the Else branch
                ' and does not show the prompt a second time.
                CheckBox1.Checked = False
                GroupBox2.Enabled = False
            End If
        Else
            GroupBox2.Enabled = False
        End If
    End Sub

    Private Sub numAddress_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles numAddress.KeyPress
        Dim keyascii As Integer = Asc(e.KeyChar)
        ' Digits and Backspace (8) are left alone; Enter sends a read, and any other key is
        ' discarded.
        If Not IsNumeric(Chr(keyascii)) And Not keyascii = 8 Then
            If keyascii = 13 Then
                If (numAddress.Value < 73) Or ((numAddress.Value >= 100) And (numAddress.Value < 135)) Then
                    SendComandToTxQueue("mr," & CStr(numAddress.Value))
                Else
                    MessageBox.Show("EE Address Value is out of the range [0-72] and [100-134]: " & CStr(numAddress.Value) & vbCrLf & "Please correct EE Address and try again!")
                End If
            Else
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        If (numAddWrite.Value < 73) Or ((numAddWrite.Value >= 100) And (numAddWrite.Value < 135)) Then
            ' Addresses 0 to 4 pass the range test but are refused here, so address 3 gets the
            ' write-protect message, while address 50 with the value "12" sends "mw,50,12".
            If (numAddWrite.Value > 4) Then
                If Len(txtWriteVal.Text) > 0 Then
                    ' The value text is sent exactly as typed, without any check of its format.
                    SendComandToTxQueue("mw," & CStr(numAddWrite.Value) & "," & txtWriteVal.Text)
                Else
                    MessageBox.Show("Argument Value can not be empty! Not Valid Value: " & txtWriteVal.Text & vbCrLf & "Please correct Argument Value and try again!")
                End If
            Else
                MessageBox.Show("EE Addresses below 5 are Write Protected! Not Valid Address: " & CStr(numAddWrite.Value) & vbCrLf & "Please correct EE Address and try again!")
            End If
        Else
            MessageBox.Show("EE Address Value is out of the range [0-72] and [100-134]: " & CStr(numAddWrite.Value) & vbCrLf & "Please correct EE Address and try again!")
        End If
    End Sub

    Private Sub txtWriteVal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtWriteVal.KeyPress
        Dim keyascii As Integer = Asc(e.KeyChar)
        ' Enter runs the same three checks as the Write button, in the same order; every other key
        ' reaches the text box unchanged.
        If keyascii = 13 Then
            If (numAddWrite.Value < 73) Or ((numAddWrite.Value >= 100) And (numAddWrite.Value < 135)) Then
                If (numAddWrite.Value > 4) Then
                    If Len(txtWriteVal.Text) > 0 Then
                        SendComandToTxQueue("mw," & CStr(numAddWrite.Value) & "," & txtWriteVal.Text)
                    Else
                        MessageBox.Show("Argument Value can not be empty! Not Valid Value: " & txtWriteVal.Text & vbCrLf & "Please correct Argument Value and try again!")
                    End If
                Else
                    MessageBox.Show("EE Addresses below 5 are Write Protected! Not Valid Address: " & CStr(numAddWrite.Value) & vbCrLf & "Please correct EE Address and try again!")
                End If
            Else
                MessageBox.Show("EE Address Value is out of the range [0-72] and [100-134]: " & CStr(numAddWrite.Value) & vbCrLf & "Please correct EE Address and try again!")
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub numAddress_Click(sender As Object, e As System.EventArgs) Handles numAddress.Click
        ' Unlike the Read button, an out-of-range address is ignored silently here, with no
        ' message.
        If (numAddress.Value < 73) Or ((numAddress.Value >= 100) And (numAddress.Value < 135)) Then
            SendComandToTxQueue("mr," & CStr(numAddress.Value))
        End If
    End Sub
End Class
