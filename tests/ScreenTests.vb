Imports System.Text.RegularExpressions
Imports NUnit.Framework

''' <summary>The module's screens in the started example portal (example/start), against the report server stand-in and MariaDB.</summary>
<TestFixture>
Public Class ViewTests
    <Test>
    Public Sub TheConfiguredFolderListsItsReportsButNotTheHiddenOne()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal)
        Dim reports As String() = Regex.Matches(browser.Html, "<option value=""(/Sales/[^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        CollectionAssert.AreEquivalent({"/Sales/Orders", "/Sales/Customers", "/Sales/Northern Orders"}, reports)
    End Sub

    <Test>
    Public Sub ChoosingAReportShowsItInTheViewer()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal)
        browser.Post("ModuleControl$cmbReport", "ModuleControl$cmbReport", "/Sales/Orders")
        StringAssert.Contains("<h3>Orders</h3>", browser.Html)
        StringAssert.Contains("<td>Coffee</td>", browser.Html)
    End Sub

    <Test>
    Public Sub TheAdminLinksOpenTheirControls()
        Dim browser As New PortalBrowser()
        browser.Get(PortalBrowser.Portal)
        browser.Post("ModuleControl$lnkServerAdministration")
        StringAssert.Contains("ctl=Servers", browser.Url)
        StringAssert.Contains("ModuleControl_dgServers", browser.Html)
    End Sub

    <Test>
    Public Sub OnAnotherHostATrialIsOfferedAndRefusedAndAnEmptyEmailHasItsOwnMessage()
        Dim browser As New PortalBrowser()
        browser.Get(PortalBrowser.Portal.Replace("localhost", "127.0.0.1"))
        StringAssert.Contains("ModuleControl_LicensePanelActivateTrial", browser.Html)
        StringAssert.DoesNotContain("ModuleControl_ReportViewer1", browser.Html)
        browser.Post("", "ModuleControl$cmdActivateTrial", "Start trial", "ModuleControl$txtTrialEmailAddress", "admin@example.org")
        StringAssert.Contains("refuses every trial request", browser.Html)
        browser.Post("", "ModuleControl$cmdActivateTrial", "Start trial", "ModuleControl$txtTrialEmailAddress", "")
        StringAssert.Contains("You must enter your email address", browser.Html)
    End Sub
End Class

<TestFixture>
Public Class ServerAdminTests
    <Test>
    Public Sub AnAddedServerIsStoredEncryptedNeverShownAndItsConnectionTests()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=Servers")
        StringAssert.DoesNotContain("reports-pass", browser.Html)
        Dim server As SSRSInfo = New SSRSController().GetServers(0).Cast(Of SSRSInfo)().First(Function(s) s.ServerURL = PortalBrowser.ServerURL)
        Assert.AreEqual("reports-pass", server.Password)
        Dim row As String = Regex.Match(browser.Html, "ModuleControl\$dgServers\$ctl\d+\$(?=imgEdit)").Value
        browser.Post("", row & "imgEdit.x", "1", row & "imgEdit.y", "1")
        browser.Post(row & "cmdTest", row & "txtPassword", "reports-pass")
        StringAssert.Contains("Connection to report server is OK.", browser.Html)
        browser.Post(row & "cmdTest", row & "txtPassword", "wrong")
        StringAssert.Contains("There was an error", browser.Html)
    End Sub
End Class
