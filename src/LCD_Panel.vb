Public Class LCD_Panel

    Public Shared panelInstance As LCD_Panel

    Public Shared Function GetInstance() As LCD_Panel
        If panelInstance Is Nothing Then
            panelInstance = New LCD_Panel
        End If
        Return panelInstance
    End Function

End Class
