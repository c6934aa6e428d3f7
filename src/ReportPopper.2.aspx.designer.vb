Partial Public Class ReportPopper

End Class
