Public Class SEM_Panel

    Public Shared panelInstance As SEM_Panel

    Public Shared Function GetInstance() As SEM_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEM_Panel
        End If
        Return panelInstance
    End Function

End Class
