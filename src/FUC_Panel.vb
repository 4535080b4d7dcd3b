Public Class FUC_Panel

    Public Shared panelInstance As FUC_Panel

    Public Shared Function GetInstance() As FUC_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FUC_Panel
        End If
        Return panelInstance
    End Function

End Class
