Partial Public Class ModuleSettings

End Class
