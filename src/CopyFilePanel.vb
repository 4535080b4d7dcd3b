Public Class CopyFilePanel

    Public Shared panelInstance As CopyFilePanel

    Public Shared Function GetInstance() As CopyFilePanel
        If panelInstance Is Nothing Then
            panelInstance = New CopyFilePanel
        End If
        Return panelInstance
    End Function

End Class
