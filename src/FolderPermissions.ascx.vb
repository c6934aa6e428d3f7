' Lets an administrator pick a configured report server and folder, lists that folder's visible
' reports, linked reports and subfolders from Reporting Services, and edits which portal roles may
' view each item. On the first request LoadSettings copies the chosen server's connection details
' into session entries, and Go, GetFolders and PopulateGrid then query the report service and
' build the grid from them. Later postbacks rebuild the grid so that its dynamically added edit
' buttons exist again and can raise their click events. An edit click switches the MultiView to
' the role view, where PopulateReportGrid shows the current grants and lnkSave_Click replaces them
' through SSRSController, keyed by server id, item path and item type.
Imports System
Imports System.Web
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net
Imports System.Drawing
Imports DotNetNuke.Abstractions
Imports Microsoft.Extensions.DependencyInjection
Imports MELVANIA.Modules.SSRS.ReportingService2005
Partial Public Class FolderPermissions
    Inherits Entities.Modules.PortalModuleBase

    ''' <summary>
    ''' Set by PersistFolder to the folder selection that results after GetFolders binds the folder
    ''' list.
    ''' </summary>
    Private SelectedFolder As String
    Private NeedsLoaded As Boolean
    ''' <summary>
    ''' Filled only on the first request; its major part is also kept in session because this field
    ''' is not kept across postbacks.
    ''' </summary>
    Private SiteVersion As System.Version
    ''' <summary>
    ''' Binds the server list for the portal and picks the active server: the module setting under
    ''' Text59 when it differs from Text2, otherwise the first server returned. If the portal has no
    ''' servers, nothing is bound and Go later reports Text68.
    ''' </summary>
    Public Sub LoadSettings()
        btnDeleteFolderPermissions.Attributes(Global.Localization.StringTable.Text54()) = Global.Localization.StringTable.Text55()
        ' Resets the active server id to 0 so that a value from an earlier visit does not survive
        ' when no server is found.
        Session(Global.Localization.StringTable.Text56()) = 0
        Dim controller As New SSRSController
        Dim servers As ArrayList = controller.GetServers(PortalId)
        Dim row As SSRSInfo
        If servers.Count > 0 Then
            cmbReportServer.DataTextField = Global.Localization.StringTable.Text57()
            cmbReportServer.DataValueField = Global.Localization.StringTable.Text58()
            cmbReportServer.DataSource = servers
            cmbReportServer.DataBind()
            If CStr(Settings.Item(Global.Localization.StringTable.Text59())) <> Global.Localization.StringTable.Text2() Then
                Session(Global.Localization.StringTable.Text56()) = CStr(Settings.Item(Global.Localization.StringTable.Text59()))
            Else
                row = CType(servers.Item(0), SSRSInfo)
                Session(Global.Localization.StringTable.Text56()) = row.ServerId
            End If
            cmbReportServer.SelectedValue = CStr(Session(Global.Localization.StringTable.Text56()))
            ' Copies the URL, user name, password, domain and version of the server whose id
            ' matches the session id, so GetFolders and GetReports can build credentials without
            ' reloading the server list.
            For Each row In servers
                If row.ServerId = Session(Global.Localization.StringTable.Text56()) Then
                    Session(Global.Localization.StringTable.Text57()) = row.ServerURL
                    Session(Global.Localization.StringTable.Text60()) = row.UserName
                    Session(Global.Localization.StringTable.Text61()) = row.Password
                    Session(Global.Localization.StringTable.Text62()) = row.Domain
                    Session(Global.Localization.StringTable.Text63()) = row.ServerVersion
                End If
            Next
            ' The full list is cached so that SelectServer can switch servers on a later postback
            ' without calling the controller again.
            Session(Global.Localization.StringTable.Text64()) = servers
        End If
    End Sub
    ''' <summary>
    ''' Exceptions are logged and shown through DisplayError, which also hides the selectors and
    ''' grid. ModuleLoadException is caught first because it is the more specific type.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Not Page.IsPostBack Then
                ' The version comes from the assembly that holds Common.Globals.
                SiteVersion = System.Reflection.Assembly.GetAssembly(GetType(Common.Globals)).GetName.Version
                Session(Global.Localization.StringTable.Text65()) = SiteVersion.Major
                LoadSettings()
                Go()
            Else
                ' Only the folder view holds the dynamically built grid; rebuilding it here,
                ' before click events are raised, recreates the edit buttons so their Click
                ' handlers can fire. The role view's repeater is restored from view state instead.
                If mvPermissions.ActiveViewIndex = 0 Then
                    PopulateGrid()
                End If
            End If
        Catch exc As ModuleLoadException
            DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
            DisplayError(Global.Localization.StringTable.Text66() & exc.Message)
        Catch exc As Exception
            DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
            DisplayError(Global.Localization.StringTable.Text67() & exc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the selectors and loads the folders when at least one server is bound. The grid is
    ''' built only when the folder list has items; otherwise the grid and the clear button are
    ''' hidden.
    ''' </summary>
    Public Sub Go()
        If cmbReportServer.Items.Count > 0 Then
            tblSelectors.Visible = True
            GetFolders()
            If cmbFolder.Items.Count > 0 Then
                PopulateGrid()
            Else
                tblReports.Visible = False
                btnDeleteFolderPermissions.Visible = False
            End If
        Else
            DisplayError(Global.Localization.StringTable.Text68())
        End If
    End Sub
    ''' <summary>
    ''' Loads the rows for the selected folder and makes the grid and the clear button visible.
    ''' Callers that run after Page_Load has already built rows clear tblReports first.
    ''' </summary>
    Public Sub PopulateGrid()
        GetReports()
        tblReports.Visible = True
        btnDeleteFolderPermissions.Visible = True
    End Sub
    ''' <summary>
    ''' Runs only when the URL, user name and password session entries all differ from Text2; the
    ''' domain is optional and decides between the two-argument and three-argument
    ''' NetworkCredential. Any failure, such as an unreachable URL, is caught and shown in red along
    ''' with the server URL.
    ''' </summary>
    Protected Sub GetFolders()
        If Session(Global.Localization.StringTable.Text57()) <> Global.Localization.StringTable.Text2() And Session(Global.Localization.StringTable.Text60()) <> Global.Localization.StringTable.Text2() And Session(Global.Localization.StringTable.Text61()) <> Global.Localization.StringTable.Text2() Then
            Try
                lblMessage.Visible = False
                Dim RSRInfo As New ReportServerURI
                Dim service As New ReportingService2005.ReportingServiceSoapClient
                service.Url = RSRInfo.GetReportService(New Uri(CStr(Session(Global.Localization.StringTable.Text57()))), Global.Localization.StringTable.Text69()).ToString
                If Session(Global.Localization.StringTable.Text62()) = Global.Localization.StringTable.Text2() Then
                    service.Credentials = New System.Net.NetworkCredential(CStr(Session(Global.Localization.StringTable.Text60())), CStr(Session(Global.Localization.StringTable.Text61())))
                Else
                    service.Credentials = New System.Net.NetworkCredential(CStr(Session(Global.Localization.StringTable.Text60())), CStr(Session(Global.Localization.StringTable.Text61())), CStr(Session(Global.Localization.StringTable.Text62())))
                End If
                Dim Folders As New ArrayList
                Dim items As ReportingService2005.CatalogItem()
                ' The second argument requests a recursive listing, so the dropdown offers folders
                ' from the whole tree, not just the top level.
                items = service.ListChildren(Global.Localization.StringTable.Text31(), True)
                ' A synthetic root entry with path and name Text31 is added first, so the root
                ' itself can be selected even though the listing does not return it.
                Dim root As New CatalogItem
                root.Path = Global.Localization.StringTable.Text31()
                root.Name = Global.Localization.StringTable.Text31()
                root.Type = ReportingService2005.ItemTypeEnum.Folder
                Folders.Add(root)
                For Each item As ReportingService2005.CatalogItem In items
                    ' Hidden folders are left out; reports and other item types are skipped here
                    ' and appear only in the grid.
                    If item.Hidden = False And item.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        Folders.Add(item)
                    End If
                Next
                cmbFolder.DataSource = Folders
                ' The same property supplies both the shown text and the value, so the selected
                ' value is the string passed to ListChildren in GetReports.
                cmbFolder.DataValueField = Global.Localization.StringTable.Text70()
                cmbFolder.DataTextField = Global.Localization.StringTable.Text70()
                cmbFolder.DataBind()
                PersistFolder()
                lblMessage.Visible = True
                lblMessage.Text = Global.Localization.StringTable.Text71()
                lblMessage.ForeColor = Color.Green
            Catch exc As Exception
                lblMessage.Visible = True
                lblMessage.ForeColor = Color.Red
                lblMessage.Text = Global.Localization.StringTable.Text72() & Session(Global.Localization.StringTable.Text57()) & Global.Localization.StringTable.Text73() & exc.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the selected folder equals Text2. Otherwise it builds the same credentials
    ''' as GetFolders and lists only the direct children of the folder, which PopulateFolderGrid
    ''' turns into rows.
    ''' </summary>
    Public Sub GetReports()
        If cmbFolder.SelectedValue <> Global.Localization.StringTable.Text2() Then
            Dim service As New ReportingService2005.ReportingServiceSoapClient
            Dim RSRInfo As New ReportServerURI
            service.Url = RSRInfo.GetReportService(New Uri(CStr(Session(Global.Localization.StringTable.Text57()))), Global.Localization.StringTable.Text69()).ToString
            If Session(Global.Localization.StringTable.Text62()) = Global.Localization.StringTable.Text2() Then
                service.Credentials = New System.Net.NetworkCredential(CStr(Session(Global.Localization.StringTable.Text60())), CStr(Session(Global.Localization.StringTable.Text61())))
            Else
                service.Credentials = New System.Net.NetworkCredential(CStr(Session(Global.Localization.StringTable.Text60())), CStr(Session(Global.Localization.StringTable.Text61())), CStr(Session(Global.Localization.StringTable.Text62())))
            End If
            Dim Reports As New ArrayList
            Dim items As ReportingService2005.CatalogItem()
            Dim folder As String
            folder = cmbFolder.SelectedValue.ToString
            items = service.ListChildren(folder, False)
            PopulateFolderGrid(items, CInt(Session(Global.Localization.StringTable.Text56())), folder)
        End If
    End Sub
    ''' <summary>
    ''' Adds a header row, then one row per visible folder, report or linked report among the items;
    ''' other types and hidden items are skipped. Stored permissions for the server and folder are
    ''' loaded once and scanned for each row.
    ''' </summary>
    Private Sub PopulateFolderGrid(ByVal items As CatalogItem(), ByVal ServerId As Integer, ByVal Folder As String)
        Dim reports As New ArrayList
        For Each item As ReportingService2005.CatalogItem In items
            reports.Add(item)
        Next
        reports.Sort()
        Dim thrHeader As New TableHeaderRow
        Dim thcPic As New TableHeaderCell
        Dim thcReportName As New TableHeaderCell
        Dim thcItemPath As New TableHeaderCell
        Dim thcPermission As New TableHeaderCell
        thcReportName.Text = Global.Localization.StringTable.Text74()
        thcItemPath.Text = Global.Localization.StringTable.Text75()
        thcPermission.Text = Global.Localization.StringTable.Text76()
        thrHeader.Cells.Add(thcPic)
        thrHeader.Cells.Add(thcReportName)
        thrHeader.Cells.Add(thcItemPath)
        thrHeader.Cells.Add(thcPermission)
        tblReports.Rows.Add(thrHeader)
        Dim controller As SSRSController = New SSRSController
        Dim FolderPermissions As New ArrayList
        FolderPermissions = controller.GetFolderPermissions(ServerId, Folder)
        For Each report As ReportingService2005.CatalogItem In reports
            If report.Hidden = False AndAlso (report.Type = ReportingService2005.ItemTypeEnum.Folder Or report.Type = ReportingService2005.ItemTypeEnum.LinkedReport Or report.Type = ReportingService2005.ItemTypeEnum.Report) Then
                Dim trr As New TableRow
                Dim tcPic As New TableCell
                Dim tcReportName As New TableCell
                Dim tcItemPath As New TableCell
                Dim tcPermission As New TableCell
                Dim btnEditPermissions As New ImageButton
                Dim HasPermissions As Boolean = False
                If report.Type = ReportingService2005.ItemTypeEnum.Report Or report.Type = ReportingService2005.ItemTypeEnum.LinkedReport Then
                    tcPic.Text = Global.Localization.StringTable.Text77() + Me.TemplateSourceDirectory + Global.Localization.StringTable.Text78()
                    tcReportName.Text = report.Name.ToString
                    ' A report or linked report is marked when any stored record matches this
                    ' server id, this item path and the type value Text79 and has a
                    ' PermissionCount above 0. For example, a record for the report's path with
                    ' count 3 marks it, while one with count 0 does not.
                    For Each ExistingPermssions As SSRSFolderPermission In FolderPermissions
                        If ServerId = ExistingPermssions.ServerId Then
                            If report.Path = ExistingPermssions.ItemPath Then
                                If Global.Localization.StringTable.Text79() = ExistingPermssions.EnumType Then
                                    If ExistingPermssions.PermissionCount > 0 Then
                                        HasPermissions = True
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If HasPermissions = True Then
                        tcItemPath.Text = Global.Localization.StringTable.Text80() + Me.TemplateSourceDirectory + Global.Localization.StringTable.Text81()
                    End If
                    ' btnEditPermissions_Click splits this argument on the pipe character and
                    ' reads the server id, item path and item type from positions 0, 1 and 2, so
                    ' the three parts must stay in that order.
                    btnEditPermissions.CommandArgument = ServerId.ToString + Global.Localization.StringTable.Text82() + report.Path + Global.Localization.StringTable.Text83()
                End If
                If report.Type = ReportingService2005.ItemTypeEnum.Folder Then
                    tcPic.Text = Global.Localization.StringTable.Text77() + Me.TemplateSourceDirectory + Global.Localization.StringTable.Text84()
                    tcReportName.Text = report.Name.ToString
                    ' Folders use the same match as reports but compare the type against Text32
                    ' instead of Text79.
                    For Each ExistingPermssions As SSRSFolderPermission In FolderPermissions
                        If ServerId = ExistingPermssions.ServerId Then
                            If report.Path = ExistingPermssions.ItemPath Then
                                If Global.Localization.StringTable.Text32() = ExistingPermssions.EnumType Then
                                    If ExistingPermssions.PermissionCount > 0 Then
                                        HasPermissions = True
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If HasPermissions = True Then
                        tcItemPath.Text = Global.Localization.StringTable.Text80() + Me.TemplateSourceDirectory + Global.Localization.StringTable.Text81()
                    End If
                    btnEditPermissions.CommandArgument = ServerId.ToString + Global.Localization.StringTable.Text82() + report.Path + Global.Localization.StringTable.Text85()
                End If
                btnEditPermissions.ImageUrl = Global.Localization.StringTable.Text86()
                ' The handler is attached on every rebuild, because a control created in code
                ' keeps no handler between requests.
                AddHandler btnEditPermissions.Click, AddressOf btnEditPermissions_Click
                tcPermission.HorizontalAlign = HorizontalAlign.Center
                tcPermission.Controls.Add(btnEditPermissions)
                trr.Cells.Add(tcPic)
                trr.Cells.Add(tcReportName)
                trr.Cells.Add(tcItemPath)
                trr.Cells.Add(tcPermission)
                tblReports.Rows.Add(trr)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Opens the role view for the clicked item. The path and type are kept in labels, whose text
    ''' persists in view state, so lnkSave_Click can read them on the next postback.
    ''' </summary>
    Protected Sub btnEditPermissions_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs)
        Dim ib As ImageButton = CType(sender, ImageButton)
        Dim strCommandArgument As String = ib.CommandArgument
        mvPermissions.ActiveViewIndex = 1
        lblItemType.Text = strCommandArgument.Split("|"c)(2)
        lblItemPath.Text = strCommandArgument.Split("|"c)(1)
        PopulateReportGrid(CInt(strCommandArgument.Split("|"c)(0)), strCommandArgument.Split("|"c)(1), strCommandArgument.Split("|"c)(2))
    End Sub
    ''' <summary>
    ''' Leaves the page by redirecting to the current tab's URL, which the navigation manager builds
    ''' from the tab id.
    ''' </summary>
    Protected Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Dim navigation As INavigationManager = DependencyProvider.GetRequiredService(Of INavigationManager)()
        Response.Redirect(navigation.NavigateURL(Me.TabId))
    End Sub
    ''' <summary>
    ''' Shows the message in red and hides the selectors, the grid and the clear button, so no
    ''' further selection is offered after an error.
    ''' </summary>
    Private Sub DisplayError(ByVal message As String)
        lblMessage.Visible = True
        lblMessage.Text = message
        lblMessage.ForeColor = Color.Red
        tblReports.Visible = False
        tblSelectors.Visible = False
        btnDeleteFolderPermissions.Visible = False
    End Sub
    Protected Sub cmbReportServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbReportServer.SelectedIndexChanged
        SelectServer(cmbReportServer.SelectedValue)
    End Sub

    ''' <summary>
    ''' Finds the chosen id in the cached server list, read again if the session lost it, copies
    ''' that server's connection details into session, and then clears the rows Page_Load built and
    ''' reloads the folders and grid through Go, whose errors the module shows. If no entry
    ''' matches, the previous server's details stay in session.
    ''' </summary>
    Private Sub SelectServer(ByVal Server As String)
        Dim servers As ArrayList = CType(Session(Global.Localization.StringTable.Text64()), ArrayList)
        If servers Is Nothing Then servers = New SSRSController().GetServers(PortalId)
        For Each row As SSRSInfo In servers
            If row.ServerId = Server Then
                Session(Global.Localization.StringTable.Text56()) = row.ServerId
                Session(Global.Localization.StringTable.Text57()) = row.ServerURL
                Session(Global.Localization.StringTable.Text60()) = row.UserName
                Session(Global.Localization.StringTable.Text61()) = row.Password
                Session(Global.Localization.StringTable.Text62()) = row.Domain
                Session(Global.Localization.StringTable.Text63()) = row.ServerVersion
            End If
        Next
        tblReports.Rows.Clear()
        Try
            Go()
        Catch exc As Exception
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the folder stored in session under Text32 when that entry differs from Text2.
    ''' Setting SelectedValue to a value the list lacks throws; the catch keeps the default
    ''' selection of the first entry, the synthetic root.
    ''' </summary>
    Private Sub PersistFolder()
        Try
            If Session(Global.Localization.StringTable.Text32()) <> Global.Localization.StringTable.Text2() Then
                cmbFolder.SelectedValue = CStr(Session(Global.Localization.StringTable.Text32()))
            End If
        Catch exc As Exception

        End Try
        SelectedFolder = cmbFolder.SelectedValue
    End Sub
    ''' <summary>
    ''' Clears all saved settings for the selected folder on the active server. Page_Load already
    ''' built rows on this postback, so the rows are cleared before the grid is rebuilt to avoid
    ''' showing them twice.
    ''' </summary>
    Protected Sub btnDeleteFolderPermissions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteFolderPermissions.Click
        Dim controller As SSRSController = New SSRSController
        controller.DeleteFolderPermissions(CInt(Session(Global.Localization.StringTable.Text56())), cmbFolder.SelectedValue.ToString)
        tblReports.Rows.Clear()
        PopulateGrid()
    End Sub
    ''' <summary>
    ''' Lists every role in the portal, because the predicate accepts every role, and checks
    ''' AllowView for each role that already has a stored grant. The HashSet makes each lookup a
    ''' single membership test, and duplicate grant records for one role still give one checked box.
    ''' </summary>
    Protected Sub PopulateReportGrid(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String)
        Dim rc As New DotNetNuke.Security.Roles.RoleController
        Dim alRoles As New ArrayList
        alRoles = New System.Collections.ArrayList(rc.GetRoles(PortalId, Function(r As DotNetNuke.Security.Roles.RoleInfo) True))

        Dim controller As SSRSController = New SSRSController
        Dim RolePermissions As New ArrayList
        RolePermissions = controller.GetReportPermissions(ServerId, ItemPath, EnumType)

        Dim grantedRoleIds As New HashSet(Of Integer)
        For Each existing As SSRSReportPermission In RolePermissions
            grantedRoleIds.Add(existing.RoleId)
        Next

        Dim rows As New List(Of SSRSRolePermissionRow)
        For Each r As DotNetNuke.Security.Roles.RoleInfo In alRoles
            rows.Add(New SSRSRolePermissionRow With {
                .RoleId = r.RoleID,
                .RoleName = r.RoleName,
                .AllowView = grantedRoleIds.Contains(r.RoleID)
            })
        Next
        rptRoles.DataSource = rows
        rptRoles.DataBind()
    End Sub
    ''' <summary>
    ''' Deletes every stored grant for the item first and then inserts one record per checked role,
    ''' so the saved set ends up exactly equal to the checked roles. Unchecking all roles therefore
    ''' leaves the item with no grants.
    ''' </summary>
    Protected Sub lnkSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkSave.Click
        Dim controller As SSRSController = New SSRSController
        Dim chkIncluded As CheckBox = New CheckBox
        Dim RoleName As Label = New Label
        Dim strRoleId As String
        controller.DeleteReportPermissions(CInt(Session(Global.Localization.StringTable.Text56())), lblItemPath.Text, lblItemType.Text)
        For Each dgItm As RepeaterItem In rptRoles.Items
            RoleName = CType(dgItm.FindControl(Global.Localization.StringTable.Text87()), Label)
            chkIncluded = CType(dgItm.FindControl(Global.Localization.StringTable.Text88()), CheckBox)
            ' The label under Text87 must hold the numeric role id, because it is converted with
            ' CInt below and a non-numeric value throws.
            strRoleId = RoleName.Text
            If chkIncluded.Checked = True Then
                Dim item As New SSRSReportPermission
                item.ServerId = CInt(Session(Global.Localization.StringTable.Text56()))
                item.PortalId = PortalId
                item.RoleId = CInt(strRoleId)
                item.ItemPath = lblItemPath.Text
                item.EnumType = lblItemType.Text
                item.Folder = cmbFolder.SelectedValue
                controller.InsertReportPermissions(item)
            End If
        Next
        ' Page_Load skipped the grid while the role view was active, so switching back requires
        ' building it here.
        mvPermissions.ActiveViewIndex = 0
        PopulateGrid()
    End Sub
    ''' <summary>
    ''' Discards the checkbox changes without saving and rebuilds the folder grid, which Page_Load
    ''' did not build while the role view was active.
    ''' </summary>
    Protected Sub lnkCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkCancel.Click
        mvPermissions.ActiveViewIndex = 0
        PopulateGrid()
    End Sub
End Class
