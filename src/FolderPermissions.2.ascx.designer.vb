Option Strict On
Option Explicit On


Partial Public Class FolderPermissions

End Class
