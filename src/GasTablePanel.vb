Public Class GasTablePanel

    Public Shared panelInstance As GasTablePanel

    Public Shared Function GetInstance() As GasTablePanel
        If panelInstance Is Nothing Then
            panelInstance = New GasTablePanel
        End If
        Return panelInstance
    End Function

End Class
