' Shows reports from a report server inside a DNN module, but only after licensing status allows
' it. On each load, SetParamsOnLoad asks LoadSettings for license dates and sets the flags that
' gate the rest of Page_Load. On the first request, module settings and the chosen server from
' SSRSController are copied into the ReportViewer and into per-module session entries, and then
' RenderReport runs. Postbacks rebuild the fields from those session entries instead of the
' settings. RenderReport shows a report named in the request, a folder listing through
' ListChildrenOfPath, or the default report, and RefreshParameters builds its parameters from
' settings, tokens, the user profile and the request. The activation handlers write encrypted
' expiry dates into host settings, where LoadSettings reads them on the next load.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Security
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Modules.Actions
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Entities.Profile
Imports DotNetNuke.Framework
Imports DotNetNuke.Abstractions
Imports DotNetNuke.Abstractions.Application
Imports Microsoft.Extensions.DependencyInjection
Imports Microsoft.Reporting.WebForms
Imports Licensing.Utilities
Imports Globals = DotNetNuke.Common.Globals
Imports StringTable = Localization.StringTable
Imports DnnLocalization = DotNetNuke.Services.Localization.Localization

Partial Class View
    Inherits SSRSModuleBase
    Implements IActionable

#Region " Private Member Variables "
    ' object members
    Dim _reportServer As String
    ''' <summary>
    ''' Connection values for the selected server. CreateSettingsVarsForServer fills them on the
    ''' first request, Page_Load restores them from session on postback, and RenderReport and
    ''' ListChildrenOfPath read them to reach the server.
    ''' </summary>
    Dim _reportServerURL As String
    Dim _reportServerUsername As String
    Dim _reportServerPassword As String
    Dim _reportServerDomain As String
    ''' <summary>
    ''' Root folder for listings. ListChildrenOfPath lists it when no folder is requested, and
    ''' CheckIfObjectGotOrWasMatch uses it as the boundary for folder navigation.
    ''' </summary>
    Dim _reportPath As String
    ''' <summary>
    ''' Report path that RenderReport loads when no report is requested and navigation is off.
    ''' </summary>
    Dim _defaultReport As String
    ''' <summary>
    ''' Page_Load compares this with StringTable.Text40 and StringTable.Text122; either value shows
    ''' a message instead of rendering.
    ''' </summary>
    Dim _reportServerVersion As String
    ''' <summary>
    ''' Regular expression run against catalog item names in both the table listing and the
    ''' dropdown. It is tokenized in place before each match.
    ''' </summary>
    Dim _reportFilter As String
    Dim _ParameterForPageTitle As String
    Dim _ExportFormat As String
    Dim _ExportFileName As String
    ''' <summary>
    ''' Chooses whether a name that matches _reportFilter is kept (True) or a name that does not
    ''' match is kept (False).
    ''' </summary>
    Dim _ReportFilterInclude As Boolean
    Dim _ShowNavigation As Boolean
    ''' <summary>
    ''' When True, RefreshParameters lets any request value override a report parameter of the same
    ''' name, including the built-in user, portal and admin parameters.
    ''' </summary>
    Dim _AllowAllRequestParams As Boolean
    ''' <summary>
    ''' When True, RefreshParameters skips request values entirely, so only built-ins, module
    ''' settings, profile and tab values reach the report.
    ''' </summary>
    Dim _RequireParamsFromSettings As Boolean
    Dim _ShowReportList As Boolean
    Dim _ShowReportName As Boolean
    Dim _ShowItemPath As Boolean
    ''' <summary>
    ''' When True, ExportReport runs as soon as a report is chosen, unless the request carries the
    ''' StringTable.Text497 item.
    ''' </summary>
    Dim _AutoExport As Boolean
    ''' <summary>
    ''' Seed for itemPermissionExists in the listing methods and the flag passed to
    ''' FolderPaths.HasFolderAccess. When True, a non-superuser sees an item only if a permission
    ''' row names them.
    ''' </summary>
    Dim _RequirePermissions As Boolean
    ''' <summary>
    ''' When True, the viewer is hidden and RegisterParameterScript emits a client-side parameter
    ''' panel instead.
    ''' </summary>
    Dim _CustomParameterPanel As Boolean

    ''' <summary>
    ''' License state, recomputed on every request by SetParamsOnLoad and tested together at the
    ''' start of the main Page_Load branch.
    ''' </summary>
    Dim IsLicensed As Boolean
    Dim InTrial As Boolean
    Dim LicenseExpired As Boolean
    Dim TrialExpired As Boolean
    Dim TrialEligible As Boolean

    ''' <summary>
    ''' Tab whose ID, name, title and description feed the tab tokens in TokenizeString,
    ''' ResolveTokens and RefreshParameters. It is fetched on the first request and restored from
    ''' session on postback, so it is set before any of those run.
    ''' </summary>
    Dim PortalTabForToken As DotNetNuke.Entities.Tabs.TabInfo
    Dim objTabController As DotNetNuke.Entities.Tabs.TabController = New DotNetNuke.Entities.Tabs.TabController
    ''' <summary>
    ''' Version of the assembly that holds DotNetNuke.Common.Globals; only its major part is kept,
    ''' in session.
    ''' </summary>
    Dim DnnVersion As Version

#End Region

#Region " Form Variables "

    ' web member controls
#End Region

#Region " Event Handlers "


    ''' <summary>
    ''' Handles every request. First it works out the license flags, the AJAX timeout and the jQuery
    ''' injection, then it branches on the license state and then on postback.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Hands the control path to client script through a hidden field.
        ModulePath.Value = ControlPath

        ' Culture and date format come from the local resource file. Any failure is ignored, so a
        ' bad resource entry cannot stop the page from loading.
        Try
            Page.Culture = DnnLocalization.GetString(StringTable.Text409(), LocalResourceFile)
            DateFormat.Value = DnnLocalization.GetString(StringTable.Text410(), LocalResourceFile)
        Catch
        End Try

        ' set the licensing status
        SetParamsOnLoad()

        ' The ScriptManager has to be registered before ScriptManager.GetCurrent can return it.
        ' The timeout setting is also kept in session, and it must be convertible by CInt.
        If AJAX.IsInstalled Then
            ' Register ScriptManager
            AJAX.RegisterScriptManager()
            ' The page's ScriptManager, looked up right after registration so the timeout can be
            ' set on it.
            Dim objScriptManager As ScriptManager = ScriptManager.GetCurrent(Page)
            ' A timeout setting other than StringTable.Text2 is used; otherwise the 90-second
            ' default below applies.
            If CStr(Settings(StringTable.Text92())) <> StringTable.Text2() Then
                ' get asyncPostbackTimout from settings, only set it to scriptManager if not empty
                SessionValue(StringTable.Text92()) = CInt(Settings(StringTable.Text92()))
                objScriptManager.AsyncPostBackTimeout = CInt(Settings(StringTable.Text92()))
            Else
                ' default to 90 seconds
                objScriptManager.AsyncPostBackTimeout = 90
            End If
        End If

        ' jQuery is injected over SSL when this tab's navigation URL contains StringTable.Text411
        ' or the portal enforces SSL.
        Dim blnUseSSL As Boolean = False
        If DependencyProvider.GetRequiredService(Of INavigationManager)().NavigateURL(TabId).Contains(StringTable.Text411()) Or PortalSettings.SSLEnforced Then
            blnUseSSL = True
        End If

        ' register interaction script
        Injector.InjectjQueryLibary(Page, True, False, blnUseSSL)

        ' Runs before the license check, so editors see the configuration links whatever the
        ' license state.
        SetModuleConfigVisibility()

        Try

            ' VB gives And a higher precedence than Or, so this reads as (licensed and not
            ' expired) or (in trial and trial not expired). A valid license with an expired trial
            ' still passes.
            If IsLicensed And Not LicenseExpired Or InTrial And Not TrialExpired Then
                ' The first request reads module settings; the Else branch further down restores
                ' the same values from session.
                If Not Page.IsPostBack Then

                    ' The version comes from the assembly holding DotNetNuke.Common.Globals, read
                    ' through reflection.
                    DnnVersion = System.Reflection.Assembly.GetAssembly(GetType(Globals)).GetName().Version
                    SessionValue(StringTable.Text65()) = DnnVersion.Major

                    ' get tab information
                    PortalTabForToken = objTabController.GetTab(TabId, PortalId, False)
                    SessionValue(StringTable.Text412()) = PortalTabForToken

                    ' The server setting is kept only when it differs from StringTable.Text2;
                    ' otherwise _reportServer keeps its previous value.
                    If CStr(Settings(StringTable.Text59())) <> StringTable.Text2() Then
                        _reportServer = CStr(Settings(StringTable.Text59()))
                    End If

                    'connect to our SSRS controller and get all servers associated with this portal
                    Dim objSSRSController As New SSRSController
                    ' get our servers for portal
                    Dim ssrsServers As ArrayList = objSSRSController.GetServers(PortalId)

                    ' Loop variable for the server search. isServerSet records only whether the
                    ' portal has any servers at all.
                    Dim ssrsServer As SSRSInfo
                    Dim isServerSet As Boolean = False

                    ' if list of servers is populated
                    If ssrsServers.Count > 0 Then

                        ' When no server was chosen in settings, the first server of the portal is
                        ' used.
                        If _reportServer = StringTable.Text2() Then

                            ' get first server in our list
                            ssrsServer = ssrsServers(0)

                            ' Copies the first server's connection values into the fields and into
                            ' session.
                            CreateSettingsVarsForServer(ssrsServer)

                        Else
                            ' find match for pre-selection
                            For Each ssrsServer In ssrsServers
                                ' Every server whose ServerId equals the chosen value is loaded.
                                ' If none matches, the connection fields stay unset even though
                                ' isServerSet still becomes True below.
                                If _reportServer = ssrsServer.ServerId Then
                                    ' found the match, load it up!
                                    CreateSettingsVarsForServer(ssrsServer)
                                End If
                            Next
                        End If

                        ' Set for any non-empty server list, whether or not the search above found
                        ' a match.
                        isServerSet = True

                    End If

                    ' With no servers for the portal, the Else branch shows the
                    ' StringTable.Text429 message instead of any report UI.
                    If isServerSet = True Then

                        ' Each setting below is applied only when its stored value differs from
                        ' StringTable.Text2. Otherwise the field keeps its default or takes the
                        ' explicit Else value. Values needed on postback are also written through
                        ' SessionValue, because the postback branch rebuilds state from session,
                        ' not from settings.
                        If CStr(Settings(StringTable.Text212())) <> StringTable.Text2() Then
                            _reportPath = CStr(Settings(StringTable.Text212()))
                            ' Kept in session so ListChildrenOfPath and CheckIfObjectGotOrWasMatch
                            ' work after a postback.
                            SessionValue(StringTable.Text413()) = _reportPath
                        End If

                        If CStr(Settings(StringTable.Text215())) <> StringTable.Text2() Then
                            _defaultReport = CStr(Settings(StringTable.Text215()))
                        End If

                        If CStr(Settings(StringTable.Text185())) <> StringTable.Text2() Then
                            _reportFilter = CStr(Settings(StringTable.Text185()))
                        End If

                        If CStr(Settings(StringTable.Text188())) <> StringTable.Text2() Then
                            _ReportFilterInclude = CBool(Settings(StringTable.Text188()))
                        End If

                        If CStr(Settings(StringTable.Text347())) <> StringTable.Text2() Then
                            _ParameterForPageTitle = CStr(Settings(StringTable.Text347()))
                            ' Kept in session so the page title can be recomputed from it on
                            ' postback.
                            SessionValue(StringTable.Text414()) = _ParameterForPageTitle
                        End If

                        If CStr(Settings(StringTable.Text179())) <> StringTable.Text2() Then
                            _ShowNavigation = CBool(Settings(StringTable.Text179()))
                        End If

                        If CStr(Settings(StringTable.Text218())) <> StringTable.Text2() Then
                            _AllowAllRequestParams = CBool(Settings(StringTable.Text218()))
                        End If

                        If CStr(Settings(StringTable.Text352())) <> StringTable.Text2() Then
                            _RequireParamsFromSettings = CBool(Settings(StringTable.Text352()))
                        End If
                        ' Stored as a string whether or not the setting exists; the postback
                        ' branch turns it back into a Boolean with CBool.
                        SessionValue(StringTable.Text352()) = _RequireParamsFromSettings.ToString

                        ' Each viewer toolbar switch defaults to False when its setting is absent,
                        ' so controls appear only when enabled.
                        If CStr(Settings(StringTable.Text93())) <> StringTable.Text2() Then
                            ReportViewer1.ShowBackButton = CBool(Settings(StringTable.Text93()))
                        Else
                            ReportViewer1.ShowBackButton = False
                        End If

                        If CStr(Settings(StringTable.Text94())) <> StringTable.Text2() Then
                            ReportViewer1.ShowExportControls = CBool(Settings(StringTable.Text94()))
                        Else
                            ReportViewer1.ShowExportControls = False
                        End If

                        If CStr(Settings(StringTable.Text95())) <> StringTable.Text2() Then
                            ReportViewer1.ShowFindControls = CBool(Settings(StringTable.Text95()))
                        Else
                            ReportViewer1.ShowFindControls = False
                        End If

                        If CStr(Settings(StringTable.Text96())) <> StringTable.Text2() Then
                            ReportViewer1.ShowPageNavigationControls = CBool(Settings(StringTable.Text96()))
                        Else
                            ReportViewer1.ShowPageNavigationControls = False
                        End If

                        If CStr(Settings(StringTable.Text97())) <> StringTable.Text2() Then
                            ReportViewer1.ShowPrintButton = CBool(Settings(StringTable.Text97()))
                        Else
                            ReportViewer1.ShowPrintButton = False
                        End If

                        If CStr(Settings(StringTable.Text98())) <> StringTable.Text2() Then
                            ReportViewer1.ShowRefreshButton = CBool(Settings(StringTable.Text98()))
                        Else
                            ReportViewer1.ShowRefreshButton = False
                        End If

                        ' The listing, item path and report name default to True, unlike the
                        ' toolbar switches.
                        If CStr(Settings(StringTable.Text221())) <> StringTable.Text2() Then
                            _ShowReportList = CBool(Settings(StringTable.Text221()))
                        Else
                            _ShowReportList = True
                        End If
                        SessionValue(StringTable.Text415()) = _ShowReportList

                        If CStr(Settings(StringTable.Text227())) <> StringTable.Text2() Then
                            _ShowItemPath = CBool(Settings(StringTable.Text227()))
                        Else
                            _ShowItemPath = True
                        End If
                        SessionValue(StringTable.Text416()) = _ShowItemPath

                        If CStr(Settings(StringTable.Text224())) <> StringTable.Text2() Then
                            _ShowReportName = CBool(Settings(StringTable.Text224()))
                        Else
                            _ShowReportName = True
                        End If
                        SessionValue(StringTable.Text417()) = _ShowReportName

                        If CStr(Settings(StringTable.Text201())) <> StringTable.Text2() Then
                            ReportViewer1.ShowZoomControl = CBool(Settings(StringTable.Text201()))
                        Else
                            ReportViewer1.ShowZoomControl = False
                        End If

                        ' A width containing StringTable.Text418 has that marker removed and the
                        ' rest read as a percentage. A plain number becomes a pixel Unit through
                        ' the Integer conversion. For example, 80 with the marker gives 80
                        ' percent, and 800 gives 800 pixels.
                        If CStr(Settings(StringTable.Text99())) <> StringTable.Text2() Then
                            If CStr(Settings(StringTable.Text99())).Contains(StringTable.Text418()) Then
                                ReportViewer1.Width = New Unit(CDbl(CStr(Settings(StringTable.Text99())).Replace(StringTable.Text418(), StringTable.Text2())), UnitType.Percentage)
                            Else
                                ReportViewer1.Width = CInt(CStr(Settings(StringTable.Text99())))
                            End If
                        Else
                            ' Without a width setting, StringTable.Text351 is read as a
                            ' percentage.
                            ReportViewer1.Width = New Unit(CDbl(StringTable.Text351()), UnitType.Percentage)
                        End If

                        ' Height is always in pixels and is copied into the Height hidden field so
                        ' client script can size the viewer.
                        If CStr(Settings(StringTable.Text100())) <> StringTable.Text2() Then
                            ReportViewer1.Height = CInt(CStr(Settings(StringTable.Text100())))
                            Height.Value = CStr(Settings(StringTable.Text100())).ToString
                        Else
                            ReportViewer1.Height = CInt(StringTable.Text349())
                            Height.Value = StringTable.Text349()
                        End If

                        ' Asynchronous rendering is always on, whatever the settings say.
                        ReportViewer1.AsyncRendering = True

                        ' The hidden field mirrors the Boolean as text for client script; the
                        ' default writes StringTable.Text182.
                        If CStr(Settings(StringTable.Text108())) <> StringTable.Text2() Then
                            ReportViewer1.SizeToReportContent = CBool(Settings(StringTable.Text108()))
                            SizeToReportContent.Value = CBool(Settings(StringTable.Text108())).ToString
                        Else
                            ReportViewer1.SizeToReportContent = False
                            SizeToReportContent.Value = StringTable.Text182()
                        End If

                        ' Three setting values map to a zoom mode. Any other non-empty value
                        ' leaves the viewer's own zoom mode unchanged.
                        If CStr(Settings(StringTable.Text101())) <> StringTable.Text2() Then
                            If CStr(Settings(StringTable.Text101())) = StringTable.Text419() Then
                                ReportViewer1.ZoomMode = ZoomMode.Percent
                            ElseIf CStr(Settings(StringTable.Text101())) = StringTable.Text350() Then
                                ReportViewer1.ZoomMode = ZoomMode.FullPage
                            ElseIf CStr(Settings(StringTable.Text101())) = StringTable.Text380() Then
                                ReportViewer1.ZoomMode = ZoomMode.PageWidth
                            End If
                        Else
                            ReportViewer1.ZoomMode = ZoomMode.FullPage
                        End If

                        ' ZoomPercent is read only when the percent setting is present and the
                        ' zoom-mode setting equals StringTable.Text380. The value must convert
                        ' with CInt.
                        If CStr(Settings(StringTable.Text102())) <> StringTable.Text2() And
                                CStr(Settings(StringTable.Text101())) = StringTable.Text380() Then
                            ReportViewer1.ZoomPercent = CInt(CStr(Settings(StringTable.Text102())))
                        End If

                        If CStr(Settings(StringTable.Text103())) <> StringTable.Text2() Then
                            ReportViewer1.PromptAreaCollapsed = CBool(Settings(StringTable.Text103()))
                        Else
                            ReportViewer1.PromptAreaCollapsed = False
                        End If

                        If CStr(Settings(StringTable.Text104())) <> StringTable.Text2() Then
                            ReportViewer1.ShowParameterPrompts = CBool(Settings(StringTable.Text104()))
                        Else
                            ReportViewer1.ShowParameterPrompts = True
                        End If

                        If CStr(Settings(StringTable.Text105())) <> StringTable.Text2() Then
                            ReportViewer1.ShowDocumentMapButton = CBool(Settings(StringTable.Text105()))
                        Else
                            ReportViewer1.ShowDocumentMapButton = True
                        End If

                        ' The flag is written to session whether or not the setting exists, so
                        ' postbacks always find a value.
                        If CStr(Settings(StringTable.Text354())) <> StringTable.Text2() Then
                            _RequirePermissions = CBool(Settings(StringTable.Text354()))
                        End If
                        SessionValue(StringTable.Text420()) = _RequirePermissions

                        If CStr(Settings(StringTable.Text106())) <> StringTable.Text2() Then
                            ReportViewer1.DocumentMapCollapsed = CBool(Settings(StringTable.Text106()))
                        Else
                            ReportViewer1.DocumentMapCollapsed = False
                        End If

                        If CStr(Settings(StringTable.Text107())) <> StringTable.Text2() Then
                            If CStr(Settings(StringTable.Text107())).Contains(StringTable.Text418()) Then
                                ReportViewer1.DocumentMapWidth = New Unit(CDbl(CStr(Settings(StringTable.Text107())).Replace(StringTable.Text418(), StringTable.Text2())), UnitType.Percentage)
                            Else
                                ReportViewer1.DocumentMapWidth = CInt(CStr(Settings(StringTable.Text107())))
                            End If
                        Else
                            ReportViewer1.DocumentMapWidth = New Unit(CDbl(StringTable.Text421()), UnitType.Percentage)
                        End If

                        If CStr(Settings(StringTable.Text355())) <> StringTable.Text2() Then
                            _AutoExport = CBool(Settings(StringTable.Text355()))
                        Else
                            _AutoExport = False
                        End If
                        ' Stored as a string; the postback branch parses it with CBool.
                        SessionValue(StringTable.Text422()) = _AutoExport.ToString

                        If CStr(Settings(StringTable.Text356())) <> StringTable.Text2() Then
                            _ExportFormat = CStr(Settings(StringTable.Text356()))
                        End If
                        ' Written even when no format setting exists, in which case the session
                        ' holds Nothing.
                        SessionValue(StringTable.Text423()) = _ExportFormat

                        ' The file-name pattern that ResolveTokens expands; StringTable.Text359 is
                        ' used when nothing is configured.
                        If CStr(Settings(StringTable.Text358())) <> StringTable.Text2() Then
                            _ExportFileName = CStr(Settings(StringTable.Text358()))
                        Else
                            _ExportFileName = StringTable.Text359()
                        End If
                        SessionValue(StringTable.Text424()) = _ExportFileName

                        If CStr(Settings(StringTable.Text361())) <> StringTable.Text2() Then
                            _CustomParameterPanel = CBool(CStr(Settings(StringTable.Text361())))
                        Else
                            _CustomParameterPanel = False
                        End If
                        SessionValue(StringTable.Text425()) = _CustomParameterPanel.ToString

                        ' These settings are copied straight into session for
                        ' RegisterParameterScript, each with its own fallback.
                        If CStr(Settings(StringTable.Text362())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text362()) = CStr(Settings(StringTable.Text362()))
                        Else
                            SessionValue(StringTable.Text362()) = StringTable.Text363()
                        End If

                        If CStr(Settings(StringTable.Text364())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text364()) = CStr(Settings(StringTable.Text364()))
                        Else
                            SessionValue(StringTable.Text364()) = StringTable.Text365()
                        End If

                        If CStr(Settings(StringTable.Text366())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text366()) = CStr(Settings(StringTable.Text366()))
                        Else
                            SessionValue(StringTable.Text366()) = StringTable.Text351()
                        End If

                        If CStr(Settings(StringTable.Text367())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text367()) = CStr(Settings(StringTable.Text367()))
                        Else
                            SessionValue(StringTable.Text367()) = StringTable.Text351()
                        End If

                        ' SetParamVisibility turns a StringTable.Text502 setting into
                        ' StringTable.Text526 and anything else into StringTable.Text426. An
                        ' absent setting also stores StringTable.Text426. RegisterParameterScript
                        ' reads all eight of these values.
                        If CStr(Settings(StringTable.Text368())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text368()) = SetParamVisibility(CStr(Settings(StringTable.Text368())))
                        Else
                            SessionValue(StringTable.Text368()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text369())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text369()) = SetParamVisibility(CStr(Settings(StringTable.Text369())))
                        Else
                            SessionValue(StringTable.Text369()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text370())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text370()) = SetParamVisibility(CStr(Settings(StringTable.Text370())))
                        Else
                            SessionValue(StringTable.Text370()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text371())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text371()) = SetParamVisibility(CStr(Settings(StringTable.Text371())))
                        Else
                            SessionValue(StringTable.Text371()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text372())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text372()) = SetParamVisibility(CStr(Settings(StringTable.Text372())))
                        Else
                            SessionValue(StringTable.Text372()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text373())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text373()) = SetParamVisibility(CStr(Settings(StringTable.Text373())))
                        Else
                            SessionValue(StringTable.Text373()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text374())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text374()) = SetParamVisibility(CStr(Settings(StringTable.Text374())))
                        Else
                            SessionValue(StringTable.Text374()) = StringTable.Text426()
                        End If

                        If CStr(Settings(StringTable.Text375())) <> StringTable.Text2() Then
                            SessionValue(StringTable.Text375()) = SetParamVisibility(CStr(Settings(StringTable.Text375())))
                        Else
                            SessionValue(StringTable.Text375()) = StringTable.Text426()
                        End If

                        ' A report is rendered only when URL, user name, password and report path
                        ' all differ from StringTable.Text2 and the server version is neither of
                        ' the two values handled just below.
                        If _reportServerURL <> StringTable.Text2() And _reportServerUsername <> StringTable.Text2() And _reportServerPassword <> StringTable.Text2() And _reportPath <> StringTable.Text2() And _reportServerVersion <> StringTable.Text40() And _reportServerVersion <> StringTable.Text122() Then
                            ' The message label is hidden before rendering, because DisplayMessage
                            ' may still show it if the requested report fails its permission
                            ' check.
                            lblMessage.Visible = False
                            RenderReport()

                            'set page title
                            If _ParameterForPageTitle IsNot Nothing AndAlso _ParameterForPageTitle <> StringTable.Text2() Then
                                ' The title parameter may hold tokens, which TokenizeString
                                ' expands for the current user and tab.
                                PageTitle.Value = TokenizeString(_ParameterForPageTitle)
                            Else
                                PageTitle.Value = PortalSettings.ActiveTab.Title
                            End If

                        ElseIf _reportServerVersion = StringTable.Text40() Or _reportServerVersion = StringTable.Text122() Then
                            ' A server version equal to StringTable.Text40 or StringTable.Text122
                            ' gets its own localized message instead of a render.
                            DisplayMessage(DnnLocalization.GetString(StringTable.Text123(), LocalResourceFile))
                        Else
                            ' Any other missing connection value or report path falls through to
                            ' this generic localized message.
                            DisplayMessage(DnnLocalization.GetString(StringTable.Text427(), LocalResourceFile))
                        End If

                        ' The up-navigation link shows an image from the control folder instead of
                        ' text.
                        lnkUp.ImageUrl = TemplateSourceDirectory & StringTable.Text428()
                        lnkUp.Text = StringTable.Text2()

                        ' The viewer state is saved after RenderReport, so changes
                        ' RefreshParameters made from the request (prompt visibility for the
                        ' single-page item) are what end up in session.
                        SessionValue(StringTable.Text215()) = _defaultReport
                        SessionValue(StringTable.Text93()) = ReportViewer1.ShowBackButton
                        SessionValue(StringTable.Text94()) = ReportViewer1.ShowExportControls.ToString
                        SessionValue(StringTable.Text95()) = ReportViewer1.ShowFindControls.ToString
                        SessionValue(StringTable.Text96()) = ReportViewer1.ShowPageNavigationControls
                        SessionValue(StringTable.Text97()) = ReportViewer1.ShowPrintButton
                        SessionValue(StringTable.Text98()) = ReportViewer1.ShowRefreshButton
                        SessionValue(StringTable.Text99()) = ReportViewer1.Width
                        SessionValue(StringTable.Text100()) = ReportViewer1.Height
                        SessionValue(StringTable.Text101()) = ReportViewer1.ZoomMode
                        SessionValue(StringTable.Text102()) = ReportViewer1.ZoomPercent
                        SessionValue(StringTable.Text103()) = ReportViewer1.PromptAreaCollapsed
                        SessionValue(StringTable.Text104()) = ReportViewer1.ShowParameterPrompts
                        SessionValue(StringTable.Text105()) = ReportViewer1.ShowDocumentMapButton
                        SessionValue(StringTable.Text106()) = ReportViewer1.DocumentMapCollapsed
                        SessionValue(StringTable.Text107()) = ReportViewer1.DocumentMapWidth
                        SessionValue(StringTable.Text108()) = ReportViewer1.SizeToReportContent
                    Else
                        ' Reached only when the portal has no servers at all.
                        DisplayMessage(DnnLocalization.GetString(StringTable.Text429(), LocalResourceFile))
                    End If
                    ' not a postback
                Else
                    ' Postback restore. Each key matches a key written on the first request or by
                    ' CreateSettingsVarsForServer, and _reportServer gets back the ServerId saved
                    ' there.
                    PortalTabForToken = CType(SessionValue(StringTable.Text412()), DotNetNuke.Entities.Tabs.TabInfo)
                    _reportServer = CStr(SessionValue(StringTable.Text430()))
                    _reportServerURL = CStr(SessionValue(StringTable.Text91()))
                    _reportServerUsername = CStr(SessionValue(StringTable.Text110()))
                    _reportServerPassword = CStr(SessionValue(StringTable.Text111()))
                    _reportServerVersion = CStr(SessionValue(StringTable.Text431()))
                    _reportServerDomain = CStr(SessionValue(StringTable.Text109()))
                    _reportPath = CStr(SessionValue(StringTable.Text413()))
                    _ShowReportList = CBool(SessionValue(StringTable.Text415()))
                    _ShowItemPath = CBool(SessionValue(StringTable.Text416()))
                    _ShowReportName = CBool(SessionValue(StringTable.Text417()))
                    _AutoExport = CBool(SessionValue(StringTable.Text422()))
                    _ExportFormat = CStr(SessionValue(StringTable.Text423()))
                    _ExportFileName = CStr(SessionValue(StringTable.Text424()))
                    _CustomParameterPanel = CBool(SessionValue(StringTable.Text425()))
                    _RequireParamsFromSettings = CBool(SessionValue(StringTable.Text352()))
                    _ParameterForPageTitle = CStr(SessionValue(StringTable.Text414()))
                    _RequirePermissions = CBool(SessionValue(StringTable.Text420()))

                    ' The page title is recomputed on every postback using the restored tab and
                    ' title parameter.
                    If _ParameterForPageTitle IsNot Nothing AndAlso _ParameterForPageTitle <> StringTable.Text2() Then
                        PageTitle.Value = TokenizeString(_ParameterForPageTitle)
                    Else
                        PageTitle.Value = PortalSettings.ActiveTab.Title
                    End If

                    ' Table rows added in code are not kept across postbacks, so the folder
                    ' listing is rebuilt whenever the table is still visible.
                    If tblReports.Visible AndAlso _reportPath <> StringTable.Text2() Then
                        ListChildrenOfPath()
                    End If

                End If

                ' On a licensed or trial path the license panel stays hidden; trial quick links
                ' and status appear only for administrators.
                LicensePanel.Visible = False
                If InTrial AndAlso IsAdministratorUser() Then
                    pnlLicenseQuicklinks.Visible = True
                    lblActivationStatus.Visible = True
                Else
                    pnlLicenseQuicklinks.Visible = False
                    lblActivationStatus.Visible = False
                End If

            ElseIf IsAdministratorUser() = False Then
                DisplayMessage(DnnLocalization.GetString(StringTable.Text433(), LocalResourceFile))
                lblMessage.ForeColor = System.Drawing.Color.Empty
                cmbReport.Visible = False
                LicensePanel.Visible = False
                pnlLicenseQuicklinks.Visible = False
                lblActivationStatus.Visible = False
            Else
                ' Unlicensed administrators see the activation panel, and every report control is
                ' hidden.
                ShowActivationLicensePanel()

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
            ' Errors are logged and shown with a prefix taken from StringTable.
            Exceptions.LogException(exc)
            DisplayMessage(StringTable.Text66() & exc.Message)
        Catch exc As Exception
            Exceptions.LogException(exc)
            DisplayMessage(StringTable.Text67() & exc.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the report picked in the dropdown. Index 0 is the placeholder row that
    ''' ProcessReportDDL inserts, so choosing it hides the viewer.
    ''' </summary>
    Private Sub cmbReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReport.SelectedIndexChanged
        If cmbReport.SelectedIndex <> 0 Then
            ' Drill-through levels are left first, so the new path is set on the base report.
            CheckToLeaveReportFromDrillThrough()
            ' ReportPath must be set before RefreshParameters, because GetParameters reads the
            ' parameters of the current path.
            ReportViewer1.ServerReport.ReportPath = cmbReport.SelectedValue
            SessionValue(StringTable.Text90()) = cmbReport.SelectedValue
            RefreshParameters(True)
            ' With the custom panel the viewer is hidden and parameters are gathered client-side;
            ' otherwise the viewer shows, and with auto-export ExportReport replaces the response
            ' with the file.
            If _CustomParameterPanel Then
                ReportViewer1.Visible = False
                RegisterParameterScript()
            Else
                ReportViewer1.Visible = True
                If _AutoExport Then
                    ExportReport(cmbReport.SelectedValue)
                End If
            End If
        Else
            ReportViewer1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The three link handlers redirect to a module edit control on the active tab, passing a
    ''' parameter made of StringTable.Text434 followed by ModuleId.
    ''' </summary>
    Private Sub lnkServerAdministration_Click(sender As Object, e As EventArgs) Handles lnkServerAdministration.Click
        Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
        Dim parameters(0) As String
        parameters(0) = StringTable.Text434() & ModuleId
        ' Goes to the control keyed by StringTable.Text64, which ModuleActions also offers.
        Response.Redirect(objNavigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, StringTable.Text64(), parameters))
    End Sub

    Private Sub lnkReportPermissions_Click(sender As Object, e As EventArgs) Handles lnkReportPermissions.Click
        Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
        Dim parameters(0) As String
        parameters(0) = StringTable.Text434() & ModuleId
        ' Goes to the control keyed by StringTable.Text435.
        Response.Redirect(objNavigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, StringTable.Text435(), parameters))
    End Sub

    Protected Sub lnkModuleSettings_Click(sender As Object, e As EventArgs) Handles lnkModuleSettings.Click
        Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
        Dim parameters(0) As String
        parameters(0) = StringTable.Text434() & ModuleId
        ' Goes to the control keyed by StringTable.Text436.
        Response.Redirect(objNavigationManager.NavigateURL(PortalSettings.ActiveTab.TabID, StringTable.Text436(), parameters))
    End Sub

#End Region

#Region " Methods "


    ''' <summary>
    ''' check dnn permissions
    ''' </summary>
    ''' <returns>whether or not the user should see the configuration links</returns>
    ''' <remarks></remarks>
    Private Function IsAdministratorUser() As Boolean
        ' True for host superusers or members of the portal administrator role. It gates the
        ' licensing UI and both activation handlers.
        Return (UserInfo.IsSuperUser OrElse PortalSecurity.IsInRoles(PortalSettings.AdministratorRoleName))
    End Function


    ''' <summary>
    ''' Lets an administrator open the key-activation panel while the trial option stays hidden.
    ''' </summary>
    Private Sub lnkForceActivation_Click(sender As Object, e As EventArgs) Handles lnkForceActivation.Click
        If IsAdministratorUser() = True Then
            LicensePanel.Visible = True
            LicensePanelActivate.Visible = True
            LicensePanelActivateTrial.Visible = False
        End If
    End Sub



#Region " DNN Host Settings "

    ''' <summary>
    ''' Get Host Settings Service
    ''' </summary>
    Private Function GetHostSettingsService() As IHostSettingsService

        ' Resolved from the module's dependency provider on each call instead of being cached in a
        ' field.
        Dim hostSettingsService As IHostSettingsService = DependencyProvider.GetRequiredService(Of IHostSettingsService)()

        Return hostSettingsService

    End Function

    ''' <summary>
    ''' Load the settings of the module instances that can hold licensing
    ''' </summary>
    Private Function LoadSettingsExtensions() As List(Of IDictionary)

        ' Collects the ModuleSettings of every module instance, in the license portal, that
        ' matches any of three module definitions. moduleIds keeps a module matching more than one
        ' definition from being added twice. On any error the error is logged and whatever was
        ' collected is returned.
        Dim settingsList As New List(Of IDictionary)

        Try
            Dim objModuleController As New ModuleController
            ' The portal searched comes from GetLicensePortalId, not from the current PortalId.
            Dim licensePortalId As Integer = GetLicensePortalId()
            Dim moduleIds As New List(Of Integer)
            Dim moduleDefinitions() As String = {StringTable.Text437(), StringTable.Text438(), StringTable.Text439()}

            For Each moduleDefinition As String In moduleDefinitions
                Dim moduleList As ArrayList = objModuleController.GetModulesByDefinition(licensePortalId, moduleDefinition)
                ' A definition with no instances returns Nothing, which is skipped.
                If moduleList IsNot Nothing Then
                    For Each objModule As ModuleInfo In moduleList
                        If Not moduleIds.Contains(objModule.ModuleID) Then
                            moduleIds.Add(objModule.ModuleID)
                            settingsList.Add(objModule.ModuleSettings)
                        End If
                    Next
                End If
            Next
        Catch exc As Exception
            Exceptions.LogException(exc)
        End Try

        Return settingsList

    End Function

    ''' <summary>
    ''' Load Licensing from Host Settings and Extension Settings
    ''' </summary>
    Private Function LoadSettings() As LicenseDates

        ' Builds license dates from host settings first. Only when those are not within the
        ' license at this moment are the module-instance settings added and the dates rebuilt from
        ' both. The chosen key and the encrypted dates are then written back.
        Dim hostSettingsService As IHostSettingsService = GetHostSettingsService()
        ' The host settings are copied into a Hashtable so they can sit in the same IDictionary
        ' list as the module settings.
        Dim settingDict As Hashtable = New Hashtable
        For Each item As KeyValuePair(Of String, String) In hostSettingsService.GetSettingsDictionary
            settingDict(item.Key) = item.Value
        Next

        Dim dictList As New List(Of IDictionary)
        dictList.Add(settingDict)

        ' BuildLicenseInfo is given the dictionaries in order, host settings first.
        Dim licenseInfo As LicenseDates = LicenseUtil.BuildLicenseInfo(dictList)

        If licenseInfo.IsWithinLicense(Now) = False Then
            dictList.AddRange(LoadSettingsExtensions())
            licenseInfo = LicenseUtil.BuildLicenseInfo(dictList)
        End If

        ' With no selected key, a key is made from the current date so the encrypted dates below
        ' have a key to use.
        If licenseInfo.SelectedKey = StringTable.Text2() Then
            licenseInfo.SelectedKey = LicenseUtil.FormatDate(Now)
        End If

        ' The key must be settled before the dates are encrypted, because each EncryptDate call
        ' and one setting name depend on it. UpdateSetting writes only values that changed.
        UpdateSetting(hostSettingsService, StringTable.Text26(), licenseInfo.SelectedKey)
        If licenseInfo.LicenseExpiry.HasValue Then
            ' License expiry is stored under EncryptWithAppKey of the key, the same setting name
            ' that cmdActivate_Click writes.
            UpdateSetting(hostSettingsService, LicenseUtil.EncryptWithAppKey(licenseInfo.SelectedKey), LicenseUtil.EncryptDate(licenseInfo.LicenseExpiry.Value, licenseInfo.SelectedKey))
        End If
        If licenseInfo.TrialExpiry.HasValue Then
            ' Trial expiry is stored under EncryptTrialSetting of the key, matching
            ' cmdActivateTrial_Click.
            UpdateSetting(hostSettingsService, LicenseUtil.EncryptTrialSetting(licenseInfo.SelectedKey), LicenseUtil.EncryptDate(licenseInfo.TrialExpiry.Value, licenseInfo.SelectedKey))
        End If

        Return licenseInfo

    End Function

    ''' <summary>
    ''' Write a string into hostSettingsService when it changed
    ''' </summary>
    ''' <param name="hostSettingsService"></param>
    ''' <param name="hostKey"></param>
    ''' <param name="hostValue"></param>
    Private Sub UpdateSetting(hostSettingsService As IHostSettingsService, ByVal hostKey As String, ByVal hostValue As String)

        ' A missing setting reads as StringTable.Text2, so an equal value causes no write; any
        ' other value is updated.
        If hostSettingsService.GetString(hostKey, StringTable.Text2()) <> hostValue Then
            hostSettingsService.Update(hostKey, hostValue)
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Opens the license panel with the key-activation section. The trial section appears only when
    ''' TrialEligible, which SetParamsOnLoad takes from HasNoDates.
    ''' </summary>
    Private Sub ShowActivationLicensePanel()
        LicensePanel.Visible = True
        lblActivationStatus.Visible = True

        LicensePanelActivate.Visible = True

        ' Hide Activate Trial UI if already used trial
        If TrialEligible = True Then
            LicensePanelActivateTrial.Visible = True
        Else
            LicensePanelActivateTrial.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Set Params On Load
    ''' </summary>
    ''' <remarks>
    ''' Set Activation Licensing Status
    ''' </remarks>
    Private Sub SetParamsOnLoad()

        ' LoadSettings runs on every request, local or not, so its write-back to host settings
        ' also happens each time.
        Dim licenseInfo As LicenseDates = LoadSettings()

        ' A request host that LicenseUtil.IsLocalDomain accepts counts as licensed, with no trial
        ' offered.
        If LicenseUtil.IsLocalDomain(Request.Url.Host) Then
            InTrial = False
            IsLicensed = True
            LicenseExpired = False
            TrialExpired = False
            TrialEligible = False
        Else
            ' Each flag is judged against the current time; Page_Load combines them in its main
            ' condition.
            IsLicensed = licenseInfo.IsWithinLicense(Now)
            LicenseExpired = licenseInfo.IsLicenseExpired(Now)
            InTrial = licenseInfo.IsWithinTrial(Now)
            TrialExpired = licenseInfo.IsTrialExpired(Now)
            TrialEligible = licenseInfo.HasNoDates()
        End If

    End Sub

    ''' <summary>
    ''' Requests and activates a trial for administrators who have entered an email address.
    ''' </summary>
    Private Sub cmdActivateTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivateTrial.Click
        If IsAdministratorUser() = True Then
            If txtTrialEmailAddress.Text <> StringTable.Text2() Then

                ' The key is read before any remote call, so the stored trial date is encrypted
                ' with the same key LoadSettings uses to read it back.
                Dim licenseKey As String = LoadSettings().SelectedKey

                Dim hostSettingsService As IHostSettingsService = GetHostSettingsService()

                Try

                    Dim objTrial As New SSRS.Trial.RequestTrialLicense1
                    Dim objActivate As New SSRS.Activate.Activate1

                    Dim objSSRSTrialKey As New SSRS.Trial.ActivationKey
                    ' The trial service is passed the app name and version, the current user's
                    ' email and the entered address.
                    objSSRSTrialKey = objTrial.GenerateLicense(RSCommon.AppName, RSCommon.AppVersion, UserController.Instance.GetCurrentUserInfo.Email, txtTrialEmailAddress.Text)

                    ' A trial key is activated against the host path, and its expiry is stored
                    ' only when activation succeeds.
                    If objSSRSTrialKey.Result = True Then
                        Dim objSSRSActivateKey As New SSRS.Activate.ActivationKey
                        objSSRSActivateKey = objActivate.ActivateLicense(RSCommon.AppName, RSCommon.AppVersion, UserController.Instance.GetCurrentUserInfo.Email, Globals.HostPath, objSSRSTrialKey.Key)
                        If objSSRSActivateKey.Result Then
                            ' Written under the same trial setting name that LoadSettings uses.
                            hostSettingsService.Update(LicenseUtil.EncryptTrialSetting(licenseKey), LicenseUtil.EncryptDate(objSSRSTrialKey.ExpirationDate, licenseKey))
                        End If
                        lblActivationStatusTrial.ForeColor = System.Drawing.Color.Green
                        ' The label shows the activation service's own result text.
                        lblActivationStatusTrial.Text = objSSRSActivateKey.ResultText
                    Else
                        ' When the trial request fails, only its result text is shown and nothing
                        ' is stored.
                        lblActivationStatusTrial.Text = objSSRSTrialKey.ResultText
                    End If

                Catch ex As Exception

                    ' the activation service could not be reached, grant a 30 day trial period
                    Dim dtTrialDate As Date = Date.Now.AddDays(30)
                    ' The fallback expiry is written under the same trial setting name as a
                    ' service-granted trial.
                    hostSettingsService.Update(LicenseUtil.EncryptTrialSetting(licenseKey), LicenseUtil.EncryptDate(dtTrialDate, licenseKey))

                    lblActivationStatusTrial.ForeColor = System.Drawing.Color.Green
                    lblActivationStatusTrial.Text = StringTable.Text440()
                End Try
            Else
                ' Shown when no email address was entered.
                lblActivationStatusTrial.Text = StringTable.Text441()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Activates a purchased key for administrators and stores its expiry under the same setting
    ''' name that LoadSettings writes for license expiry.
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        If IsAdministratorUser() = True Then
            If txtActivationKey.Text <> StringTable.Text2() Then
                Try

                    Dim licenseKey As String = LoadSettings().SelectedKey

                    Dim objSSRSActivate As New SSRS.Activate.Activate1
                    Dim objSSRSActivateKey As New SSRS.Activate.ActivationKey
                    ' The entered key is sent with the app name, version, current user's email and
                    ' host path.
                    objSSRSActivateKey = objSSRSActivate.ActivateLicense(RSCommon.AppName, RSCommon.AppVersion, UserController.Instance.GetCurrentUserInfo.Email, Globals.HostPath, txtActivationKey.Text)
                    If objSSRSActivateKey.Result Then
                        ' Only a successful activation writes an expiry, encrypted with the key
                        ' LoadSettings selected.
                        GetHostSettingsService().Update(LicenseUtil.EncryptWithAppKey(licenseKey), LicenseUtil.EncryptDate(objSSRSActivateKey.ExpirationDate, licenseKey))
                        lblActivationStatus.ForeColor = System.Drawing.Color.Green
                    Else
                        lblActivationStatus.ForeColor = System.Drawing.Color.Red
                    End If
                    ' The service's result text is shown in green on success and in red on
                    ' failure.
                    lblActivationStatus.Text = objSSRSActivateKey.ResultText
                Catch ex As Exception
                    ' A failed call shows a StringTable prefix followed by the exception message.
                    lblActivationStatus.Text = StringTable.Text442() & ex.Message
                End Try
            Else
                ' Shown when no activation key was entered.
                lblActivationStatus.Text = StringTable.Text443()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renders the current server report in the configured format and sends it as a file in place
    ''' of the page.
    ''' </summary>
    Private Sub ExportReport(ByVal passedReportPath As String)
        Try

            ' Variables
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim fileNameExtension As String = Nothing
            ' Device info defaults to StringTable.Text444; only the StringTable.Text454 format
            ' changes it.
            Dim deviceInfo As String

            Dim streams As String() = Nothing
            Dim warnings As Warning() = Nothing

            ' Suffix added to the download file name. Each known _ExportFormat value maps to one,
            ' and unknown values get the same suffix as StringTable.Text357.
            Dim _ReportExportFormat As String = StringTable.Text2()
            deviceInfo = StringTable.Text444()

            Select Case _ExportFormat

                Case StringTable.Text357()
                    _ReportExportFormat = StringTable.Text445()
                Case StringTable.Text446()
                    _ReportExportFormat = StringTable.Text447()
                Case StringTable.Text448()
                    _ReportExportFormat = StringTable.Text449()
                Case StringTable.Text450()
                    _ReportExportFormat = StringTable.Text451()
                Case StringTable.Text452()
                    _ReportExportFormat = StringTable.Text453()
                Case StringTable.Text454()
                    deviceInfo = StringTable.Text455()
                    _ReportExportFormat = StringTable.Text456()
                Case Else
                    _ReportExportFormat = StringTable.Text445()
            End Select

            ' Render the report
            Dim renderedBytes As Byte() = ReportViewer1.ServerReport.Render(_ExportFormat, deviceInfo,
                                                              mimeType, encoding, fileNameExtension,
                                                              streams, warnings)

            ' Clear the response
            Response.Clear()

            ' Set response content to mime type (i.e. Excel ...)
            Response.ContentType = mimeType

            ' resolve the tokens of the export file name
            passedReportPath = ResolveTokens(passedReportPath)
            ' ResolveTokens starts from _ExportFileName, so the passed path fills only its
            ' report-name token. The header value is StringTable.Text458, the resolved name, then
            ' the suffix.
            Response.AddHeader(StringTable.Text457(), StringTable.Text458() & passedReportPath & _ReportExportFormat)

            ' write out to screen
            Response.BinaryWrite(renderedBytes)
            ' Response.End stops the page so no markup follows the file. In ASP.NET it does this
            ' by raising ThreadAbortException, which reaches the catch below and is raised again
            ' when that catch exits.
            Response.End()


        Catch Ex As Exception
            ' in case there is a problem with the render, or destination file
        End Try

    End Sub


    ''' <summary>
    ''' Expands the tokens of the _ExportFileName pattern, not of its argument, which replaces only
    ''' the report-name token. Without any match the pattern is returned as it is. For example, with
    ''' a pattern holding the report-name token and the username token, reportName is Monthly and
    ''' the user is jdoe, the result is the pattern with Monthly and jdoe put in.
    ''' </summary>
    Private Function ResolveTokens(ByVal reportName As String) As String

        Dim reportPath As String = _ExportFileName
        Dim tokenReportName As List(Of String) = New List(Of String)
        Dim pattern As String = StringTable.Text459()
        ' Group 1 of each match of StringTable.Text459 is the inner token text, which is rebuilt
        ' below into the exact text to replace.
        Dim matches As MatchCollection = Regex.Matches(_ExportFileName, pattern)

        For Each match As Match In matches
            Dim tokenText As String = match.Groups(1).Value
            ' Every rebuilt token starts with StringTable.Text460; inner text that already
            ' contains it also gets StringTable.Text461 at the end.
            If tokenText.Contains(StringTable.Text460()) Then
                tokenReportName.Add(StringTable.Text460() & tokenText & StringTable.Text461())
            Else
                tokenReportName.Add(StringTable.Text460() & tokenText)
            End If
        Next match

        If tokenReportName.Count > 0 Then
            For Each tokenName As String In tokenReportName
                ' Tokens are compared in lower case, but String.Replace looks for the token as
                ' written, so every occurrence of that exact text is replaced.
                If tokenName.ToLower = StringTable.Text462() Then

                    reportPath = reportPath.Replace(tokenName, reportName)

                ElseIf tokenName.Contains(StringTable.Text463()) And tokenName.Contains(StringTable.Text464()) Then
                    ' Session markers read the raw Session, not SessionValue, so they reach values
                    ' not scoped by module. A key absent from Session makes ToString throw.
                    reportPath = reportPath.Replace(tokenName, Session(tokenName.Replace(StringTable.Text463(), StringTable.Text2()).Replace(StringTable.Text464(), StringTable.Text2())).ToString)
                ElseIf tokenName.Contains(StringTable.Text465()) And tokenName.Contains(StringTable.Text460()) And tokenName.Contains(StringTable.Text461()) Then
                    ' Tokens handled by MyTokens replace text only when a non-empty value comes
                    ' back; a failure is reported as a module load exception and the loop goes on.
                    Try
                        Dim tokenValue As String = MyTokens.Tokenize(tokenName, Nothing, False, True)
                        If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                            ' Avoid replacing if search text not found
                            reportPath = reportPath.Replace(tokenName, tokenValue)
                        End If
                    Catch exc As Exception
                        ' module failed to load
                        Exceptions.ProcessModuleLoadException(Me, exc)
                    End Try
                ElseIf tokenName.Contains(StringTable.Text460()) And tokenName.Contains(StringTable.Text461()) Then
                    ' Marked tokens are tried in order: user fields, then tab fields, then a
                    ' request item of the bare name, then a profile property. The first that
                    ' applies wins, and a token nobody recognises stays in the name.
                    If tokenName.ToLower = StringTable.Text466() Then
                        reportPath = reportPath.Replace(tokenName, UserInfo.Username)
                    ElseIf tokenName.ToLower = StringTable.Text467() Then
                        reportPath = reportPath.Replace(tokenName, UserInfo.UserID.ToString)
                    ElseIf tokenName.ToLower = StringTable.Text468() Then
                        reportPath = reportPath.Replace(tokenName, UserInfo.PortalID.ToString)
                    ElseIf tokenName.ToLower = StringTable.Text469() Then
                        ' Tab values come from PortalTabForToken, so it has to be set before the
                        ' export runs.
                        reportPath = reportPath.Replace(tokenName, PortalTabForToken.TabID.ToString)
                    ElseIf tokenName.ToLower = StringTable.Text470() Then
                        reportPath = reportPath.Replace(tokenName, PortalTabForToken.TabName)
                    ElseIf tokenName.ToLower = StringTable.Text471() Then
                        reportPath = reportPath.Replace(tokenName, PortalTabForToken.Title)
                    ElseIf tokenName.ToLower = StringTable.Text472() Then
                        reportPath = reportPath.Replace(tokenName, PortalTabForToken.Description)
                    ElseIf Request(tokenName.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())) IsNot Nothing Then
                        reportPath = reportPath.Replace(tokenName, Request(tokenName.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())))
                        'If any profile token
                    ElseIf UserInfo.Profile.ProfileProperties(tokenName.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())) IsNot Nothing Then
                        reportPath = reportPath.Replace(tokenName, UserInfo.Profile.ProfileProperties(tokenName.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())).PropertyValue.ToString)
                    End If
                End If
            Next tokenName
        Else
            ' With no matches the pattern itself is the result, ignoring reportName.
            reportPath = _ExportFileName
        End If

        Return reportPath

    End Function


    ''' <summary>
    ''' Builds the client-side parameter panel script from StringTable fragments and this module's
    ''' session values, then registers it to run at startup.
    ''' </summary>
    Private Sub RegisterParameterScript()

        ' ModuleId and the control folder go into the script so it addresses this instance. IIf
        ' evaluates both branches, and the StringTable.Text375 session value chooses between
        ' StringTable.Text79 and StringTable.Text476.
        Dim script As String = CStr(StringTable.Text473() & TemplateSourceDirectory & StringTable.Text474() & ModuleId.ToString & StringTable.Text475() &
            IIf(SessionValue(StringTable.Text375()) = 1, StringTable.Text79(), StringTable.Text476()) &
            StringTable.Text477() & SessionValue(StringTable.Text373()) &
            StringTable.Text478() & SessionValue(StringTable.Text374()) &
            StringTable.Text479() & SessionValue(StringTable.Text368()) &
            StringTable.Text480() & SessionValue(StringTable.Text369()) &
            StringTable.Text481() & SessionValue(StringTable.Text371()) &
            StringTable.Text482() & SessionValue(StringTable.Text370()) &
            StringTable.Text483() & SessionValue(StringTable.Text372()) &
            StringTable.Text484() & SessionValue(StringTable.Text362()) &
            StringTable.Text485() & SessionValue(StringTable.Text364()) &
            StringTable.Text486() & SessionValue(StringTable.Text366()) &
            StringTable.Text487() & SessionValue(StringTable.Text367()) &
            StringTable.Text488())

        ' The fixed key StringTable.Text489 means later registrations with the same page type and
        ' key on the same request are ignored.
        ScriptManager.RegisterStartupScript(Page, Page.GetType(), StringTable.Text489(), script, True)

    End Sub


    ''' <summary>
    ''' Connects the viewer to the server, then picks what to show from the request: a named report,
    ''' a folder listing, or the default report.
    ''' </summary>
    Private Sub RenderReport()

        ' Resolves the server URL used by the viewer.
        Dim _rptServerURI As New ReportServerURI
        ReportViewer1.Visible = True

        Dim _reportServerCredentials As ReportServerCredentials
        ' Without a domain, the credentials are given StringTable.Text2 as the domain.
        If _reportServerDomain = StringTable.Text2() Then
            _reportServerCredentials = New ReportServerCredentials(_reportServerUsername, _reportServerPassword, StringTable.Text2())
        Else
            _reportServerCredentials = New ReportServerCredentials(_reportServerUsername, _reportServerPassword, _reportServerDomain)
        End If
        ReportViewer1.ServerReport.ReportServerCredentials = _reportServerCredentials

        ' The viewer URL comes from GetReportServer applied to the stored server URL.
        ReportViewer1.ServerReport.ReportServerUrl = New Uri(_rptServerURI.GetReportServer(New Uri(_reportServerURL)).ToString)

        ' see if parameter is in query string 
        If Request(StringTable.Text490()) IsNot Nothing AndAlso Request(StringTable.Text491()) = StringTable.Text79() Then
            ' test to see if we have the right object type
            If Not CheckIfObjectGotOrWasMatch(Request(StringTable.Text490()).ToString, StringTable.Text79(), False) Then
                ' The check runs with checkDirectory False, so a named report is judged by
                ' permissions only, not by the configured root folder.
                DisplayMessage(DnnLocalization.GetString(StringTable.Text492(), LocalResourceFile))
                cmbReport.Visible = False
                Return
            End If

            ' load report
            ReportViewer1.ServerReport.ReportPath = Request(StringTable.Text490()).ToString
            ' Saved in session under the same key the dropdown handler and the default-report
            ' branch use.
            SessionValue(StringTable.Text90()) = Request(StringTable.Text490()).ToString
            RefreshParameters(True)

            ' ResolveTokens builds from _ExportFileName, so the display name follows that pattern
            ' with the report's last path segment filling the report-name token.
            ReportViewer1.ServerReport.DisplayName = ResolveTokens(ObtainOverrideTitle(Request(StringTable.Text490()).ToString))

            ' With the custom panel, the folder listing is still drawn when navigation is on, but
            ' the report itself waits for the client-side parameters.
            If _CustomParameterPanel Then
                If _ShowNavigation Then
                    Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
                    lnkNavigation.NavigateUrl = objNavigationManager.NavigateURL(TabId, String.Empty)
                    lnkNavigation.Text = DnnLocalization.GetString(StringTable.Text493(), LocalResourceFile)
                    lblReportName.Visible = _ShowReportName
                    ' Lists the folder under the requested report while the custom panel collects
                    ' parameters.
                    ListChildrenOfPath()
                End If
                ReportViewer1.Visible = False
                RegisterParameterScript()
            Else
                lblReportName.Visible = _ShowReportName
                ' The label is the last path segment plus StringTable.Text494; ExportReport gets
                ' it trimmed.
                lblReportName.Text = ObtainOverrideTitle(Request(StringTable.Text490()).ToString) & StringTable.Text494()
                ReportViewer1.Visible = True
                ' A directly named report hides every listing and folder control.
                tblReports.Visible = False
                lnkUp.Visible = False
                lblItemPath.Visible = False
                tblNavigation.Visible = False
                ' The navigation link points back to the bare tab URL, which shows the default
                ' view again.
                If _ShowNavigation Then
                    lnkNavigation.Visible = True
                    Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
                    lnkNavigation.NavigateUrl = objNavigationManager.NavigateURL(TabId, String.Empty)
                    lnkNavigation.Text = DnnLocalization.GetString(StringTable.Text493(), LocalResourceFile)
                Else
                    lnkNavigation.Visible = False
                End If

                ' Request values override the export format and file name for this request only;
                ' they are not written to session.
                If Request(StringTable.Text495()) IsNot Nothing Then
                    _ExportFormat = Request(StringTable.Text495()).ToString
                End If
                If Request(StringTable.Text496()) IsNot Nothing Then
                    _ExportFileName = Request(StringTable.Text496()).ToString
                End If

                ' Exports when the StringTable.Text497 item is absent and auto-export is on, or
                ' whenever a format was requested.
                If (Request(StringTable.Text497()) Is Nothing AndAlso _AutoExport) Or Request(StringTable.Text495()) IsNot Nothing Then
                    ' export report to the user
                    ExportReport(Trim(lblReportName.Text))
                End If

            End If
        Else
            ' With navigation on and no report named, the folder is listed and the viewer stays
            ' hidden until an item is chosen.
            If _ShowNavigation Then
                Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
                lnkNavigation.NavigateUrl = objNavigationManager.NavigateURL(TabId, String.Empty)
                lnkNavigation.Text = DnnLocalization.GetString(StringTable.Text493(), LocalResourceFile)
                lblReportName.Visible = _ShowReportName
                ListChildrenOfPath()
                ReportViewer1.Visible = False
            Else
                ' load the default report
                ReportViewer1.ServerReport.ReportPath = _defaultReport
                ' The default report path is kept in session under the same key as a chosen
                ' report.
                SessionValue(StringTable.Text90()) = _defaultReport

                ' set report display name
                ReportViewer1.ServerReport.DisplayName = ResolveTokens(_defaultReport)

                ' Called after ReportPath is set so the default report's own parameters are read.
                RefreshParameters(False)

                ' The default-report view hides all listing, dropdown and navigation controls.
                tblReports.Visible = False
                lblItemPath.Visible = False
                lnkNavigation.Visible = False
                lnkUp.Visible = False
                cmbReport.Visible = False
                tblNavigation.Visible = False

                ' The custom panel hides the viewer and the name label, leaving the generated
                ' panel to collect parameters.
                If _CustomParameterPanel Then
                    ReportViewer1.Visible = False
                    lblReportName.Visible = False
                    RegisterParameterScript()
                Else
                    ReportViewer1.Visible = True
                    lblReportName.Visible = _ShowReportName
                    ' Label text is the last path segment plus StringTable.Text494, as for a named
                    ' report.
                    lblReportName.Text = ObtainOverrideTitle(_defaultReport) & StringTable.Text494()

                    ' A requested format always exports. Auto-export applies only without the
                    ' StringTable.Text497 item, and it passes the full default path, which fills
                    ' the report-name token.
                    If Request(StringTable.Text495()) IsNot Nothing Then
                        _ExportFormat = Request(StringTable.Text495()).ToString
                        ' export report to the user
                        ExportReport(Trim(lblReportName.Text))
                    ElseIf Request(StringTable.Text497()) Is Nothing AndAlso _AutoExport Then
                        ExportReport(_defaultReport)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the report's parameter list. Built-in values come first without overwrite, then
    ''' module settings with overwrite, then profile and tab values without overwrite, then request
    ''' values with overwrite. As a result, request values beat settings, and settings beat
    ''' built-ins.
    ''' </summary>
    Private Sub RefreshParameters(ByVal isDefaultReport As Boolean)


        Dim RSParamArray As New List(Of ReportParameter)
        ' GetParameters returns the parameters of the report currently set in ReportPath, so
        ' callers set the path first.
        Dim prms As ReportParameterInfoCollection = ReportViewer1.ServerReport.GetParameters()


        ' The current UserId goes to any parameter whose lower-case name is StringTable.Text498.
        If UserId.ToString <> StringTable.Text2() Then
            For Each prm As ReportParameterInfo In prms
                If prm.Name.ToLower = StringTable.Text498() Then
                    Dim DefaultUsrID As New ReportParameter(prm.Name, UserId.ToString)
                    RSParamArray = AddParamToArray(DefaultUsrID, False, RSParamArray)
                End If
            Next
        End If

        ' The user name is passed only when it is set and differs from StringTable.Text2.
        If Not IsNothing(UserInfo.Username) AndAlso UserInfo.Username <> StringTable.Text2() Then
            For Each prm As ReportParameterInfo In prms
                If prm.Name.ToLower = StringTable.Text499() Then
                    Dim LoginUserName As New ReportParameter(prm.Name, UserInfo.Username)
                    RSParamArray = AddParamToArray(LoginUserName, False, RSParamArray)
                End If
            Next
        End If

        ' The portal ID goes to the parameter named StringTable.Text500.
        If PortalId.ToString <> StringTable.Text2() Then
            For Each prm As ReportParameterInfo In prms
                If prm.Name.ToLower = StringTable.Text500() Then
                    Dim ParamPortalId As New ReportParameter(prm.Name, PortalId.ToString)
                    RSParamArray = AddParamToArray(ParamPortalId, False, RSParamArray)
                End If
            Next
        End If

        ' The admin parameter gets StringTable.Text502 for administrators and superusers and
        ' StringTable.Text182 for everyone else.
        If PortalSecurity.IsInRoles(PortalSettings.AdministratorRoleName) Or UserInfo.IsSuperUser Then
            For Each prm As ReportParameterInfo In prms
                If prm.Name.ToLower = StringTable.Text501() Then
                    Dim IsAdmin As New ReportParameter(prm.Name, StringTable.Text502())
                    RSParamArray = AddParamToArray(IsAdmin, False, RSParamArray)
                End If
            Next
        Else
            For Each prm As ReportParameterInfo In prms
                If prm.Name.ToLower = StringTable.Text501() Then
                    Dim IsNotAdmin As New ReportParameter(prm.Name, StringTable.Text182())
                    RSParamArray = AddParamToArray(IsNotAdmin, False, RSParamArray)
                End If
            Next
        End If


        Dim objSSRSParamController As New SSRSController
        ' Parameter values configured for this module instance, matched to report parameters by
        ' name below.
        Dim objSSRSParameters As ArrayList = objSSRSParamController.GetParametersList(ModuleId)

        ' Collects the prompts of DateTime parameters for client date pickers. Each prompt is put
        ' in front with StringTable.Text503 after it, so they appear in reverse order. The last
        ' character is then removed, and StringTable.Text504 is used when there are none.
        DatePickers.Value = String.Empty
        For Each prm As ReportParameterInfo In prms
            If prm.DataType = ParameterDataType.DateTime Then
                DatePickers.Value = prm.Prompt & StringTable.Text503() & DatePickers.Value
            End If
        Next

        If DatePickers.Value.Length > 0 Then
            DatePickers.Value = DatePickers.Value.Substring(0, DatePickers.Value.Length - 1)
        Else
            DatePickers.Value = StringTable.Text504()
        End If

        ' For each report parameter, only the first module parameter with the same
        ' case-insensitive name is used. foundParam is set before the value is worked out, so a
        ' lookup that throws still keeps the profile and tab fallbacks from running.
        For Each prm As ReportParameterInfo In prms
            Dim foundParam As Boolean = False
            For Each ssrsParm As SSRSParameter In objSSRSParameters
                If prm.Name.ToLower = ssrsParm.ParmName.ToLower And foundParam = False Then
                    Try
                        foundParam = True
                        ' if contains custom session variable token
                        If ssrsParm.ParmValue.Contains(StringTable.Text463()) And ssrsParm.ParmValue.Contains(StringTable.Text464()) Then
                            Dim sessionTokenName As New ReportParameter(prm.Name, Session(ssrsParm.ParmValue.Replace(StringTable.Text463(), StringTable.Text2()).Replace(StringTable.Text464(), StringTable.Text2())).ToString)
                            RSParamArray = AddParamToArray(sessionTokenName, True, RSParamArray)
                        ElseIf ssrsParm.ParmValue.Contains(StringTable.Text465()) And ssrsParm.ParmValue.Contains(StringTable.Text460()) And ssrsParm.ParmValue.Contains(StringTable.Text461()) Then
                            ' A value handled by MyTokens is used only when non-empty; failures
                            ' are reported as module load exceptions.
                            Try
                                Dim tokenValue As String = MyTokens.Tokenize(ssrsParm.ParmValue, Nothing, False, True)
                                If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                                    ' Avoid replacing if search text not found
                                    Dim sessionTokenName As New ReportParameter(prm.Name, tokenValue)
                                    RSParamArray = AddParamToArray(sessionTokenName, True, RSParamArray)
                                End If
                            Catch exc As Exception
                                ' module failed to load
                                Exceptions.ProcessModuleLoadException(Me, exc)
                            End Try
                        ElseIf ssrsParm.ParmValue.Contains(StringTable.Text460()) And ssrsParm.ParmValue.Contains(StringTable.Text461()) Then
                            ' Marked values equal to the username, user ID or portal tokens use
                            ' the current user; any other marked value is read as a profile
                            ' property name.
                            If ssrsParm.ParmValue.ToLower = StringTable.Text466() Then
                                Dim LoginUserName As New ReportParameter(prm.Name, UserInfo.Username)
                                RSParamArray = AddParamToArray(LoginUserName, True, RSParamArray)
                            ElseIf ssrsParm.ParmValue.ToLower = StringTable.Text467() Then
                                Dim userIdParam As New ReportParameter(prm.Name, UserInfo.UserID.ToString)
                                RSParamArray = AddParamToArray(userIdParam, True, RSParamArray)
                            ElseIf ssrsParm.ParmValue.ToLower = StringTable.Text468() Then
                                Dim portalIdParam As New ReportParameter(prm.Name, UserInfo.PortalID.ToString)
                                RSParamArray = AddParamToArray(portalIdParam, True, RSParamArray)
                            Else
                                Dim parmFromProfile As New ReportParameter(prm.Name, UserInfo.Profile.ProfileProperties(ssrsParm.ParmValue.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())).PropertyValue.ToString)
                                RSParamArray = AddParamToArray(parmFromProfile, True, RSParamArray)
                            End If
                        Else
                            ' A value without markers is passed to the report as it is.
                            Dim parmFromDb As New ReportParameter(prm.Name, ssrsParm.ParmValue)
                            RSParamArray = AddParamToArray(parmFromDb, True, RSParamArray)
                        End If
                    Catch

                    End Try
                End If
            Next


            Try
                ' Only when settings gave nothing, a profile property with the parameter's own
                ' name supplies the value. A name with no such property throws, and the error is
                ' swallowed.
                If UserInfo.Profile.ProfileProperties(prm.Name).PropertyValue.ToString IsNot Nothing And foundParam = False Then
                    foundParam = True
                    Dim ParmUserProfile As New ReportParameter(prm.Name, UserInfo.Profile.ProfileProperties(prm.Name).PropertyValue.ToString)
                    RSParamArray = AddParamToArray(ParmUserProfile, False, RSParamArray)
                End If
            Catch

            End Try

            Try
                ' Tab ID, name, title and description fill parameters with those reserved names,
                ' read from PortalTabForToken.
                If foundParam = False Then
                    If prm.Name.ToLower = StringTable.Text505() Then
                        foundParam = True
                        Dim tabIdParam As New ReportParameter(prm.Name, CStr(PortalTabForToken.TabID))
                        RSParamArray = AddParamToArray(tabIdParam, False, RSParamArray)
                    ElseIf prm.Name.ToLower = StringTable.Text506() Then
                        foundParam = True
                        Dim TabName As New ReportParameter(prm.Name, PortalTabForToken.TabName)
                        RSParamArray = AddParamToArray(TabName, False, RSParamArray)
                    ElseIf prm.Name.ToLower = StringTable.Text507() Then
                        foundParam = True
                        Dim TabTitle As New ReportParameter(prm.Name, PortalTabForToken.Title)
                        RSParamArray = AddParamToArray(TabTitle, False, RSParamArray)
                    ElseIf prm.Name.ToLower = StringTable.Text508() Then
                        foundParam = True
                        Dim TabDescription As New ReportParameter(prm.Name, PortalTabForToken.Description)
                        RSParamArray = AddParamToArray(TabDescription, False, RSParamArray)
                    End If
                End If
                'in case we so match the profile but never set the value
                If UserInfo.Profile.ProfileProperties(prm.Name) IsNot Nothing And foundParam = False Then
                    foundParam = True
                    Dim ParmUserProfile As New ReportParameter(prm.Name, UserInfo.Profile.ProfileProperties(prm.Name).PropertyValue.ToString)
                    RSParamArray = AddParamToArray(ParmUserProfile, False, RSParamArray)
                End If
            Catch

            End Try

        Next

        ' Request values overwrite earlier values. When AllowAllRequestParams is off, the four
        ' built-in names (portal, user ID, admin, user name) cannot be overridden from the
        ' request.
        If _RequireParamsFromSettings = False Then
            For Each prm As ReportParameterInfo In prms
                If _AllowAllRequestParams Then
                    If Request(prm.Name) IsNot Nothing Then
                        Dim RSParam As New ReportParameter(prm.Name, Request(prm.Name))
                        RSParamArray = AddParamToArray(RSParam, True, RSParamArray)
                    End If
                Else
                    If prm.Name.ToLower <> StringTable.Text500() And
                        prm.Name.ToLower <> StringTable.Text498() And
                        prm.Name.ToLower <> StringTable.Text501() And
                        prm.Name.ToLower <> StringTable.Text499() Then
                        If Request(prm.Name) IsNot Nothing Then
                            Dim RSParam As New ReportParameter(prm.Name, Request(prm.Name))
                            RSParamArray = AddParamToArray(RSParam, True, RSParamArray)
                        End If
                    End If
                End If
            Next
        End If

        ' The StringTable.Text509 request item equal to StringTable.Text510 hides and collapses
        ' the prompts; any other value shows them; without it the settings stay.
        Dim singlePageParameter As String = Request(StringTable.Text509())
        If singlePageParameter IsNot Nothing Then
            If (singlePageParameter.ToLower = StringTable.Text510()) Then
                ReportViewer1.ShowParameterPrompts = False
                ReportViewer1.PromptAreaCollapsed = True
            Else
                ReportViewer1.ShowParameterPrompts = True
                ReportViewer1.PromptAreaCollapsed = False
            End If
        End If
        ' The list and its count are kept in session. SetParameters is called only when there is
        ' something to send, and an empty list stores StringTable.Text426 as the count.
        If RSParamArray.Count > 0 Then
            SessionValue(StringTable.Text114()) = RSParamArray
            SessionValue(StringTable.Text112()) = RSParamArray.Count.ToString
            ReportViewer1.ServerReport.SetParameters(RSParamArray)
        Else
            SessionValue(StringTable.Text112()) = StringTable.Text426()
        End If
    End Sub


    ''' <summary>
    ''' Adds a parameter to the list, or replaces a parameter of the same name when overwrite is
    ''' set. The same list instance is changed and returned. For example, with list A, B, adding B
    ''' with overwrite gives A and the new B, while adding B without overwrite leaves A, B.
    ''' </summary>
    Private Function AddParamToArray(ByVal param As ReportParameter, ByVal overwrite As Boolean, ByVal RSParamArray As List(Of ReportParameter)) As List(Of ReportParameter)

        Dim [ParamArray] As List(Of ReportParameter) = RSParamArray

        If RSParamArray.Count = 0 Then
            [ParamArray].Add(param)
        Else
            Dim foundParamInArray As Boolean = False
            ' Looping over a ToArray copy allows items to be removed from the list during the
            ' loop. Names are compared case-sensitively here, unlike the lower-case matching in
            ' RefreshParameters.
            For Each rsArrayParam As ReportParameter In RSParamArray.ToArray
                If rsArrayParam.Name = param.Name Then
                    foundParamInArray = True
                    If overwrite = True Then
                        ' A replaced parameter moves to the end of the list.
                        [ParamArray].Remove(rsArrayParam)
                        [ParamArray].Add(param)
                    End If
                End If
            Next
            If foundParamInArray = False Then
                [ParamArray].Add(param)
            End If
        End If

        Return [ParamArray]

    End Function

    ''' <summary>
    ''' Copies one server's connection values into the fields and into session. The ServerId saved
    ''' under StringTable.Text430 is what the permission checks and the postback restore read.
    ''' </summary>
    Private Sub CreateSettingsVarsForServer(ByVal serverSetting As SSRSInfo)

        _reportServerURL = serverSetting.ServerURL
        _reportServerUsername = serverSetting.UserName
        _reportServerPassword = serverSetting.Password
        _reportServerDomain = serverSetting.Domain

        _reportServerVersion = serverSetting.ServerVersion

        SessionValue(StringTable.Text430()) = serverSetting.ServerId
        SessionValue(StringTable.Text91()) = _reportServerURL
        SessionValue(StringTable.Text110()) = _reportServerUsername
        SessionValue(StringTable.Text111()) = _reportServerPassword
        SessionValue(StringTable.Text431()) = _reportServerVersion
        SessionValue(StringTable.Text109()) = _reportServerDomain

    End Sub

#End Region

#Region " List Items from SSRS "

    ''' <summary>
    ''' Sorts the catalog items of one folder and adds a table row for each visible folder, report
    ''' or linked report that passes the name filter and the permission rule.
    ''' </summary>
    Private Sub ProcessListComparison(ByVal reportItems() As ReportingService2005.CatalogItem)
        Dim passedReportItems As ArrayList = New ArrayList
        'Load each CatalogItem to an ArrayList so we can sort them
        Dim catalogItem As ReportingService2005.CatalogItem
        For Each catalogItem In reportItems
            passedReportItems.Add(catalogItem)
        Next

        ' ArrayList.Sort orders the items before any row is written.
        passedReportItems.Sort()

        If passedReportItems.Count > 0 Then

            Dim objSSRSController As New SSRSController
            ' The permission rows for the current server are loaded once for the whole listing.
            Dim userPermissions As ArrayList = objSSRSController.GetUserItemPermissions(CInt(SessionValue(StringTable.Text430()).ToString))

            'Write our sorted items
            For Each catalogItem In passedReportItems

                'Determine Item type.. we support Folders and Reports
                If Not catalogItem.Hidden AndAlso (catalogItem.Type = ReportingService2005.ItemTypeEnum.Folder Or catalogItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport Or catalogItem.Type = ReportingService2005.ItemTypeEnum.Report) Then
                    Dim strItemType As String = StringTable.Text2()
                    If (catalogItem.Type = ReportingService2005.ItemTypeEnum.Report Or catalogItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport) Then
                        strItemType = StringTable.Text79()
                    ElseIf catalogItem.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        strItemType = StringTable.Text32()
                    End If

                    Dim showItem As Boolean = False

                    ' If a regex is entered filter the lists
                    If _reportFilter <> StringTable.Text2() Then
                        ' The filter is tokenized and written back to the field each time, so
                        ' later items reuse the already expanded text.
                        _reportFilter = TokenizeString(_reportFilter)
                        ' And binds tighter than Or, so an item shows when it matches and include
                        ' is on, or does not match and include is off. For example, with ^Sales
                        ' and include on, Sales East shows and HR is hidden; with include off it
                        ' is the other way round.
                        If Regex.Match(catalogItem.Name, _reportFilter).Success And _ReportFilterInclude Or
                            Not Regex.Match(catalogItem.Name, _reportFilter).Success And Not _ReportFilterInclude Then

                            showItem = True
                        End If
                    Else
                        showItem = True
                    End If

                    If showItem = True Then

                        ' itemPermissionExists starts from _RequirePermissions and becomes True
                        ' when any row names this server, path and type; a row for the current
                        ' UserId also sets itemPermissionCurrentUser.
                        Dim itemPermissionExists As Boolean = _RequirePermissions
                        Dim itemPermissionCurrentUser As Boolean = False

                        For Each userPermission As SSRSUserItemPermission In userPermissions
                            'Load item only if used is good
                            If CInt(SessionValue(StringTable.Text430()).ToString) = userPermission.ServerId AndAlso catalogItem.Path = userPermission.ItemPath AndAlso strItemType = userPermission.EnumType Then
                                itemPermissionExists = True
                                If CInt(SessionValue(StringTable.Text430()).ToString) = userPermission.ServerId AndAlso catalogItem.Path = userPermission.ItemPath AndAlso strItemType = userPermission.EnumType AndAlso Me.UserId = userPermission.UserId Then
                                    itemPermissionCurrentUser = True
                                End If
                            End If
                        Next

                        ' A non-superuser loses the item when permissions exist but none names
                        ' them. For example, with _RequirePermissions off and no rows, everyone
                        ' sees it; with rows only for other users, it is hidden.
                        If itemPermissionExists = True AndAlso UserInfo.IsSuperUser = False AndAlso itemPermissionCurrentUser = False Then
                            showItem = False
                        End If

                    End If

                    If showItem = True Then

                        Dim tableRow As TableRow = New TableRow

                        Dim imageCell As TableCell = New TableCell
                        Dim nameCell As TableCell = New TableCell

                        Dim urlCell As TableCell = New TableCell


                        imageCell.CssClass = StringTable.Text511()
                        nameCell.CssClass = StringTable.Text512()
                        urlCell.CssClass = StringTable.Text513()

                        ' The image cell shows an image chosen by item type from the control
                        ' folder.
                        imageCell.Text = StringTable.Text77() & TemplateSourceDirectory & StringTable.Text514() & strItemType & StringTable.Text515()
                        Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
                        ' The link reloads this tab with the item's path and type as request
                        ' items, which RenderReport or ListChildrenOfPath pick up on the next
                        ' request.
                        nameCell.Text = StringTable.Text516() & objNavigationManager.NavigateURL(TabId, String.Empty, StringTable.Text517() & catalogItem.Path, StringTable.Text518() & strItemType) & StringTable.Text519() & catalogItem.Name.ToString & StringTable.Text520()

                        ' description cell processing here
                        If catalogItem.Description IsNot Nothing Then
                            ' A missing description leaves the cell with StringTable.Text2.
                            urlCell.Text = catalogItem.Description.ToString
                        Else
                            urlCell.Text = StringTable.Text2()
                        End If

                        tableRow.Cells.Add(imageCell)
                        tableRow.Cells.Add(nameCell)
                        tableRow.Cells.Add(urlCell)

                        tblReports.Rows.Add(tableRow)

                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Fills the report dropdown with the visible reports and linked reports of one folder. It
    ''' applies the same name filter and permission rule as the table listing, without sorting.
    ''' </summary>
    Private Sub ProcessReportDDL(ByVal reportItems() As ReportingService2005.CatalogItem)

        Dim passedReportItems As ArrayList = New ArrayList
        Dim objSSRSController As New SSRSController
        Dim userPermissions As ArrayList = objSSRSController.GetUserItemPermissions(CInt(SessionValue(StringTable.Text430()).ToString))

        ' Loop each result from the ListChildren response
        Dim catalogItem As ReportingService2005.CatalogItem
        For Each catalogItem In reportItems

            ' Reset Process Code
            Dim showItem As Boolean = False

            ' Only allow Reports in this menu
            If catalogItem.Hidden = False And (catalogItem.Type = ReportingService2005.ItemTypeEnum.Report Or catalogItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport) Then

                ' If a regex is entered filter the lists
                If _reportFilter <> StringTable.Text2() Then
                    _reportFilter = TokenizeString(_reportFilter)
                    If Regex.Match(catalogItem.Name, _reportFilter).Success And _ReportFilterInclude Or
                        Not Regex.Match(catalogItem.Name, _reportFilter).Success And Not _ReportFilterInclude Then

                        showItem = True
                    End If
                Else
                    showItem = True
                End If


                If showItem = True Then

                    Dim itemPermissionExists As Boolean = _RequirePermissions
                    Dim itemPermissionCurrentUser As Boolean = False
                    ' Permission rows are matched with the report type only, because folders never
                    ' reach this list.
                    Dim strItemType As String = StringTable.Text79()

                    For Each userPermission As SSRSUserItemPermission In userPermissions
                        'Load item only if used is good
                        If CInt(SessionValue(StringTable.Text430()).ToString) = userPermission.ServerId AndAlso catalogItem.Path = userPermission.ItemPath AndAlso strItemType = userPermission.EnumType Then
                            itemPermissionExists = True
                            If CInt(SessionValue(StringTable.Text430()).ToString) = userPermission.ServerId AndAlso catalogItem.Path = userPermission.ItemPath AndAlso strItemType = userPermission.EnumType AndAlso Me.UserId = userPermission.UserId Then
                                itemPermissionCurrentUser = True
                            End If
                        End If
                    Next

                    ' Same rule as the table listing: existing permissions without a row for this
                    ' user hide the item from non-superusers.
                    If itemPermissionExists = True AndAlso UserInfo.IsSuperUser = False AndAlso itemPermissionCurrentUser = False Then
                        showItem = False
                    End If
                End If

                If showItem = True Then
                    passedReportItems.Add(catalogItem)
                End If
            End If
        Next

        ' Add the empty selection and load Dropdown list
        Dim addEmptyReport As ReportingService2005.CatalogItem = New ReportingService2005.CatalogItem
        ' A placeholder item is put at index 0, which is why cmbReport_SelectedIndexChanged
        ' ignores index 0.
        addEmptyReport.Path = StringTable.Text521()
        addEmptyReport.Name = DnnLocalization.GetString(StringTable.Text522(), LocalResourceFile)
        passedReportItems.Insert(0, addEmptyReport)
        cmbReport.DataSource = passedReportItems
        ' Binds the item path as the value and the item name as the text, through the property
        ' names in StringTable.
        cmbReport.DataValueField = StringTable.Text70()
        cmbReport.DataTextField = StringTable.Text379()
        cmbReport.DataBind()

    End Sub

#End Region

#Region " Methods - Class "

#Region " Method - SessionValue "

    ''' <summary>
    ''' Reads and writes session entries under a key that RSCommon.SessionKey builds from ModuleId
    ''' and the name, so two instances of the module do not share values.
    ''' </summary>
    Private Property SessionValue(ByVal Name As String) As Object
        Get
            Return Session(RSCommon.SessionKey(ModuleId, Name))
        End Get
        Set(ByVal Value As Object)
            Session(RSCommon.SessionKey(ModuleId, Name)) = Value
        End Set
    End Property

#End Region

#Region " Method - CheckIfObjectGotOrWasMatch "

    ''' <summary>
    ''' Decides whether the current user may open a path. The optional directory check keeps the
    ''' path under _reportPath, and it comes before the superuser bypass, so superusers are still
    ''' held to the root for folders.
    ''' </summary>
    Private Function CheckIfObjectGotOrWasMatch(ByVal reportPassed As String, ByVal reportTypeToMatchType As String, ByVal checkDirectory As Boolean) As Boolean

        If checkDirectory = True AndAlso FolderPaths.IsUnderPath(reportPassed, _reportPath) = False Then
            Return False
        End If

        If UserInfo.IsSuperUser = True Then
            Return True
        Else
            ' The server ID saved by CreateSettingsVarsForServer selects which permission rows
            ' apply.
            Dim currentServerId As Integer = CInt(SessionValue(StringTable.Text430()).ToString)

            Dim userItemPermissions As New List(Of PermissionEntry)
            Dim objSSRSController As New SSRSController

            For Each userPermission As SSRSUserItemPermission In objSSRSController.GetUserItemPermissions(currentServerId)
                If userPermission.ServerId = currentServerId Then
                    userItemPermissions.Add(New PermissionEntry(userPermission.ItemPath, userPermission.EnumType, userPermission.UserId))
                End If
            Next
            ' FolderPaths.HasFolderAccess makes the decision from the collected entries, the path,
            ' the item type, the UserId and _RequirePermissions.
            Return FolderPaths.HasFolderAccess(userItemPermissions, reportPassed, reportTypeToMatchType, UserId, _RequirePermissions)
        End If

    End Function

#End Region

#Region " Method - ObtainOverrideTitle "

    ''' <summary>
    ''' Returns the last segment after a slash; /Finance/Monthly gives Monthly, and a path with no
    ''' slash is returned whole.
    ''' </summary>
    Private Function ObtainOverrideTitle(ByVal reportParameter As String) As String

        Dim arrReportParm() As String = reportParameter.Split("/"c)
        Return CStr(arrReportParm.GetValue(arrReportParm.Length - 1))

    End Function

#End Region

    ''' <summary>
    ''' Maps a StringTable.Text502 setting to StringTable.Text526 and anything else to
    ''' StringTable.Text426, for the session values that RegisterParameterScript reads.
    ''' </summary>
    Private Function SetParamVisibility(ByVal passedValue As String) As String
        If passedValue = StringTable.Text502() Then
            Dim returnTrue As String = StringTable.Text526()
            Return returnTrue
        Else
            Dim returnEmpty As String = StringTable.Text426()
            Return returnEmpty
        End If
    End Function

    ''' <summary>
    ''' Shows the configuration panel only to users who can edit the module.
    ''' </summary>
    Private Sub SetModuleConfigVisibility()
        If IsEditable Then
            pnlModuleConfig.Visible = True
        Else
            pnlModuleConfig.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows a red message and hides the viewer, listing and navigation controls. A caller that
    ''' wants another color sets it afterwards.
    ''' </summary>
    Private Sub DisplayMessage(ByVal strCaption As String)

        lblMessage.Visible = True
        lblMessage.Text = strCaption
        lblMessage.ForeColor = System.Drawing.Color.Red
        ReportViewer1.Visible = False
        tblReports.Visible = False
        lnkUp.Visible = False
        lblItemPath.Visible = False
        tblNavigation.Visible = False
        lnkNavigation.Visible = False
        lblReportName.Visible = False

    End Sub

    ''' <summary>
    ''' Each PerformBack leaves one drill-through level, and the recursion repeats until the base
    ''' report is current. Two levels deep means two calls.
    ''' </summary>
    Private Sub CheckToLeaveReportFromDrillThrough()
        If ReportViewer1.ServerReport.IsDrillthroughReport = True Then
            ' try to back out of drillthrough report
            ReportViewer1.PerformBack()
            CheckToLeaveReportFromDrillThrough()
        End If
    End Sub

    ''' <summary>
    ''' Expands tokens for the current portal, user, tab, report and profile, then handles marked
    ''' pieces from session, MyTokens or the query string. PortalTabForToken must already be set.
    ''' </summary>
    Private Function TokenizeString(e As Object) As String

        Dim InputText As String = CStr(e)

        ' The fixed patterns are matched without regard to case and replaced with the user and tab
        ' values.
        InputText = Regex.Replace(InputText, StringTable.Text527(), UserInfo.PortalID.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text528(), UserInfo.UserID.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text529(), UserInfo.Username.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text530(), PortalTabForToken.TabID.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text531(), PortalTabForToken.TabName.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text532(), PortalTabForToken.Title.ToString, RegexOptions.IgnoreCase)
        InputText = Regex.Replace(InputText, StringTable.Text533(), PortalTabForToken.Description.ToString, RegexOptions.IgnoreCase)
        ' The report token uses the last segment of the display name, and only when a display name
        ' is set.
        If ReportViewer1.ServerReport.DisplayName IsNot Nothing Then
            InputText = Regex.Replace(InputText, StringTable.Text534(), ObtainOverrideTitle(ReportViewer1.ServerReport.DisplayName), RegexOptions.IgnoreCase)
        End If

        ' Each profile property with a value replaces a pattern built from StringTable.Text535,
        ' the property name and StringTable.Text536.
        For Each ProfileProperty As ProfilePropertyDefinition In UserInfo.Profile.ProfileProperties
            If (ProfileProperty.PropertyValue IsNot Nothing) Then
                InputText = Regex.Replace(InputText, StringTable.Text535() & ProfileProperty.PropertyName & StringTable.Text536(), ProfileProperty.PropertyValue, RegexOptions.IgnoreCase)
            End If
        Next

        ' The text is split after the replacements above, so each piece shows the partly expanded
        ' text. Only pieces containing both markers are looked at.
        Dim RegExSplit() As String = Regex.Split(InputText, StringTable.Text537(), RegexOptions.IgnoreCase)

        For Each splitPart As String In RegExSplit
            If splitPart.Contains(StringTable.Text460()) AndAlso splitPart.Contains(StringTable.Text461()) Then
                If splitPart.Contains(StringTable.Text463()) Then
                    ' A session piece is replaced only when the raw Session holds its key, so an
                    ' unknown session token stays in the text.
                    If Me.Session(splitPart.Replace(StringTable.Text463(), StringTable.Text2()).Replace(StringTable.Text464(), StringTable.Text2())) IsNot Nothing Then
                        InputText = Replace(InputText, splitPart, CStr(Me.Session(splitPart.Replace(StringTable.Text463(), StringTable.Text2()).Replace(StringTable.Text464(), StringTable.Text2()))))
                    End If
                ElseIf splitPart.Contains(StringTable.Text465()) And splitPart.Contains(StringTable.Text460()) And splitPart.Contains(StringTable.Text461()) Then
                    Try
                        Dim tokenValue As String = MyTokens.Tokenize(splitPart, Nothing, False, True)
                        If tokenValue IsNot Nothing AndAlso tokenValue.Length > 0 Then
                            ' Avoid replacing if search text not found
                            InputText = Replace(InputText, splitPart, tokenValue)
                        End If
                    Catch exc As Exception
                        ' module failed to load
                        Exceptions.ProcessModuleLoadException(Me, exc)
                    End Try
                ElseIf Request.QueryString.AllKeys.Contains(splitPart.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())) AndAlso
                        Request.QueryString(splitPart.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())) IsNot Nothing Then
                    InputText = Replace(InputText, splitPart, Request.QueryString(splitPart.Replace(StringTable.Text460(), StringTable.Text2()).Replace(StringTable.Text461(), StringTable.Text2())))
                End If
            End If
        Next

        Return InputText

    End Function


#End Region

#Region " Child Code if Management "

    ''' <summary>
    ''' Lists the children of the configured root folder or of a requested subfolder, sets up the
    ''' item path and the up link, and then draws either the table or the dropdown.
    ''' </summary>
    Private Sub ListChildrenOfPath()


        ' get reports
        Dim rs As New ReportingService2005.ReportingServiceSoapClient
        Dim server As New ReportServerURI
        Dim reportName As String = _reportPath

        ' The SOAP endpoint comes from GetReportService with StringTable.Text69, and the same
        ' stored credentials are used as a NetworkCredential.
        rs.Url = server.GetReportService(New Uri(_reportServerURL), StringTable.Text69()).ToString()
        If _reportServerDomain = StringTable.Text2() Then
            rs.Credentials = New System.Net.NetworkCredential(_reportServerUsername, _reportServerPassword)
        Else
            rs.Credentials = New System.Net.NetworkCredential(_reportServerUsername, _reportServerPassword, _reportServerDomain)
        End If

        ' A folder request (type StringTable.Text32) replaces the root only when the folder passes
        ' the permission and under-root check; otherwise the root is listed.
        If Request(StringTable.Text491()) IsNot Nothing AndAlso Request(StringTable.Text491()) = StringTable.Text32() AndAlso CheckIfObjectGotOrWasMatch(Request(StringTable.Text490()).ToString, StringTable.Text32(), True) = True Then
            reportName = FolderPaths.NormalizePath(Request(StringTable.Text490()).ToString)
        End If

        ' set panel label
        lblItemPath.Text = reportName
        ' The path label appears only when _ShowItemPath is set.
        lblItemPath.Visible = _ShowItemPath

        ' set visibility of box based on if meant to be shown
        tblNavigation.Visible = True

        tblNavigation.Style(StringTable.Text523()) = StringTable.Text524()

        ' Inside a subfolder, the up link points to the parent. For example, /Finance/Monthly/East
        ' splits into four parts, and segments 1 and 2 rebuild /Finance/Monthly.
        If reportName <> _reportPath Then
            lnkNavigation.Visible = False

            ' set button image
            lnkUp.Visible = True

            ' now load up link with the back button
            Dim newPath As String = StringTable.Text2()
            For i As Integer = 1 To reportName.Split("/"c).Length - 2
                newPath = newPath & StringTable.Text31() & reportName.Split("/"c).GetValue(i)
            Next

            Dim objNavigationManager As INavigationManager = Me.DependencyProvider.GetRequiredService(Of INavigationManager)()
            ' The up link carries the parent path with the StringTable.Text525 type item.
            lnkUp.NavigateUrl = objNavigationManager.NavigateURL(TabId, String.Empty, StringTable.Text517() & newPath, StringTable.Text525())
        Else
            ' hide path
            lnkNavigation.Visible = False
            lnkUp.Visible = False
        End If

        ' Only direct children are requested; the False argument turns off recursion.
        Dim objCatItems As ReportingService2005.CatalogItem() = rs.ListChildren(reportName, False)

        ' process results to the stack control based on the order of the items
        If _ShowReportList Then
            cmbReport.Visible = False
            ProcessListComparison(objCatItems)
            tblReports.Visible = True
        Else
            cmbReport.Visible = True
            tblReports.Visible = False
            lnkNavigation.Visible = False
            lnkUp.Visible = False
            lblItemPath.Visible = False
            tblNavigation.Visible = False
            ProcessReportDDL(objCatItems)
        End If

    End Sub

#End Region

#Region " Optional Interfaces "

    ''' <summary>
    ''' Adds three edit-level menu actions that open the same controls as the settings, server and
    ''' permissions links. They are visible only to users with edit access.
    ''' </summary>
    Public ReadOnly Property ModuleActions() As ModuleActionCollection Implements IActionable.ModuleActions
        Get
            Dim Actions As New ModuleActionCollection
            Actions.Add(GetNextActionID, DnnLocalization.GetString(StringTable.Text436(), LocalResourceFile), StringTable.Text538(), StringTable.Text2(), StringTable.Text2(), EditUrl(StringTable.Text436()), False, SecurityAccessLevel.Edit, True, False)
            Actions.Add(GetNextActionID, DnnLocalization.GetString(StringTable.Text539(), LocalResourceFile), StringTable.Text538(), StringTable.Text2(), StringTable.Text2(), EditUrl(StringTable.Text64()), False, SecurityAccessLevel.Edit, True, False)
            Actions.Add(GetNextActionID, DnnLocalization.GetString(StringTable.Text435(), LocalResourceFile), StringTable.Text538(), StringTable.Text2(), StringTable.Text2(), EditUrl(StringTable.Text435()), False, SecurityAccessLevel.Edit, True, False)
            Return Actions
        End Get
    End Property

#End Region

End Class
