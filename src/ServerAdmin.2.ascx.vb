' Lets an administrator list, add, edit, delete and test the report servers registered for the
' current portal, using a data grid whose footer row holds the inputs for a new server. Every
' change goes through SSRSController and ends with BindData, which reloads the grid from the
' database. Entering edit mode hides the footer and leaving it shows the footer again, so only one
' set of inputs is active at a time. Passwords are encrypted with the application key before they
' are put into an SSRSInfo, and Test checks a connection without saving anything.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Mail
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Abstractions
Imports DotNetNuke.Entities
Imports Microsoft.Extensions.DependencyInjection

Imports System.Web.UI
Imports System.Web.UI.WebControls.WebControl

Partial Public Class ServerAdmin
	Inherits Entities.Modules.PortalModuleBase

	Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
		' Binding only on the first request keeps the grid's view state, including the edit row,
		' intact on postbacks.
		If Not Page.IsPostBack Then
			BindData()
		End If
	End Sub

  Public Sub BindData()
    Dim objSSRSController As New SSRSController
        Dim arrServers As ArrayList = objSSRSController.GetServers(PortalId)
    dgServers.DataSource = arrServers
    dgServers.DataBind()
  End Sub

    ''' <summary>
    ''' Leaving edit mode brings the footer with the add-server inputs back.
    ''' </summary>
    Protected Sub dgServers_CancelCommand(source As Object, e As DataGridCommandEventArgs) Handles dgServers.CancelCommand
        dgServers.EditItemIndex = -1
        dgServers.ShowFooter = True
        BindData()
    End Sub

    Protected Sub dgServers_DeleteCommand(source As Object, e As DataGridCommandEventArgs) Handles dgServers.DeleteCommand
        Dim objSSRSController As New SSRSController
        ' DataKeys is indexed by the clicked row's position, which gives the server id that was
        ' bound for that row.
        objSSRSController.DeleteServer(Convert.ToInt32(dgServers.DataKeys(e.Item.ItemIndex)))
        BindData()
    End Sub

    Protected Sub dgServers_EditCommand(source As Object, e As DataGridCommandEventArgs) Handles dgServers.EditCommand
        ' Editing a row hides the footer, so the add inputs and the edit inputs are never shown
        ' together. Rebinding is needed for the row to render its edit template.
        dgServers.EditItemIndex = e.Item.ItemIndex
        dgServers.ShowFooter = False
        BindData()
    End Sub
    Protected Sub dgServers_ItemCommand(source As Object, e As DataGridCommandEventArgs) Handles dgServers.ItemCommand
        If e.CommandName = "Test" Then
            Try
                Dim strPassword As String
                Dim txtPassword As New TextBox

                txtPassword = e.Item.FindControl("txtPassword")

                ' In edit mode the typed text is copied into the value attribute so it is rendered
                ' back into the box. The footer path reads the typed text as well.
                If dgServers.EditItemIndex > -1 Then 'edit mode
                    strPassword = txtPassword.Text
                    txtPassword.Attributes.Add("value", txtPassword.Text)
                Else 'footer
                    strPassword = txtPassword.Text
                End If

                Dim rsInfo As New SSRSInfo
                rsInfo.Domain = CType(e.Item.FindControl("txtDomain"), TextBox).Text
                rsInfo.Password = Crypto.Encrypt(strPassword, RSCommon.AppServerPasswordKey)
                rsInfo.UserName = CType(e.Item.FindControl("txtUsername"), TextBox).Text
                rsInfo.ServerURL = CType(e.Item.FindControl("txtServerURL"), TextBox).Text
                rsInfo.ServerVersion = CType(e.Item.FindControl("cmbServerVersion"), DropDownList).SelectedValue

                ' Every version from RS2008 through RS2022 is tested the same way. A selected
                ' value in neither list leaves the message unchanged.
                If rsInfo.ServerVersion = "RS2008" Or rsInfo.ServerVersion = "RS2012" Or rsInfo.ServerVersion = "RS2014" Or rsInfo.ServerVersion = "RS2016" Or rsInfo.ServerVersion = "RS2017" Or rsInfo.ServerVersion = "RS2019" Or rsInfo.ServerVersion = "RS2022" Then
                    ' Test2008 returns only if the call succeeds. Any failure throws and is shown
                    ' by the Catch below with the exception text.
                    Test2008(rsInfo)
                    lblMessage.Text = "Connection to report server is OK."
                    lblMessage.Visible = True
                    lblMessage.ForeColor = Drawing.Color.Green
                ElseIf rsInfo.ServerVersion = "RS2005" Or rsInfo.ServerVersion = "RSAZURE" Then
                    lblMessage.Text = DotNetNuke.Services.Localization.Localization.GetString("DeprecatedRS2005Version", LocalResourceFile) 'We no longer support RS2005.  Support for this RS version has been deprecated.
                    lblMessage.Visible = True
                    lblMessage.ForeColor = Drawing.Color.Red
                End If
            Catch ex As Exception
                lblMessage.Text = "There was an error: " & ex.Message
                lblMessage.Visible = True
                lblMessage.ForeColor = Drawing.Color.Red
            End Try
        ElseIf e.CommandName = "AddServer" Then
            ' An empty server URL makes Add do nothing, and no message is shown.
            If CType(e.Item.FindControl("txtServerURL"), TextBox).Text <> "" Then
                PerformInsertOrUpdate("Insert", e)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Proves the connection by requesting the whole catalog recursively from the root. The result
    ''' is discarded.
    ''' </summary>
    Protected Sub Test2008(rsInfo As SSRSInfo)
        Dim rsURI As New ReportServerURI
        Dim rs2008 As New ReportingService2005.ReportingServiceSoapClient

        ' The service endpoint is derived from the entered server URL in the RS2008 form,
        ' whichever of the newer versions was chosen.
        rs2008.Url = rsURI.GetReportService(New Uri(rsInfo.ServerURL), "RS2008").ToString()
        If rsInfo.Domain = "" Then
            rs2008.Credentials = New System.Net.NetworkCredential(rsInfo.UserName, rsInfo.Password)
        Else
            rs2008.Credentials = New System.Net.NetworkCredential(rsInfo.UserName, rsInfo.Password, rsInfo.Domain)
        End If

        rs2008.ListChildren("/", True)

    End Sub

    Protected Sub dgServers_ItemCreated(sender As Object, e As DataGridItemEventArgs) Handles dgServers.ItemCreated
        Select Case e.Item.ItemType
            Case ListItemType.AlternatingItem, ListItemType.Item
                ' Only data rows get the browser confirmation. Returning false from it cancels the
                ' postback, so the delete command never fires.
                CType(e.Item.FindControl("imgDelete"), ImageButton).Attributes.Add("onclick", "return confirm('Are you sure you want to delete this server?');")
        End Select
    End Sub

    Protected Sub dgServers_UpdateCommand(source As Object, e As DataGridCommandEventArgs) Handles dgServers.UpdateCommand
        PerformInsertOrUpdate("Update", e)
    End Sub

    ''' <summary>
    ''' Insert and Update share one path: an insert sends ServerId 0, an update sends the row's key,
    ''' and both call UpdateServer on the controller.
    ''' </summary>
    Protected Sub PerformInsertOrUpdate(Mode As String, e As DataGridCommandEventArgs)
        Dim intServerID As Integer = 0
        Dim strServerURL As String
        Dim strUsername As String
        Dim strPassword As String
        Dim strDomain As String
        Dim strServerVersion As String

        Try
            strServerURL = CType(e.Item.FindControl("txtServerURL"), TextBox).Text
            strUsername = CType(e.Item.FindControl("txtUsername"), TextBox).Text
            strPassword = CType(e.Item.FindControl("txtPassword"), TextBox).Text
            strDomain = CType(e.Item.FindControl("txtDomain"), TextBox).Text
            strServerVersion = CType(e.Item.FindControl("cmbServerVersion"), DropDownList).SelectedValue

            ' Only in update mode is e.Item a bound data row whose index maps into DataKeys; the
            ' footer row has no key.
            If Mode <> "Insert" Then intServerID = Convert.ToInt32(dgServers.DataKeys(e.Item.ItemIndex))

            Dim objSSRSController As New SSRSController
            Dim rsInfo As New SSRSInfo
            rsInfo.PortalId = PortalId
            rsInfo.ServerURL = strServerURL
            rsInfo.UserName = strUsername
            rsInfo.Password = Crypto.Encrypt(strPassword, RSCommon.AppServerPasswordKey)
            rsInfo.ServerId = intServerID
            rsInfo.ServerVersion = strServerVersion
            rsInfo.Domain = strDomain
            objSSRSController.UpdateServer(rsInfo)

            lblMessage.Text = "" 'Empty it before to rebind data (to hide the Add new Server message)
            lblMessage.Visible = False
        Catch ex As Exception
            lblMessage.Visible = True
            lblMessage.ForeColor = Drawing.Color.Red
            lblMessage.Text = "Error during " & Mode & ": " & ex.Message
        End Try
        ' These steps run after both success and failure, so the grid always leaves edit mode and
        ' reloads. On failure, the error message stays visible.
        dgServers.ShowFooter = True
        dgServers.EditItemIndex = -1
        BindData()
    End Sub

    Protected Sub cmdBack_Click(sender As Object, e As System.EventArgs) Handles cmdBack.Click
        ' Resolves the navigation service from the platform's container and redirects to the
        ' current tab's URL.
        Dim navigationManager As INavigationManager = DependencyProvider.GetRequiredService(Of INavigationManager)()
        Response.Redirect(navigationManager.NavigateURL(TabId))
    End Sub

End Class
