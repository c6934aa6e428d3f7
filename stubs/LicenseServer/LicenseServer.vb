' Stand-in for the vendor's licence server (RequestTrialLicense1 and Activate1, namespace http://tempuri.org/): it grants nothing; every trial request and activation key is refused.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenseServerStandIn
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ActivationKey
        Public Key As String
        Public Result As Boolean
        Public ResultText As String
        Public AppName As String
        Public AppVersion As String
        Public ExpirationDate As Date
    End Class

    Public Module Refusal
        Public Function Refuse(appName As String, appVersion As String, what As String) As ActivationKey
            Return New ActivationKey With {.Key = "", .Result = False, .AppName = appName, .AppVersion = appVersion,
                .ResultText = "The licence server stand-in refuses every " & what & "; no licence was granted."}
        End Function
    End Module

    <WebService([Namespace]:="http://tempuri.org/")>
    Public Class RequestTrialLicense1
        Inherits WebService

        <WebMethod(), SoapDocumentMethod("http://tempuri.org/GenerateLicense")>
        Public Function GenerateLicense(AppName As String, AppVersion As String, CustName As String, CustEmail As String) As ActivationKey
            Return Refusal.Refuse(AppName, AppVersion, "trial request")
        End Function
    End Class

    <WebService([Namespace]:="http://tempuri.org/")>
    Public Class Activate1
        Inherits WebService

        <WebMethod(), SoapDocumentMethod("http://tempuri.org/ActivateLicense")>
        Public Function ActivateLicense(AppName As String, AppVersion As String, User As String, Computer As String, Key As String) As ActivationKey
            Return Refusal.Refuse(AppName, AppVersion, "activation key")
        End Function
    End Class
End Namespace
