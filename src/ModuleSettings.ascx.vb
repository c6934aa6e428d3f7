' Settings form for one module instance that embeds a report from a report server. On the first
' request, Page_Load runs LoadSettings, BindData and Go in that order. LoadSettings fills the
' controls from the module's Settings and caches the chosen server's URL, credentials, domain and
' version in Session, along with the whole server list. GetFolders and GetReports read those
' Session slots to query the server over SOAP. The Toggle methods keep dependent rows consistent:
' auto export and new window exclude each other. UpdateSettings writes every control back through
' ModuleController, and the parameter grid saves each edit at once through SSRSController.
Imports System.Web
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Web.UI.WebControls
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Security
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules
Imports Microsoft.Extensions.DependencyInjection
Imports Localization
Partial Class ModuleSettings
    Inherits SSRSSettingsBase

#Region " Private Shared Members "
    ''' <summary>
    ''' Starts as the stored folder setting; after folders are bound, LoadLastSelectedSetting
    ''' overwrites it with the folder actually selected. Being an instance field, it is empty again
    ''' on every request.
    ''' </summary>
    Private strSessionFolder As String
    ''' <summary>
    ''' Same pattern for the report: stored setting first, then whatever
    ''' LoadLastSelectedReportSetting leaves selected in cmbReport.
    ''' </summary>
    Private strSessionReport As String
    Private bScriptblocksRegistered As Boolean

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Runs its body only on the first request; on postbacks the controls keep their state through
    ''' view state. Each block reads one setting key. If the setting's string form differs from
    ''' StringTable.Text2, it converts that value into the control; otherwise it keeps the markup
    ''' default or sets an explicit default.
    ''' </summary>
    Public Overrides Sub LoadSettings()
        'Server Settings
        Try
            If Not Page.IsPostBack Then
                'Load the Viewer Option Settings for this Instance
                If CStr(Settings(StringTable.Text179())) <> StringTable.Text2() Then
                    ' A stored value that cannot convert to Boolean throws here. Control jumps to
                    ' the Catch, so every control after the failing one keeps its markup state.
                    chkAllowSelection.Checked = CType(Settings(StringTable.Text179()), Boolean)
                End If
                If CStr(Settings(StringTable.Text93())) <> StringTable.Text2() Then
                    chkShowBack.Checked = CType(Settings(StringTable.Text93()), Boolean)
                End If
                If CStr(Settings(StringTable.Text185())) <> StringTable.Text2() Then
                    txtFilter.Text = CStr(Settings(StringTable.Text185()))
                End If
                If CStr(Settings(StringTable.Text188())) <> StringTable.Text2() Then
                    ' The stored Boolean is turned into its string form to select an item. If no
                    ' item in the dropdown carries that value, the setter throws and the rest of
                    ' the load is skipped.
                    cmbFilterInclude.SelectedValue = CType(Settings(StringTable.Text188()), Boolean)
                End If
                If CStr(Settings(StringTable.Text347())) <> StringTable.Text2() Then
                    txtPageTitle.Text = CStr(Settings(StringTable.Text347()))
                End If
                If CStr(Settings(StringTable.Text94())) <> StringTable.Text2() Then
                    chkShowExport.Checked = CType(Settings(StringTable.Text94()), Boolean)
                End If
                If CStr(Settings(StringTable.Text95())) <> StringTable.Text2() Then
                    chkShowFind.Checked = CType(Settings(StringTable.Text95()), Boolean)
                End If
                If CStr(Settings(StringTable.Text96())) <> StringTable.Text2() Then
                    chkShowPageNav.Checked = CType(Settings(StringTable.Text96()), Boolean)
                End If
                If CStr(Settings(StringTable.Text97())) <> StringTable.Text2() Then
                    chkShowPrint.Checked = CType(Settings(StringTable.Text97()), Boolean)
                End If
                If CStr(Settings(StringTable.Text98())) <> StringTable.Text2() Then
                    chkShowRefresh.Checked = CType(Settings(StringTable.Text98()), Boolean)
                End If
                If CStr(Settings(StringTable.Text201())) <> StringTable.Text2() Then
                    chkShowZoom.Checked = CType(Settings(StringTable.Text201()), Boolean)
                End If
                If CStr(Settings(StringTable.Text99())) <> StringTable.Text2() Then
                    txtWidth.Text = CStr(Settings(StringTable.Text99()))
                Else
                    ' With no stored width, the textbox gets StringTable.Text348, so
                    ' UpdateSettings later saves that value rather than nothing.
                    txtWidth.Text = StringTable.Text348()
                End If
                If CStr(Settings(StringTable.Text100())) <> StringTable.Text2() Then
                    txtHeight.Text = CStr(Settings(StringTable.Text100()))
                Else
                    txtHeight.Text = StringTable.Text349()
                End If
                If CStr(Settings(StringTable.Text101())) <> StringTable.Text2() Then
                    cmbZoomMode.SelectedValue = CType(Settings(StringTable.Text101()), String)
                Else
                    ' When unset, the mode falls back to StringTable.Text350. ToggleZoomPercent
                    ' later compares the selected mode with StringTable.Text380 to decide whether
                    ' the percent box shows.
                    cmbZoomMode.SelectedValue = StringTable.Text350()
                End If
                If CStr(Settings(StringTable.Text102())) <> StringTable.Text2() Then
                    txtZoomPercent.Text = CStr(Settings(StringTable.Text102()))
                Else
                    txtZoomPercent.Text = StringTable.Text351()
                End If
                If CStr(Settings(StringTable.Text212())) <> StringTable.Text2() Then
                    ' The stored folder goes into Session under StringTable.Text32. GetFolders
                    ' binds cmbFolder later in Page_Load, and LoadLastSelectedSetting then
                    ' reselects the folder from that slot.
                    strSessionFolder = CStr(Settings(StringTable.Text212()))
                    Session(StringTable.Text32()) = strSessionFolder
                Else
                    Session(StringTable.Text32()) = String.Empty
                End If
                If CStr(Settings(StringTable.Text215())) <> StringTable.Text2() Then
                    ' Likewise, the stored report is parked in the StringTable.Text79 slot so
                    ' LoadLastSelectedReportSetting can select it once GetReports has bound
                    ' cmbReport.
                    strSessionReport = CStr(Settings(StringTable.Text215()))
                    Session(StringTable.Text79()) = strSessionReport
                Else
                    Session(StringTable.Text79()) = String.Empty
                End If
                If CStr(Settings(StringTable.Text218())) <> StringTable.Text2() Then
                    chkAllowPassUserInfo.Checked = CType(Settings(StringTable.Text218()), Boolean)
                End If
                If CStr(Settings(StringTable.Text352())) <> StringTable.Text2() Then
                    chkDisableQuerystring.Checked = CType(Settings(StringTable.Text352()), Boolean)
                End If
                If CStr(Settings(StringTable.Text221())) <> StringTable.Text2() Then
                    ' Unlike the viewer checkboxes above, this one and the next two are set to
                    ' True when no value is stored, not left at their markup state.
                    chkShowTableNavigation.Checked = CType(Settings(StringTable.Text221()), Boolean)
                Else
                    chkShowTableNavigation.Checked = True
                End If
                If CStr(Settings(StringTable.Text224())) <> StringTable.Text2() Then
                    chkDisplayReportName.Checked = CType(Settings(StringTable.Text224()), Boolean)
                Else
                    chkDisplayReportName.Checked = True
                End If
                If CStr(Settings(StringTable.Text227())) <> StringTable.Text2() Then
                    chkDisplayFolderName.Checked = CType(Settings(StringTable.Text227()), Boolean)
                Else
                    chkDisplayFolderName.Checked = True
                End If
                'update with new SS2008 settings
                If CStr(Settings(StringTable.Text103())) <> StringTable.Text2() Then
                    chkPromptAreaCollapsed.Checked = CType(Settings(StringTable.Text103()), Boolean)
                End If
                If CStr(Settings(StringTable.Text104())) <> StringTable.Text2() Then
                    chkShowParameterPrompts.Checked = CType(Settings(StringTable.Text104()), Boolean)
                Else
                    chkShowParameterPrompts.Checked = True
                End If
                If CStr(Settings(StringTable.Text108())) <> StringTable.Text2() Then
                    chkSizeToReportContent.Checked = CType(Settings(StringTable.Text108()), Boolean)
                Else
                    ' Size-to-content defaults to unchecked, while parameter prompts and the
                    ' document map button default to checked.
                    chkSizeToReportContent.Checked = False
                End If
                If CStr(Settings(StringTable.Text105())) <> StringTable.Text2() Then
                    chkShowDocumentMapButton.Checked = CType(Settings(StringTable.Text105()), Boolean)
                Else
                    chkShowDocumentMapButton.Checked = True
                End If
                If CStr(Settings(StringTable.Text106())) <> StringTable.Text2() Then
                    chkDocumentMapCollapsed.Checked = CType(Settings(StringTable.Text106()), Boolean)
                End If
                If CStr(Settings(StringTable.Text107())) <> StringTable.Text2() Then
                    txtDocumentMapWidth.Text = CType(Settings(StringTable.Text107()), String)
                Else
                    txtDocumentMapWidth.Text = StringTable.Text353()
                End If
                If CStr(Settings(StringTable.Text354())) <> StringTable.Text2() Then
                    chkForceModuleReportPermissions.Checked = CType(Settings(StringTable.Text354()), Boolean)
                Else
                    chkForceModuleReportPermissions.Checked = False
                End If
                If CStr(Settings(StringTable.Text355())) <> StringTable.Text2() Then
                    chkAutoExport.Checked = CType(Settings(StringTable.Text355()), Boolean)
                Else
                    chkAutoExport.Checked = False
                End If
                If CStr(Settings(StringTable.Text356())) <> StringTable.Text2() Then
                    cmbExportFormat.SelectedValue = CType(Settings(StringTable.Text356()), String)
                Else
                    ' The default export format StringTable.Text357 must be one of the dropdown's
                    ' item values, or the setter throws.
                    cmbExportFormat.SelectedValue = StringTable.Text357()
                End If
                If CStr(Settings(StringTable.Text358())) <> StringTable.Text2() Then
                    txtExportFileName.Text = CType(Settings(StringTable.Text358()), String)
                Else
                    txtExportFileName.Text = StringTable.Text359()
                End If
                If CStr(Settings(StringTable.Text92())) <> StringTable.Text2() Then
                    ' The raw setting object is assigned without CStr and relies on VB's implicit
                    ' conversion to String.
                    txtAsyncPostbackTimeout.Text = Settings(StringTable.Text92())
                Else
                    txtAsyncPostbackTimeout.Text = StringTable.Text360()
                End If
                If CStr(Settings(StringTable.Text361())) <> StringTable.Text2() Then
                    chkNewWindow.Checked = CType(Settings(StringTable.Text361()), Boolean)
                Else
                    chkNewWindow.Checked = False
                End If
                If CStr(Settings(StringTable.Text362())) <> StringTable.Text2() Then
                    txtNewWindowWidth.Text = CType(Settings(StringTable.Text362()), String)
                Else
                    txtNewWindowWidth.Text = StringTable.Text363()
                End If
                If CStr(Settings(StringTable.Text364())) <> StringTable.Text2() Then
                    txtNewWindowHeight.Text = CType(Settings(StringTable.Text364()), String)
                Else
                    txtNewWindowHeight.Text = StringTable.Text365()
                End If
                If CStr(Settings(StringTable.Text366())) <> StringTable.Text2() Then
                    txtNewWindowTop.Text = CType(Settings(StringTable.Text366()), String)
                Else
                    ' Top and left both fall back to StringTable.Text351, the same default the
                    ' zoom percent uses.
                    txtNewWindowTop.Text = StringTable.Text351()
                End If
                If CStr(Settings(StringTable.Text367())) <> StringTable.Text2() Then
                    txtNewWindowLeft.Text = CType(Settings(StringTable.Text367()), String)
                Else
                    txtNewWindowLeft.Text = StringTable.Text351()
                End If
                If CStr(Settings(StringTable.Text368())) <> StringTable.Text2() Then
                    chkNewWindowDisplayLocationBar.Checked = CType(Settings(StringTable.Text368()), Boolean)
                Else
                    chkNewWindowDisplayLocationBar.Checked = False
                End If
                If CStr(Settings(StringTable.Text369())) <> StringTable.Text2() Then
                    chkNewWindowDisplayStatusBar.Checked = CType(Settings(StringTable.Text369()), Boolean)
                Else
                    chkNewWindowDisplayStatusBar.Checked = False
                End If
                If CStr(Settings(StringTable.Text370())) <> StringTable.Text2() Then
                    chkNewWindowDisplayMenuBar.Checked = CType(Settings(StringTable.Text370()), Boolean)
                Else
                    chkNewWindowDisplayMenuBar.Checked = False
                End If
                If CStr(Settings(StringTable.Text371())) <> StringTable.Text2() Then
                    chkNewWindowDisplayScrollbars.Checked = CType(Settings(StringTable.Text371()), Boolean)
                Else
                    chkNewWindowDisplayScrollbars.Checked = False
                End If
                If CStr(Settings(StringTable.Text372())) <> StringTable.Text2() Then
                    chkNewWindowDisplayFullScreen.Checked = CType(Settings(StringTable.Text372()), Boolean)
                Else
                    chkNewWindowDisplayFullScreen.Checked = False
                End If
                If CStr(Settings(StringTable.Text373())) <> StringTable.Text2() Then
                    chkNewWindowResizable.Checked = CType(Settings(StringTable.Text373()), Boolean)
                Else
                    chkNewWindowResizable.Checked = False
                End If
                If CStr(Settings(StringTable.Text374())) <> StringTable.Text2() Then
                    chkNewWindowDisplayToolbar.Checked = CType(Settings(StringTable.Text374()), Boolean)
                Else
                    chkNewWindowDisplayToolbar.Checked = False
                End If
                If CStr(Settings(StringTable.Text375())) <> StringTable.Text2() Then
                    chkNewWindowReuse.Checked = CType(Settings(StringTable.Text375()), Boolean)
                Else
                    ' Every new-window flag defaults to False when unset, so a fresh instance
                    ' opens with all window features off.
                    chkNewWindowReuse.Checked = False
                End If

                'Load the selected servers details from the DB
                Session(StringTable.Text56()) = 0
                ' The server list is portal-wide: every module instance in the portal chooses from
                ' the same servers.
                Dim objSSRS As New SSRSController()
                Dim objSSRSServer As SSRSInfo
                Dim arrServers As ArrayList = objSSRS.GetServers(PortalId)

                'check that there is a  report server set up before reading
                If arrServers.Count > 0 Then
                    'do report server dropdown list binding
                    cmbReportServer.DataTextField = StringTable.Text55()
                    ' Later code matches the dropdown's selected value against SSRSInfo.ServerId,
                    ' so the value field and ServerId must agree.
                    cmbReportServer.DataValueField = StringTable.Text58()
                    cmbReportServer.DataSource = arrServers
                    ' the arraylist of SSRSInfo objects
                    cmbReportServer.DataBind()
                    ' The stored server setting wins. With none stored, the first server in the
                    ' list becomes the selection and is written into Session.
                    If CStr(Settings(StringTable.Text57())) <> StringTable.Text2() Then
                        Session(StringTable.Text56()) = CStr(Settings(StringTable.Text57()))
                    Else
                        ' For example, with three servers and no stored choice, element 0 is used.
                        ' UpdateSettings will then save its id once the form is saved.
                        objSSRSServer = arrServers(0)
                        Session(StringTable.Text56()) = objSSRSServer.ServerId
                    End If
                    ' If the stored server id is no longer in the list, this setter throws and the
                    ' Catch ends the load before the server details are cached.
                    cmbReportServer.SelectedValue = CType(Session(StringTable.Text56()), String)

                    ' quicker if we only hit database once then bind to the session state object
                    For Each objSSRSServer In arrServers
                        ' Only the matching server's URL, user name, password, domain and version
                        ' are copied into Session. GetFolders and GetReports read nothing else to
                        ' reach the server.
                        If objSSRSServer.ServerId = Session(StringTable.Text56()) Then
                            Session(StringTable.Text55()) = objSSRSServer.ServerURL
                            Session(StringTable.Text60()) = objSSRSServer.UserName
                            Session(StringTable.Text59()) = objSSRSServer.Password
                            Session(StringTable.Text62()) = objSSRSServer.Domain
                            Session(StringTable.Text61()) = objSSRSServer.ServerVersion
                        End If
                    Next
                    ' The whole list is cached so ReportServerSelectChange can switch servers on a
                    ' postback without another database read.
                    Session(StringTable.Text64()) = arrServers
                End If 'arrServers.Count > 0 
                ' The toggles run after all checkboxes are loaded, so row visibility reflects the
                ' stored values rather than the markup.
                ToggleReportCombo()
                ToggleZoomPercent()
                ToggleExportWarning()
                ' The order matters. If auto export and new window are both stored True,
                ' ToggleExportWarning first unchecks chkNewWindow. ToggleNewWindowDisplay then
                ' takes its unchecked branch, so auto export wins.
                ToggleNewWindowDisplay()
            End If 'Not Page.IsPostBack
        Catch exc As Exception
            ' The error is reported inside the module rather than failing the whole page.
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one setting per control. Strings go as typed and Booleans as their ToString form,
    ''' which is what LoadSettings converts back.
    ''' </summary>
    Public Overrides Sub UpdateSettings()
        Try
            Dim objModuleTabs As New Entities.Modules.ModuleController

            ' The folder is saved from the dropdown as it stands, even when user selection is on.
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text212(), cmbFolder.SelectedValue)


            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text179(), chkAllowSelection.Checked.ToString())

            ' When users may pick the report themselves, the report setting is overwritten with
            ' StringTable.Text2. LoadSettings treats that value as unset, so no fixed report
            ' survives.
            If chkAllowSelection.Checked = True Then
                objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text215(), StringTable.Text2())
            Else
                objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text215(), cmbReport.SelectedValue)
            End If

            'Save the Viewer Options selections for this instance
            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text93(), chkShowBack.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text94(), chkShowExport.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text95(), chkShowFind.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text96(), chkShowPageNav.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text97(), chkShowPrint.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text98(), chkShowRefresh.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text201(), chkShowZoom.Checked.ToString())

            ' Height, width and the other free-text fields are stored unvalidated. Whatever was
            ' typed comes back verbatim on the next LoadSettings.
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text100(), txtHeight.Text.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text99(), txtWidth.Text.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text185(), txtFilter.Text.ToString())

            ''boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text188(), cmbFilterInclude.SelectedValue.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text347(), txtPageTitle.Text.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text92(), txtAsyncPostbackTimeout.Text.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text101(), cmbZoomMode.SelectedValue.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text102(), txtZoomPercent.Text.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text218(), chkAllowPassUserInfo.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text352(), chkDisableQuerystring.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text221(), chkShowTableNavigation.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text224(), chkDisplayReportName.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text227(), chkDisplayFolderName.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text103(), chkPromptAreaCollapsed.Checked.ToString())

            ' These two checkboxes are saved like the others, so the True defaults applied in
            ' LoadSettings become stored values on the first save.
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text104(), chkShowParameterPrompts.Checked.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text108(), chkSizeToReportContent.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text105(), chkShowDocumentMapButton.Checked.ToString())

            'boolean so will always have a value
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text106(), chkDocumentMapCollapsed.Checked.ToString())

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text107(), txtDocumentMapWidth.Text.ToString())

            ' Saved without a comment marker but, like every checkbox here, always has a value to
            ' write.
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text354(), chkForceModuleReportPermissions.Checked.ToString())

            'Boolean 
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text355(), chkAutoExport.Checked.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text356(), cmbExportFormat.SelectedValue.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text358(), txtExportFileName.Text.ToString())


            'Save the New Window Options selections for this instance

            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text361(), chkNewWindow.Checked.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text362(), txtNewWindowWidth.Text.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text364(), txtNewWindowHeight.Text.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text366(), txtNewWindowTop.Text.ToString())

            'String
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text367(), txtNewWindowLeft.Text.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text368(), chkNewWindowDisplayLocationBar.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text369(), chkNewWindowDisplayStatusBar.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text370(), chkNewWindowDisplayMenuBar.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text371(), chkNewWindowDisplayScrollbars.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text372(), chkNewWindowDisplayFullScreen.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text373(), chkNewWindowResizable.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text374(), chkNewWindowDisplayToolbar.Checked.ToString())

            'boolean
            objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text375(), chkNewWindowReuse.Checked.ToString())

            ' The server setting is only written when at least one server is listed; otherwise any
            ' previously stored server id is left as it was.
            If cmbReportServer.Items.Count > 0 Then objModuleTabs.UpdateModuleSetting(ModuleId, StringTable.Text57(), cmbReportServer.SelectedValue)
            ' Asks DotNetNuke to synchronize the module so copies cached for the viewer pick up
            ' the new settings.
            Entities.Modules.ModuleController.SynchronizeModule(ModuleId)
        Catch exc As Exception
            ' There is no rollback: settings written before a failing call stay saved, and the
            ' remaining ones keep their old values.
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
        End Try
    End Sub
#End Region

#Region " Event Methods "
    ''' <summary>
    ''' Only the first request loads anything. LoadSettings must come before Go because Go's server
    ''' calls read the Session slots LoadSettings fills. Postbacks are driven purely by the event
    ''' handlers below.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Page.IsPostBack Then
            LoadSettings()
            BindData()
            Go()
        End If
    End Sub

    ''' <summary>
    ''' Also called after a server switch. It re-lists folders, and reports too when a fixed report
    ''' is required, for whatever server is in Session.
    ''' </summary>
    Public Sub Go()
        If cmbReportServer.Items.Count > 0 Then
            GetFolders()
            ' Tooltips come from the control's local resource file, so their text is localized
            ' rather than taken from StringTable.
            chkShowTableNavigation.ToolTip = DotNetNuke.Services.Localization.Localization.GetString(StringTable.Text376(), LocalResourceFile)
            chkAllowPassUserInfo.ToolTip = DotNetNuke.Services.Localization.Localization.GetString(StringTable.Text377(), LocalResourceFile)
            chkDisplayReportName.ToolTip = DotNetNuke.Services.Localization.Localization.GetString(StringTable.Text378(), LocalResourceFile)
            ' Reports are listed only when at least one folder was found and users may not choose
            ' reports themselves.
            If cmbFolder.Items.Count > 0 And chkAllowSelection.Checked = False Then GetReports()
        Else
            lblMessage.Visible = True
            ' With no servers bound, no folder or report lookups happen and a red message is shown
            ' instead.
            lblMessage.Text = StringTable.Text68()
            lblMessage.ForeColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' The server is only contacted when the URL, user name and password slots all differ from
    ''' StringTable.Text2. The domain may be unset.
    ''' </summary>
    Protected Sub GetFolders()
        'try and populate the folders dropdownlist
        If Session(StringTable.Text55()) <> StringTable.Text2() And Session(StringTable.Text60()) <> StringTable.Text2() And Session(StringTable.Text59()) <> StringTable.Text2() Then   'valid server url
            Try
                lblMessage.Visible = False

                Dim objRSU As New ReportServerURI
                Dim rs As New ReportingService2005.ReportingServiceSoapClient
                ' ReportServerURI turns the stored server URL plus StringTable.Text69 into the
                ' endpoint the SOAP client calls.
                rs.Url = objRSU.GetReportService(New Uri(CType(Session(StringTable.Text55()), String)), StringTable.Text69()).ToString  'gets the correct reportserver

                'set credentials for the selected report server
                If Session(StringTable.Text62()) = StringTable.Text2() Then

                    rs.Credentials = New NetworkCredential((CType(Session(StringTable.Text60()), String)), CType(Session(StringTable.Text59()), String))

                Else

                    rs.Credentials = New NetworkCredential((CType(Session(StringTable.Text60()), String)), CType(Session(StringTable.Text59()), String), CType(Session(StringTable.Text62()), String))

                End If

                ' Set up the catalog items and put the root one in the combo
                Dim arrCatalogItems As New ArrayList
                ' The second argument True makes the listing recursive, so folders at every depth
                ' below StringTable.Text31 come back in one call.
                Dim objCatalogItems As ReportingService2005.CatalogItem() = rs.ListChildren(StringTable.Text31(), True)

                ' Create a new CatalogItem so that we can explicitly add the root folder as an option.
                Dim objItem As New ReportingService2005.CatalogItem()
                ' A synthetic folder item for the starting path is added first, so that path
                ' itself is selectable even though ListChildren returns only its descendants.
                objItem.Path = StringTable.Text31()
                objItem.Name = StringTable.Text31()
                objItem.Type = ReportingService2005.ItemTypeEnum.Folder
                arrCatalogItems.Add(objItem)

                ' Now add everything in the root
                For Each objItem In objCatalogItems
                    'ensure that only selects folders that are not hidden from the recordcatalogitem sets
                    If objItem.Hidden = False And objItem.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        arrCatalogItems.Add(CType(objItem, ReportingService2005.CatalogItem))
                    End If
                Next
                cmbFolder.DataSource = arrCatalogItems
                cmbFolder.DataValueField = StringTable.Text70()
                ' Text and value use the same field StringTable.Text70, so the folder shown is
                ' exactly the path stored in the setting.
                cmbFolder.DataTextField = StringTable.Text70()
                cmbFolder.DataBind()
                ' Reselection has to follow DataBind, because SelectedValue can only pick an item
                ' that already exists.
                LoadLastSelectedSetting()
                lblMessage.Visible = True
                lblMessage.Text = StringTable.Text71()
                lblMessage.ForeColor = System.Drawing.Color.Green
            Catch exc As Exception
                ' Any failure lands here, whether a bad URL, rejected credentials or a SOAP fault.
                ' The message shows the server URL and the exception text, and cmbFolder keeps
                ' whatever it held before.
                lblMessage.Visible = True
                lblMessage.ForeColor = Color.Red
                lblMessage.Text = StringTable.Text72() & Session(StringTable.Text55()) & StringTable.Text73() & exc.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lists the reports directly inside the selected folder. A server error is shown in the
    ''' module.
    ''' </summary>
    Sub GetReports()
        ' Reads as (SelectedValue Is Nothing) = False, i.e. a folder value exists, and only
        ' applies when a fixed report is required.
        If chkAllowSelection.Checked = False And cmbFolder.SelectedValue Is Nothing = False Then
            If cmbFolder.SelectedValue <> StringTable.Text2() Then
                Dim rs As New ReportingService2005.ReportingServiceSoapClient
                Dim objRSU As New ReportServerURI
                rs.Url = objRSU.GetReportService(New Uri(CType(Session(StringTable.Text55()), String)), StringTable.Text69()).ToString  'gets the correct reportserver

                'set credentials for the selected report server
                If Session(StringTable.Text62()) = StringTable.Text2() Then

                    rs.Credentials = New Net.NetworkCredential((CType(Session(StringTable.Text60()), String)), CType(Session(StringTable.Text59()), String))

                Else

                    rs.Credentials = New Net.NetworkCredential((CType(Session(StringTable.Text60()), String)), CType(Session(StringTable.Text59()), String), CType(Session(StringTable.Text62()), String))

                End If
                Dim arrCatalogReportItems As New ArrayList
                Dim objCatalogReportItem As ReportingService2005.CatalogItem
                Dim objCatalogReportItems As ReportingService2005.CatalogItem()

                'build an array of reports
                Try
                    objCatalogReportItems = rs.ListChildren(CType(cmbFolder.SelectedValue.ToString, String), False)
                Catch exc As Exception
                    DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
                    Return
                End Try
                For Each objCatalogReportItem In objCatalogReportItems

                    'ensure that only selects reports that are not hidden and which have a parent folder
                    If objCatalogReportItem.Hidden = False And (objCatalogReportItem.Type = ReportingService2005.ItemTypeEnum.Report Or objCatalogReportItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport) Then
                        arrCatalogReportItems.Add(objCatalogReportItem)
                    End If
                Next
                cmbReport.DataSource = arrCatalogReportItems
                cmbReport.DataValueField = StringTable.Text70()
                ' Unlike the folder list, the value field StringTable.Text70 and the text field
                ' StringTable.Text379 differ, so the stored setting is the value, not the
                ' displayed text.
                cmbReport.DataTextField = StringTable.Text379()
                cmbReport.DataBind()
                LoadLastSelectedReportSetting()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing folders re-lists its reports and tries to reselect the report held in Session.
    ''' </summary>
    Protected Sub cmbFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFolder.SelectedIndexChanged
        GetReports()
    End Sub

    Protected Sub chkAllowSelection_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowSelection.CheckedChanged
        ToggleReportCombo()
    End Sub

    ''' <summary>
    ''' Two modes. With user selection on, the report picker is hidden and the filter controls
    ''' appear. With it off, the picker returns and is refilled from the current folder.
    ''' </summary>
    Protected Sub ToggleReportCombo()
        If chkAllowSelection.Checked = True Then   'allowing a user to select the report
            lblReport.Visible = False
            cmbReport.Visible = False
            chkShowTableNavigation.Visible = True
            lblFilter.Visible = True
            lblFilterInclude.Visible = True
            cmdValidate.Visible = True
            txtFilter.Visible = True
            cmbFilterInclude.Visible = True
        Else      'not allowing a user to select the report
            lblReport.Visible = True
            cmbReport.Visible = True
            chkShowTableNavigation.Visible = False
            lblFilter.Visible = False
            lblFilterInclude.Visible = False
            txtFilter.Visible = False
            cmbFilterInclude.Visible = False
            cmdValidate.Visible = False
            GetReports()
        End If
        ' The export warning depends on chkAllowSelection, so it is recomputed whenever this mode
        ' flips.
        ToggleExportWarning()
    End Sub

    Protected Sub ToggleZoomPercent()
        ' The percent box is only relevant for the zoom mode equal to StringTable.Text380; for
        ' every other mode it is hidden, though its value is still saved.
        If cmbZoomMode.SelectedValue = StringTable.Text380() Then     'ZoomMode is percent, make sure we show the percent box
            lblZoomPercent.Visible = True
            txtZoomPercent.Visible = True
        Else

            lblZoomPercent.Visible = False
            txtZoomPercent.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Auto export and the new window option exclude each other. Turning auto export on clears
    ''' chkNewWindow and hides its settings row.
    ''' </summary>
    Protected Sub ToggleExportWarning()
        If chkAutoExport.Checked = True Then  'show a warning that we will be goin  forward or back for the export (i.e. if linked report was called by an iFrame this will fail)
            chkNewWindow.Checked = False
            rowOpenNewWindowSettings.Visible = False
            cmbExportFormat.Visible = True
            ' The warning only applies to a fixed report. When users pick reports themselves, the
            ' row stays hidden.
            If chkAllowSelection.Checked = False Then
                Dim navigationManager As DotNetNuke.Abstractions.INavigationManager
                ' The navigation manager comes from the module's dependency provider. The warning
                ' text embeds the current tab's URL between StringTable.Text381 and
                ' StringTable.Text382.
                navigationManager = Me.DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
                lblExportWarning.Text = StringTable.Text381() & navigationManager.NavigateURL(TabId).ToString & StringTable.Text382()
                lblExportWarning.Visible = True
                rowExportWarning.Visible = True
            Else
                lblExportWarning.Visible = False
                rowExportWarning.Visible = False
            End If
        Else
            ' With auto export off, the format picker and warning are hidden, but the new window
            ' row is left as ToggleNewWindowDisplay set it.
            cmbExportFormat.Visible = False
            lblExportWarning.Visible = False
            rowExportWarning.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The mirror of ToggleExportWarning: a new window clears and hides auto export. Turning it off
    ''' restores the auto export checkbox and lets ToggleExportWarning redraw the export rows.
    ''' </summary>
    Protected Sub ToggleNewWindowDisplay()
        If chkNewWindow.Checked = True Then  'hide the auto export settings, show the New Window settings
            chkAutoExport.Checked = False
            chkAutoExport.Visible = False
            cmbExportFormat.Visible = False
            lblExportWarning.Visible = False
            rowExportWarning.Visible = False
            rowOpenNewWindowSettings.Visible = True
        Else
            rowOpenNewWindowSettings.Visible = False
            chkAutoExport.Visible = True
            ToggleExportWarning()
        End If
    End Sub

    Protected Sub cmbZoomMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZoomMode.SelectedIndexChanged
        ToggleZoomPercent()
    End Sub

    ''' <summary>
    ''' If the stored report is not among the bound items, the setter throws. The error is
    ''' swallowed, so the list keeps its default selection, which is then recorded in
    ''' strSessionReport.
    ''' </summary>
    Private Sub LoadLastSelectedReportSetting()
        Try
            If Session(StringTable.Text79()) <> StringTable.Text2() Then
                cmbReport.SelectedValue = CType(Session(StringTable.Text79()), String)
            End If
        Catch exc As Exception
            'do nothing 
        End Try
        strSessionReport = cmbReport.SelectedValue
    End Sub

    ''' <summary>
    ''' Same rule for folders. A folder that has vanished from the server silently falls back to the
    ''' dropdown's default item.
    ''' </summary>
    Private Sub LoadLastSelectedSetting()
        Try
            If Session(StringTable.Text32()) <> StringTable.Text2() Then
                cmbFolder.SelectedValue = CType(Session(StringTable.Text32()), String)
            End If
        Catch exc As Exception
            'do nothing 
        End Try
        strSessionFolder = cmbFolder.SelectedValue
    End Sub

    Protected Sub cmbReportServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReportServer.SelectedIndexChanged
        ' The old message is hidden first; GetFolders shows a fresh success or error message if it
        ' contacts the server.
        lblMessage.Visible = False
        ReportServerSelectChange(cmbReportServer.SelectedValue)
    End Sub

    ''' <summary>
    ''' Relies on the server list LoadSettings cached in Session, read again if the session lost
    ''' it. The matching server's details replace those in Session before Go re-lists folders and
    ''' reports.
    ''' </summary>
    Private Sub ReportServerSelectChange(ByVal ReportServerId As String)
        'set the report server properties via the selected reportserver id
        Dim arrServers As ArrayList
        arrServers = CType(Session(StringTable.Text64()), ArrayList)
        If arrServers Is Nothing Then arrServers = New SSRSController().GetServers(PortalId)
        For Each objSSRSServer As SSRSInfo In arrServers
            ' If no cached server has this id, Session keeps the previous server's details and Go
            ' queries that server again.
            If objSSRSServer.ServerId = ReportServerId Then
                Session(StringTable.Text55()) = objSSRSServer.ServerURL
                Session(StringTable.Text60()) = objSSRSServer.UserName
                Session(StringTable.Text59()) = objSSRSServer.Password
                Session(StringTable.Text62()) = objSSRSServer.Domain
                Session(StringTable.Text61()) = objSSRSServer.ServerVersion
            End If
        Next
        Go()
    End Sub

    ''' <summary>
    ''' Every grid operation ends by calling this, so the grid always shows the parameters as they
    ''' now stand in the database for this ModuleId.
    ''' </summary>
    Public Sub BindData()

        Dim objSSRSParameters As New SSRSController
        Dim arrParms As ArrayList = objSSRSParameters.GetParametersList(ModuleId)

        dgParms.DataSource = arrParms

        dgParms.DataBind()


    End Sub

    Protected Sub dgParms_CancelCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles dgParms.CancelCommand
        ' Leaving edit mode needs a rebind; the grid only switches templates when it is bound
        ' again.
        dgParms.EditItemIndex = -1
        BindData()
    End Sub

    Protected Sub dgParms_DeleteCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles dgParms.DeleteCommand
        ' The row's data key is the parameter id; its row index alone would not identify a
        ' database record.
        Dim ParmId As Integer = Convert.ToInt32(dgParms.DataKeys(e.Item.ItemIndex))
        Dim objSSRSParameters As New SSRSController
        objSSRSParameters.DeleteParameters(ParmId)
        BindData()
    End Sub

    Protected Sub dgParms_EditCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles dgParms.EditCommand
        dgParms.EditItemIndex = e.Item.ItemIndex
        BindData()
    End Sub

    ''' <summary>
    ''' ItemCommand also fires for Edit, Delete, Update and Cancel. Only the command named
    ''' StringTable.Text383 inserts, so those built-in commands are not duplicated here.
    ''' </summary>
    Protected Sub dgParms_ItemCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles dgParms.ItemCommand

        If e.CommandName = StringTable.Text383() Then


            ' The new name and value come from textboxes with ids StringTable.Text384 and
            ' StringTable.Text385, distinct from the edit-row ids used by the update handler.
            Dim parmName As String = Convert.ToString(CType(e.Item.FindControl(StringTable.Text384()), TextBox).Text)

            Dim parmValue As String = Convert.ToString(CType(e.Item.FindControl(StringTable.Text385()), TextBox).Text)

            Dim objSSRSParameters As New SSRSController
            Dim objSSRSParms As New SSRSParameter
            objSSRSParms.ModuleId = ModuleId
            objSSRSParms.PortalId = PortalId
            objSSRSParms.ParmName = parmName
            objSSRSParms.ParmValue = parmValue
            ' Each new parameter is tied to this module and portal. GetParametersList in BindData
            ' then filters by the same ModuleId.
            objSSRSParameters.InsertParameters(objSSRSParms)
            BindData()

        End If

    End Sub


    Protected Sub dgParms_UpdateCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles dgParms.UpdateCommand

        Dim ParmId As Integer = Convert.ToInt32(dgParms.DataKeys(e.Item.ItemIndex))

        Dim ParmName As String = Convert.ToString(CType(e.Item.FindControl(StringTable.Text386()), TextBox).Text)

        Dim ParmValue As String = Convert.ToString(CType(e.Item.FindControl(StringTable.Text387()), TextBox).Text)

        Dim objSSRSParameters As New SSRSController
        Dim objSSRSParms As New SSRSParameter
        objSSRSParms.ParmId = ParmId
        objSSRSParms.ModuleId = ModuleId
        objSSRSParms.PortalId = PortalId
        objSSRSParms.ParmName = ParmName
        objSSRSParms.ParmValue = ParmValue
        objSSRSParameters.UpdateParameters(objSSRSParms)
        ' Edit mode is cleared before rebinding, so the saved row redraws in its read-only
        ' template.
        dgParms.EditItemIndex = -1
        BindData()
    End Sub

    ''' <summary>
    ''' The message depends only on whether the filter text parses as a pattern. Regex.Match throws
    ''' ArgumentException for an invalid pattern, which sends control to the red branch. When the
    ''' filter equals StringTable.Text2, the label keeps its previous text.
    ''' </summary>
    Protected Sub cmdValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdValidate.Click
        Dim success As Boolean
        Try
            If txtFilter.Text <> StringTable.Text2() Then
                Dim m As Match = Regex.Match(StringTable.Text388(), txtFilter.Text)
                success = m.Success
                lblFilterResult.Text = StringTable.Text389()
                lblFilterResult.ForeColor = Color.Green
            End If
        Catch ex As Exception
            lblFilterResult.ForeColor = Color.Red
            lblFilterResult.Text = StringTable.Text390()
        End Try
    End Sub

    Protected Sub chkAutoExport_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoExport.CheckedChanged
        ToggleExportWarning()
    End Sub

    Protected Sub chkNewWindow_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewWindow.CheckedChanged
        ToggleNewWindowDisplay()
    End Sub

    ''' <summary>
    ''' Leaves without saving anything typed on the form. Grid parameter changes were already saved
    ''' when they were made.
    ''' </summary>
    Protected Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Dim navigationManager As DotNetNuke.Abstractions.INavigationManager
        navigationManager = Me.DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
        Response.Redirect(navigationManager.NavigateURL(TabId))
    End Sub

    ''' <summary>
    ''' Saving comes before the redirect. Because UpdateSettings handles its own exceptions, the
    ''' redirect happens even when a save step failed.
    ''' </summary>
    Protected Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUpdate.Click
        UpdateSettings()
        Dim navigationManager As DotNetNuke.Abstractions.INavigationManager
        navigationManager = Me.DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()
        Response.Redirect(navigationManager.NavigateURL(TabId))
    End Sub

#End Region

End Class
