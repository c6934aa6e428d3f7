' Supplies fixed Windows network credentials to the report viewer through
' IReportServerCredentials. The constructor captures user, password and domain, and
' NetworkCredentials turns them into a NetworkCredential. The other two members opt out of
' impersonation and forms authentication.
Imports System
Imports System.Net
Imports System.Security.Principal
Imports System.Web
Imports Microsoft.Reporting.WebForms

<Serializable()> _
Public Class ReportServerCredentials
    Implements IReportServerCredentials

    Private _userName As String
    Private _password As String
    Private _domain As String

    Public Sub New(userName As String, password As String, domain As String)
        _userName = userName
        _password = password
        _domain = domain
    End Sub

    Public ReadOnly Property ImpersonationUser() As WindowsIdentity Implements IReportServerCredentials.ImpersonationUser
        Get
            ' Use default identity.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property NetworkCredentials() As ICredentials Implements IReportServerCredentials.NetworkCredentials
        Get
            ' A new credential object is built on every read from the three values captured in the
            ' constructor.
            Return New NetworkCredential(_userName, _password, _domain)
        End Get
    End Property

    Public Function GetFormsCredentials(ByRef authCookie As Cookie, ByRef userName As String, ByRef password As String, ByRef authority As String) As Boolean Implements IReportServerCredentials.GetFormsCredentials
        ' Do not use forms credentials to authenticate.
        userName = _userName
        password = _password
        authority = _domain
        ' Returning False tells the viewer not to use forms authentication, so the out values
        ' filled above are not used for sign-in.
        Return False
    End Function

End Class
