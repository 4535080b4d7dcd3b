Public Class FindDirectoriesPanel

    Public Shared panelInstance As FindDirectoriesPanel

    Public Shared Function GetInstance() As FindDirectoriesPanel
        If panelInstance Is Nothing Then
            panelInstance = New FindDirectoriesPanel
        End If
        Return panelInstance
    End Function

End Class
