''' <summary>
''' Answers the program's message boxes during a test: a WinForms timer on the test's thread
''' closes each one that opens, with the given answer, and keeps its text.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Private WithEvents Closer As New Timer With {.Interval = 50}
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        Closer.Start()
    End Sub

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Closer.Dispose()
    End Sub
End Class
