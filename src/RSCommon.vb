' Shared names built from string-table entries when the class is first used: the application name
' and versions, setting and key names joined from them, and a helper that scopes a session key to
' one module.
Public Class RSCommon
    Public Shared AppName As String = Localization.StringTable.Text47()
    Public Shared AppVersion As String = Localization.StringTable.Text48()
    Public Shared AppVersionMajor As String = Localization.StringTable.Text49()
    ''' <summary>
    ''' This line relies on AppName and AppVersion being declared above it, because shared
    ''' fields initialize in textual order.
    ''' </summary>
    Public Shared AppTrialSetting As String = AppName & AppVersion & Localization.StringTable.Text50()
    Public Shared AppEncryptKey As String = AppName & AppVersionMajor
    Public Shared AppServerPasswordKey As String = Localization.StringTable.Text51()

    Public Shared AppActivationSetting As String
    Public Shared InstanceIdentifier As String

    Public Shared Function SessionKey(moduleId As Integer, key As String) As String

        Return Localization.StringTable.Text52() + moduleId.ToString + Localization.StringTable.Text53() + key

    End Function
End Class
