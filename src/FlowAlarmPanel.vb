Public Class FlowAlarmPanel

    Public Shared panelInstance As FlowAlarmPanel

    Public Shared Function GetInstance() As FlowAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New FlowAlarmPanel
        End If
        Return panelInstance
    End Function

End Class
