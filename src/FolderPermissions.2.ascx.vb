' Lets a portal administrator choose which portal roles may view folders, reports and linked
' reports on a configured report server. On first load it reads the portal's servers and copies
' the chosen server's URL, credentials, domain and version into session. It then lists folders
' over the report server's SOAP service and builds a table of the selected folder's items, with a
' check mark on each item that has stored permissions. Each row's edit button switches the
' multi-view to a role grid; saving deletes the item's stored permissions and inserts one for each
' checked role. The table rows and their click handlers are created in code, so they are rebuilt
' on postbacks while the list view is active.
Imports DotNetNuke.Common.Utilities
Imports System.Web
Imports System.IO
Imports System.Web.Mail

Imports System.Web.Caching
Imports System.Security.Principal
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities
Imports Microsoft
Imports Microsoft.Web
Imports Microsoft.ApplicationBlocks
Imports Microsoft.ApplicationBlocks.Data
Imports Microsoft.Extensions.DependencyInjection
Imports System.Reflection

Partial Public Class FolderPermissions
    Inherits Entities.Modules.PortalModuleBase


    Private _folder As String

    Dim blnAllowSelection As Boolean

    ''' <summary>
    ''' Set on first load only; its major part is kept in Session("ver").
    ''' </summary>
    Private ver As Version

    ''' <summary>
    ''' Binds the server drop-down and picks the active server: the module setting "serverid" when
    ''' it is not blank, otherwise the first server returned. It then copies that server's details
    ''' into session and caches the list in Session("Servers") for ChangeReportServer.
    ''' Session("ServerId") is set to 0 first, so it has a value even when the portal has no
    ''' servers.
    ''' </summary>
    Public Sub LoadSettings()

        ' The confirm dialog returns false on Cancel, which stops the postback and the delete.
        btnDeleteFolderPermissions.Attributes("OnClick") = "return confirm('Do you want to delete permissions on all the items within this folder (note: does not delete permissions on items within sub folders of this one)')"

        Session("ServerId") = 0
        Dim ssrs As New SSRSController
        Dim objServers As ArrayList = ssrs.GetServers(PortalId)

        Dim objServer As SSRSInfo

        If objServers.Count > 0 Then

            cmbReportServer.DataTextField = "ServerURL"
            cmbReportServer.DataValueField = "ServerID"

            cmbReportServer.DataSource = objServers
            cmbReportServer.DataBind()
            If CType(Settings("serverid"), String) <> "" Then
                Session("ServerId") = CType(Settings("serverid"), String)
            Else
                objServer = CType(objServers(0), SSRSInfo)

                Session("ServerId") = objServer.ServerId
            End If

            cmbReportServer.SelectedValue = CType(Session("ServerId"), String)

            For Each objServer In objServers
                ' Session("ServerId") may hold the setting string or the integer id, so this
                ' relies on VB's late-bound conversion; a setting of "3" matches server 3.
                If objServer.ServerId = Session("ServerId") Then
                    Session("ServerURL") = objServer.ServerURL
                    Session("Username") = objServer.UserName
                    Session("Password") = objServer.Password
                    Session("Domain") = objServer.Domain
                    Session("ServerVersion") = objServer.ServerVersion
                End If
            Next

            Session("Servers") = objServers
        End If
    End Sub

    ''' <summary>
    ''' On the first request it loads settings and builds everything. On a postback it rebuilds only
    ''' the item table, and only while the list view is active, so the dynamic ImageButtons and
    ''' their handlers exist again before click events are raised.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Not Page.IsPostBack Then

                ver = Assembly.GetAssembly(GetType(Common.Globals)).GetName.Version
                Session("ver") = ver.Major

                LoadSettings()

                Go()
            Else
                If mvPermissions.ActiveViewIndex = 0 Then
                    PopulateGrid()
                End If
            End If
        Catch exc As DotNetNuke.Services.Exceptions.ModuleLoadException
            DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
            DisplayMessage("There was an issue loading the module.  The error is: " & exc.Message)
        Catch exc As Exception
            DotNetNuke.Services.Exceptions.Exceptions.LogException(exc)
            DisplayMessage("There was a general exception.  The error is: " & exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selectors only when at least one server was bound. If the folder list stays empty,
    ''' for example because the connection failed or session credentials are blank, the table and
    ''' delete button stay hidden.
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
            DisplayMessage("There are no report servers setup, please setup a report server in the server administration screen.")
        End If
    End Sub

    ''' <summary>
    ''' Appends rows to tblReports. Rows added in code are not kept across requests, so each request
    ''' starts with an empty table. Handlers that rebuild it again in the same request clear it
    ''' first, which avoids a second header row and duplicate items.
    ''' </summary>
    Public Sub PopulateGrid()

        GetReports()

        tblReports.Visible = True
        btnDeleteFolderPermissions.Visible = True

    End Sub

    ''' <summary>
    ''' Does nothing unless URL, username and password are all set in session, so the folder list
    ''' stays empty. Connection or login errors are shown in red in the label and not rethrown, so
    ''' Go still runs and hides the table.
    ''' </summary>
    Protected Sub GetFolders()

        If Session("ServerURL") <> "" And Session("Username") <> "" And Session("Password") <> "" Then


            Try
                lblMessage.Visible = False

                Dim rsURI As New ReportServerURI


                Dim rs2005 As New ReportingService2005.ReportingServiceSoapClient

                ' The service endpoint is derived from the stored server URL by ReportServerURI,
                ' using the "RS2008" form.
                rs2005.Url = rsURI.GetReportService(New Uri(CType(Session("ServerURL"), String)), "RS2008").ToString

                ' A blank domain gives a two-part credential; otherwise the domain is passed as
                ' the third part.
                If Session("Domain") = "" Then
                    rs2005.Credentials = New Net.NetworkCredential(CType(Session("Username"), String), CType(Session("Password"), String))
                Else
                    rs2005.Credentials = New Net.NetworkCredential(CType(Session("Username"), String), CType(Session("Password"), String), CType(Session("Domain"), String))
                End If

                Dim objCol As New ArrayList

                Dim objItem As ReportingService2005.CatalogItem
                Dim objItems As ReportingService2005.CatalogItem()

                ' The recursive listing returns every nested item with its full path, so
                ' subfolders at any depth appear in the drop-down.
                objItems = rs2005.ListChildren("/", True)

                'First add the root folder

                Dim objFolder As New ReportingService2005.CatalogItem
                objFolder.Path = "/"
                objFolder.Name = "/"
                objFolder.Type = ReportingService2005.ItemTypeEnum.Folder

                objCol.Add(objFolder)

                'Now find all the folders and add them
                For Each objItem In objItems
                    If objItem.Hidden = False And objItem.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        objCol.Add(objItem)
                    End If
                Next

                cmbFolder.DataSource = objCol
                cmbFolder.DataValueField = "Path"
                cmbFolder.DataTextField = "Path"
                ' The path is both text and value, so the selected value can be passed straight to
                ' ListChildren and the permission queries.
                cmbFolder.DataBind()

                ' Must run after DataBind so the restored value exists among the items.
                SetFolder()

                lblMessage.Visible = True
                lblMessage.Text = "Connection to report server OK."
                lblMessage.ForeColor = Drawing.Color.Green

            Catch ex As Exception

                lblMessage.Visible = True

                lblMessage.ForeColor = Drawing.Color.Red
                lblMessage.Text = "There was a problem connecting to the following report service: " & Session("ServerURL") & " the error was " & ex.Message

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Lists only the direct children of the selected folder. Unlike GetFolders it does not catch
    ''' errors, which reach the caller's handler in Page_Load or ChangeReportServer.
    ''' </summary>
    Public Sub GetReports()
        If Not cmbFolder.SelectedValue = "" Then

            Dim objItems As ReportingService2005.CatalogItem()

            Dim rs2005 As New ReportingService2005.ReportingServiceSoapClient
            Dim rsURI As New ReportServerURI


            rs2005.Url = rsURI.GetReportService(New Uri(CType(Session("ServerURL"), String)), "RS2008").ToString

            If Session("Domain") = "" Then
                rs2005.Credentials = New Net.NetworkCredential(CType(Session("Username"), String), CType(Session("Password"), String))
            Else
                rs2005.Credentials = New Net.NetworkCredential(CType(Session("Username"), String), CType(Session("Password"), String), CType(Session("Domain"), String))
            End If


            objItems = rs2005.ListChildren(cmbFolder.SelectedValue, False)

            BuildReportIndex(objItems, CType(Session("ServerId"), Integer), cmbFolder.SelectedValue)

        End If

    End Sub

    ''' <summary>
    ''' Copies the catalog into a sortable list and adds one header row. It then adds one row for
    ''' each visible folder, report or linked report; other item types are skipped. Permission rows
    ''' for the whole folder are read once. Each item is marked when a row matches its server, path
    ''' and type with a count above zero.
    ''' </summary>
    Private Sub BuildReportIndex(ByVal Catalog As ReportingService2005.CatalogItem(), ByVal ServerId As Integer, ByVal Folder As String)

        Dim col As ArrayList = New ArrayList
        Dim objItem As ReportingService2005.CatalogItem

        For Each objItem In Catalog
            col.Add(objItem)
        Next

        col.Sort()

        Dim HeadertableRow As TableHeaderRow = New TableHeaderRow
        Dim HeadercellBlank As New TableHeaderCell
        Dim HeadercellFile As New TableHeaderCell
        Dim HeadercellType As New TableHeaderCell
        Dim HeadercellLink As New TableHeaderCell

        HeadercellFile.Text = "Item"
        HeadercellType.Text = "Has Permissions"
        HeadercellLink.Text = "Edit Permissions"

        HeadertableRow.Cells.Add(HeadercellBlank)
        HeadertableRow.Cells.Add(HeadercellFile)
        HeadertableRow.Cells.Add(HeadercellType)
        HeadertableRow.Cells.Add(HeadercellLink)

        tblReports.Rows.Add(HeadertableRow)

        Dim ssrs As New SSRSController

        Dim objPermissions As New ArrayList

        objPermissions = ssrs.GetFolderPermissions(ServerId, Folder)

        For Each objItem In col

            If Not objItem.Hidden Then

                If objItem.Type = ReportingService2005.ItemTypeEnum.Folder Or objItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport Or objItem.Type = ReportingService2005.ItemTypeEnum.Report Then

                    Dim tableRow As TableRow = New TableRow
                    Dim cellBlank As New TableCell
                    Dim cellFile As New TableCell
                    Dim cellType As New TableCell
                    Dim cellLink As New TableCell
                    Dim img As New ImageButton
                    Dim blnHasPermissions As Boolean = False


                    ' Linked reports are matched against "Report" entries and tagged "|Report", so
                    ' they share the report permission type.
                    If objItem.Type = ReportingService2005.ItemTypeEnum.Report Or objItem.Type = ReportingService2005.ItemTypeEnum.LinkedReport Then
                        cellBlank.Text = "<img src='" & Me.TemplateSourceDirectory & "/images/Report.gif'>"
                        cellFile.Text = objItem.Name

                        For Each objPermission As SSRSFolderPermission In objPermissions
                            If ServerId = objPermission.ServerId Then
                                If objItem.Path = objPermission.ItemPath Then
                                    If "Report" = objPermission.EnumType Then
                                        If objPermission.PermissionCount > 0 Then
                                            blnHasPermissions = True
                                        End If
                                    End If
                                End If

                            End If
                        Next


                        If blnHasPermissions Then
                            cellType.Text = "<div align='center'><img src='" & Me.TemplateSourceDirectory & "/images/check_icon.png'></div>"
                        End If


                        ' The argument has the form "serverId|path|type", for example
                        ' "2|/Sales/Monthly|Report". btnEditPermissions_Click splits it back into
                        ' these three fields by position.
                        img.CommandArgument = ServerId.ToString & "|" & objItem.Path & "|Report"

                    End If

                    If objItem.Type = ReportingService2005.ItemTypeEnum.Folder Then
                        cellBlank.Text = "<img src='" & Me.TemplateSourceDirectory & "/images/Folder.gif'>"
                        cellFile.Text = objItem.Name

                        For Each objPermission As SSRSFolderPermission In objPermissions
                            If ServerId = objPermission.ServerId Then
                                If objItem.Path = objPermission.ItemPath Then
                                    If "Folder" = objPermission.EnumType Then
                                        If objPermission.PermissionCount > 0 Then
                                            blnHasPermissions = True
                                        End If
                                    End If
                                End If

                            End If
                        Next


                        If blnHasPermissions Then
                            cellType.Text = "<div align='center'><img src='" & Me.TemplateSourceDirectory & "/images/check_icon.png'></div>"
                        End If


                        img.CommandArgument = ServerId.ToString & "|" & objItem.Path & "|Folder"
                    End If

                    img.ImageUrl = "~/images/edit.gif"
                    ' The handler is attached on every rebuild. This is why the table must be
                    ' rebuilt during Load for a click to reach it.
                    AddHandler img.Click, AddressOf btnEditPermissions_Click

                    cellLink.HorizontalAlign = HorizontalAlign.Center
                    cellLink.Controls.Add(img)


                    tableRow.Cells.Add(cellBlank)
                    tableRow.Cells.Add(cellFile)
                    tableRow.Cells.Add(cellType)
                    tableRow.Cells.Add(cellLink)

                    tblReports.Rows.Add(tableRow)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Reads the button's argument: field 0 is the server id, field 1 the item path and field 2 the
    ''' type. The path and type are kept in labels so lnkSave_Click knows which item it is saving.
    ''' </summary>
    Protected Sub btnEditPermissions_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

        Dim strCommandArgument As String = CType(sender, ImageButton).CommandArgument

        mvPermissions.ActiveViewIndex = 1

        lblItemType.Text = strCommandArgument.Split("|"c)(2)
        lblItemPath.Text = strCommandArgument.Split("|"c)(1)

        PopulateReportGrid(CType(strCommandArgument.Split("|"c)(0), Integer), strCommandArgument.Split("|"c)(1), strCommandArgument.Split("|"c)(2))

    End Sub

    ''' <summary>
    ''' Redirects to the tab's own URL. The next request is then a first load, which returns to the
    ''' list view and rereads settings.
    ''' </summary>
    Protected Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Dim navManager = Me.DependencyProvider.GetRequiredService(Of DotNetNuke.Abstractions.INavigationManager)
        Response.Redirect(navManager.NavigateURL(Me.TabId))
    End Sub

    ''' <summary>
    ''' Used for fatal conditions, so it hides the selectors, the table and the delete button along
    ''' with showing the text.
    ''' </summary>
    Private Sub DisplayMessage(ByVal Message As String)
        lblMessage.Visible = True
        lblMessage.Text = Message
        lblMessage.ForeColor = Drawing.Color.Red
        tblReports.Visible = False
        tblSelectors.Visible = False
        btnDeleteFolderPermissions.Visible = False

    End Sub

    Protected Sub cmbReportServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReportServer.SelectedIndexChanged
        ChangeReportServer(cmbReportServer.SelectedValue)
    End Sub

    ''' <summary>
    ''' Copies the chosen server's details from the cached list into session. If no server matches,
    ''' the previous server's details stay in place. Rows are cleared first because Page_Load may
    ''' already have built the old server's table in this request.
    ''' </summary>
    Private Sub ChangeReportServer(ByVal strServerId As String)
        Dim objServer As SSRSInfo
        Dim objServers As ArrayList
        objServers = CType(Session("Servers"), ArrayList)
        ' A session that lost the list reads it again.
        If objServers Is Nothing Then objServers = New SSRSController().GetServers(PortalId)

        For Each objServer In objServers
            ' Compares the integer id with the drop-down's string value through VB conversion, so
            ' "2" matches server 2.
            If objServer.ServerId = strServerId Then
                Session("ServerId") = objServer.ServerId
                Session("ServerURL") = objServer.ServerURL
                Session("Username") = objServer.UserName
                Session("Password") = objServer.Password
                Session("Domain") = objServer.Domain
                Session("ServerVersion") = objServer.ServerVersion
            End If
        Next

        tblReports.Rows.Clear()

        ' A server that cannot be reached or refuses the login is reported in the module.
        Try
            Go()
        Catch exc As Exception
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Restores a folder kept in Session("Folder"). Setting a value that is not in the list throws,
    ''' and the error is ignored, so the drop-down keeps its first item, the root "/".
    ''' </summary>
    Private Sub SetFolder()
        Try

            If Session("Folder") <> "" Then
                cmbFolder.SelectedValue = CType(Session("Folder"), String)
            End If
        Catch ex As Exception

        End Try
        _folder = cmbFolder.SelectedValue

    End Sub

    ''' <summary>
    ''' Deletes stored permissions for the selected folder on the current server, then clears and
    ''' rebuilds the table so the check marks reflect the deletion.
    ''' </summary>
    Protected Sub btnDeleteFolderPermissions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteFolderPermissions.Click

        Dim ssrs As New SSRSController

        ssrs.DeleteFolderPermissions(CType(Session("ServerId"), Integer), cmbFolder.SelectedValue)

        tblReports.Rows.Clear()

        PopulateGrid()

    End Sub


    ''' <summary>
    ''' Left-joins every role of the portal (the predicate accepts all) to the stored permissions
    ''' for the item. Each role without a match appears once with AllowView "false". For example,
    ''' with roles 1 and 2 and a permission stored for role 2, the grid shows (1, false) and (2,
    ''' true). A role with two stored rows appears twice.
    ''' </summary>
    Protected Sub PopulateReportGrid(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String)

        Dim rc As New DotNetNuke.Security.Roles.RoleController

        Dim arrRoles As New ArrayList(rc.GetRoles(PortalId, Function(r) True))

        Dim ssrs As New SSRSController
        Dim objPermissions As New ArrayList

        objPermissions = ssrs.GetReportPermissions(ServerId, ItemPath, EnumType)

        Dim rolesPermissionsMapped = From role As DotNetNuke.Security.Roles.RoleInfo In arrRoles
                                     Group Join permission As SSRSReportPermission In objPermissions
                                         On role.RoleID Equals permission.RoleId
                                         Into reportPermission = Group
                                     From rolePermission In reportPermission.DefaultIfEmpty()
                                     Select RoleId = role.RoleID,
                                            role.RoleName,
                                            AllowView = If(rolePermission Is Nothing, "false", "true")
        ' AllowView is a string, so the repeater template binds it as text.
        rptRoles.DataSource = rolesPermissionsMapped
        rptRoles.DataBind()

    End Sub

    ''' <summary>
    ''' Replaces the item's permissions as a whole: it deletes every stored row for the item, then
    ''' inserts one row for each checked role, reading the role id from the row's label. The current
    ''' folder is stored with each row because the list view loads permissions by folder. The table
    ''' is rebuilt here because Page_Load skipped it while the role view was active.
    ''' </summary>
    Protected Sub lnkSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkSave.Click
        Dim ssrs As New SSRSController

        Dim chkAllowView As New CheckBox
        Dim lblRoleId As New Label

        Dim strRoleId As String

        ssrs.DeleteReportPermissions(CType(Session("ServerId"), Integer), lblItemPath.Text, lblItemType.Text)

        For Each item As RepeaterItem In rptRoles.Items

            lblRoleId = CType(item.FindControl("lblRoleId"), Label)
            chkAllowView = CType(item.FindControl("chkAllowView"), CheckBox)

            strRoleId = lblRoleId.Text

            If chkAllowView.Checked Then
                Dim obj As New SSRSReportPermission

                obj.ServerId = CType(Session("ServerId"), Integer)
                obj.PortalId = PortalId
                obj.RoleId = CType(strRoleId, Integer)
                obj.ItemPath = lblItemPath.Text
                obj.EnumType = lblItemType.Text
                obj.Folder = cmbFolder.SelectedValue

                ssrs.InsertReportPermissions(obj)

            End If
        Next

        mvPermissions.ActiveViewIndex = 0

        PopulateGrid()

    End Sub


    ''' <summary>
    ''' Discards the checkbox changes and returns to the list. The table is rebuilt here for the
    ''' same reason as in lnkSave_Click.
    ''' </summary>
    Protected Sub lnkCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkCancel.Click

        mvPermissions.ActiveViewIndex = 0

        PopulateGrid()

    End Sub


End Class
