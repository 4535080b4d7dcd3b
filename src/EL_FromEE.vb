Public Class EL_FromEE

End Class
