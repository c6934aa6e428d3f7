Imports System.Configuration
Imports System.Net
Imports System.Web.Services.Protocols
Imports NUnit.Framework

<TestFixture>
Public Class ReportServerTests
    Public Const ServerURL As String = "http://127.0.0.1:8080/ReportServer"

    Private Function Proxy(password As String) As ReportingService2005.ReportingServiceSoapClient
        Dim rs As New ReportingService2005.ReportingServiceSoapClient()
        rs.Url = New ReportServerURI().GetReportService(New Uri(ServerURL), "RS2008").ToString()
        rs.Credentials = New NetworkCredential("reports", password)
        Return rs
    End Function

    <Test>
    Public Sub ListChildrenListsTheRootAndAFolderThroughTheModulesProxy()
        Dim root As ReportingService2005.CatalogItem() = Proxy("reports-pass").ListChildren("/", False)
        CollectionAssert.AreEquivalent({"/Sales", "/Finance", "/Warehouse"}, root.Select(Function(i) i.Path))
        Dim sales As ReportingService2005.CatalogItem() = Proxy("reports-pass").ListChildren("/Sales", False)
        Assert.AreEqual(ReportingService2005.ItemTypeEnum.Report, sales.Single(Function(i) i.Name = "Orders").Type)
        Assert.IsTrue(sales.Single(Function(i) i.Name = "Draft").Hidden)
        Assert.IsFalse(sales.Any(Function(i) i.Name = "Orders 2020"))
        Assert.IsTrue(Proxy("reports-pass").ListChildren("/", True).Any(Function(i) i.Path = "/Sales/Archive/Orders 2020"))
    End Sub

    <Test>
    Public Sub AnUnknownPathIsAFaultAndWrongCredentialsAreRefused()
        Assert.Throws(Of SoapException)(Sub() Proxy("reports-pass").ListChildren("/Nowhere", False))
        Dim refused As WebException = Assert.Throws(Of WebException)(Sub() Proxy("wrong").ListChildren("/", False))
        Assert.AreEqual(HttpStatusCode.Unauthorized, CType(refused.Response, HttpWebResponse).StatusCode)
    End Sub
End Class

<TestFixture>
Public Class LicenseServerTests
    <Test>
    Public Sub TheTrialRequestIsRefused()
        Dim url As String = ConfigurationManager.AppSettings("RequestTrialLicense1")
        Dim trial As New Trial.RequestTrialLicense1()
        trial.Url = url
        Dim result As Trial.ActivationKey = trial.GenerateLicense(RSCommon.AppName, RSCommon.AppVersion, "admin@example.test", "admin@example.test")
        Assert.IsFalse(result.Result)
        StringAssert.Contains("refuses", result.ResultText)
    End Sub
End Class
