' Edits the settings of a report viewer module. It loads stored module settings into the form's
' controls, lists report servers, folders and reports from a Reporting Services SOAP endpoint, and
' keeps a grid of per-module parameters. On save it writes the controls back as module settings.
' On the first request Page_Load runs LoadSettings, BindData and Go in that order. LoadSettings
' puts the chosen server's URL and credentials, the saved folder and report, and the server list
' into the session, and GetFolders, GetReports, SetFolder, SetReport and ChangeReportServer read
' them from there. Later postbacks rely on control state and the change handlers, which re-run the
' Toggle methods to keep dependent controls shown or hidden in step.
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Common
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Common.Utilities
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions
Imports Microsoft.Extensions.DependencyInjection

Partial Class ModuleSettings
    Inherits SSRSSettingsBase


#Region " Private Members "

    ''' <summary>
    ''' Path of the folder last taken from saved settings in LoadSettings or from the folder list's
    ''' selection in SetFolder.
    ''' </summary>
    Dim _folder As String
    ''' <summary>
    ''' Path of the report last taken from saved settings in LoadSettings or from the report list's
    ''' selection in SetReport.
    ''' </summary>
    Dim _report As String
    Dim _chkSelection As Boolean

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fills the controls from the module's stored settings on the first request only, so postbacks
    ''' keep what the user has changed. Each key is read as a string first. A missing key comes back
    ''' as Nothing, which VB compares as equal to "", so a missing key and an empty key both keep
    ''' the control's markup default or take the fallback in the Else branch.
    ''' </summary>
    Overrides Sub LoadSettings()


        ' Any failed conversion, such as a stored value that is not True or False, jumps straight
        ' to the handler. Controls after that key then keep their markup defaults, and the server
        ' list is not loaded.
        Try
            If Page.IsPostBack = False Then

                If CType(Settings("allowselection"), String) <> "" Then
                    ' Stored booleans are the text True or False written by UpdateSettings through
                    ' Boolean.ToString, which CType turns back into a Boolean.
                    chkAllowSelection.Checked = CType(Settings("allowselection"), Boolean)
                End If

                If CType(Settings("showback"), String) <> "" Then
                    chkShowBack.Checked = CType(Settings("showback"), Boolean)
                End If

                If CType(Settings("filter"), String) <> "" Then
                    txtFilter.Text = CType(Settings("filter"), String)
                End If

                If CType(Settings("filterinclude"), String) <> "" Then
                    ' The stored text is converted to a Boolean and assigned back as the string
                    ' True or False, so it selects the list item whose value is spelled that way.
                    cmbFilterInclude.SelectedValue = CType(Settings("filterinclude"), Boolean)
                End If

                If CType(Settings("pagetitle"), String) <> "" Then
                    txtPageTitle.Text = CType(Settings("pagetitle"), String)
                End If

                If CType(Settings("showexport"), String) <> "" Then
                    chkShowExport.Checked = CType(Settings("showexport"), Boolean)
                End If

                If CType(Settings("showfind"), String) <> "" Then
                    chkShowFind.Checked = CType(Settings("showfind"), Boolean)
                End If

                If CType(Settings("showpagenav"), String) <> "" Then
                    chkShowPageNav.Checked = CType(Settings("showpagenav"), Boolean)
                End If


                If CType(Settings("showprint"), String) <> "" Then
                    chkShowPrint.Checked = CType(Settings("showprint"), Boolean)
                End If

                If CType(Settings("showrefresh"), String) <> "" Then
                    chkShowRefresh.Checked = CType(Settings("showrefresh"), Boolean)
                End If

                If CType(Settings("showzoom"), String) <> "" Then
                    chkShowZoom.Checked = CType(Settings("showzoom"), Boolean)
                End If

                If CType(Settings("width"), String) <> "" Then
                    txtWidth.Text = CType(Settings("width"), String)
                Else
                    ' With no saved width the report fills its container. Height below falls back
                    ' to 400.
                    txtWidth.Text = "100%"
                End If


                If CType(Settings("height"), String) <> "" Then
                    txtHeight.Text = CType(Settings("height"), String)
                Else
                    txtHeight.Text = "400"
                End If


                If CType(Settings("zoommode"), String) <> "" Then
                    cmbZoomMode.SelectedValue = CType(Settings("zoommode"), String)
                Else
                    ' PageWidth is the default zoom mode. The percent box is only shown for the
                    ' Percent mode, as ToggleZoomPercent decides.
                    cmbZoomMode.SelectedValue = "PageWidth"
                End If

                If CType(Settings("zoompercent"), String) <> "" Then
                    txtZoomPercent.Text = CType(Settings("zoompercent"), String)
                Else
                    txtZoomPercent.Text = "100"
                End If

                ' Folder and report go into the session so SetFolder and SetReport can select
                ' them once the lists are loaded from the server. When nothing is saved, a value
                ' left in the session by another module is cleared.
                If CType(Settings("folder"), String) <> "" Then
                    _folder = CType(Settings("folder"), String)
                    Session("Folder") = _folder
                Else
                    Session("Folder") = ""
                End If

                If CType(Settings("report"), String) <> "" Then
                    _report = CType(Settings("report"), String)
                    Session("Report") = _report
                Else
                    Session("Report") = ""
                End If

                If CType(Settings("allowpassuserinfo"), String) <> "" Then
                    chkAllowPassUserInfo.Checked = CType(Settings("allowpassuserinfo"), Boolean)
                End If

                If CType(Settings("disablequerystring"), String) <> "" Then
                    chkDisableQuerystring.Checked = CType(Settings("disablequerystring"), Boolean)
                End If

                If CType(Settings("showtablenavigation"), String) <> "" Then
                    chkShowTableNavigation.Checked = CType(Settings("showtablenavigation"), Boolean)
                Else
                    ' Table navigation, report name, folder name, parameter prompts and the
                    ' document map button default to on when never saved. Several other check
                    ' boxes fall back to off.
                    chkShowTableNavigation.Checked = True
                End If

                If CType(Settings("displayreportname"), String) <> "" Then
                    chkDisplayReportName.Checked = CType(Settings("displayreportname"), Boolean)
                Else
                    chkDisplayReportName.Checked = True
                End If

                If CType(Settings("displayfoldername"), String) <> "" Then
                    chkDisplayFolderName.Checked = CType(Settings("displayfoldername"), Boolean)
                Else
                    chkDisplayFolderName.Checked = True
                End If

                If CType(Settings("promptareacollapsed"), String) <> "" Then
                    chkPromptAreaCollapsed.Checked = CType(Settings("promptareacollapsed"), Boolean)
                End If

                If CType(Settings("showparameterprompts"), String) <> "" Then
                    chkShowParameterPrompts.Checked = CType(Settings("showparameterprompts"), Boolean)
                Else
                    chkShowParameterPrompts.Checked = True
                End If

                If CType(Settings("sizetoreportcontent"), String) <> "" Then
                    chkSizeToReportContent.Checked = CType(Settings("sizetoreportcontent"), Boolean)
                Else
                    chkSizeToReportContent.Checked = False
                End If


                If CType(Settings("showdocumentmapbutton"), String) <> "" Then
                    chkShowDocumentMapButton.Checked = CType(Settings("showdocumentmapbutton"), Boolean)
                Else
                    chkShowDocumentMapButton.Checked = True
                End If


                If CType(Settings("documentmapcollapsed"), String) <> "" Then
                    chkDocumentMapCollapsed.Checked = CType(Settings("documentmapcollapsed"), Boolean)
                End If

                If CType(Settings("documentmapwidth"), String) <> "" Then
                    txtDocumentMapWidth.Text = CType(Settings("documentmapwidth"), String)
                Else
                    txtDocumentMapWidth.Text = "25%"
                End If

                If CType(Settings("forcemodulereportpermissions"), String) <> "" Then
                    chkForceModuleReportPermissions.Checked = CType(Settings("forcemodulereportpermissions"), Boolean)
                Else
                    chkForceModuleReportPermissions.Checked = False
                End If

                If CType(Settings("autoexport"), String) <> "" Then
                    chkAutoExport.Checked = CType(Settings("autoexport"), Boolean)
                Else
                    chkAutoExport.Checked = False
                End If

                If CType(Settings("exportformat"), String) <> "" Then
                    cmbExportFormat.SelectedValue = CType(Settings("exportformat"), String)
                Else
                    cmbExportFormat.SelectedValue = "PDF"
                End If

                If CType(Settings("exportfilename"), String) <> "" Then
                    txtExportFileName.Text = CType(Settings("exportfilename"), String)
                Else
                    ' [ReportName] is placed as literal text in the file name box when nothing is
                    ' saved.
                    txtExportFileName.Text = "[ReportName]"
                End If


                If CType(Settings("asyncpostbacktimeout"), String) <> "" Then
                    txtAsyncPostbackTimeout.Text = CType(Settings("asyncpostbacktimeout"), String)
                Else
                    ' The asynchronous postback timeout falls back to 90 when not saved. The box
                    ' holds text, and UpdateSettings stores that text unchanged.
                    txtAsyncPostbackTimeout.Text = "90"
                End If

                If CType(Settings("newwindow"), String) <> "" Then
                    chkNewWindow.Checked = CType(Settings("newwindow"), Boolean)
                Else
                    chkNewWindow.Checked = False
                End If

                If CType(Settings("newwindowwidth"), String) <> "" Then
                    txtNewWindowWidth.Text = CType(Settings("newwindowwidth"), String)
                Else
                    ' The new-window defaults are 800 wide by 600 high, with top and left both at
                    ' 100.
                    txtNewWindowWidth.Text = "800"
                End If

                If CType(Settings("newwindowheight"), String) <> "" Then
                    txtNewWindowHeight.Text = CType(Settings("newwindowheight"), String)
                Else
                    txtNewWindowHeight.Text = "600"
                End If

                If CType(Settings("newwindowtop"), String) <> "" Then
                    txtNewWindowTop.Text = CType(Settings("newwindowtop"), String)
                Else
                    txtNewWindowTop.Text = "100"
                End If

                If CType(Settings("newwindowleft"), String) <> "" Then
                    txtNewWindowLeft.Text = CType(Settings("newwindowleft"), String)
                Else
                    txtNewWindowLeft.Text = "100"
                End If

                If CType(Settings("newwindowdisplaylocationbar"), String) <> "" Then
                    chkNewWindowDisplayLocationBar.Checked = CType(Settings("newwindowdisplaylocationbar"), Boolean)
                Else
                    chkNewWindowDisplayLocationBar.Checked = False
                End If

                If CType(Settings("newwindowdisplaystatusbar"), String) <> "" Then
                    chkNewWindowDisplayStatusBar.Checked = CType(Settings("newwindowdisplaystatusbar"), Boolean)
                Else
                    chkNewWindowDisplayStatusBar.Checked = False
                End If

                If CType(Settings("newwindowdisplaymenubar"), String) <> "" Then
                    chkNewWindowDisplayMenuBar.Checked = CType(Settings("newwindowdisplaymenubar"), Boolean)
                Else
                    chkNewWindowDisplayMenuBar.Checked = False
                End If

                If CType(Settings("newwindowdisplayscrollbars"), String) <> "" Then
                    chkNewWindowDisplayScrollbars.Checked = CType(Settings("newwindowdisplayscrollbars"), Boolean)
                Else
                    chkNewWindowDisplayScrollbars.Checked = False
                End If

                If CType(Settings("newwindowdisplayfullscreen"), String) <> "" Then
                    chkNewWindowDisplayFullScreen.Checked = CType(Settings("newwindowdisplayfullscreen"), Boolean)
                Else
                    chkNewWindowDisplayFullScreen.Checked = False
                End If

                If CType(Settings("newwindowresizable"), String) <> "" Then
                    chkNewWindowResizable.Checked = CType(Settings("newwindowresizable"), Boolean)
                Else
                    chkNewWindowResizable.Checked = False
                End If

                If CType(Settings("newwindowdisplaytoolbar"), String) <> "" Then
                    chkNewWindowDisplayToolbar.Checked = CType(Settings("newwindowdisplaytoolbar"), Boolean)
                Else
                    chkNewWindowDisplayToolbar.Checked = False
                End If


                If CType(Settings("newwindowreuse"), String) <> "" Then
                    chkNewWindowReuse.Checked = CType(Settings("newwindowreuse"), Boolean)
                Else
                    chkNewWindowReuse.Checked = False
                End If




                ' set the serverid session value to 0
                Session("ServerId") = 0


                ' Get all servers
                Dim ctl As New SSRSController
                Dim objServers As ArrayList
                ' Servers are read per portal. An empty list leaves ServerId at 0 and the server
                ' combo unbound, so Go later shows the no-servers message.
                objServers = ctl.GetServers(PortalId)

                ' Are there any servers
                If objServers.Count > 0 Then

                    Dim objServer As SSRSInfo

                    ' bind all the servers to the combo box
                    cmbReportServer.DataTextField = "ServerURL"
                    ' Each item's value is the server id, which UpdateSettings saves as the
                    ' serverid setting.
                    cmbReportServer.DataValueField = "ServerID"
                    cmbReportServer.DataSource = objServers
                    cmbReportServer.DataBind()

                    ' Do we have a saved server setting
                    If CType(Settings("serverid"), String) <> "" Then
                        ' The saved id is kept as a string. The loop below compares it with each
                        ' server's id.
                        Session("ServerId") = CType(Settings("serverid"), String)

                    Else

                        ' get the first item
                        objServer = CType(objServers(0), SSRSInfo)

                        ' set the serverid session value
                        Session("ServerId") = objServer.ServerId
                    End If


                    ' Set the combo to the current server id
                    cmbReportServer.SelectedValue = (Session("ServerId"))


                    ' Loop through the array until we match the ids and get teh appropriate username passwords etc
                    For Each objServer In objServers
                        ' The session value is either the saved text id or the first server's id,
                        ' and the comparison goes through VB conversion between the two types.
                        ' Only the matching server's URL, credentials, domain and version reach
                        ' the session, where GetFolders and GetReports read them.
                        If objServer.ServerId = Session("ServerId") Then

                            ' set the session varibales 
                            Session("ServerURL") = objServer.ServerURL
                            ' Credentials stay in session state because each later service call
                            ' builds a new client from them.
                            Session("Username") = objServer.UserName
                            Session("Password") = objServer.Password
                            Session("Domain") = objServer.Domain
                            Session("ServerVersion") = objServer.ServerVersion

                        End If

                    Next

                    ' Put the objservers into a session variable
                    Session("Servers") = objServers
                End If


                ' Order matters here. ToggleReportCombo may call GetReports, which does nothing
                ' until the folder list has a selected value. ToggleExportWarning runs before
                ' ToggleNewWindowDisplay, so if both auto export and new window were saved as on,
                ' auto export unchecks new window. ToggleNewWindowDisplay then sees new window off
                ' and shows the auto export controls.
                ToggleReportCombo()
                ToggleZoomPercent()
                ToggleExportWarning()
                ToggleNewWindowDisplay()

            End If

        Catch exc As Exception
            ' Errors are reported inside the module through the platform's exception handler
            ' instead of failing the page.
            Exceptions.ProcessModuleLoadException(Me, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Writes the form's controls back as module settings, booleans as True or False text, so
    ''' LoadSettings can read them on the next visit. Values are written one at a time. An exception
    ''' part way through leaves the keys already written updated and the rest unchanged.
    ''' </summary>
    Overrides Sub UpdateSettings()

        Try
            Dim objModules As New ModuleController

            objModules.UpdateModuleSetting(ModuleId, "folder", cmbFolder.SelectedValue)
            objModules.UpdateModuleSetting(ModuleId, "allowselection", chkAllowSelection.Checked.ToString())
            ' When visitors choose the report themselves, the fixed report is cleared.
            ' LoadSettings will then find an empty report key and put "" in the session.
            If chkAllowSelection.Checked = True Then
                objModules.UpdateModuleSetting(ModuleId, "report", "")
            Else
                objModules.UpdateModuleSetting(ModuleId, "report", cmbReport.SelectedValue)
            End If

            objModules.UpdateModuleSetting(ModuleId, "showback", chkShowBack.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showexport", chkShowExport.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showfind", chkShowFind.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showpagenav", chkShowPageNav.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showprint", chkShowPrint.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showrefresh", chkShowRefresh.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showzoom", chkShowZoom.Checked.ToString())
            ' Sizes are saved as typed text, for example 100% or 400, with no unit handling here.
            objModules.UpdateModuleSetting(ModuleId, "height", txtHeight.Text)
            objModules.UpdateModuleSetting(ModuleId, "width", txtWidth.Text)
            objModules.UpdateModuleSetting(ModuleId, "filter", txtFilter.Text)
            objModules.UpdateModuleSetting(ModuleId, "filterinclude", cmbFilterInclude.SelectedValue)
            objModules.UpdateModuleSetting(ModuleId, "pagetitle", txtPageTitle.Text)

            objModules.UpdateModuleSetting(ModuleId, "asyncpostbacktimeout", txtAsyncPostbackTimeout.Text)

            objModules.UpdateModuleSetting(ModuleId, "zoommode", cmbZoomMode.SelectedValue)
            objModules.UpdateModuleSetting(ModuleId, "zoompercent", txtZoomPercent.Text)

            objModules.UpdateModuleSetting(ModuleId, "allowpassuserinfo", chkAllowPassUserInfo.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "disablequerystring", chkDisableQuerystring.Checked.ToString())

            objModules.UpdateModuleSetting(ModuleId, "showtablenavigation", chkShowTableNavigation.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "displayreportname", chkDisplayReportName.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "displayfoldername", chkDisplayFolderName.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "promptareacollapsed", chkPromptAreaCollapsed.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "showparameterprompts", chkShowParameterPrompts.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "sizetoreportcontent", chkSizeToReportContent.Checked.ToString())

            objModules.UpdateModuleSetting(ModuleId, "showdocumentmapbutton", chkShowDocumentMapButton.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "documentmapcollapsed", chkDocumentMapCollapsed.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "documentmapwidth", txtDocumentMapWidth.Text)

            objModules.UpdateModuleSetting(ModuleId, "forcemodulereportpermissions", chkForceModuleReportPermissions.Checked.ToString())

            objModules.UpdateModuleSetting(ModuleId, "autoexport", chkAutoExport.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "exportformat", cmbExportFormat.SelectedValue)
            objModules.UpdateModuleSetting(ModuleId, "exportfilename", txtExportFileName.Text)

            objModules.UpdateModuleSetting(ModuleId, "newwindow", chkNewWindow.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowwidth", txtNewWindowWidth.Text)
            objModules.UpdateModuleSetting(ModuleId, "newwindowheight", txtNewWindowHeight.Text)
            objModules.UpdateModuleSetting(ModuleId, "newwindowtop", txtNewWindowTop.Text)
            objModules.UpdateModuleSetting(ModuleId, "newwindowleft", txtNewWindowLeft.Text)
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplaylocationbar", chkNewWindowDisplayLocationBar.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplaystatusbar", chkNewWindowDisplayStatusBar.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplaymenubar", chkNewWindowDisplayMenuBar.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplayscrollbars", chkNewWindowDisplayScrollbars.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplayfullscreen", chkNewWindowDisplayFullScreen.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowresizable", chkNewWindowResizable.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowdisplaytoolbar", chkNewWindowDisplayToolbar.Checked.ToString())
            objModules.UpdateModuleSetting(ModuleId, "newwindowreuse", chkNewWindowReuse.Checked.ToString())

            ' With no servers bound there is no selected id, so the stored serverid keeps its
            ' previous value.
            If cmbReportServer.Items.Count > 0 Then
                objModules.UpdateModuleSetting(ModuleId, "serverid", cmbReportServer.SelectedValue)
            End If

            ' Marks the module as changed so the platform refreshes its cached content with the
            ' new settings.
            ModuleController.SynchronizeModule(ModuleId)

        Catch exc As Exception
            ' The handler reports the error in the module. cmdUpdate_Click still redirects
            ' afterwards.
            Exceptions.ProcessModuleLoadException(Me, exc)

        End Try


    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Runs only on the first request. LoadSettings comes first because Go reads the server, folder
    ''' and report from the session values it writes, and BindData fills the parameter grid.
    ''' Postbacks instead go through the control event handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Page.IsPostBack = False Then
            LoadSettings()
            BindData()
            Go()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the folder list, and for a fixed report the report list, from the current server
    ''' in the session. It is called on first load and after the server is changed. An empty server
    ''' combo means LoadSettings found no servers for the portal.
    ''' </summary>
    Sub Go()

        If cmbReportServer.Items.Count > 0 Then

            ' Get a list of folders based on the report server
            GetFolders()


            ' Help tooltips are set only when a server exists.
            chkShowTableNavigation.ToolTip = DotNetNuke.Services.Localization.Localization.GetString("chkShowTableNavigation.Help", LocalResourceFile)
            chkAllowPassUserInfo.ToolTip = DotNetNuke.Services.Localization.Localization.GetString("chkAllowPassUserInfo.Help", LocalResourceFile)
            chkDisplayReportName.ToolTip = DotNetNuke.Services.Localization.Localization.GetString("chkDisplayReportName.Help", LocalResourceFile)

            ' Get the report list based on the folder we have just found out
            If cmbFolder.Items.Count > 0 And chkAllowSelection.Checked = False Then
                ' Skipped when the folder list is empty, for example after GetFolders could not
                ' connect. GetReports repeats the selection checks itself.
                GetReports()
            End If
        Else
            ' Shown when the portal has no servers. Folders and reports are left unbound.
            lblMessage.Visible = True
            lblMessage.Text = "There are no report servers setup, please setup a report server in the server administration screen."
            lblMessage.ForeColor = System.Drawing.Color.Red

        End If

    End Sub

    ''' <summary>
    ''' Lists the folders on the current server into the folder combo and restores the saved folder.
    ''' If the session lacks a URL, user name or password, nothing happens and no message is shown.
    ''' A missing session value compares equal to "" here.
    ''' </summary>
    Protected Sub GetFolders()

        If Session("ServerURL") <> "" And Session("Username") <> "" And Session("Password") <> "" Then

            Try
                lblMessage.Visible = False
                ' set up the service

                Dim rsURI As New ReportServerURI
                ' Only the Url and Credentials of the SOAP client are set before it is called.
                Dim rs2005service As New ReportingService2005.ReportingServiceSoapClient
                ' The service address is derived from the stored server URL by ReportServerURI
                ' with the RS2008 key. A malformed URL throws here and ends in the red message
                ' below.
                rs2005service.Url = (rsURI.GetReportService(New Uri(CType(Session("ServerURL"), String)), "RS2008")).ToString()

                ' A domain is passed only when one is stored. Otherwise the credential holds just
                ' the user name and password.
                If Session("Domain") = "" Then
                    rs2005service.Credentials = New System.Net.NetworkCredential(CStr(Session("Username")), CStr(Session("Password")))
                Else
                    rs2005service.Credentials = New System.Net.NetworkCredential(CStr(Session("Username")), CStr(Session("Password")), CStr(Session("Domain")))
                End If

                Dim folders As ArrayList = New ArrayList()

                ' The true argument asks the service for the whole tree below the root, so nested
                ' folders are listed too.
                Dim items As ReportingService2005.CatalogItem() = rs2005service.ListChildren("/", True)

                ' Add a add line into the array list
                Dim oRoot As New ReportingService2005.CatalogItem()

                ' The root is added by hand because the listing returns only items below it. It
                ' becomes the first entry, and so the selection when no saved folder matches.
                oRoot.Path = "/"
                oRoot.Name = "/"
                oRoot.Type = ReportingService2005.ItemTypeEnum.Folder
                folders.Add(oRoot)

                For Each item As ReportingService2005.CatalogItem In items
                    ' Only visible folders are kept. Reports and other item types are skipped.
                    If Not item.Hidden = True And item.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        folders.Add(item)
                    End If

                Next

                cmbFolder.DataSource = folders
                ' Both value and text are the full path, which GetReports passes to ListChildren
                ' and UpdateSettings saves as the folder setting.
                cmbFolder.DataValueField = "Path"
                cmbFolder.DataTextField = "Path"
                cmbFolder.DataBind()

                ' Runs after DataBind because a selection can only be set once the items exist.
                SetFolder()
                lblMessage.Visible = True
                lblMessage.Text = "Connection to report server OK."
                lblMessage.ForeColor = System.Drawing.Color.Green

            Catch ex As Exception
                lblMessage.Visible = True
                lblMessage.ForeColor = System.Drawing.Color.Red
                ' Any failure, whether in the address, the credentials or the call, leaves the
                ' folder list as it was. The message shows the server URL with the error text.
                lblMessage.Text = "There was a problem connecting to the following report service: " & Session("ServerURL") & " the error was " & ex.Message

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Lists the reports in the selected folder into the report combo and restores the saved
    ''' report. This happens only when a fixed report is being chosen and a folder is selected. It
    ''' reads the server URL and credentials from the session like GetFolders, but does not check
    ''' that they are present.
    ''' </summary>
    Public Sub GetReports()
        If chkAllowSelection.Checked = False Then
            If Not cmbFolder.SelectedValue Is Nothing Then
                If cmbFolder.SelectedValue <> "" Then


                    ' Get a list of reports based on the folder name
                    Dim rs2005service As New ReportingService2005.ReportingServiceSoapClient
                    Dim rsURI As New ReportServerURI
                    rs2005service.Url = (rsURI.GetReportService(New Uri(CType(Session("ServerURL"), String)), "RS2008")).ToString()

                    If Session("Domain") = "" Then
                        rs2005service.Credentials = New System.Net.NetworkCredential(CStr(Session("Username")), CStr(Session("Password")))
                    Else
                        rs2005service.Credentials = New System.Net.NetworkCredential(CStr(Session("Username")), CStr(Session("Password")), CStr(Session("Domain")))
                    End If


                    Dim reports As ArrayList = New ArrayList()
                    ' This listing is non-recursive, so only reports directly in the chosen
                    ' folder appear. An error from the report service is shown in the module.
                    Dim items As ReportingService2005.CatalogItem()
                    Try
                        items = rs2005service.ListChildren(cmbFolder.SelectedValue, False)
                    Catch exc As Exception
                        Exceptions.ProcessModuleLoadException(Me, exc)
                        ' Returning here leaves the report combo with its previous items.
                        Return
                    End Try

                    For Each item As ReportingService2005.CatalogItem In items
                        ' Linked reports count as reports, while hidden items, folders and other
                        ' types are skipped. Example: a folder holding a Sales report, a hidden
                        ' Draft report and a subfolder lists only Sales.
                        If Not item.Hidden = True And (item.Type = ReportingService2005.ItemTypeEnum.Report Or item.Type = ReportingService2005.ItemTypeEnum.LinkedReport) Then
                            reports.Add(item)
                        End If
                    Next


                    cmbReport.DataSource = reports
                    cmbReport.DataValueField = "Path"
                    ' The stored value is the report's full path, while the list shows only its
                    ' name.
                    cmbReport.DataTextField = "Name"
                    cmbReport.DataBind()
                    ' Runs after DataBind so the saved path can be matched against the new items.
                    SetReport()
                End If
            End If
        End If

    End Sub

    Protected Sub cmbFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFolder.SelectedIndexChanged
        ' A folder change rebuilds the report list. The saved report stays selected only if the
        ' new folder contains it.
        GetReports()

    End Sub

    Protected Sub chkAllowSelection_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllowSelection.CheckedChanged

        ' Switching between a fixed report and visitor selection changes which controls are shown.
        ToggleReportCombo()

    End Sub

    ''' <summary>
    ''' Shows either the fixed report picker or the filter controls used when visitors choose the
    ''' report. Table navigation is offered only in the visitor-selection mode. It ends with
    ''' ToggleExportWarning because the warning also depends on this mode.
    ''' </summary>
    Protected Sub ToggleReportCombo()


        If chkAllowSelection.Checked = True Then
            lblReport.Visible = False
            cmbReport.Visible = False
            chkShowTableNavigation.Visible = True
            lblFilter.Visible = True
            lblFilterInclude.Visible = True
            cmdValidate.Visible = True
            txtFilter.Visible = True
            cmbFilterInclude.Visible = True
        Else
            lblReport.Visible = True
            cmbReport.Visible = True
            chkShowTableNavigation.Visible = False
            lblFilter.Visible = False
            lblFilterInclude.Visible = False
            txtFilter.Visible = False
            cmbFilterInclude.Visible = False
            cmdValidate.Visible = False
            'Get the reports associated with the users chosen folder,
            ' we have to do this after the report types have been set, as there is an if statement
            ' around them
            GetReports()
        End If

        ToggleExportWarning()

    End Sub

    Protected Sub ToggleZoomPercent()
        ' The percent box only matters for the Percent zoom mode. Its text is saved whatever the
        ' mode.
        If cmbZoomMode.SelectedValue = "Percent" Then
            lblZoomPercent.Visible = True
            txtZoomPercent.Visible = True
        Else
            lblZoomPercent.Visible = False
            txtZoomPercent.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Auto export and opening in a new window exclude each other, so turning auto export on
    ''' unchecks new window and hides its settings. The warning with the NoExport link is shown only
    ''' for a fixed report.
    ''' </summary>
    Protected Sub ToggleExportWarning()
        If chkAutoExport.Checked Then
            chkNewWindow.Checked = False
            rowOpenNewWindowSettings.Visible = False
            cmbExportFormat.Visible = True
            If Not chkAllowSelection.Checked Then
                Dim NavManager As DotNetNuke.Abstractions.INavigationManager
                ' The navigation service is resolved from the platform's dependency provider on
                ' each call.
                NavManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()

                ' The link is the module page's URL for TabId with NoExport=True appended.
                lblExportWarning.Text = "Please note, you have selected to auto export the selected report, when browsing to the page that contains the module, the user will receive the report in whatever export format is chosen. The only way you will be able to edit the page is pass the parameter NoExport=True to the page that contains the module.  For convenience, that URL is recorded here, please make note of it: " & NavManager.NavigateURL(TabId) & "?NoExport=True"
                lblExportWarning.Visible = True
                rowExportWarning.Visible = True
            Else
                lblExportWarning.Visible = False
                rowExportWarning.Visible = False
            End If
        Else
            cmbExportFormat.Visible = False
            lblExportWarning.Visible = False
            rowExportWarning.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The reverse of ToggleExportWarning: a new window unchecks and hides auto export and its
    ''' warning. Turning new window off shows auto export again and lets ToggleExportWarning decide
    ''' the rest.
    ''' </summary>
    Protected Sub ToggleNewWindowDisplay()
        If chkNewWindow.Checked = True Then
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

    Protected Sub cmbZoomMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZoomMode.SelectedIndexChanged
        ToggleZoomPercent()
    End Sub

    ''' <summary>
    ''' Selects the report saved in the session if the freshly bound list contains it, then records
    ''' the resulting selection in _report.
    ''' </summary>
    Private Sub SetReport()
        Try
            ' set the dropdown box to any setting we have saved
            If Session("Report") <> "" Then
                ' Setting a value that is not in the list throws, and the empty handler swallows
                ' it. The list then keeps its default selection, which is the first report, or ""
                ' when the list is empty.
                cmbReport.SelectedValue = Session("Report")
            End If
        Catch ex As Exception
        End Try


        _report = cmbReport.SelectedValue
    End Sub

    Private Sub SetFolder()
        Try
            ' set the drop down box to any values we have in settings
            If Session("Folder") <> "" Then
                ' Example: a saved /Sales folder that was deleted on the server makes this throw.
                ' The error is ignored and the root entry stays selected.
                cmbFolder.SelectedValue = Session("Folder")
            End If
        Catch ex As Exception
        End Try


        ' Records the folder actually selected, whether or not the saved one was found.
        _folder = cmbFolder.SelectedValue
    End Sub

    Protected Sub cmbReportServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReportServer.SelectedIndexChanged
        lblMessage.Visible = False
        ' Hides the last connection message before switching. GetFolders shows a new one.
        ChangeReportServer(cmbReportServer.SelectedValue)
    End Sub

    ''' <summary>
    ''' Moves the session to another server's connection details, then re-runs Go to list that
    ''' server's folders and reports.
    ''' </summary>
    Private Sub ChangeReportServer(ByVal strServerId As String)
        Dim objServers As ArrayList

        ' get servers from the session variable
        objServers = Session("Servers")


        ' get the correct user_name/password from the list
        Dim objServerInfo As SSRSInfo
        ' This relies on the server list that LoadSettings put in the session on the first
        ' request. If the session has lost it, the list is read again. If no id matches, the
        ' previous server's URL and credentials stay in the session.
        ' ServerId is compared with a string through VB conversion.
        If objServers Is Nothing Then objServers = New SSRSController().GetServers(PortalId)
        For Each objServerInfo In objServers

            If objServerInfo.ServerId = strServerId Then
                ' set the session varibales 
                Session("ServerURL") = objServerInfo.ServerURL
                Session("Username") = objServerInfo.UserName
                Session("Password") = objServerInfo.Password
                Session("Domain") = objServerInfo.Domain
                Session("ServerVersion") = objServerInfo.ServerVersion
            End If
        Next

        ' Go reads the session values set in the loop, so it must run after it.
        Go()
    End Sub


#End Region

#Region "Parameters"

    ''' <summary>
    ''' Binds the parameters stored for this module to the grid. The grid's cancel, delete, edit,
    ''' add and update handlers all end by calling this, so the grid shows current data and the
    ''' current edit row.
    ''' </summary>
    Sub BindData()

        ' Assign the data to the dataset
        Dim ctl As New SSRSController
        Dim objParms As ArrayList
        objParms = ctl.GetParametersList(ModuleId)


        ' Bind the dataset to the datagrid
        dgParms.DataSource = objParms
        dgParms.DataBind()

    End Sub

    Protected Sub dgParms_CancelCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgParms.CancelCommand

        ' Setting -1 leaves edit mode without saving.
        dgParms.EditItemIndex = -1
        BindData()

    End Sub

    Protected Sub dgParms_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgParms.DeleteCommand

        ' Get the ID of the item to be deleted and call the
        ' data handling component
        Dim parmID As Integer = Convert.ToInt32(dgParms.DataKeys(e.Item.ItemIndex))
        ' The id comes from the grid's data key for the clicked row, so no visible id column is
        ' needed.
        Dim ctl As New SSRSController
        ctl.DeleteParameters(parmID)

        ' Rebind the grid
        BindData()

    End Sub

    ''' <summary>
    ''' Puts the clicked row into edit mode. The rebind is needed for the edit template to appear.
    ''' </summary>
    Protected Sub dgParms_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgParms.EditCommand

        ' Set the EditItemIndex property to the index of the item clicked
        ' in the DataGrid control to enable editing
        dgParms.EditItemIndex = e.Item.ItemIndex

        ' Rebind the grid to show the results
        BindData()

    End Sub

    ''' <summary>
    ''' Acts only on the footer's add command. Other commands pass through the Select unchanged and
    ''' are handled by their own handlers.
    ''' </summary>
    Protected Sub dgParms_ItemCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgParms.ItemCommand

        Select Case e.CommandName
            Case "AddParm"

                ' Determine whether the user clicked the "new" item link (the item at the
                ' bottom of the grid or the only item displayed when the datasource contained
                ' no items)

                ' Get the text box values from the Footer and insert a new item
                Dim parmName As String = CType(e.Item.FindControl("txtParmName"), TextBox).Text
                Dim parmValue As String = CType(e.Item.FindControl("txtParmValue"), TextBox).Text

                ' Call the data handling components InsertParmItem method to do the work of
                ' inserting the new item
                Dim ctl As New SSRSController
                Dim objParm As New SSRSParameter

                ' set all the object vaules
                objParm.ModuleId = ModuleId
                ' The parameter is tied to this module and portal, and BindData lists it again by
                ' module id.
                objParm.PortalId = PortalId
                objParm.ParmName = parmName
                objParm.ParmValue = parmValue


                ctl.InsertParameters(objParm)

                ' Rebind the DataGrid to show the new data
                BindData()

        End Select
    End Sub

    ''' <summary>
    ''' Saves an edited row from its data key and the edit template's text boxes, then leaves edit
    ''' mode.
    ''' </summary>
    Protected Sub dgParms_UpdateCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgParms.UpdateCommand

        ' Get the ID of the item to be updated along with the new item values
        Dim parmID As Integer = Convert.ToInt32(dgParms.DataKeys(e.Item.ItemIndex))
        Dim parmName As String = CType(e.Item.FindControl("txtEditParmName"), TextBox).Text
        Dim parmValue As String = CType(e.Item.FindControl("txtEditParmValue"), TextBox).Text


        ' Call the data handling components UpdateParmItem method to do the work of
        ' inserting the updated item
        Dim ctl As New SSRSController
        Dim objParm As New SSRSParameter

        objParm.ParmId = parmID

        ' set all the object vaules
        objParm.ModuleId = ModuleId
        objParm.PortalId = PortalId
        objParm.ParmName = parmName
        objParm.ParmValue = parmValue


        ctl.UpdateParameters(objParm)

        ' Reset the edit item index and rebind the grid
        dgParms.EditItemIndex = -1
        BindData()

    End Sub

#End Region

    ''' <summary>
    ''' Checks only that the filter is a valid regular expression. Matching it against fixed sample
    ''' text makes the regex engine parse it, and a bad pattern throws. Example: [abc shows Failed,
    ''' while abc shows Passed even though it does not match the sample. An empty filter leaves the
    ''' label unchanged.
    ''' </summary>
    Protected Sub cmdValidate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        Dim match As Boolean

        Try
            If txtFilter.Text <> "" Then
                match = Regex.Match("This is a test", txtFilter.Text).Success

                lblFilterResult.Text = "Passed"
                lblFilterResult.ForeColor = Drawing.Color.Green

            End If
        Catch ex As Exception

            lblFilterResult.ForeColor = Drawing.Color.Red
            lblFilterResult.Text = "Failed, problem with filter pattern"

        End Try
    End Sub

    Protected Sub chkAutoExport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoExport.CheckedChanged


        ' Toggling auto export re-evaluates the new window option and the warning.
        ToggleExportWarning()

    End Sub

    Protected Sub chkNewWindow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNewWindow.CheckedChanged

        ' Toggling new window can uncheck auto export, so the export controls are re-evaluated
        ' too.
        ToggleNewWindowDisplay()
    End Sub

    ''' <summary>
    ''' Leaves without saving and returns to the module's page.
    ''' </summary>
    Protected Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Dim NavManager As DotNetNuke.Abstractions.INavigationManager
        NavManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()

        Response.Redirect(NavManager.NavigateURL(TabId))

    End Sub


    ''' <summary>
    ''' Saves, then returns to the module's page. The redirect happens even if UpdateSettings
    ''' reported an error.
    ''' </summary>
    Protected Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        UpdateSettings()

        Dim NavManager As DotNetNuke.Abstractions.INavigationManager
        NavManager = DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)()

        Response.Redirect(NavManager.NavigateURL(TabId))

    End Sub


End Class
