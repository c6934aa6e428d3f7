' Renders one server report in a stand-alone page, configured entirely from values that another
' page has left in session state. On the first request it copies the viewer's display options,
' size and zoom from session. It then builds credentials and the report server URL, sets the
' report path and, when any are stored, the report parameters. Postbacks leave the viewer as
' already configured.
Imports Microsoft.Reporting.WebForms
Imports System
Imports System.Web
Imports System.Web.Caching
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security.Principal
Imports System.Web.Configuration
Imports DotNetNuke.Services.Cache


Public Class ReportPopper
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        If DotNetNuke.Framework.AJAX.IsInstalled Then
            ' The timeout also comes from session, so the launching page must store it before
            ' opening this page.
            ScriptManager.GetCurrent(Page).AsyncPostBackTimeout = Session("asyncpostbacktimeout")
        End If

        If Not IsPostBack Then
            Me.ReportViewer2.ShowBackButton = CType(Session("showback"), Boolean)
            Me.ReportViewer2.ShowExportControls = CType(Session("showexport"), Boolean)
            Me.ReportViewer2.ShowFindControls = CType(Session("showfind"), Boolean)
            Me.ReportViewer2.ShowPageNavigationControls = CType(Session("showpagenav"), Boolean)
            Me.ReportViewer2.ShowPrintButton = CType(Session("showprint"), Boolean)
            Me.ReportViewer2.ShowRefreshButton = CType(Session("showrefresh"), Boolean)

            Me.ReportViewer2.Width = Session("width")
            Me.ReportViewer2.Height = Session("height")

            Me.ReportViewer2.ZoomMode = CType(Session("zoommode"), ZoomMode)
            Me.ReportViewer2.ZoomPercent = CType(Session("zoompercent"), Integer)

            Me.ReportViewer2.PromptAreaCollapsed = CType(Session("promptareacollapsed"), Boolean)
            Me.ReportViewer2.ShowParameterPrompts = CType(Session("showparameterprompts"), Boolean)
            Me.ReportViewer2.ShowDocumentMapButton = CType(Session("showdocumentmapbutton"), Boolean)
            Me.ReportViewer2.DocumentMapCollapsed = CType(Session("documentmapcollapsed"), Boolean)
            Me.ReportViewer2.DocumentMapWidth = CType(Session("documentmapwidth"), Unit)
            Me.ReportViewer2.SizeToReportContent = CType(Session("sizetoreportcontent"), Boolean)

            Dim rsURI As New ReportServerURI
            Dim rsCredentials As ReportServerCredentials

            Me.ReportViewer2.Visible = True

            ' An empty stored domain gives credentials with an empty domain; otherwise the stored
            ' domain is used.
            If Session("strDomain") = "" Then
                rsCredentials = New ReportServerCredentials(Session("strUsername"), Session("strPassword"), "")
            Else
                rsCredentials = New ReportServerCredentials(Session("strUsername"), Session("strPassword"), Session("strDomain"))
            End If

            Me.ReportViewer2.ServerReport.ReportServerCredentials = rsCredentials
            ' The stored value is a report service address. GetReportServer turns it into the
            ' report server root that the viewer needs.
            Me.ReportViewer2.ServerReport.ReportServerUrl = New Uri(rsURI.GetReportServer(New Uri(Session("strReportService"))).ToString())
            Me.ReportViewer2.ServerReport.ReportPath = Session("strReport")


            ' The count is read as text and converted, so session must hold "p.count". When the
            ' count is zero, no parameters are set on the report.
            If CType(Session("p.count").ToString, Integer) > 0 Then
                Me.ReportViewer2.ServerReport.SetParameters(Session("p"))
            End If


        End If

    End Sub

End Class
