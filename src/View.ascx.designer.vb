Partial Public Class View

End Class
