' Renders a Reporting Services report inside a DNN page, or lets the user browse report-server
' folders and pick a report, and shows that content only after a stored licence or trial check
' passes. On first load, Page_Load runs CheckStatus and reads the module settings into fields,
' into the ReportViewer control and into Session. It then calls SetupReport, which takes the
' report from the query string, from the settings, or from browsing through GetReports with
' BuildReportTable or BuildReportComboBox. SetParms fills the report parameters from user, portal,
' tab, module, profile, Session and query-string sources, and UpdateParmArray decides which source
' wins. Postbacks skip the settings pass and rebuild the fields from Session keys written on first
' load. ExportReport and PopReport replace in-page display with a file download or a popup window.
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Entities.Modules.Actions
Imports DotNetNuke.Entities.Tabs
Imports System
Imports System.Collections.Generic
Imports System.Web
Imports DotNetNuke.Framework
Imports DotNetNuke.Common
Imports System.Web.Services.Protocols
Imports DotNetNuke.Entities.Modules
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports System.Collections
Imports System.Drawing
Imports System.Globalization
Imports Microsoft.Extensions.DependencyInjection

''' -----------------------------------------------------------------------------
''' <summary>
''' The View class displays the content
''' </summary>
''' -----------------------------------------------------------------------------
Partial Public Class View
	Inherits SSRSModuleBase
	Implements Entities.Modules.IActionable

#Region " Properties "

	''' <summary>
	''' Connection values for the chosen report server. On first load CacheServerInfo fills them
	''' from an SSRSInfo. On postbacks Page_Load restores them from Session keys of the same names,
	''' because page fields start empty on every request.
	''' </summary>
	Private strServerId As String
	Private strReportService As String
       Private strUsername As String
       Private strPassword As String
       Private strDomain As String
       Private strFolder As String
       Private strReport As String
       ''' <summary>
       ''' Server version text. "RS2005" and "RSAZURE" make Page_Load show the deprecated-version
       ''' message instead of a report, and every other value passes that part of the configuration
       ''' check.
       ''' </summary>
       Private strVersion As String
       ''' <summary>
       ''' Regular expression matched against catalog item names. blnFilterInclude decides whether
       ''' matching items are shown (True) or hidden (False). Bracketed tokens in it are expanded by
       ''' ReplaceTokens on first use, and the expanded text is written back here.
       ''' </summary>
       Private strFilter As String
       Private strPageTitle As String
       Private strExportFormat As String
       ''' <summary>
       ''' Template for export file names and report display names. It is "[ReportName]" when the
       ''' setting is blank, and ProcessExportReportName expands its bracketed tokens.
       ''' </summary>
       Private strExportFileName As String
       Private blnFilterInclude As Boolean
       Private blnAllowSelection As Boolean
       Private blnAllowPassUserInfo As Boolean
       Private blnDisableQuerystring As Boolean
       Private blnShowTableNavigation As Boolean
       Private blnDisplayReportName As Boolean
       Private blnDisplayFolderName As Boolean
       Private blnAutoExport As Boolean
       ''' <summary>
       ''' When True, every catalog item counts as permission-restricted, so only users with an
       ''' explicit item permission see it. When False, only items that have at least one permission
       ''' row are restricted.
       ''' </summary>
       Private blnForceModuleReportPermissions As Boolean
       Private blnNewWindow As Boolean
       Private intZoomMode As Integer
       ''' <summary>
       ''' Licence flags set by CheckStatus on every request. Content is shown only when Activated
       ''' is set without ActivatedExpired, or Trial without TrialExpired. OfferTrial decides
       ''' whether ToggleLicenseVisibility also shows the trial panel.
       ''' </summary>
       Private Activated As Boolean
       Private Trial As Boolean
       Private ActivatedExpired As Boolean
       Private OfferTrial As Boolean
       Private TrialExpired As Boolean
       ''' <summary>
       ''' Current tab, fetched on first load and then carried in Session("objTab"). ReplaceTokens,
       ''' ProcessExportReportName and SetParms read its id, name, title and description to fill tab
       ''' tokens and tab parameters.
       ''' </summary>
       Private objTab As TabInfo
       Private ctlTab As New TabController
       ''' <summary>
       ''' Version of the DNN framework assembly. Only its major number is kept, in Session("ver").
       ''' </summary>
       Private ver As Version

#End Region

#Region " Event Handlers "

       ''' <summary>
       ''' Runs on every request, and the order of steps matters. CheckStatus must run before the
       ''' licence test because RecordInstall, called inside it, sets the key the licence settings
       ''' are encrypted with. The flags it sets choose between the content branch and the licence
       ''' branch.
       ''' </summary>
       Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

           ' Exposes the control's folder path through the ModulePath control's Value, so page
           ' markup can build paths relative to the module folder.
           ModulePath.Value = ControlPath

           ' Culture and date format come from the resource file. If the culture name is missing
           ' or invalid, the exception is swallowed, the page keeps its current culture and
           ' DateFormat is left unset.
           Try
               Page.Culture = DotNetNuke.Services.Localization.Localization.GetString("Culture", LocalResourceFile)
               DateFormat.Value = DotNetNuke.Services.Localization.Localization.GetString("DateFormat", LocalResourceFile)
           Catch ex As Exception
           End Try

           ' Must precede the licence test further down, because it resets and then sets every
           ' licence flag that the test reads.
           CheckStatus()

           ' quick fix for ajax

           If AJAX.IsInstalled Then

               ' The ScriptManager is registered first, so GetCurrent returns an instance whose
               ' timeout can be set.
               AJAX.RegisterScriptManager()

               Dim sManager As ScriptManager = ScriptManager.GetCurrent(Page)

               ' The setting is in seconds; for example "300" gives partial postbacks five minutes
               ' before they time out, and the value is also kept in Session. A blank setting
               ' falls back to 90 seconds. This code sits outside the Try further down, so a
               ' non-numeric value makes CInt throw straight out of Page_Load.
               If CStr(Settings("asyncpostbacktimeout")) <> "" Then
                   Session("asyncpostbacktimeout") = CInt(Settings("asyncpostbacktimeout"))
                   sManager.AsyncPostBackTimeout = CInt(Settings("asyncpostbacktimeout"))

               Else
                   sManager.AsyncPostBackTimeout = 90

               End If

           End If

           Dim isContentHttps As Boolean = False

           ' jQuery is loaded over HTTPS when the tab's own URL is already https or the portal
           ' enforces SSL, so the script reference matches the page scheme.
           If DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)().NavigateURL(TabId).Contains("https:") Or PortalSettings.SSLEnforced Then
               isContentHttps = True
           End If

           ' Loads the jQuery library into the page for the module's client script, using the
           ' HTTPS choice made above.
           Injector.InjectjQueryLibary(Page, True, False, isContentHttps)

           ' The configuration links panel is shown only to users who can edit the module; other
           ' visitors never see it.
           EnableEditLinks()

           Try

               ' VB evaluates And before Or, so this reads (Activated and not ActivatedExpired) or
               ' (Trial and not TrialExpired). CheckStatus sets exactly one licence flag, so at
               ' most one side can hold.
               If Activated And ActivatedExpired = False Or _
                   Trial And TrialExpired = False Then

                   ' The first load reads everything from Settings and stores in Session what
                   ' later requests need. The Else branch rebuilds the fields from those Session
                   ' values only, so any value a postback uses must be written to Session in this
                   ' branch first.
                   If Page.IsPostBack = False Then

                       ver = System.Reflection.Assembly.GetAssembly(GetType(DotNetNuke.Common.Globals)).GetName().Version
                       Session("ver") = ver.Major
                       objTab = (ctlTab.GetTab(TabId, PortalId, False))
                       Session("objTab") = objTab

                       ' A blank serverid setting leaves strServerId empty, which selects the
                       ' portal's first server below.
                       If CStr(Settings("serverid")) <> "" Then
                           strServerId = CStr(Settings("serverid"))

                       End If
                       Dim SSRSDB As New SSRSController
                       Dim servers As ArrayList = SSRSDB.GetServers(PortalId)
                       Dim server As SSRSInfo
                       Dim okayToRun As Boolean = False
                       ' CDbl throws on a non-numeric id, which ends in the general-exception
                       ' message. If the id matches no server, nothing is cached while okayToRun
                       ' still becomes True, so the configuration check later shows
                       ' IncorrectConfig. With no servers at all, NeedConfig is shown instead.
                       If servers.Count > 0 Then
                           If strServerId = "" Then
                               server = CType(servers(0), SSRSInfo) 'retrieve the first server from the list of servers.
                               CacheServerInfo(server)
                           Else
                               For Each server In servers
                                   If CDbl(strServerId) = server.ServerId Then
                                       CacheServerInfo(server)
                                   End If
                               Next
                           End If
                           okayToRun = True
                       End If

                       If okayToRun Then

                           ' Each setting follows the same pattern. A blank string keeps the
                           ' default, which is either the field's initial value or the explicit
                           ' Else value. Any other text is converted with CStr, CBool or CInt, and
                           ' malformed text makes the conversion throw into the general handler,
                           ' which ends setup with an error message.
                           If CStr(Settings("folder")) <> "" Then
                               strFolder = CStr(Settings("folder"))
                               Session("strFolder") = strFolder
                           End If
                           If CStr(Settings("report")) <> "" Then
                               strReport = CStr(Settings("report"))
                           End If
                           If CStr(Settings("filter")) <> "" Then
                               strFilter = CStr(Settings("filter"))
                           End If
                           If CStr(Settings("filterinclude")) <> "" Then
                               blnFilterInclude = CBool(Settings("filterinclude"))
                           End If
                           If CStr(Settings("pagetitle")) <> "" Then
                               strPageTitle = CStr(Settings("pagetitle"))
                               Session("strPageTitle") = strPageTitle
                           End If
                           If CStr(Settings("allowselection")) <> "" Then
                               blnAllowSelection = CBool(Settings("allowselection"))
                           End If
                           If CStr(Settings("allowpassuserinfo")) <> "" Then
                               blnAllowPassUserInfo = CBool(Settings("allowpassuserinfo"))
                           End If
                           If CStr(Settings("disablequerystring")) <> "" Then
                               blnDisableQuerystring = CBool(Settings("disablequerystring"))
                           End If
                           ' Session values written in this branch are read back by the postback
                           ' branch, which does not read Settings again.
                           Session("blnDisableQuerystring") = blnDisableQuerystring
                           If CStr(Settings("showback")) <> "" Then
                               ReportViewer1.ShowBackButton = CBool(Settings("showback"))
                           Else
                               ReportViewer1.ShowBackButton = False
                           End If
                           If CStr(Settings("showexport")) <> "" Then
                               ReportViewer1.ShowExportControls = CBool(Settings("showexport"))
                           Else
                               ReportViewer1.ShowExportControls = False
                           End If
                           If CStr(Settings("showfind")) <> "" Then
                               ReportViewer1.ShowFindControls = CBool(Settings("showfind"))
                           Else
                               ReportViewer1.ShowFindControls = False
                           End If
                           If CStr(Settings("showpagenav")) <> "" Then
                               ReportViewer1.ShowPageNavigationControls = CBool(Settings("showpagenav"))
                           Else
                               ReportViewer1.ShowPageNavigationControls = False
                           End If
                           If CStr(Settings("showprint")) <> "" Then
                               ReportViewer1.ShowPrintButton = CBool(Settings("showprint"))
                           Else
                               ReportViewer1.ShowPrintButton = False
                           End If
                           If CStr(Settings("showrefresh")) <> "" Then
                               ReportViewer1.ShowRefreshButton = CBool(Settings("showrefresh"))
                           Else
                               ReportViewer1.ShowRefreshButton = False
                           End If
                           ' Table navigation, folder name and report name default to shown when
                           ' unset, while the toolbar buttons above default to hidden.
                           If CStr(Settings("showtablenavigation")) <> "" Then
                               blnShowTableNavigation = CBool(Settings("showtablenavigation"))
                           Else
                               blnShowTableNavigation = True
                           End If
                           Session("blnShowTableNavigation") = blnShowTableNavigation
                           If CStr(Settings("displayfoldername")) <> "" Then
                               blnDisplayFolderName = CBool(Settings("displayfoldername"))
                           Else
                               blnDisplayFolderName = True
                           End If
                           Session("blnDisplayFolderName") = blnDisplayFolderName
                           If CStr(Settings("displayreportname")) <> "" Then
                               blnDisplayReportName = CBool(Settings("displayreportname"))
                           Else
                               blnDisplayReportName = True
                           End If
                           Session("blnDisplayReportName") = blnDisplayReportName
                           If CStr(Settings("showzoom")) <> "" Then
                               ReportViewer1.ShowZoomControl = CBool(Settings("showzoom"))
                           Else
                               ReportViewer1.ShowZoomControl = False
                           End If

                           ' A value containing a percent sign becomes a percentage unit, so "80%"
                           ' gives 80 percent. Any other value is read as a whole number of
                           ' pixels, so "900" gives 900 pixels. A blank setting gives full width.
                           If CStr(Settings("width")) <> "" Then
                               If CStr(Settings("width")).Contains("%") Then
                                   ReportViewer1.Width = New Unit(CStr(Settings("width")).Replace("%", ""), UnitType.Percentage)
                               Else
                                   ReportViewer1.Width = CInt(Settings("width"))
                               End If

                           Else
                               ReportViewer1.Width = New Unit("100", UnitType.Percentage)
                           End If

                           ' Height is accepted only as a whole number of pixels. The same text is
                           ' copied into the Height control's Value, and is "400" when the setting
                           ' is blank.
                           If CStr(Settings("height")) <> "" Then
                               ReportViewer1.Height = CInt(Settings("height"))
                               Height.Value = CStr(Settings("height"))
                           Else
                               ReportViewer1.Height = 400
                               Height.Value = "400"
                           End If

                           ReportViewer1.AsyncRendering = True

                           ' The setting is also mirrored as "True" or "False" text in the
                           ' SizeToReportContent control's Value.
                           If CStr(Settings("sizetoreportcontent")) <> "" Then
                               ReportViewer1.SizeToReportContent = CBool(Settings("sizetoreportcontent"))
                               SizeToReportContent.Value = CBool(Settings("sizetoreportcontent")).ToString
                           Else
                               ReportViewer1.SizeToReportContent = False
                               SizeToReportContent.Value = "False"
                           End If

                           ' Only the three exact spellings change the mode. Any other non-blank
                           ' text leaves the viewer's own default, while a blank setting chooses
                           ' PageWidth.
                           If CStr(Settings("zoommode")) <> "" Then

                               If CStr(Settings("zoommode")) = "FullPage" Then
                                   ReportViewer1.ZoomMode = Microsoft.Reporting.WebForms.ZoomMode.FullPage
                               ElseIf CStr(Settings("zoommode")) = "PageWidth" Then
                                   ReportViewer1.ZoomMode = Microsoft.Reporting.WebForms.ZoomMode.PageWidth
                               ElseIf CStr(Settings("zoommode")) = "Percent" Then
                                   ReportViewer1.ZoomMode = Microsoft.Reporting.WebForms.ZoomMode.Percent
                               End If
                           Else
                               ReportViewer1.ZoomMode = Microsoft.Reporting.WebForms.ZoomMode.PageWidth
                           End If

                           ' The stored percentage is applied only when the mode setting is
                           ' exactly "Percent", so it is ignored under FullPage or PageWidth.
                           If CStr(Settings("zoompercent")) <> "" And CStr(Settings("zoommode")) = "Percent" Then
                               ReportViewer1.ZoomPercent = CInt(Settings("zoompercent"))
                           End If

                           If CStr(Settings("promptareacollapsed")) <> "" Then
                               ReportViewer1.PromptAreaCollapsed = CBool(Settings("promptareacollapsed"))
                           Else
                               ReportViewer1.PromptAreaCollapsed = False
                           End If

                           If CStr(Settings("showparameterprompts")) <> "" Then
                               ReportViewer1.ShowParameterPrompts = CBool(Settings("showparameterprompts"))
                           Else
                               ReportViewer1.ShowParameterPrompts = True
                           End If

                           If CStr(Settings("showdocumentmapbutton")) <> "" Then
                               ReportViewer1.ShowDocumentMapButton = CBool(Settings("showdocumentmapbutton"))
                           Else
                               ReportViewer1.ShowDocumentMapButton = True
                           End If

                           If CStr(Settings("forcemodulereportpermissions")) <> "" Then
                               blnForceModuleReportPermissions = CBool(Settings("forcemodulereportpermissions"))
                           End If
                           ' Kept for postbacks, because BuildReportTable, BuildReportComboBox and
                           ' CanViewItem read the field when deciding what the user may see.
                           Session("blnforcemodulereportpermissions") = blnForceModuleReportPermissions

                           If CStr(Settings("documentmapcollapsed")) <> "" Then
                               ReportViewer1.DocumentMapCollapsed = CBool(Settings("documentmapcollapsed"))
                           Else
                               ReportViewer1.DocumentMapCollapsed = False
                           End If

                           If CStr(Settings("documentmapwidth")) <> "" Then
                               If CStr(Settings("documentmapwidth")).Contains("%") Then
                                   ReportViewer1.DocumentMapWidth = New Unit(CStr(Settings("documentmapwidth")).Replace("%", ""), UnitType.Percentage)
                               Else
                                   ReportViewer1.DocumentMapWidth = CInt(Settings("documentmapwidth"))
                               End If

                           Else
                               ReportViewer1.DocumentMapWidth = New Unit("25", UnitType.Percentage)
                           End If

                           If CStr(Settings("autoexport")) <> "" Then
                               blnAutoExport = CBool(Settings("autoexport"))
                           Else
                               blnAutoExport = False
                           End If
                           ' Stored as "True" or "False" text; the postback branch turns it back
                           ' into a Boolean with CBool.
                           Session("blnAutoExport") = blnAutoExport.ToString

                           If CStr(Settings("exportformat")) <> "" Then
                               strExportFormat = CStr(Settings("exportformat"))
                           End If
                           Session("strExportFormat") = strExportFormat

                           ' Without a setting, the "[ReportName]" template gives an exported file
                           ' the report's own name once ProcessExportReportName expands it.
                           If CStr(Settings("exportfilename")) <> "" Then
                               strExportFileName = CStr(Settings("exportfilename"))
                           Else
                               strExportFileName = "[ReportName]"
                           End If
                           Session("strExportFileName") = strExportFileName

                           If CStr(Settings("newwindow")) <> "" Then
                               ' The setting text, such as "True", is converted implicitly to the
                               ' Boolean field.
                               blnNewWindow = CStr(Settings("newwindow"))
                           Else
                               blnNewWindow = False
                           End If
                           Session("blnNewWindow") = blnNewWindow.ToString
                           ' Popup size and position default to 800 by 600 pixels, placed 100
                           ' pixels from the top and 100 from the left. PopReport copies these
                           ' values as-is into the window.open feature string.
                           If CStr(Settings("newwindowwidth")) <> "" Then
                               Session("newwindowwidth") = CStr(Settings("newwindowwidth"))
                           Else
                               Session("newwindowwidth") = "800"
                           End If
                           If CStr(Settings("newwindowheight")) <> "" Then
                               Session("newwindowheight") = CStr(Settings("newwindowheight"))
                           Else
                               Session("newwindowheight") = "600"
                           End If
                           If CStr(Settings("newwindowtop")) <> "" Then
                               Session("newwindowtop") = CStr(Settings("newwindowtop"))
                           Else
                               Session("newwindowtop") = "100"
                           End If
                           If CStr(Settings("newwindowleft")) <> "" Then
                               Session("newwindowleft") = CStr(Settings("newwindowleft"))
                           Else
                               Session("newwindowleft") = "100"
                           End If
                           If CStr(Settings("newwindowdisplaylocationbar")) <> "" Then
                               ' Each on/off popup feature is stored as "1" or "0" for the feature
                               ' string. An unset feature is "0", which means off.
                               Session("newwindowdisplaylocationbar") = ConvertToBit(CStr(Settings("newwindowdisplaylocationbar")))
                           Else
                               Session("newwindowdisplaylocationbar") = "0"
                           End If
                           If CStr(Settings("newwindowdisplaystatusbar")) <> "" Then
                               Session("newwindowdisplaystatusbar") = ConvertToBit(CStr(Settings("newwindowdisplaystatusbar")))
                           Else
                               Session("newwindowdisplaystatusbar") = "0"
                           End If
                           If CStr(Settings("newwindowdisplaymenubar")) <> "" Then
                               Session("newwindowdisplaymenubar") = ConvertToBit(CStr(Settings("newwindowdisplaymenubar")))
                           Else
                               Session("newwindowdisplaymenubar") = "0"
                           End If
                           If CStr(Settings("newwindowdisplayscrollbars")) <> "" Then
                               Session("newwindowdisplayscrollbars") = ConvertToBit(CStr(Settings("newwindowdisplayscrollbars")))
                           Else
                               Session("newwindowdisplayscrollbars") = "0"
                           End If
                           If CStr(Settings("newwindowdisplayfullscreen")) <> "" Then
                               Session("newwindowdisplayfullscreen") = ConvertToBit(CStr(Settings("newwindowdisplayfullscreen")))
                           Else
                               Session("newwindowdisplayfullscreen") = "0"
                           End If
                           If CStr(Settings("newwindowresizable")) <> "" Then
                               Session("newwindowresizable") = ConvertToBit(CStr(Settings("newwindowresizable")))
                           Else
                               Session("newwindowresizable") = "0"
                           End If
                           If CStr(Settings("newwindowdisplaytoolbar")) <> "" Then
                               Session("newwindowdisplaytoolbar") = ConvertToBit(CStr(Settings("newwindowdisplaytoolbar")))
                           Else
                               Session("newwindowdisplaytoolbar") = "0"
                           End If
                           If CStr(Settings("newwindowreuse")) <> "" Then
                               ' "1" makes PopReport open a window named "Report", so each new
                               ' report replaces the content of the same popup. "0" opens a new
                               ' window every time.
                               Session("newwindowreuse") = ConvertToBit(CStr(Settings("newwindowreuse")))
                           Else
                               Session("newwindowreuse") = "0"
                           End If

                           'If true, good
                           If strReportService <> "" And strUsername <> "" And strPassword <> "" And strFolder <> "" And strVersion <> "RS2005" And strVersion <> "RSAZURE" Then
                               ' Reached only when a service URL, user name, password and folder
                               ' are all set and the version is supported. For example, an empty
                               ' password or an RS2005 server leads to one of the messages below
                               ' instead.
                               lblMessage.Visible = False

                               SetupReport()

                               ' The title may contain tokens such as [tabname] or [username],
                               ' which ReplaceTokens expands. Without a setting, the tab's own
                               ' title is used.
                               If strPageTitle IsNot Nothing AndAlso strPageTitle <> "" Then
                                   PageTitle.Value = ReplaceTokens(strPageTitle)
                               Else
                                   PageTitle.Value = PortalSettings.ActiveTab.Title
                               End If

                           ElseIf strVersion = "RS2005" Or strVersion = "RSAZURE" Then
                               DisplayMessage(DotNetNuke.Services.Localization.Localization.GetString("DeprecatedRS2005Version", LocalResourceFile))
                           Else
                               DisplayMessage(DotNetNuke.Services.Localization.Localization.GetString("IncorrectConfig", LocalResourceFile))
                           End If

                           lnkUp.ImageUrl = TemplateSourceDirectory & "/images/up.gif"
                           lnkUp.Text = ""

                           ' These keys copy the viewer's final configuration after SetupReport
                           ' has run. Session.Add replaces an existing value under the same key,
                           ' so each first load refreshes them. Some options are stored as Boolean
                           ' values and others, such as showexport and showfind, as text.
                           Session.Add("report", strReport)
                           Session.Add("showback", ReportViewer1.ShowBackButton)
                           Session.Add("showexport", ReportViewer1.ShowExportControls.ToString)
                           Session.Add("showfind", ReportViewer1.ShowFindControls.ToString)
                           Session.Add("showpagenav", ReportViewer1.ShowPageNavigationControls)
                           Session.Add("showprint", ReportViewer1.ShowPrintButton)
                           Session.Add("showrefresh", ReportViewer1.ShowRefreshButton)
                           Session.Add("width", ReportViewer1.Width)
                           Session.Add("height", ReportViewer1.Height)
                           Session.Add("zoommode", ReportViewer1.ZoomMode)
                           Session.Add("zoompercent", ReportViewer1.ZoomPercent)
                           Session.Add("promptareacollapsed", ReportViewer1.PromptAreaCollapsed)
                           Session.Add("showparameterprompts", ReportViewer1.ShowParameterPrompts)
                           Session.Add("showdocumentmapbutton", ReportViewer1.ShowDocumentMapButton)
                           Session.Add("documentmapcollapsed", ReportViewer1.DocumentMapCollapsed)
                           Session.Add("documentmapwidth", ReportViewer1.DocumentMapWidth)
                           Session.Add("sizetoreportcontent", ReportViewer1.SizeToReportContent)

                       Else

                           ' Shown when the portal has no report servers registered.
                           DisplayMessage(DotNetNuke.Services.Localization.Localization.GetString("NeedConfig", LocalResourceFile))
                       End If
                   Else
                       ' On postback only the values listed here are rebuilt from Session, and
                       ' Settings are not consulted. The page title is expanded again because
                       ' PageTitle is set on every request.
                       objTab = DirectCast(Session("objTab"), TabInfo)
                       strServerId = CStr(Session("strServerId"))
                       strReportService = CStr(Session("strReportService"))
                       strUsername = CStr(Session("strUsername"))
                       strPassword = CStr(Session("strPassword"))
                       strVersion = CStr(Session("strVersion"))
                       strDomain = CStr(Session("strDomain"))
                       strFolder = CStr(Session("strFolder"))
                       blnShowTableNavigation = CBool(Session("blnShowTableNavigation"))
                       blnDisableQuerystring = CBool(Session("blnDisableQuerystring"))
                       blnDisplayFolderName = CBool(Session("blnDisplayFolderName"))
                       blnDisplayReportName = CBool(Session("blnDisplayReportName"))
                       blnAutoExport = CBool(Session("blnAutoExport"))
                       strExportFormat = CStr(Session("strExportFormat"))
                       strExportFileName = CStr(Session("strExportFileName"))
                       blnNewWindow = CBool(Session("blnnewwindow"))
                       strPageTitle = CStr(Session("strPageTitle"))
                       blnForceModuleReportPermissions = CBool(Session("blnforcemodulereportpermissions"))

                       If strPageTitle IsNot Nothing AndAlso strPageTitle <> "" Then
                           PageTitle.Value = ReplaceTokens(strPageTitle)
                       Else
                           PageTitle.Value = PortalSettings.ActiveTab.Title
                       End If

                       ' Rows added to an ASP.NET Table in code are not kept in view state, so the
                       ' report list is rebuilt on each postback where it is visible.
                       If tblReports.Visible = True Then
                           GetReports()
                       End If

                   End If

                   ' Once licensed, the licence panel is hidden; trial users still see the quick
                   ' links and the status label.
                   LicensePanel.Visible = False
                   If Trial = True Then
                       pnlLicenseQuicklinks.Visible = True
                       lblActivationStatus.Visible = True
                   Else
                       pnlLicenseQuicklinks.Visible = False
                       lblActivationStatus.Visible = False

                   End If

               Else
                   ' Unlicensed or expired: the activation panel and purchase link are shown, and
                   ' every report and navigation control is hidden.
                   ToggleLicenseVisibility()
                   lnkPurchaseModule.Visible = True
                   ReportViewer1.Visible = False
                   cmbReport.Visible = False
                   tblReports.Visible = False
                   lnkUp.Visible = False
                   lblItemPath.Visible = False
                   tblNavigation.Visible = False
                   lnkNavigation.Visible = False
                   lblMessage.Visible = False
                   lblReportName.Visible = False
               End If

           Catch exc As DotNetNuke.Services.Exceptions.ModuleLoadException
               ' Both kinds of failure are logged and then shown as a red message in place of the
               ' report content.
               DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
               DisplayMessage("There was an issue loading the module.  The error is: " & exc.Message)
           Catch exc As System.Exception
               DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
               DisplayMessage("There was a general exception.  The error is: " & exc.Message)
           End Try

       End Sub

       ''' <summary>
       ''' Index 0 is the placeholder item that BuildReportComboBox inserts, so choosing it only
       ''' hides the viewer. For a real report, drillthrough history is unwound first so the new
       ''' path replaces the root report. Parameters are rebuilt, and the report is then shown in
       ''' the page, opened in a popup, or exported when auto-export is on.
       ''' </summary>
       Private Sub cmbReport_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReport.SelectedIndexChanged
           If cmbReport.SelectedIndex <> 0 Then
               GetBack()
               ReportViewer1.ServerReport.ReportPath = CStr(cmbReport.SelectedValue)
               Session("strReport") = CStr(cmbReport.SelectedValue)
               SetParms(True)
               If blnNewWindow Then
                   ReportViewer1.Visible = False
                   PopReport()
               Else
                   ReportViewer1.Visible = True
                   If blnAutoExport = True Then
                       ExportReport(CStr(cmbReport.SelectedValue))
                   End If
               End If
           Else
               ReportViewer1.Visible = False
           End If
       End Sub

       ''' <summary>
       ''' Each of the three link handlers here redirects to an edit control of this module on the
       ''' current tab. The mid value is passed so the control loads for this module; the control
       ''' keys match the EditUrl keys used in ModuleActions.
       ''' </summary>
       Private Sub lnkServerAdministration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkServerAdministration.Click
           Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
           Response.Redirect(_navigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, "Servers", "mid=" & CStr(ModuleId)))
       End Sub

       Private Sub lnkReportPermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkReportPermissions.Click
           Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()

           Response.Redirect(_navigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, "FolderPermissions", "mid=" & CStr(ModuleId)))
       End Sub

       Protected Sub lnkModuleSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkModuleSettings.Click

           Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
           Response.Redirect(_navigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, "ModuleSettings", "mid=" & CStr(ModuleId)))

       End Sub

       ''' <summary>
       ''' Shows only the key-entry panel, for users who already hold an activation key, and hides
       ''' the trial panel.
       ''' </summary>
       Private Sub lnkForceActivation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkForceActivation.Click
           LicensePanel.Visible = True
           LicensePanelActivate.Visible = True
           LicensePanelActivateTrial.Visible = False
       End Sub

       ''' <summary>
       ''' A trial key is requested from the licence web service for the entered address and then
       ''' activated straight away. Only a successful activation writes the expiry setting. Each
       ''' service URL can be overridden by an appSettings entry; otherwise the proxy's built-in URL
       ''' is kept.
       ''' </summary>
       Private Sub cmdActivateTrial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdActivateTrial.Click
           If txtTrialEmailAddress.Text <> "" Then
               Dim objModule As New ModuleInfo
               Dim objModules As New ModuleController
               Dim hostPortalId As Integer = GetHostPortal()
               ' Licence values live as module settings of the host portal's Site Settings module,
               ' or its User Accounts module when Site Settings is absent. CheckStatus reads from
               ' the same pair in the same order, so writer and reader find the same module.
               objModule = objModules.GetModuleByDefinition(hostPortalId, "Site Settings")
               If objModule Is Nothing Then
                   objModule = objModules.GetModuleByDefinition(hostPortalId, "User Accounts")
               End If
               Try
                   Dim trialService As New MELVANIA.Modules.SSRS.Trial.RequestTrialLicense1
                   Dim activateService As New MELVANIA.Modules.SSRS.Activate.Activate1
                   trialService.Url = If(System.Configuration.ConfigurationManager.AppSettings("RequestTrialLicense1"), trialService.Url)
                   activateService.Url = If(System.Configuration.ConfigurationManager.AppSettings("Activate1"), activateService.Url)
                   Dim trialResult As New MELVANIA.Modules.SSRS.Trial.ActivationKey
                   trialResult = trialService.GenerateLicense(RSCommon.AppName, RSCommon.AppVersion, DotNetNuke.Entities.Users.UserController.Instance.GetCurrentUserInfo().Email, txtTrialEmailAddress.Text)
                   If trialResult.Result Then
                       Dim activationResult As New MELVANIA.Modules.SSRS.Activate.ActivationKey
                       activationResult = activateService.ActivateLicense(RSCommon.AppName, RSCommon.AppVersion, DotNetNuke.Entities.Users.UserController.Instance.GetCurrentUserInfo().Email, Globals.HostPath, trialResult.Key)
                       If activationResult.Result Then
                           ' The setting name and value are both encrypted with
                           ' AppActivationSetting, which RecordInstall derived from the install
                           ' date. The value is the expiry date with zero-padded month and day, so
                           ' it fits the MM/dd/yyyy pattern that CheckStatus parses.
                           objModules.UpdateModuleSetting(objModule.ModuleID, Crypto.Encrypt(RSCommon.AppTrialSetting, RSCommon.AppActivationSetting), Crypto.Encrypt(trialResult.ExpirationDate.Month.ToString.PadLeft(2, "0"c) & "/" & trialResult.ExpirationDate.Day.ToString.PadLeft(2, "0"c) & "/" & trialResult.ExpirationDate.Year.ToString, RSCommon.AppActivationSetting))
                       End If
                       lblActivationStatusTrial.ForeColor = Color.Green
                       ' Shows the activation service's own result text.
                       lblActivationStatusTrial.Text = activationResult.ResultText
                   Else
                       lblActivationStatusTrial.Text = trialResult.ResultText
                   End If
               Catch ex As Exception
                   ' When either service call throws, for example without outbound network access,
                   ' a trial expiring 30 days from now is written locally in the same encrypted
                   ' format.
                   Dim expirationDate As DateTime = DateTime.Now.AddDays(30)
                   objModules.UpdateModuleSetting(objModule.ModuleID, Crypto.Encrypt(RSCommon.AppTrialSetting, RSCommon.AppActivationSetting), Crypto.Encrypt(expirationDate.Month.ToString.PadLeft(2, "0"c) & "/" & expirationDate.Day.ToString.PadLeft(2, "0"c) & "/" & expirationDate.Year.ToString, RSCommon.AppActivationSetting))
                   lblActivationStatusTrial.ForeColor = Color.Green
                   lblActivationStatusTrial.Text = "Trial Now Activated, Please Restart the Application!"
               End Try
           Else
               lblActivationStatusTrial.Text = "You must enter your email address to activate the trial."
           End If
       End Sub

       ''' <summary>
       ''' Activates with a user-entered key. On success the expiry is written under the encrypted
       ''' activation setting name. CheckStatus checks that name before the trial name, so an
       ''' activation takes precedence over any trial.
       ''' </summary>
       Private Sub cmdActivate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdActivate.Click
           If txtActivationKey.Text <> "" Then
               Try
                   Dim objModule As New ModuleInfo
                   Dim objModules As New ModuleController
                   Dim hostPortalId As Integer = GetHostPortal()
                   objModule = objModules.GetModuleByDefinition(hostPortalId, "Site Settings")
                   If objModule Is Nothing Then
                       objModule = objModules.GetModuleByDefinition(hostPortalId, "User Accounts")
                   End If
                   Dim activateService As New MELVANIA.Modules.SSRS.Activate.Activate1
                   activateService.Url = If(System.Configuration.ConfigurationManager.AppSettings("Activate1"), activateService.Url)
                   Dim activationResult As New MELVANIA.Modules.SSRS.Activate.ActivationKey
                   activationResult = activateService.ActivateLicense(RSCommon.AppName, RSCommon.AppVersion, DotNetNuke.Entities.Users.UserController.Instance.GetCurrentUserInfo().Email, Globals.HostPath, txtActivationKey.Text)
                   If activationResult.Result Then
                       objModules.UpdateModuleSetting(objModule.ModuleID, Crypto.Encrypt(RSCommon.AppActivationSetting, RSCommon.AppActivationSetting), Crypto.Encrypt(activationResult.ExpirationDate.Month.ToString.PadLeft(2, "0"c) & "/" & activationResult.ExpirationDate.Day.ToString.PadLeft(2, "0"c) & "/" & activationResult.ExpirationDate.Year.ToString, RSCommon.AppActivationSetting))
                       lblActivationStatus.ForeColor = Color.Green
                   Else
                       lblActivationStatus.ForeColor = Color.Red
                   End If
                   lblActivationStatus.Text = activationResult.ResultText
               Catch ex As Exception
                   ' Any exception, from the module lookup or the service call, shows a contact
                   ' message followed by the exception text.
                   lblActivationStatus.Text = "Email <a href='mailto:service@vendor.example'>service@vendor.example</a>, there was an error. This could be because you are behind a proxy or your web server has no internet access. We can do an offline activation, please contact us, let us know the following error message when emailing us: " & ex.Message
               End Try
           Else
               lblActivationStatus.Text = "You must enter your activation key that was emailed to you."
           End If
       End Sub

#End Region

#Region " Private Methods "

       ''' <summary>The portal whose site settings hold the install and licence dates: the lowest portal id, as SSRSInfo.Password reads it.</summary>
       Private Function GetHostPortal() As Integer
           Return New DotNetNuke.Entities.Portals.PortalController().GetPortals().Cast(Of DotNetNuke.Abstractions.Portals.IPortalInfo)().Min(Function(p) p.PortalId)
       End Function

       ''' <summary>
       ''' Records the first date this control ran and derives the licence encryption key from it.
       ''' AppActivationSetting becomes that date text followed by AppEncryptKey. Because the date
       ''' is written once and then reused, the key stays the same across requests. If the stored
       ''' ModuleDefaultDate is changed or cleared, the key changes and settings encrypted earlier
       ''' are no longer found.
       ''' </summary>
       Private Sub RecordInstall()
           Dim objModule As New ModuleInfo
           Dim objModules As New ModuleController
           Dim hostPortalId As Integer = GetHostPortal()
           ' The lookup here starts with the ViewProfile module, whereas CheckStatus and the
           ' activation handlers start with Site Settings.
           objModule = objModules.GetModuleByDefinition(hostPortalId, "ViewProfile")
           If objModule Is Nothing Then
               objModule = objModules.GetModuleByDefinition(hostPortalId, "Site Settings")
           End If
           If objModule Is Nothing Then
               objModule = objModules.GetModuleByDefinition(hostPortalId, "User Accounts")
           End If
           Dim moduleSettings As Hashtable = objModule.ModuleSettings
           Dim defaultDate As String
           ' The first run writes today's date as zero-padded MM/dd/yyyy; later runs read that
           ' text back unchanged.
           If CStr(moduleSettings("ModuleDefaultDate")) = "" Then
               objModules.UpdateModuleSetting(objModule.ModuleID, "ModuleDefaultDate", Now.Month.ToString.PadLeft(2, "0"c) & "/" & Now.Day.ToString.PadLeft(2, "0"c) & "/" & Now.Year.ToString)
               defaultDate = Now.Month.ToString.PadLeft(2, "0"c) & "/" & Now.Day.ToString.PadLeft(2, "0"c) & "/" & Now.Year.ToString
           Else
               defaultDate = CStr(moduleSettings("ModuleDefaultDate"))
           End If
           RSCommon.AppActivationSetting = defaultDate & RSCommon.AppEncryptKey
       End Sub

       ''' <summary>
       ''' The key-entry panel is always shown; the trial panel only when no licence or trial
       ''' setting exists.
       ''' </summary>
       Private Sub ToggleLicenseVisibility()
           LicensePanel.Visible = True
           lblActivationStatus.Visible = True
           LicensePanelActivate.Visible = True
           If OfferTrial Then
               LicensePanelActivateTrial.Visible = True
           Else
               LicensePanelActivateTrial.Visible = False
           End If
       End Sub

       ''' <summary>
       ''' Resets all five flags and then sets exactly one of Activated, ActivatedExpired, Trial,
       ''' TrialExpired or OfferTrial. RecordInstall runs first because the setting names below are
       ''' encrypted with the key it produces.
       ''' </summary>
       Private Sub CheckStatus()
           RecordInstall()
           Dim host As String = Request.Url.Host.ToLower
           Trial = False
           Activated = False
           ActivatedExpired = False
           TrialExpired = False
           OfferTrial = False
           ' Requests to recognised local development host names count as activated without
           ' reading any setting.
           If host.Contains("dnndev.me") Or host.Contains("localhost") Or host.Contains("lvh.me") Then
               Activated = True
               Exit Sub
           End If
           Dim trialDate As DateTime = DateTime.ParseExact("01/01/1900", "MM/dd/yyyy", CultureInfo.InvariantCulture)
           Dim activationDate As DateTime = DateTime.ParseExact("01/01/1900", "MM/dd/yyyy", CultureInfo.InvariantCulture)
           Dim objModule As New ModuleInfo
           Dim objModules As New ModuleController
           Dim hostPortalId As Integer = GetHostPortal()
           objModule = objModules.GetModuleByDefinition(hostPortalId, "Site Settings")
           If objModule Is Nothing Then
               objModule = objModules.GetModuleByDefinition(hostPortalId, "User Accounts")
           End If
           Dim moduleSettings As Hashtable = objModule.ModuleSettings
           ' The setting name looked up is itself the encrypted activation name, and activation is
           ' checked before trial. The stored date is parsed as midnight at the start of that day.
           ' The licence counts as live while Now is at or before that instant, so it lapses as
           ' soon as the expiry day begins.
           If CStr(moduleSettings(Crypto.Encrypt(RSCommon.AppActivationSetting, RSCommon.AppActivationSetting))) <> "" Then
               activationDate = DateTime.ParseExact(Crypto.Decrypt(CStr(moduleSettings(Crypto.Encrypt(RSCommon.AppActivationSetting, RSCommon.AppActivationSetting))), RSCommon.AppActivationSetting), "MM/dd/yyyy", CultureInfo.InvariantCulture)
               If DateTime.Compare(Now, activationDate) <= 0 Then
                   Activated = True
               Else
                   ActivatedExpired = True
               End If
           ElseIf CStr(moduleSettings(Crypto.Encrypt(RSCommon.AppTrialSetting, RSCommon.AppActivationSetting))) <> "" Then
               ' Same rule for the trial: live until the start of its expiry day, expired after.
               trialDate = DateTime.ParseExact(Crypto.Decrypt(CStr(moduleSettings(Crypto.Encrypt(RSCommon.AppTrialSetting, RSCommon.AppActivationSetting))), RSCommon.AppActivationSetting), "MM/dd/yyyy", CultureInfo.InvariantCulture)
               If DateTime.Compare(Now, trialDate) <= 0 Then
                   Trial = True
               Else
                   TrialExpired = True
               End If
           Else
               ' Neither setting exists, so a trial can be offered.
               OfferTrial = True
           End If
       End Sub

       ''' <summary>
       ''' Renders the current server report in strExportFormat and sends it as the whole response.
       ''' The file extension comes from a fixed mapping, and unrecognised format names get ".pdf"
       ''' for the file name while Render still receives the format name as given. IMAGE adds a PNG
       ''' output format to the device info. Any exception is swallowed, so a failed render leaves
       ''' the normal page to be rendered.
       ''' </summary>
       Private Sub ExportReport(ByVal ReportName As String)
           Try
               Dim mimeType As String = Nothing
               Dim encoding As String = Nothing
               Dim fileNameExtension As String = Nothing
               Dim deviceInfo As String
               Dim streamIds As String() = Nothing
               Dim warnings As Microsoft.Reporting.WebForms.Warning() = Nothing
               Dim fileExtension As String = ""
               deviceInfo = "<DeviceInfo><SimplePageHeaders>True</SimplePageHeaders></DeviceInfo>"
               If strExportFormat = "PDF" Then
                   fileExtension = ".pdf"
               ElseIf strExportFormat = "EXCEL" Then
                   fileExtension = ".xls"
               ElseIf strExportFormat = "HTML4.0" Then
                   fileExtension = ".htm"
               ElseIf strExportFormat = "WORD" Then
                   fileExtension = ".doc"
               ElseIf strExportFormat = "MHTML" Then
                   fileExtension = ".mhtml"
               ElseIf strExportFormat = "IMAGE" Then
                   deviceInfo = "<DeviceInfo><SimplePageHeaders>True</SimplePageHeaders><OutputFormat>PNG</OutputFormat></DeviceInfo>"
                   fileExtension = ".png"
               Else
                   fileExtension = ".pdf"
               End If
               ' Render fills mimeType, which becomes the response content type, so the browser
               ' receives the type the report server reported.
               Dim bytes As Byte() = ReportViewer1.ServerReport.Render(strExportFormat, deviceInfo, mimeType, encoding, fileNameExtension, streamIds, warnings)
               Response.Clear()
               Response.ContentType = mimeType
               ' The file name is the expanded template plus the extension. For example, template
               ' "[ReportName]" with report label "Sales" and format PDF gives "Sales.pdf".
               ReportName = ProcessExportReportName(ReportName)
               Response.AddHeader("Content-disposition", "filename=" & ReportName & fileExtension)
               Response.BinaryWrite(bytes)
               ' Sent and closed to further output first, so no page markup can follow the file
               ' even where the end of the response does not stop the page.
               Response.Flush()
               Response.SuppressContent = True
               Response.End()
           Catch ex As Exception
           End Try
       End Sub

       ''' <summary>
       ''' Expands bracketed tokens in strExportFileName and uses ReportName for [ReportName]. The
       ''' template field is read rather than a parameter, so a query-string ExportFileName set
       ''' earlier in SetupReport takes effect here. Tokens that match no rule stay in the result
       ''' literally.
       ''' </summary>
       Private Function ProcessExportReportName(ByVal ReportName As String) As String
           Dim exportFileName As String = strExportFileName
           Dim tokens As New List(Of String)
           ' The lazy capture stops at the first closing bracket. For "[[Dept]]_[ReportName]", the
           ' first match gives group "[Dept]", which holds an inner bracket, so the token is
           ' rebuilt as "[[Dept]]". The second match gives group "ReportName]" and token
           ' "[ReportName]".
           Dim pattern As String = "\[(.*?\])"
           Dim tokenMatches As MatchCollection = Regex.Matches(strExportFileName, pattern)
           Dim tokenText As String
           For Each tokenMatch As Match In tokenMatches
               tokenText = tokenMatch.Groups(1).Value
               If tokenText.Contains("[") Then
                   tokens.Add("[" & tokenText & "]")
               Else
                   tokens.Add("[" & tokenText)
               End If
           Next
           If tokens.Count > 0 Then
               For Each token As String In tokens
                   ' Rules are tried in order: report name, [[key]] Session values, tokens with a
                   ' colon handed to MyTokens.Tokenize, user and tab tokens, request values, then
                   ' profile properties. For example, "[[Dept]]" becomes Session("Dept"), and an
                   ' absent key removes the token, since replacing with Nothing deletes the text.
                   If token.ToLower = "[reportname]" Then
                       exportFileName = exportFileName.Replace(token, ReportName)
                   ElseIf token.Contains("[[") And token.Contains("]]") Then
                       exportFileName = exportFileName.Replace(token, CStr(Session(token.Replace("[[", "").Replace("]]", ""))))
                   ElseIf token.Contains(":") And token.Contains("[") And token.Contains("]") Then
                       Try
                           ' The colon token is replaced only when MyTokens.Tokenize returns
                           ' non-empty text; a failure is reported through
                           ' ProcessModuleLoadException and the token stays as it is.
                           Dim tokenValue As String = MyTokens.Tokenize(token, Nothing, False, True)
                           If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                               exportFileName = exportFileName.Replace(token, tokenValue)
                           End If
                       Catch ex As Exception
                           DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, ex)
                       End Try
                   ElseIf token.Contains("[") And token.Contains("]") Then
                       If token.ToLower = "[username]" Then
                           exportFileName = exportFileName.Replace(token, UserInfo.Username)
                       ElseIf token.ToLower = "[userid]" Then
                           exportFileName = exportFileName.Replace(token, UserInfo.UserID.ToString)
                       ElseIf token.ToLower = "[portalid]" Then
                           exportFileName = exportFileName.Replace(token, UserInfo.PortalID.ToString)
                       ElseIf token.ToLower = "[tabid]" Then
                           ' Tab tokens read objTab, which Page_Load sets on first load and
                           ' restores from Session on postbacks.
                           exportFileName = exportFileName.Replace(token, objTab.TabID.ToString)
                       ElseIf token.ToLower = "[tabname]" Then
                           exportFileName = exportFileName.Replace(token, objTab.TabName)
                       ElseIf token.ToLower = "[tabtitle]" Then
                           exportFileName = exportFileName.Replace(token, objTab.Title)
                       ElseIf token.ToLower = "[tabdescription]" Then
                           exportFileName = exportFileName.Replace(token, objTab.Description)
                       ElseIf Request(token.Replace("[", "").Replace("]", "")) IsNot Nothing Then
                           exportFileName = exportFileName.Replace(token, Request(token.Replace("[", "").Replace("]", "")))
                       ElseIf UserInfo.Profile.ProfileProperties(token.Replace("[", "").Replace("]", "")) IsNot Nothing Then
                           exportFileName = exportFileName.Replace(token, UserInfo.Profile.ProfileProperties(token.Replace("[", "").Replace("]", "")).PropertyValue.ToString)
                       End If
                   End If
               Next
           Else
               ' A template with no bracketed tokens is returned unchanged.
               exportFileName = strExportFileName
           End If
           Return exportFileName
       End Function

       ''' <summary>
       ''' Builds a window.open call for ReportPopper.aspx in the module folder. The feature values
       ''' come from Session keys written by Page_Load; with the defaults they read resizable=0 and
       ''' so on, then width=800,height=600,top=100,left=100. The window is named "Report" when
       ''' newwindowreuse is "1". The call is registered as startup script, so it runs once the page
       ''' or partial update has loaded.
       ''' </summary>
       Private Sub PopReport()
           Dim script As String = "window.open('" & TemplateSourceDirectory & "/ReportPopper.aspx','" & IIf(Session("newwindowreuse") = 1, "Report", "_blank") & "','resizable=" & Session("newwindowresizable") & ",toolbar=" & Session("newwindowdisplaytoolbar") & ",location=" & Session("newwindowdisplaylocationbar") & ",status=" & Session("newwindowdisplaystatusbar") & ",scrollbars=" & Session("newwindowdisplayscrollbars") & ",menubar=" & Session("newwindowdisplaymenubar") & ",fullscreen=" & Session("newwindowdisplayfullscreen") & ",width=" & Session("newwindowwidth") & ",height=" & Session("newwindowheight") & ",top=" & Session("newwindowtop") & ",left=" & Session("newwindowleft") & "');"
           ScriptManager.RegisterStartupScript(Page, Page.GetType, "popup", script, True)
       End Sub

       ''' <summary>
       ''' Chooses among three sources, in order. A report named by ItemPath and EnumType=Report in
       ''' the request is shown when CanViewItem allows it. Otherwise, when selection is allowed,
       ''' the folder browser is shown. Otherwise the fixed report from the settings is shown. Each
       ''' path ends in in-page display, a popup or an export.
       ''' </summary>
       Private Sub SetupReport()
           Dim serverUri As New ReportServerURI
           ReportViewer1.Visible = True
           Dim credentials As ReportServerCredentials
           ' A blank domain is passed as an empty string, so credentials are built the same way
           ' with or without a domain.
           If strDomain = "" Then
               credentials = New ReportServerCredentials(strUsername, strPassword, "")
           Else
               credentials = New ReportServerCredentials(strUsername, strPassword, strDomain)
           End If
           ReportViewer1.ServerReport.ReportServerCredentials = credentials
           ' The viewer's server URL is derived by ReportServerURI from the configured service
           ' URL.
           ReportViewer1.ServerReport.ReportServerUrl = New Uri(serverUri.GetReportServer(New Uri(strReportService)).ToString)
           ' AndAlso short-circuits, so CanViewItem runs only when ItemPath is present and
           ' EnumType is Report. A folder path or a denied report falls through to the
           ' settings-driven branches below.
           If Request("ItemPath") IsNot Nothing AndAlso Request("EnumType") = "Report" AndAlso CanViewItem(Request("ItemPath"), "Report") Then
               ReportViewer1.ServerReport.ReportPath = Request("ItemPath")
               Session("strReport") = Request("ItemPath")
               SetParms(True)
               ' The display name is the expanded export template applied to the last segment of
               ' the path. ReplaceTokens later reads it back for [reportname].
               ReportViewer1.ServerReport.DisplayName = ProcessExportReportName(StripOutReportName(Request("ItemPath")))
               ' In popup mode the navigation list stays on the page when selection is allowed,
               ' and the viewer is hidden because the report opens in the new window.
               If blnNewWindow Then
                   If blnAllowSelection Then
                       Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
                       lnkNavigation.NavigateUrl = _navigationManager.NavigateURL(TabId, String.Empty)
                       lnkNavigation.Text = DotNetNuke.Services.Localization.Localization.GetString("Navigation", LocalResourceFile)
                       lblReportName.Visible = blnDisplayReportName
                       GetReports()
                   End If
                   ReportViewer1.Visible = False
                   PopReport()
               Else
                   lblReportName.Visible = blnDisplayReportName
                   lblReportName.Text = StripOutReportName(Request("ItemPath")) & " "
                   ReportViewer1.Visible = True
                   tblReports.Visible = False
                   lnkUp.Visible = False
                   lblItemPath.Visible = False
                   tblNavigation.Visible = False
                   If blnAllowSelection Then
                       lnkNavigation.Visible = True
                       Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
                       lnkNavigation.NavigateUrl = _navigationManager.NavigateURL(TabId, String.Empty)
                       lnkNavigation.Text = DotNetNuke.Services.Localization.Localization.GetString("Navigation", LocalResourceFile)
                   Else
                       lnkNavigation.Visible = False
                   End If
                   ' The query string can override the export format and file name for this
                   ' request. An ExportFormat value always forces an export; otherwise auto-export
                   ' runs unless NoExport is present. For example, ?ExportFormat=EXCEL downloads
                   ' an .xls file even with auto-export off.
                   If Request("ExportFormat") IsNot Nothing Then
                       strExportFormat = Request("ExportFormat")
                   End If
                   If Request("ExportFileName") IsNot Nothing Then
                       strExportFileName = Request("ExportFileName")
                   End If
                   If (Request("NoExport") Is Nothing AndAlso blnAutoExport) Or Request("ExportFormat") IsNot Nothing Then
                       ExportReport(Trim(lblReportName.Text))
                   End If
               End If
           Else
               ' Selection is allowed but no report was requested, so the folder browser is shown
               ' and the viewer stays hidden until a report is picked.
               If blnAllowSelection Then
                   Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
                   lnkNavigation.NavigateUrl = _navigationManager.NavigateURL(TabId, String.Empty)
                   lnkNavigation.Text = DotNetNuke.Services.Localization.Localization.GetString("Navigation", LocalResourceFile)
                   lblReportName.Visible = blnDisplayReportName
                   GetReports()
                   ReportViewer1.Visible = False
               Else
                   ' Fixed report from the settings; every browsing control is hidden because the
                   ' user cannot pick another report.
                   ReportViewer1.ServerReport.ReportPath = strReport
                   Session("strReport") = strReport
                   ReportViewer1.ServerReport.DisplayName = ProcessExportReportName(strReport)
                   SetParms(False)
                   tblReports.Visible = False
                   lblItemPath.Visible = False
                   lnkNavigation.Visible = False
                   lnkUp.Visible = False
                   cmbReport.Visible = False
                   tblNavigation.Visible = False
                   If blnNewWindow Then
                       ReportViewer1.Visible = False
                       lblReportName.Visible = False
                       PopReport()
                   Else
                       ReportViewer1.Visible = True
                       lblReportName.Visible = blnDisplayReportName
                       lblReportName.Text = StripOutReportName(strReport) & " "
                       ' An explicit ExportFormat exports under the label text; auto-export passes
                       ' strReport instead.
                       If Request("ExportFormat") IsNot Nothing Then
                           strExportFormat = Request("ExportFormat")
                           ExportReport(Trim(lblReportName.Text))
                       ElseIf Request("NoExport") Is Nothing AndAlso blnAutoExport Then
                           ExportReport(strReport)
                       End If
                   End If
               End If
           End If
       End Sub

       ''' <summary>
       ''' Collects parameter values in precedence order. Built-in user and portal values, profile
       ''' properties and tab values are added without overwriting. Module parameter mappings and
       ''' query-string values overwrite. So a module mapping or a query value beats a built-in
       ''' value, and a built-in value beats a profile or tab fallback. Report parameter names are
       ''' matched case-insensitively, but each value is stored under the report's own spelling.
       ''' </summary>
       Private Sub SetParms(ByVal ReportChange As Boolean)
           Dim parms As New List(Of Microsoft.Reporting.WebForms.ReportParameter)
           Dim parmInfos As Microsoft.Reporting.WebForms.ReportParameterInfoCollection = ReportViewer1.ServerReport.GetParameters()
           Dim parmInfo As Microsoft.Reporting.WebForms.ReportParameterInfo
           Dim moduleParms As ArrayList
           Dim parameterBar As String

           ' Built-in values are added first with overwrite False, so they stand unless a module
           ' mapping or query value for the same name overwrites them.
           If UserId.ToString <> "" Then
               For Each parmInfo In parmInfos
                   If parmInfo.Name.ToLower = "userid" Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserId.ToString)
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Next
           End If

           If Not IsNothing(UserInfo.Username) AndAlso UserInfo.Username <> "" Then
               For Each parmInfo In parmInfos
                   If parmInfo.Name.ToLower = "username" Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.Username)
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Next
           End If

           If PortalId.ToString <> "" Then
               For Each parmInfo In parmInfos
                   If parmInfo.Name.ToLower = "portalid" Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, PortalId.ToString)
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Next
           End If

           ' portaladmin is "True" for portal administrators and super users and "False" for
           ' everyone else, so a report can tailor its content to the role.
           If PortalSecurity.IsInRoles(PortalSettings.AdministratorRoleName) Or UserInfo.IsSuperUser Then
               For Each parmInfo In parmInfos
                   If parmInfo.Name.ToLower = "portaladmin" Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, "True")
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Next
           Else
               For Each parmInfo In parmInfos
                   If parmInfo.Name.ToLower = "portaladmin" Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, "False")
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Next
           End If

           Dim SSRSDB As New SSRSController
           moduleParms = SSRSDB.GetParametersList(ModuleId)

           ' Collects the prompts of DateTime parameters for the DatePickers control. Each prompt
           ' is put in front of the text so far, so prompts Start and End give "Start," then
           ' "End,Start,", and trimming the last character leaves "End,Start". With no date
           ' parameters the value is "none".
           DatePickers.Value = ""
           For Each parmInfo In parmInfos
               If parmInfo.DataType = Microsoft.Reporting.WebForms.ParameterDataType.DateTime Then
                   DatePickers.Value = parmInfo.Prompt & "," & DatePickers.Value
               End If
           Next

           If DatePickers.Value.Length > 0 Then
               DatePickers.Value = DatePickers.Value.Substring(0, DatePickers.Value.Length - 1)
           Else
               DatePickers.Value = "none"
           End If

           ' For each report parameter, only the first module mapping with the same name is
           ' applied, guarded by parmFound. That flag is set before the value is resolved, so a
           ' mapping whose lookup throws still blocks the profile and tab fallbacks below.
           For Each parmInfo In parmInfos
               Dim parmFound As Boolean = False
               For Each moduleParm As SSRSParameter In moduleParms
                   If parmInfo.Name.ToLower = moduleParm.ParmName.ToLower And Not parmFound Then
                       Try
                           parmFound = True
                           ' Mapping values take these forms: "[[key]]" reads Session, text with a
                           ' colon goes to MyTokens.Tokenize, "[username]", "[userid]" and
                           ' "[portalid]" read the user, any other bracketed name reads that
                           ' profile property, and plain text is passed literally.
                           If moduleParm.ParmValue.Contains("[[") And moduleParm.ParmValue.Contains("]]") Then
                               Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, Session(moduleParm.ParmValue.Replace("[[", "").Replace("]]", "")).ToString)
                               parms = UpdateParmArray(parm, True, parms)
                           ElseIf moduleParm.ParmValue.Contains(":") And moduleParm.ParmValue.Contains("[") And moduleParm.ParmValue.Contains("]") Then
                               Try
                                   Dim tokenValue As String = MyTokens.Tokenize(moduleParm.ParmValue, Nothing, False, True)
                                   If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, tokenValue)
                                       parms = UpdateParmArray(parm, True, parms)
                                   End If
                               Catch ex As Exception
                                   DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, ex)
                               End Try
                           ElseIf moduleParm.ParmValue.Contains("[") And moduleParm.ParmValue.Contains("]") Then
                               If moduleParm.ParmValue.ToLower = "[username]" Then
                                   Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.Username)
                                   parms = UpdateParmArray(parm, True, parms)
                               ElseIf moduleParm.ParmValue.ToLower = "[userid]" Then
                                   Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.UserID.ToString)
                                   parms = UpdateParmArray(parm, True, parms)
                               ElseIf moduleParm.ParmValue.ToLower = "[portalid]" Then
                                   Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.PortalID.ToString)
                                   parms = UpdateParmArray(parm, True, parms)
                               Else
                                   Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.Profile.ProfileProperties(moduleParm.ParmValue.Replace("[", "").Replace("]", "")).PropertyValue.ToString)
                                   parms = UpdateParmArray(parm, True, parms)
                               End If
                           Else
                               Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, moduleParm.ParmValue)
                               parms = UpdateParmArray(parm, True, parms)
                           End If
                       Catch ex As Exception
                       End Try
                   End If
               Next

               ' Fallback for a parameter with no module mapping: a profile property of the same
               ' name. When no such property exists the access throws, the exception is swallowed,
               ' and the parameter stays unset.
               Try
                   If UserInfo.Profile.ProfileProperties(parmInfo.Name).PropertyValue.ToString IsNot Nothing And Not parmFound Then
                       parmFound = True
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.Profile.ProfileProperties(parmInfo.Name).PropertyValue.ToString)
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Catch ex As Exception
               End Try

               ' Further fallbacks, still without overwriting: tab id, name, title and description
               ' from objTab, then the same-named profile property check again.
               Try
                   If Not parmFound Then
                       If parmInfo.Name.ToLower = "tabid" Then
                           parmFound = True
                           Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, CStr(objTab.TabID))
                           parms = UpdateParmArray(parm, False, parms)
                       ElseIf parmInfo.Name.ToLower = "tabname" Then
                           parmFound = True
                           Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, objTab.TabName)
                           parms = UpdateParmArray(parm, False, parms)
                       ElseIf parmInfo.Name.ToLower = "tabtitle" Then
                           parmFound = True
                           Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, objTab.Title)
                           parms = UpdateParmArray(parm, False, parms)
                       ElseIf parmInfo.Name.ToLower = "tabdescription" Then
                           parmFound = True
                           Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, objTab.Description)
                           parms = UpdateParmArray(parm, False, parms)
                       End If
                   End If
                   If UserInfo.Profile.ProfileProperties(parmInfo.Name) IsNot Nothing And Not parmFound Then
                       parmFound = True
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, UserInfo.Profile.ProfileProperties(parmInfo.Name).PropertyValue.ToString)
                       parms = UpdateParmArray(parm, False, parms)
                   End If
               Catch ex As Exception
               End Try
           Next

           ' Query-string values overwrite everything collected so far. Unless
           ' blnAllowPassUserInfo is set, portalid, userid, portaladmin and username are
           ' protected, so ?userid=5 is ignored while ?Region=West sets Region.
           If Not blnDisableQuerystring Then
               For Each parmInfo In parmInfos
                   If blnAllowPassUserInfo Then
                       If Request(parmInfo.Name) IsNot Nothing Then
                           Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, Request(parmInfo.Name))
                           parms = UpdateParmArray(parm, True, parms)
                       End If
                   ElseIf parmInfo.Name.ToLower <> "portalid" And parmInfo.Name.ToLower <> "userid" And parmInfo.Name.ToLower <> "portaladmin" And parmInfo.Name.ToLower <> "username" AndAlso Request(parmInfo.Name) IsNot Nothing Then
                       Dim parm As New Microsoft.Reporting.WebForms.ReportParameter(parmInfo.Name, Request(parmInfo.Name))
                       parms = UpdateParmArray(parm, True, parms)
                   End If
               Next
           End If

           ' ParameterBar=false hides and collapses the parameter prompts; any other value shows
           ' and expands them; absence keeps the configured setting.
           parameterBar = Request("ParameterBar")
           If parameterBar IsNot Nothing Then
               If parameterBar.ToLower = "false" Then
                   ReportViewer1.ShowParameterPrompts = False
                   ReportViewer1.PromptAreaCollapsed = True
               Else
                   ReportViewer1.ShowParameterPrompts = True
                   ReportViewer1.PromptAreaCollapsed = False
               End If
           End If

           ' Only the collected parameters are sent to the server; report defaults apply to the
           ' rest. The list and its count are also kept in Session, with the count "0" when
           ' nothing was collected.
           If parms.Count > 0 Then
               Session("p") = parms
               Session("p.count") = parms.Count.ToString
               ReportViewer1.ServerReport.SetParameters(parms)
           Else
               Session("p.count") = "0"
           End If
       End Sub

       ''' <summary>
       ''' Adds parm to the list and returns that same list. With overwrite False, an existing entry
       ''' of the same name is kept and parm is dropped. With overwrite True, the existing entry is
       ''' removed and parm is added at the end. For example, with list [UserId=3], adding UserId=7
       ''' without overwrite keeps 3, and with overwrite gives [UserId=7]. The loop walks a ToArray
       ''' copy so entries can be removed during it.
       ''' </summary>
       Private Function UpdateParmArray(ByVal parm As Microsoft.Reporting.WebForms.ReportParameter, ByVal overwrite As Boolean, ByVal parms As List(Of Microsoft.Reporting.WebForms.ReportParameter)) As List(Of Microsoft.Reporting.WebForms.ReportParameter)
           Dim updatedParms As List(Of Microsoft.Reporting.WebForms.ReportParameter) = parms
           If parms.Count = 0 Then
               updatedParms.Add(parm)
           Else
               Dim found As Boolean = False
               For Each existingParm As Microsoft.Reporting.WebForms.ReportParameter In parms.ToArray
                   If existingParm.Name = parm.Name Then
                       found = True
                       If overwrite Then
                           updatedParms.Remove(existingParm)
                           updatedParms.Add(parm)
                       End If
                   End If
               Next
               If Not found Then
                   updatedParms.Add(parm)
               End If
           End If
           Return updatedParms
       End Function

       ''' <summary>
       ''' Copies the server's connection values into fields for this request and into Session for
       ''' later postbacks; the stored server id is what permission checks convert back with CInt.
       ''' </summary>
       Private Sub CacheServerInfo(ByVal server As SSRSInfo)
           strReportService = server.ServerURL
           strUsername = server.UserName
           strPassword = server.Password
           strDomain = server.Domain
           strVersion = server.ServerVersion
           Session.Add("strServerId", server.ServerId)
           Session.Add("strReportService", strReportService)
           Session.Add("strUsername", strUsername)
           Session.Add("strPassword", strPassword)
           Session.Add("strVersion", strVersion)
           Session.Add("strDomain", strDomain)
       End Sub

       ''' <summary>
       ''' Builds one table row per visible folder, report or linked report among the children of
       ''' the current folder, after sorting the items. An item is dropped by the name filter, or by
       ''' the permission rule shared with CanViewItem. Each row links back to this tab with
       ''' ItemPath and EnumType, which SetupReport and GetReports read on the next request.
       ''' </summary>
       Private Sub BuildReportTable(ByVal Catalog As ReportingService2005.CatalogItem())
           Dim sortedItems As New ArrayList
           Dim catalogItem As ReportingService2005.CatalogItem
           For Each catalogItem In Catalog
               sortedItems.Add(catalogItem)
           Next
           sortedItems.Sort()
           Dim permissions As ArrayList
           Dim item As ReportingService2005.CatalogItem
           Dim strEnumType As String
           Dim blnShowItem, blnHasPermissions, blnUserHasPermission As Boolean
           If sortedItems.Count > 0 Then
               Dim SSRSDB As New SSRSController
               permissions = SSRSDB.GetUserItemPermissions(CInt(Session("strServerId").ToString))
               For Each item In sortedItems
                   ' Hidden items and item types other than folders and reports are skipped;
                   ' linked reports are listed as reports.
                   If Not item.Hidden AndAlso (item.Type = ReportingService2005.ItemTypeEnum.Folder Or item.Type = ReportingService2005.ItemTypeEnum.LinkedReport Or item.Type = ReportingService2005.ItemTypeEnum.Report) Then
                       strEnumType = ""
                       If item.Type = ReportingService2005.ItemTypeEnum.Report Or item.Type = ReportingService2005.ItemTypeEnum.LinkedReport Then
                           strEnumType = "Report"
                       ElseIf item.Type = ReportingService2005.ItemTypeEnum.Folder Then
                           strEnumType = "Folder"
                       End If
                       blnShowItem = False
                       If strFilter <> "" Then
                           strFilter = ReplaceTokens(strFilter)
                           ' VB evaluates And before Or, so this is (matches and include) or (no
                           ' match and exclude). For example, filter "^Sales" in include mode
                           ' keeps "Sales Daily", and in exclude mode keeps every other name.
                           If Regex.Match(item.Name, strFilter).Success And blnFilterInclude Or Not Regex.Match(item.Name, strFilter).Success And Not blnFilterInclude Then
                               blnShowItem = True
                           End If
                       Else
                           blnShowItem = True
                       End If
                       If blnShowItem Then
                           ' The item counts as restricted when the force setting is on or any
                           ' permission row exists for this server, path and type. A restricted
                           ' item is shown only when one of those rows names the current user.
                           blnHasPermissions = blnForceModuleReportPermissions
                           blnUserHasPermission = False
                           For Each permission As SSRSUserItemPermission In permissions
                               If CInt(Session("strServerId").ToString) = permission.ServerId AndAlso item.Path = permission.ItemPath AndAlso strEnumType = permission.EnumType Then
                                   blnHasPermissions = True
                                   If CInt(Session("strServerId").ToString) = permission.ServerId AndAlso item.Path = permission.ItemPath AndAlso strEnumType = permission.EnumType AndAlso UserId = permission.UserId Then
                                       blnUserHasPermission = True
                                   End If
                               End If
                           Next
                           If blnHasPermissions AndAlso Not blnUserHasPermission Then
                               blnShowItem = False
                           End If
                       End If
                       If blnShowItem Then
                           Dim row As New TableRow
                           Dim iconCell As New TableCell
                           Dim itemCell As New TableCell
                           Dim descriptionCell As New TableCell
                           iconCell.CssClass = "ReportTableIcon"
                           itemCell.CssClass = "ReportTableItemCell"
                           descriptionCell.CssClass = "ReportTableItemDescription"
                           iconCell.Text = "<img src='" & TemplateSourceDirectory & "/images/" & strEnumType & ".gif'>"
                           Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
                           ' Each item becomes a link with ItemPath and EnumType in the query
                           ' string; folder links reopen this browser at that folder, and report
                           ' links make SetupReport show the report.
                           itemCell.Text = "<a href='" & _navigationManager.NavigateURL(TabId, String.Empty, "ItemPath=" & item.Path, "EnumType=" & strEnumType) & "'>" & item.Name & "</a>"
                           If item.Description IsNot Nothing Then
                               descriptionCell.Text = item.Description
                           Else
                               descriptionCell.Text = ""
                           End If
                           row.Cells.Add(iconCell)
                           row.Cells.Add(itemCell)
                           row.Cells.Add(descriptionCell)
                           tblReports.Rows.Add(row)
                       End If
                   End If
               Next
           End If
       End Sub

       ''' <summary>
       ''' Fills the report drop-down with the visible reports and linked reports of the current
       ''' folder, using the same filter and permission rules as the table but without sorting or
       ''' listing folders.
       ''' </summary>
       Private Sub BuildReportComboBox(ByVal Catalog As ReportingService2005.CatalogItem())
           Dim reportItems As New ArrayList
           Dim SSRSDB As New SSRSController
           Dim permissions As ArrayList = SSRSDB.GetUserItemPermissions(CInt(Session("strServerId").ToString))
           Dim item As ReportingService2005.CatalogItem
           Dim chooseItem As ReportingService2005.CatalogItem
           Dim blnShowItem, blnHasPermissions, blnUserHasPermission As Boolean
           Dim strEnumType As String
           For Each item In Catalog
               blnShowItem = False
               If Not item.Hidden And (item.Type = ReportingService2005.ItemTypeEnum.Report Or item.Type = ReportingService2005.ItemTypeEnum.LinkedReport) Then
                   If strFilter <> "" Then
                       strFilter = ReplaceTokens(strFilter)
                       If Regex.Match(item.Name, strFilter).Success And blnFilterInclude Or Not Regex.Match(item.Name, strFilter).Success And Not blnFilterInclude Then
                           blnShowItem = True
                       End If
                   Else
                       blnShowItem = True
                   End If
                   If blnShowItem Then
                       blnHasPermissions = blnForceModuleReportPermissions
                       blnUserHasPermission = False
                       strEnumType = "Report"
                       For Each permission As SSRSUserItemPermission In permissions
                           If CInt(Session("strServerId").ToString) = permission.ServerId AndAlso item.Path = permission.ItemPath AndAlso strEnumType = permission.EnumType Then
                               blnHasPermissions = True
                               If CInt(Session("strServerId").ToString) = permission.ServerId AndAlso item.Path = permission.ItemPath AndAlso strEnumType = permission.EnumType AndAlso UserId = permission.UserId Then
                                   blnUserHasPermission = True
                               End If
                           End If
                       Next
                       If blnHasPermissions AndAlso Not blnUserHasPermission Then
                           blnShowItem = False
                       End If
                   End If
                   If blnShowItem Then
                       reportItems.Add(item)
                   End If
               End If
           Next
           ' The placeholder goes at index 0, which cmbReport_SelectedIndexChanged treats as no
           ' selection; its value is a fixed path text and its label comes from the resource file.
           chooseItem = New ReportingService2005.CatalogItem
           chooseItem.Path = "Choose Report..."
           chooseItem.Name = DotNetNuke.Services.Localization.Localization.GetString("SelectReport", LocalResourceFile)
           reportItems.Insert(0, chooseItem)
           cmbReport.DataSource = reportItems
           cmbReport.DataValueField = "Path"
           cmbReport.DataTextField = "Name"
           cmbReport.DataBind()
       End Sub

       ''' <summary>
       ''' Returns the last path segment: "/Sales/Monthly" gives "Monthly", and a path without
       ''' slashes comes back unchanged.
       ''' </summary>
       Private Function StripOutReportName(ByVal strItemPath As String) As String
           Return CStr(strItemPath.Split("/"c).GetValue(strItemPath.Split("/"c).Length - 1))
       End Function

       ''' <summary>
       ''' Applies the item permission rule to one path and type. An item with permission rows for
       ''' users 3 and 7 is visible to user 3 and hidden from user 5. An item with no rows is
       ''' visible to everyone unless the force setting is on.
       ''' </summary>
       Private Function CanViewItem(ByVal itemPath As String, ByVal enumType As String) As Boolean
           Dim SSRSDB As New SSRSController
           Dim serverId As Integer = CInt(Session("strServerId").ToString)
           Dim permissions As ArrayList = SSRSDB.GetUserItemPermissions(serverId)
           Dim blnHasPermissions As Boolean = blnForceModuleReportPermissions
           Dim blnUserHasPermission As Boolean = False
           For Each permission As SSRSUserItemPermission In permissions
               If serverId = permission.ServerId AndAlso itemPath = permission.ItemPath AndAlso enumType = permission.EnumType Then
                   blnHasPermissions = True
                   If UserId = permission.UserId Then
                       blnUserHasPermission = True
                   End If
               End If
           Next
           Return Not blnHasPermissions OrElse blnUserHasPermission
       End Function

       ''' <summary>
       ''' Lists the children of the current folder through the report service. The folder is the
       ''' configured one, or the request's ItemPath when EnumType is Folder and CanViewItem allows
       ''' it. Depending on blnShowTableNavigation the items go to the table or to the drop-down.
       ''' </summary>
       Private Sub GetReports()
           Dim rs As New ReportingService2005.ReportingServiceSoapClient
           Dim serverUri As New ReportServerURI
           Dim strItemPath As String = strFolder
           ' The SOAP endpoint is derived from the configured service URL by ReportServerURI for
           ' the "RS2008" kind, and the same credentials as the viewer are used.
           rs.Url = serverUri.GetReportService(New Uri(strReportService), "RS2008").ToString
           If strDomain = "" Then
               rs.Credentials = New NetworkCredential(strUsername, strPassword)
           Else
               rs.Credentials = New NetworkCredential(strUsername, strPassword, strDomain)
           End If
           If Request("EnumType") IsNot Nothing AndAlso Request("EnumType") = "Folder" AndAlso CanViewItem(Request("ItemPath"), "Folder") Then
               strItemPath = Request("ItemPath")
           End If
           lblItemPath.Text = strItemPath
           lblItemPath.Visible = blnDisplayFolderName
           tblNavigation.Visible = True
           tblNavigation.Style("display") = "inline"
           Dim items As ReportingService2005.CatalogItem()
           ' Below the configured folder an up link is shown to the parent folder.
           ' "/Sales/East/Retail" splits into "", "Sales", "East" and "Retail"; indexes 1 to 2 are
           ' joined, giving "/Sales/East".
           If strItemPath <> strFolder Then
               lnkNavigation.Visible = False
               lnkUp.Visible = True
               Dim strParentPath As String = ""
               Dim _navigationManager As DotNetNuke.Abstractions.INavigationManager
               For i As Integer = 1 To strItemPath.Split("/"c).Length - 2
                   strParentPath = strParentPath & "/" & strItemPath.Split("/"c).GetValue(i)
               Next
               _navigationManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
               lnkUp.NavigateUrl = _navigationManager.NavigateURL(TabId, String.Empty, "ItemPath=" & strParentPath, "EnumType=Folder")
           Else
               lnkNavigation.Visible = False
               lnkUp.Visible = False
           End If
           ' False asks for direct children only, so each folder level is listed separately.
           items = rs.ListChildren(strItemPath, False)
           ' The drop-down mode hides every folder navigation control, so the user can pick only
           ' reports in the configured folder.
           If blnShowTableNavigation Then
               cmbReport.Visible = False
               BuildReportTable(items)
               tblReports.Visible = True
           Else
               cmbReport.Visible = True
               tblReports.Visible = False
               lnkNavigation.Visible = False
               lnkUp.Visible = False
               lblItemPath.Visible = False
               tblNavigation.Visible = False
               BuildReportComboBox(items)
           End If
       End Sub

       ''' <summary>
       ''' Turns setting text into a popup feature value; the comparison is case-sensitive, so only
       ''' "True" gives "1" and "true" gives "0".
       ''' </summary>
       Private Function ConvertToBit(ByVal strToConvert As String) As String
           Dim strBit As String
           If strToConvert = "True" Then
               strBit = "1"
           Else
               strBit = "0"
           End If
           Return strBit
       End Function

       ''' <summary>
       ''' Shows the configuration links panel only to users who may edit the module.
       ''' </summary>
       Private Sub EnableEditLinks()
           If IsEditable Then
               pnlModuleConfig.Visible = True
           Else
               pnlModuleConfig.Visible = False
           End If
       End Sub

       ''' <summary>
       ''' Shows the text in red and hides the viewer, report list and every navigation control, so
       ''' the message replaces all content.
       ''' </summary>
       Private Sub DisplayMessage(ByVal Message As String)
           lblMessage.Visible = True
           lblMessage.Text = Message
           lblMessage.ForeColor = Color.Red
           ReportViewer1.Visible = False
           tblReports.Visible = False
           lnkUp.Visible = False
           lblItemPath.Visible = False
           tblNavigation.Visible = False
           lnkNavigation.Visible = False
           lblReportName.Visible = False
       End Sub

       ''' <summary>
       ''' Steps back one drillthrough level and recurses until the root report is current, so a
       ''' newly chosen report path replaces the root rather than a drillthrough child.
       ''' </summary>
       Private Sub GetBack()
           If ReportViewer1.ServerReport.IsDrillthroughReport Then
               ReportViewer1.PerformBack()
               GetBack()
           End If
       End Sub

       ''' <summary>
       ''' Expands tokens in this order: user and tab values, [reportname] from the viewer's display
       ''' name, the user's profile properties, then the remaining bracketed tokens. Those are
       ''' looked up in Session for [[key]], in MyTokens.Tokenize when they contain a colon, and in
       ''' the query string otherwise. Fixed names are matched case-insensitively, and tokens that
       ''' match nothing stay in the text.
       ''' </summary>
       Private Function ReplaceTokens(ByVal strInput As Object) As String
           Dim strOutput As String = CStr(strInput)
           strOutput = Regex.Replace(strOutput, "\[portalid\]", UserInfo.PortalID.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[userid\]", UserInfo.UserID.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[username\]", UserInfo.Username.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[tabid\]", objTab.TabID.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[tabname\]", objTab.TabName.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[tabtitle\]", objTab.Title.ToString, RegexOptions.IgnoreCase)
           strOutput = Regex.Replace(strOutput, "\[tabdescription\]", objTab.Description.ToString, RegexOptions.IgnoreCase)
           ' [reportname] uses the last path segment of the display name that SetupReport sets,
           ' and is left alone before a report is chosen.
           If ReportViewer1.ServerReport.DisplayName IsNot Nothing Then
               strOutput = Regex.Replace(strOutput, "\[reportname\]", StripOutReportName(ReportViewer1.ServerReport.DisplayName), RegexOptions.IgnoreCase)
           End If
           Dim profileProperty As DotNetNuke.Entities.Profile.ProfilePropertyDefinition
           For Each profileProperty In UserInfo.Profile.ProfileProperties
               If profileProperty.PropertyValue IsNot Nothing Then
                   strOutput = Regex.Replace(strOutput, "\[" & profileProperty.PropertyName & "\]", profileProperty.PropertyValue, RegexOptions.IgnoreCase)
               End If
           Next
           ' Regex.Split with capturing groups returns the captured text along with the pieces
           ' between matches, so each bracketed token appears in the array with its brackets and
           ' can be replaced as a whole.
           Dim tokens As String() = Regex.Split(strOutput, "(\[(.*?)\])", RegexOptions.IgnoreCase)
           For Each token As String In tokens
               If token.Contains("[") AndAlso token.Contains("]") Then
                   If token.Contains("[[") Then
                       If Session(token.Replace("[[", "").Replace("]]", "")) IsNot Nothing Then
                           strOutput = Replace(strOutput, token, CStr(Session(token.Replace("[[", "").Replace("]]", ""))))
                       End If
                   ElseIf token.Contains(":") And token.Contains("[") And token.Contains("]") Then
                       Try
                           Dim tokenValue As String = MyTokens.Tokenize(token, Nothing, False, True)
                           If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                               strOutput = Replace(strOutput, token, tokenValue)
                           End If
                       Catch ex As Exception
                           DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, ex)
                       End Try
                   ElseIf Request.QueryString.AllKeys.Contains(token.Replace("[", "").Replace("]", "")) AndAlso Request.QueryString(token.Replace("[", "").Replace("]", "")) IsNot Nothing Then
                       strOutput = Replace(strOutput, token, Request.QueryString(token.Replace("[", "").Replace("]", "")))
                   End If
               End If
           Next
           Return strOutput
       End Function

#End Region

#Region " Optional Interfaces "

       ''' <summary>
       ''' Adds three edit actions to the module menu, each for users with edit rights: module
       ''' settings, server administration and folder permissions, the same controls the
       ''' configuration links open.
       ''' </summary>
       Public ReadOnly Property ModuleActions() As DotNetNuke.Entities.Modules.Actions.ModuleActionCollection Implements DotNetNuke.Entities.Modules.IActionable.ModuleActions
           Get
               Dim Actions As New ModuleActionCollection

               Actions.Add(GetNextActionID, DotNetNuke.Services.Localization.Localization.GetString("ModuleSettings", Me.LocalResourceFile), ModuleActionType.EditContent, "", "", EditUrl("ModuleSettings"), False, SecurityAccessLevel.Edit, True, False)

               Actions.Add(GetNextActionID, DotNetNuke.Services.Localization.Localization.GetString("ServerAdmin", Me.LocalResourceFile), ModuleActionType.EditContent, "", "", EditUrl("Servers"), False, SecurityAccessLevel.Edit, True, False)

               Actions.Add(GetNextActionID, DotNetNuke.Services.Localization.Localization.GetString("FolderPermissions", Me.LocalResourceFile), ModuleActionType.EditContent, "", "", EditUrl("FolderPermissions"), False, SecurityAccessLevel.Edit, True, False)

               Return Actions
           End Get
       End Property

#End Region

   End Class
