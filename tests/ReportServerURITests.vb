' Checks how ReportServerURI maps a server address to its web service: RS2008 gives
' reportservice2005.asmx, RS2005 gives reportservice.asmx, and a trailing slash makes no
' difference.
Imports NUnit.Framework

<TestFixture>
Public Class ReportServerURITests
    <Test>
    Public Sub GetReportServiceChoosesTheServiceForTheVersionAndKeepsAnEndpoint()
        Dim uri As New ReportServerURI()
        Assert.AreEqual("http://reports.test/ReportServer/reportservice2005.asmx", uri.GetReportService(New Uri("http://reports.test/ReportServer"), "RS2008").ToString())
        Assert.AreEqual("http://reports.test/ReportServer/reportservice.asmx", uri.GetReportService(New Uri("http://reports.test/ReportServer/"), "RS2005").ToString())
        ' An address that already names a service keeps it despite RS2005, and GetReportServer
        ' trims it back to the server folder with a slash.
        Assert.AreEqual("http://reports.test/ReportServer/reportservice2005.asmx", uri.GetReportService(New Uri("http://reports.test/ReportServer/reportservice2005.asmx"), "RS2005").ToString())
        Assert.AreEqual("http://reports.test/ReportServer/", uri.GetReportServer(New Uri("http://reports.test/ReportServer/reportservice2005.asmx")).ToString())
    End Sub
End Class
