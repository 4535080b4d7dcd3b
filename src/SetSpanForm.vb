Public Class SetSpanForm

End Class
