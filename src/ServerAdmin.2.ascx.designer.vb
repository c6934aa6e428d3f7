Partial Public Class ServerAdmin
    
End Class
