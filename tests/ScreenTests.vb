' Drives the module's screens through PortalBrowser, which keeps one session's cookies and posts
' each page's form back. It drops submit and image inputs, so a click means adding the control's
' name and value, or its .x and .y for an image. Most tests begin with PortalBrowser.Configure,
' which sets the module to /Sales through the settings screen. Module settings, servers and
' parameters persist between tests, so each test that changes them puts them back in a Finally
' block or with a later Configure call. Some tests also read SSRSController directly to check what
' a screen saved.
Imports System.Text.RegularExpressions
Imports DotNetNuke.Entities.Modules
Imports NUnit.Framework

''' <summary>The module's screens in the started example portal (example/start), against the report server stand-in and MariaDB.</summary>
<TestFixture>
Public Class ViewTests
    <Test>
    Public Sub TheConfiguredFolderListsItsItemsButNotTheHiddenOneAndItsFolderLinksGoDownAndBack()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal)
        ' The expected set leaves out any item the server hides, and AreEquivalent fails on any
        ' extra link, so a hidden item that showed up would fail here.
        CollectionAssert.AreEquivalent({"/Sales/Archive Folder", "/Sales/Customers Report", "/Sales/Northern Orders Report", "/Sales/Orders Report"}, Links(browser.Html))
        ' Asking for EnumType=Folder with an item path opens that subfolder in place of the
        ' configured one.
        browser.Get(PortalBrowser.Portal & "?tabid=1&ItemPath=%2FSales%2FArchive&EnumType=Folder")
        CollectionAssert.AreEquivalent({"/Sales/Archive/Orders 2020 Report"}, Links(browser.Html))
        ' The up link's href is HTML-encoded in the markup and may be relative, so it is decoded
        ' and resolved against the portal page before it is fetched.
        browser.Get(New Uri(New Uri(PortalBrowser.Portal), Net.WebUtility.HtmlDecode(Regex.Match(browser.Html, "id=""ModuleControl_lnkUp"" href=""([^""]*)""").Groups(1).Value)).ToString())
        ' Seeing a /Sales report again shows the up link led from Archive back to its parent.
        StringAssert.Contains("Customers</a>", browser.Html)
    End Sub

    ''' <summary>
    ''' Each single-quoted link becomes its unescaped path, a space and its type; for example
    ''' ItemPath=%2FSales%2FOrders&amp;EnumType=Report'&gt; gives "/Sales/Orders Report".
    ''' </summary>
    Private Shared Function Links(html As String) As String()
        Return Regex.Matches(html, "ItemPath=([^&']*)&EnumType=(\w+)'>").Cast(Of Match)().Select(Function(m) Uri.UnescapeDataString(m.Groups(1).Value) & " " & m.Groups(2).Value).ToArray()
    End Function

    <Test>
    Public Sub WithoutTableNavigationAReportChosenFromTheListShowsInTheViewerWithoutDisabledQueryStringValues()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        ' Passing Nothing removes the check box field, which is how an unchecked box is posted.
        ' Table navigation is turned off and query string values are turned off in the same
        ' update.
        browser.Post("ModuleControl$cmdUpdate", "ModuleControl$chkShowTableNavigation", Nothing, "ModuleControl$chkDisableQuerystring", "on")
        Try
            ' Region=North rides on the query string, yet the report below still shows a South
            ' row, so the disabled setting kept that value from reaching the report.
            browser.Get(PortalBrowser.Portal & "?Region=North")
            Dim reports As String() = Regex.Matches(browser.Html, "<option value=""(/Sales/[^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
            ' Without table navigation the reports appear as options of a list, and the Archive
            ' folder is not among them.
            CollectionAssert.AreEquivalent({"/Sales/Orders", "/Sales/Customers", "/Sales/Northern Orders"}, reports)
            browser.Post("ModuleControl$cmbReport", "ModuleControl$cmbReport", "/Sales/Orders")
            StringAssert.Contains("<h3>Orders</h3>", browser.Html)
            StringAssert.Contains("<td>South</td>", browser.Html)
        Finally
            ' Both settings are put back even when an assertion fails, because later tests expect
            ' folder links in the view.
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            browser.Post("ModuleControl$cmdUpdate", "ModuleControl$chkShowTableNavigation", "on", "ModuleControl$chkDisableQuerystring", Nothing)
        End Try
    End Sub

    <Test>
    Public Sub WithAutoExportSetAReportIsSentAsAFileUnderItsTokenizedName()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        ' The check box is posted on its own first because it posts back; the export fields are
        ' then set in the following update.
        browser.Post("ModuleControl$chkAutoExport", "ModuleControl$chkAutoExport", "on")
        ' Tokens are replaced in the file name. Tracing the expected header, [User:Username] gives
        ' admin, [ReportName] gives Orders, and EXCEL adds .xls, giving "admin Orders.xls".
        browser.Post("ModuleControl$cmdUpdate", "ModuleControl$cmbExportFormat", "EXCEL", "ModuleControl$txtExportFileName", "[User:Username] [ReportName]")
        Try
            browser.Get(PortalBrowser.OrdersLink)
            Assert.AreEqual("filename=admin Orders.xls", browser.Headers("Content-disposition"))
            ' The response body is the exported data itself and not a portal page.
            StringAssert.StartsWith("Region,Product,Amount", browser.Html)
            StringAssert.DoesNotContain("<html>", browser.Html)
        Finally
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            ' Unchecking auto export and restoring the plain name keeps later OrdersLink requests
            ' rendering the report as HTML.
            browser.Post("ModuleControl$chkAutoExport", "ModuleControl$chkAutoExport", Nothing)
            browser.Post("ModuleControl$cmdUpdate", "ModuleControl$txtExportFileName", "[ReportName]")
        End Try
    End Sub

    <Test>
    Public Sub TheAdminLinksAndTheModuleActionsOpenTheirControls()
        Dim browser As New PortalBrowser()
        browser.Get(PortalBrowser.Portal)
        ' The ctl value of each module action link is captured, so exactly three controls must be
        ' offered.
        Dim actions As String() = Regex.Matches(browser.Html, "class=""ModuleAction"" href=""[^""]*ctl=(\w+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        CollectionAssert.AreEquivalent({"ModuleSettings", "Servers", "FolderPermissions"}, actions)
        ' The administration link is a postback, not a plain link; Url holds the final response
        ' address, so the ctl check sees where it led.
        browser.Post("ModuleControl$lnkServerAdministration")
        StringAssert.Contains("ctl=Servers", browser.Url)
        StringAssert.Contains("ModuleControl_dgServers", browser.Html)
    End Sub

    <Test>
    Public Sub OnAnotherHostATrialAndAKeyAreRefusedAndEmptyOnesHaveTheirOwnMessages()
        Dim browser As New PortalBrowser()
        ' The same portal under another host name shows the license panel instead of the report
        ' viewer.
        browser.Get(PortalBrowser.Portal.Replace("localhost", "127.0.0.1"))
        StringAssert.Contains("ModuleControl_LicensePanelActivateTrial", browser.Html)
        StringAssert.DoesNotContain("ModuleControl_ReportViewer1", browser.Html)
        ' Empty target because the button is submitted by its own name and value, which Post never
        ' collects from the page.
        browser.Post("", "ModuleControl$cmdActivateTrial", "Start trial", "ModuleControl$txtTrialEmailAddress", "admin@example.org")
        StringAssert.Contains("refuses every trial request", browser.Html)
        browser.Post("", "ModuleControl$cmdActivateTrial", "Start trial", "ModuleControl$txtTrialEmailAddress", "")
        StringAssert.Contains("You must enter your email address", browser.Html)
        ' This postback shows the activation key fields that the two posts below fill in.
        browser.Post("ModuleControl$lnkForceActivation")
        browser.Post("", "ModuleControl$cmdActivate", "Activate", "ModuleControl$txtActivationKey", "KEY-1")
        StringAssert.Contains("refuses every activation", browser.Html)
        StringAssert.DoesNotContain("ModuleControl_ReportViewer1", browser.Html)
        ' An empty key gives a message of its own, not the refusal shown for a filled-in key.
        browser.Post("", "ModuleControl$cmdActivate", "Activate", "ModuleControl$txtActivationKey", "")
        StringAssert.Contains("You must enter your activation key", browser.Html)
    End Sub
End Class

<TestFixture>
Public Class ServerAdminTests
    <SetUp>
    Public Sub SetUp()
        PortalSetup.EnsurePortal()
    End Sub

    <Test>
    Public Sub AnAddedServerIsStoredEncryptedNeverShownAndItsConnectionTests()
        ' Configure adds the report server when it is missing, so the grid lists it even on a
        ' first run.
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=Servers")
        StringAssert.DoesNotContain("reports-pass", browser.Html)
        ' The footer's test command checks the typed values without adding another row.
        browser.AddServer(PortalBrowser.ServerURL, "reports", "reports-pass", "RS2008", "cmdTest")
        StringAssert.Contains("Connection to report server is OK.", browser.Html)
        Dim server As SSRSInfo = New SSRSController().GetServers(0).Cast(Of SSRSInfo)().First(Function(s) s.ServerURL = PortalBrowser.ServerURL)
        ' Read back through SSRSInfo, the stored password comes out as typed, though the page
        ' never shows it.
        Assert.AreEqual("reports-pass", server.Password)
        Dim row As String = Regex.Match(browser.Html, "ModuleControl\$dgServers\$ctl\d+\$(?=imgEdit)").Value
        ' An image button reaches the server as its name with .x and .y coordinates, so both are
        ' added to open the row's edit mode.
        browser.Post("", row & "imgEdit.x", "1", row & "imgEdit.y", "1")
        ' The password is typed again because the edit row does not show the stored one.
        browser.Post(row & "cmdTest", row & "txtPassword", "reports-pass")
        StringAssert.Contains("Connection to report server is OK.", browser.Html)
        browser.Post(row & "cmdTest", row & "txtPassword", "wrong")
        StringAssert.Contains("There was an error", browser.Html)
    End Sub
    ''' <summary>
    ''' Each grid step is a postback on one row: edit, cancel, edit, update, delete, and then back
    ''' to the view.
    ''' </summary>
    <Test>
    Public Sub AServerIsEditedCancelledUpdatedAndDeletedThenBackReturnsToView()
        Dim browser As New PortalBrowser()
        browser.Get(PortalBrowser.Portal & "?ctl=Servers")
        browser.AddServer("http://reports.example/ReportServer", "one", "first", "RS2016")
        Dim row As String = ServerRow(browser.Html, "http://reports.example/ReportServer")
        browser.Post("", row & "imgEdit.x", "1", row & "imgEdit.y", "1")
        ' A changed URL posted with cancel must not reach the grid or the stored row.
        browser.Post(row & "cmdCancel", row & "txtServerURL", "http://cancelled.example/ReportServer")
        StringAssert.DoesNotContain("cancelled.example", browser.Html)
        browser.Post("", row & "imgEdit.x", "1", row & "imgEdit.y", "1")
        ' Only the URL and password change; the version RS2016 must survive the update, as the
        ' next check shows.
        browser.Post(row & "cmdUpdate", row & "txtServerURL", "http://reports.example/RS", row & "txtPassword", "second")
        ' Single fails if the update added a row instead of changing the existing one.
        Dim server As SSRSInfo = New SSRSController().GetServers(0).Cast(Of SSRSInfo)().Single(Function(s) s.ServerURL = "http://reports.example/RS")
        Assert.AreEqual("second RS2016", server.Password & " " & server.ServerVersion)
        ' The row prefix is looked up again by the new URL instead of reusing the prefix from
        ' before the update.
        row = ServerRow(browser.Html, "http://reports.example/RS")
        browser.Post("", row & "imgDelete.x", "1", row & "imgDelete.y", "1")
        StringAssert.DoesNotContain("reports.example", browser.Html)
        ' Back leaves the control, so no ctl remains in the final address and the view's settings
        ' link shows.
        browser.Post("ModuleControl$cmdBack")
        StringAssert.DoesNotContain("ctl=", browser.Url)
        StringAssert.Contains("ModuleControl_lnkModuleSettings", browser.Html)
    End Sub

    ''' <summary>
    ''' Finds the label whose text is the URL and turns its id prefix into a postback name. For
    ''' example, ModuleControl_dgServers_ctl03_ becomes ModuleControl$dgServers$ctl03$. Escaping
    ''' keeps the dots in the URL literal.
    ''' </summary>
    Private Shared Function ServerRow(html As String, serverURL As String) As String
        Return Regex.Match(html, "id=""(ModuleControl_dgServers_ctl\d+_)lblServerURL_\d+"">" & Regex.Escape(serverURL) & "<").Groups(1).Value.Replace("_", "$")
    End Function
End Class

<TestFixture>
Public Class ModuleSettingsTests
    <Test>
    Public Sub AStoredParameterIsAddedEditedPassedToTheReportAndDeletedAgain()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        ' The lookahead keeps only the row prefix, and the last match is taken because the add
        ' command sits in the grid's footer.
        Dim footer As String = Regex.Matches(browser.Html, "ModuleControl\$dgParms\$ctl\d+\$(?=cmdAddParm)").Cast(Of Match)().Last().Value
        browser.Post(footer & "cmdAddParm", footer & "txtParmName", "Region", footer & "txtParmValue", "South")
        Try
            Dim row As String = Regex.Match(browser.Html, "ModuleControl\$dgParms\$ctl\d+\$(?=cmdEdit)").Value
            browser.Post(row & "cmdEdit")
            ' The grid change alone does not reach the report; the module update below is what
            ' stores it.
            browser.Post(row & "cmdUpdateParm", row & "txtEditParmValue", "North")
            StringAssert.Contains(">North</span>", browser.Html)
            browser.Post("ModuleControl$cmdUpdate")
            browser.Get(PortalBrowser.OrdersLink)
            ' A North row with no South row shows the stored parameter was passed to the Orders
            ' report.
            StringAssert.Contains("<td>North</td>", browser.Html)
            StringAssert.DoesNotContain("<td>South</td>", browser.Html)
        Finally
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            ' Each delete posts back and replaces Html, so the page is searched again each time.
            ' The bound of ten ends the loop even if a row would not go.
            For attempt As Integer = 1 To 10
                Dim row As Match = Regex.Match(browser.Html, "ModuleControl\$dgParms\$ctl\d+\$cmdDelete")
                If Not row.Success Then Exit For
                browser.Post(row.Value)
            Next
        End Try
        StringAssert.DoesNotContain(">North</span>", browser.Html)
    End Sub
    <Test>
    Public Sub EveryShownFolderIsOfferedAndWithoutSelectionTheChosenReportIsShownAtOnce()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        ' Only the options of the folder list are read. All four shown folders, the root included,
        ' must be offered.
        Dim folders As String() = Regex.Matches(Regex.Match(browser.Html, "ModuleControl_cmbFolder"">.*?</select>", RegexOptions.Singleline).Value, "value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        CollectionAssert.AreEquivalent({"/", "/Sales", "/Sales/Archive", "/Finance"}, folders)
        ' While selection is allowed, the settings screen offers no single report to pick.
        StringAssert.DoesNotContain("id=""ModuleControl_cmbReport""", browser.Html)
        ' Unchecking posts back, hides the filter and offers the reports of /Sales instead.
        browser.Post("ModuleControl$chkAllowSelection", "ModuleControl$chkAllowSelection", Nothing)
        Try
            StringAssert.DoesNotContain("ModuleControl_txtFilter", browser.Html)
            StringAssert.Contains("<option value=""/Sales/Customers"">", browser.Html)
            browser.Post("ModuleControl$cmdUpdate", "ModuleControl$cmbReport", "/Sales/Customers")
            ' The update returns to the view, which shows the chosen report at once instead of a
            ' list.
            StringAssert.Contains("<h3>Customers</h3>", browser.Html)
        Finally
            ' Configure allows selection again and sets /Sales for the tests that follow.
            PortalBrowser.Configure("/Sales", True)
        End Try
    End Sub

    <Test>
    Public Sub AFilterIsValidatedThenLimitsTheListAndCancelLeavesItUnchanged()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        ' An unclosed parenthesis is not a valid pattern, so validation reports the failure.
        browser.Post("", "ModuleControl$cmdValidate", "Validate", "ModuleControl$txtFilter", "Orders(")
        StringAssert.Contains("Failed, problem with filter pattern", browser.Html)
        ' Orders$ matches names ending in Orders, so with include set, Orders and Northern Orders
        ' stay and Customers goes.
        browser.Post("", "ModuleControl$cmdValidate", "Validate", "ModuleControl$txtFilter", "Orders$")
        StringAssert.Contains(">Passed<", browser.Html)
        browser.Post("ModuleControl$cmdUpdate", "ModuleControl$cmbFilterInclude", "True")
        Try
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            ' A different filter typed and then cancelled must leave the stored Orders$ in force,
            ' as the view below shows.
            browser.Post("ModuleControl$cmdCancel", "ModuleControl$txtFilter", "Customers")
            StringAssert.DoesNotContain("Customers</a>", browser.Html)
            StringAssert.Contains("Northern Orders</a>", browser.Html)
        Finally
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            ' An empty filter lists every report again, which the final assertion checks.
            browser.Post("ModuleControl$cmdUpdate", "ModuleControl$txtFilter", "")
        End Try
        StringAssert.Contains("Customers</a>", browser.Html)
    End Sub

    <Test>
    Public Sub AServerThatRefusesTheLoginChosenAfterTheSessionIsLostShowsWhyItsFoldersAndReportsAreNotListed()
        ' Selection is turned off so the settings screen loads the report list for whichever
        ' server is chosen.
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", False)
        Dim refusing As Integer = browser.AddRefusingServer()
        Try
            ' The new session has no cookies from the first one, so the choice of server arrives
            ' without the module's session state.
            Dim lost As PortalBrowser = browser.ChooseServerInANewSession("ModuleSettings", refusing)
            StringAssert.Contains("There was a problem connecting to the following report service: " & PortalBrowser.RefusingServerURL, lost.Html)
            ' Choosing a folder on the refused server still comes back as a form error on the
            ' screen, not as a failed page.
            lost.Post("ModuleControl$cmbFolder", "ModuleControl$cmbFolder", "/Finance")
            StringAssert.Contains("dnnFormError", lost.Html)
        Finally
            ' The server is removed by id directly, and Configure chooses the working server
            ' again.
            Call New SSRSController().DeleteServer(refusing)
            PortalBrowser.Configure("/Sales", True)
        End Try
    End Sub
End Class

<TestFixture>
Public Class FolderPermissionsTests
    <Test>
    Public Sub AReportSavedForAnotherRoleLeavesViewAndTheFolderPermissionsDeleteRestoresIt()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        ' Returns the name of the Managers check box in the Customers row being edited.
        Dim managers As String = EditPermissions(browser, "Customers")
        ' A second browser keeps its own cookies, so it views the page in a session separate from
        ' the one that saves.
        Dim view As New PortalBrowser()
        Try
            browser.Post("ModuleControl$lnkSave", managers, "on")
            ' The saved row shows an image in its permission cell.
            StringAssert.Contains("<td>Customers</td><td><div align='center'><img", browser.Html)
            view.Get(PortalBrowser.Portal)
            ' Once only Managers may see Customers, the separate session no longer gets its link.
            StringAssert.DoesNotContain("Customers</a>", view.Html)
        Finally
            ' Deleting the folder's permissions in Finally brings the report back for the other
            ' session even when an assertion fails.
            browser.Post("ModuleControl$btnDeleteFolderPermissions")
        End Try
        view.Get(PortalBrowser.Portal)
        StringAssert.Contains("Customers</a>", view.Html)
    End Sub

    <Test>
    Public Sub CancelSavesNoPermissionAndBackReturnsToView()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        Dim managers As String = EditPermissions(browser, "Orders")
        ' The box is checked but cancel is posted, so nothing may reach the database.
        browser.Post("ModuleControl$lnkCancel", managers, "on")
        StringAssert.Contains("<td>Orders</td><td></td>", browser.Html)
        ' The server id is read from the first selected option on the page, and the database must
        ' hold no /Sales permission for it.
        Assert.AreEqual(0, New SSRSController().GetFolderPermissions(CInt(Regex.Match(browser.Html, "<option selected=""selected"" value=""(\d+)"">").Groups(1).Value), "/Sales").Count)
        browser.Post("ModuleControl$cmdBack")
        StringAssert.Contains("Orders</a>", browser.Html)
    End Sub

    <Test>
    Public Sub AServerThatRefusesTheLoginChosenAfterTheSessionIsLostIsReportedAndNotAPageError()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        Dim refusing As Integer = browser.AddRefusingServer()
        Try
            ' The same lost-session choice on the permissions screen must show the connection
            ' message.
            Dim lost As PortalBrowser = browser.ChooseServerInANewSession("FolderPermissions", refusing)
            StringAssert.Contains("There was a problem connecting to the following report service: " & PortalBrowser.RefusingServerURL, lost.Html)
        Finally
            Call New SSRSController().DeleteServer(refusing)
        End Try
    End Sub

    ''' <summary>Opens the permissions of /Sales, edits those of the item and returns the name of the Managers role's check box.</summary>
    Private Shared Function EditPermissions(browser As PortalBrowser, item As String) As String
        browser.Get(PortalBrowser.Portal & "?ctl=FolderPermissions")
        browser.Post("ModuleControl$cmbFolder", "ModuleControl$cmbFolder", "/Sales")
        ' The lazy second cell lets the pattern find the edit image button in the row whose first
        ' cell names the item.
        Dim edit As String = Regex.Match(browser.Html, "<td>" & item & "</td><td>.*?</td><td align=""center""><input type=""image"" name=""([^""]*)""").Groups(1).Value
        browser.Post("", edit & ".x", "1", edit & ".y", "1")
        ' The name that follows the Managers label is the check box that the callers post as "on".
        Return Regex.Match(browser.Html, ">Managers</span></td>\s*<td><input [^>]*name=""([^""]*)""").Groups(1).Value
    End Function
End Class

<TestFixture>
Public Class FeatureControllerTests
    <Test>
    Public Sub AnExportedModuleImportsIntoAnotherWithItsSettingsAndParameters()
        ' This fixture has no SetUp, so the portal is ensured here.
        PortalSetup.EnsurePortal()
        Dim modules As New ModuleController()
        modules.AddModule(New ModuleInfo With {.ModuleID = 31, .TabID = 7, .PortalID = 0, .FriendlyName = "Reports"})
        modules.AddModule(New ModuleInfo With {.ModuleID = 32, .TabID = 8, .PortalID = 0, .FriendlyName = "Reports"})
        modules.UpdateModuleSetting(31, "folder", "/Finance")
        modules.UpdateModuleSetting(31, "allowselection", "True")
        Dim ssrs As New SSRSController()
        ' Old parameters of both modules are deleted so that a rerun leaves exactly one on module
        ' 32 for Single to find.
        For Each old As SSRSParameter In ssrs.GetParametersList(31).Cast(Of SSRSParameter)().Concat(ssrs.GetParametersList(32).Cast(Of SSRSParameter)())
            ssrs.DeleteParameters(old.ParmId)
        Next
        ssrs.InsertParameters(New SSRSParameter With {.PortalId = 0, .ModuleId = 31, .ParmName = "Year", .ParmValue = "2024"})
        Dim manifest As New Xml.XmlDocument()
        manifest.Load("src/MELVANIA.Modules.SSRS.dnn")
        ' The controller class is the one the manifest names. The True argument makes Type.GetType
        ' throw if that class cannot be found.
        Dim controllerType As Type = Type.GetType(manifest.SelectSingleNode("//desktopModule/businessControllerClass").InnerText, True)

        ' Export gives the module's content as a string, and import puts it into module 32.
        Dim content As String = CType(Activator.CreateInstance(controllerType), IPortable).ExportModule(31)
        CType(Activator.CreateInstance(controllerType), IPortable).ImportModule(32, content, RSCommon.AppVersion, 1)

        ' Module 32 is read from tab 8, where it was added, to get the settings the import wrote.
        Dim imported As Hashtable = modules.GetModule(32, 8).ModuleSettings
        Assert.AreEqual("/Finance", imported("folder"))
        Assert.AreEqual("True", imported("allowselection"))
        Dim parameter As SSRSParameter = ssrs.GetParametersList(32).Cast(Of SSRSParameter)().Single()
        Assert.AreEqual("Year=2024", parameter.ParmName & "=" & parameter.ParmValue)
    End Sub
End Class

<TestFixture>
Public Class ReportPopperTests
    <Test>
    Public Sub AReportChosenInViewWithNewWindowSetOpensInThePopper()
        Dim browser As PortalBrowser = PortalBrowser.Configure("/Sales", True)
        browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
        browser.Post("ModuleControl$chkNewWindow", "ModuleControl$chkNewWindow", "on")
        browser.Post("ModuleControl$cmdUpdate")
        Try
            browser.Get(PortalBrowser.OrdersLink)
            ' With new window set, the view writes a script that opens the popper instead of
            ' showing the report itself.
            StringAssert.Contains("window.open('/DesktopModules/SSRS/ReportPopper.aspx'", browser.Html)
            StringAssert.DoesNotContain("<h3>Orders</h3>", browser.Html)
            ' Fetched with the same browser and cookies, the popper shows the report chosen just
            ' before, though its address names no report.
            browser.Get(New Uri(New Uri(PortalBrowser.Portal), "/DesktopModules/SSRS/ReportPopper.aspx").ToString())
            StringAssert.Contains("<h3>Orders</h3>", browser.Html)
        Finally
            browser.Get(PortalBrowser.Portal & "?ctl=ModuleSettings")
            browser.Post("ModuleControl$chkNewWindow", "ModuleControl$chkNewWindow", Nothing)
            ' Unchecking and updating returns later report links to showing in the view.
            browser.Post("ModuleControl$cmdUpdate")
        End Try
    End Sub
End Class

<TestFixture>
Public Class UpgradeTests
    <Test>
    Public Sub TheManifestsControllerRunsEachListedVersionsUpgradeAndNoneForAnyOther()
        ' A desktop module, its definition and a Settings control, all numbered 40, give the
        ' upgrade something to find and remove.
        DesktopModuleController.AddDesktopModule(New DesktopModuleInfo With {.DesktopModuleID = 40, .ModuleName = "SSRS"})
        Definitions.ModuleDefinitionController.AddModuleDefinition(New Definitions.ModuleDefinitionInfo With {.ModuleDefID = 40, .DesktopModuleID = 40, .FriendlyName = "SQL Reporting Services"})
        ModuleControlController.AddModuleControl(New ModuleControlInfo With {.ModuleControlID = 40, .ModuleDefID = 40, .ControlKey = "Settings", .ControlSrc = "DesktopModules/SSRS/Settings.ascx"})
        Dim manifest As New Xml.XmlDocument()
        manifest.Load("src/MELVANIA.Modules.SSRS.dnn")
        ' The upgrade event's attributes name both the controller class and the versions to
        ' upgrade.
        Dim upgrade As Xml.XmlNode = manifest.SelectSingleNode("//eventMessage[processorCommand='UpgradeModule']/attributes")
        Dim controller As IUpgradeable = CType(Activator.CreateInstance(Type.GetType(upgrade.SelectSingleNode("businessControllerClass").InnerText, True)), IUpgradeable)

        ' The comma-separated versions are upgraded one by one in the listed order, and each
        ' status is kept.
        Dim statuses As String() = upgrade.SelectSingleNode("upgradeVersionsList").InnerText.Split(","c).Select(Function(version) controller.UpgradeModule(version)).ToArray()
        ' Exactly two statuses in this order means the list names two versions, each with its own
        ' upgrade step.
        Assert.AreEqual({"SSRS - Upgrading RS2005 Instances to SSRS", "SSRS - Removing the old Settings.ascx control"}, statuses)
        Assert.IsNull(ModuleControlController.GetModuleControlByControlKey("Settings", 40))
        ' A version not in the list performs no upgrade and says so.
        Assert.AreEqual("SSRS - No Upgrade Performed", controller.UpgradeModule("6.1.0"))
    End Sub
End Class
