Public Class OptOutPanel

    Public Shared panelInstance As OptOutPanel

    Public Shared Function GetInstance() As OptOutPanel
        If panelInstance Is Nothing Then
            panelInstance = New OptOutPanel
        End If
        Return panelInstance
    End Function

End Class
