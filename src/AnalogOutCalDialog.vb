Public Class AnalogOutCalDialog

End Class
