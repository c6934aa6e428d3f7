' Lets an administrator maintain the current portal's report server connections in an editable
' grid: listing, inline edit, delete, adding through the footer row, and a connection test. Every
' change goes through SSRSController and ends with BindData, which reloads the portal's servers
' and rebinds the grid. The footer row holds the fields for a new server; it is hidden while a row
' is edited and shown again after a save or a cancel. A blank password on edit or test falls back
' to the stored one through GetPassword.
Imports DotNetNuke.Abstractions
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports Microsoft.Extensions.DependencyInjection

Imports System.Web.UI.WebControls
Imports System.Collections
Imports System.Drawing
Imports System.Net
Imports System.Text

Public Class ServerAdmin
    Inherits DotNetNuke.Entities.Modules.PortalModuleBase

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Page.IsPostBack Then
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' Reloads all servers of the current portal; callers set EditItemIndex and ShowFooter first so
    ''' the new layout takes effect on this bind.
    ''' </summary>
    Public Sub BindData()
        Dim objSSRSController As New SSRSController
        Dim arrServers As ArrayList
        arrServers = objSSRSController.GetServers(PortalId)

        dgServers.DataSource = arrServers
        dgServers.DataBind()
    End Sub

    Protected Sub dgServers_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgServers.CancelCommand
        dgServers.EditItemIndex = -1
        dgServers.ShowFooter = True
        BindData()
    End Sub

    Protected Sub dgServers_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgServers.DeleteCommand
        Dim objSSRSController As New SSRSController()
        ' The server id is the clicked row's entry in DataKeys, looked up by its item index.
        objSSRSController.DeleteServer(Convert.ToInt32(dgServers.DataKeys(e.Item.ItemIndex)))
        BindData()
    End Sub

    Protected Sub dgServers_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgServers.EditCommand
        dgServers.EditItemIndex = e.Item.ItemIndex
        dgServers.ShowFooter = False
        BindData()
    End Sub

    Protected Sub dgServers_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgServers.ItemCommand
        ' Edit, cancel, update and delete also pass through here but are handled by their own
        ' events; only test2008 and insert act here.
        If e.CommandName = "test2008" Then
            #Region " Test 2008 Service "

            Try
                Dim txtPassword As New TextBox
                txtPassword = CType(e.Item.FindControl("edPassword"), TextBox)

                Dim strPassword As String

                ' The password is a non-empty typed one while a row is in edit mode, the footer's
                ' typed one (even if empty) for a new server, and otherwise the stored one for the
                ' row's key. Example: testing an edited row with the password box left blank falls
                ' through to the stored password.
                If dgServers.EditItemIndex > -1 AndAlso txtPassword.Text <> "" Then
                    strPassword = txtPassword.Text
                    txtPassword.Attributes.Add("edPassword", txtPassword.Text)
                ElseIf e.Item.ItemType = ListItemType.Footer Then
                    strPassword = txtPassword.Text
                Else
                    strPassword = GetPassword(Convert.ToInt32(dgServers.DataKeys(e.Item.ItemIndex)))
                End If

                Dim rsInfo As New SSRSInfo

                rsInfo.Domain = CType(e.Item.FindControl("edDomain"), TextBox).Text
                rsInfo.Password = Global.Licensing.Utilities.CryptoHelper.EncryptTripleDes(strPassword, RSCommon.AppServerPasswordKey)
                rsInfo.UserName = CType(e.Item.FindControl("edUserName"), TextBox).Text
                rsInfo.ServerURL = CType(e.Item.FindControl("edServerURL"), TextBox).Text
                rsInfo.ServerVersion = CType(e.Item.FindControl("ddVersion"), DropDownList).SelectedValue

                ' Either value counts as no version chosen, so no test runs and the localized
                ' SelectVersion message is shown in red.
                If rsInfo.ServerVersion = "Select" Or rsInfo.ServerVersion = "None" Then
                    lblMessage.Text = DotNetNuke.Services.Localization.Localization.GetString("SelectVersion", Me.LocalResourceFile)
                    lblMessage.Visible = True
                    lblMessage.ForeColor = Color.Red
                Else
                    Test2008(rsInfo)
                    lblMessage.Text = "Connection Test Successful"
                    lblMessage.Visible = True
                    lblMessage.ForeColor = Color.Green
                End If

            Catch ex As Exception
                ' Any failure, whether a missing control or a rejected connection, ends here and
                ' shows the exception message.
                lblMessage.Text = "Connection Test Failed<br>" & ex.Message
                lblMessage.Visible = True
                lblMessage.ForeColor = Color.Red
            End Try

            #End Region
        ElseIf e.CommandName = "insert" Then
            ' An empty server URL silently skips the insert.
            If CType(e.Item.FindControl("edServerURL"), TextBox).Text <> "" Then
                PerformInsertOrUpdate("INSERT", e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the portal's servers linearly by id and returns Password as held in SSRSInfo, or an
    ''' empty string when no server matches.
    ''' </summary>
    Private Function GetPassword(ByVal id As Integer) As String

        Dim objSSRSController As New SSRSController
        Dim arrServers As ArrayList
        arrServers = objSSRSController.GetServers(PortalId)

        For Each s As SSRSInfo In arrServers
            If s.ServerId = id Then Return s.Password
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Proves connectivity by listing the whole catalog recursively from the root through the
    ''' ReportingService2005 SOAP client. The endpoint comes from ReportServerURI.GetReportService,
    ''' and any error propagates to the caller.
    ''' </summary>
    Protected Sub Test2008(ByVal rsInfo As SSRSInfo)
        Dim rsURI As ReportServerURI = New ReportServerURI

        Dim rs As New ReportingService2005.ReportingServiceSoapClient

        rs.Url = rsURI.GetReportService(New Uri(rsInfo.ServerURL), "URI").ToString

        If rsInfo.Domain = "" Then
            rs.Credentials = New NetworkCredential(rsInfo.UserName, rsInfo.Password)
        Else
            rs.Credentials = New NetworkCredential(rsInfo.UserName, rsInfo.Password, rsInfo.Domain)
        End If

        rs.ListChildren("/", True)

    End Sub

    Protected Sub dgServers_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles dgServers.ItemCreated

        Select Case e.Item.ItemType
            Case ListItemType.Item, ListItemType.AlternatingItem

                ' Only data rows get the CommandName attribute on their test button; header,
                ' footer and edit rows are left as built.
                CType(e.Item.FindControl("cmdTest2008"), ImageButton).Attributes.Add("CommandName", "test2008")

        End Select
    End Sub

    Protected Sub dgServers_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgServers.UpdateCommand
        PerformInsertOrUpdate("UPDATE", e)
    End Sub

    Protected Sub PerformInsertOrUpdate(ByVal Mode As String, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs)
        Try
            Dim serverid As Integer = 0, serverurl As String, serverversion As String, username As String, password As String, domain As String
            serverurl = CType(e.Item.FindControl("edServerURL"), TextBox).Text
            username = CType(e.Item.FindControl("edUserName"), TextBox).Text
            password = CType(e.Item.FindControl("edPassword"), TextBox).Text
            domain = CType(e.Item.FindControl("edDomain"), TextBox).Text
            serverversion = CType(e.Item.FindControl("ddVersion"), DropDownList).SelectedValue

            ' For INSERT the id stays 0. For updates the id comes from DataKeys, and a blank
            ' password box keeps the stored password instead of clearing it.
            If Mode <> "INSERT" Then
                serverid = Convert.ToInt32(dgServers.DataKeys(e.Item.ItemIndex))
                If password = "" Then
                    password = GetPassword(serverid)
                End If
            End If

            Dim objSSRSController As New SSRSController
            Dim rsInfo As New SSRSInfo
            rsInfo.PortalId = PortalId
            rsInfo.ServerURL = serverurl
            rsInfo.UserName = username
            ' The password goes through EncryptTripleDes with RSCommon.AppServerPasswordKey before
            ' being handed to the controller.
            rsInfo.Password = Global.Licensing.Utilities.CryptoHelper.EncryptTripleDes(password, RSCommon.AppServerPasswordKey)
            rsInfo.ServerId = serverid
            rsInfo.ServerVersion = serverversion
            rsInfo.Domain = domain

            objSSRSController.UpdateServer(rsInfo)

            lblMessage.Text = ""
            lblMessage.Visible = False
        Catch exc As Exception
            lblMessage.Visible = True
            lblMessage.ForeColor = Color.Red
            lblMessage.Text = "Error while " & Mode & " ... " & exc.Message
        End Try
        ' Runs whether the save succeeded or not: edit mode ends, the footer returns and the grid
        ' reloads, and any error label stays visible.
        dgServers.ShowFooter = True
        dgServers.EditItemIndex = -1
        BindData()
    End Sub

    Protected Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        ' INavigationManager is resolved from the module's DependencyProvider, and the redirect
        ' returns to this module's own page.
        Dim _navigationManager As INavigationManager = DependencyProvider.GetRequiredService(Of INavigationManager)()
        Response.Redirect(_navigationManager.NavigateURL(TabId))

    End Sub

End Class
