' Holds process-wide shared strings used for naming, trial and key lookups. SSRSInfo reads
' AppEncryptKey and AppServerPasswordKey and fills AppActivationSetting.
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Common


Public Class RSCommon

    Public Shared AppName As String = "SQLRS"
    Public Shared AppVersion As String = "130000"
    Public Shared AppVersionMajor As String = "13"
    ''' <summary>
    ''' Computed once when the class initialises, e.g. "SQLRS" &amp; "130000" &amp; "TRIAL". Later
    ''' changes to AppName or AppVersion do not flow into it, and the same holds for AppEncryptKey.
    ''' </summary>
    Public Shared AppTrialSetting As String = AppName & AppVersion & "TRIAL"
    Public Shared AppEncryptKey As String = AppName & AppVersionMajor
    Public Shared AppActivationSetting As String
    Public Shared InstanceIdentifier As String
    Public Shared AppServerPasswordKey As String = "ServerPassword"

End Class
