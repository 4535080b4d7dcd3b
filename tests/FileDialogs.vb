''' <summary>
''' Answers the program's file dialogs during a test, as MessageBoxes answers its message boxes: a
''' WinForms timer types Path into the file name box of each Open or Save dialog that opens and
''' presses its accept button.
''' </summary>
Public Class FileDialogs
    Implements IDisposable

    Private WithEvents Closer As New Timer With {.Interval = 100}
    Public Path As String

    Public Sub New(ByVal path As String)
        Me.Path = path
        Closer.Start()
    End Sub

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "DialogForm" AndAlso f.AcceptButton IsNot Nothing Then
                For Each c As Control In f.Controls
                    If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = Path
                Next
                CType(f.AcceptButton, Button).PerformClick()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Closer.Dispose()
    End Sub
End Class
