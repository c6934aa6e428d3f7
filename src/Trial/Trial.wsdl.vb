' Defines the delegate type that handlers of the GenerateLicense completion event must match,
' taking the sender object and a GenerateLicenseCompletedEventArgs.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Trial

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>
    Public Delegate Sub GenerateLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateLicenseCompletedEventArgs)
End Namespace
