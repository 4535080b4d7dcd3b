Public Class Mixture

End Class
