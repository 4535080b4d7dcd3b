Public Class OtherGasPanel

    Public Shared panelInstance As OtherGasPanel

    Public Shared Function GetInstance() As OtherGasPanel
        If panelInstance Is Nothing Then
            panelInstance = New OtherGasPanel
        End If
        Return panelInstance
    End Function

End Class
