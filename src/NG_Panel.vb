Public Class NG_Panel

    Public Shared panelInstance As NG_Panel

    Public Shared Function GetInstance() As NG_Panel
        If panelInstance Is Nothing Then
            panelInstance = New NG_Panel
        End If
        Return panelInstance
    End Function

End Class
