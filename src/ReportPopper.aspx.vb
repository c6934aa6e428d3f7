' Renders one server report in a full-page Report Viewer. Every display option, the report path,
' the server URL, the credentials and the report parameters come from session values stored under
' keys scoped by the ModuleId query-string value. Nothing is read from the database here, so those
' values must already be in session when the page opens. When the report path or server URL is
' missing, the viewer is hidden and nothing else runs.
Imports Microsoft.Reporting.WebForms
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class ReportPopper
    Inherits Page

    ''' <summary>
    ''' Reads one session value for this page's module. The key is RSCommon.SessionKey combined with
    ''' the ModuleId query-string value, which falls back to -1 when it is missing or not an
    ''' integer, so a bad query string reads a different set of keys.
    ''' </summary>
    Private ReadOnly Property GetValue(key As String) As Object
        Get
            ' Try to parse a value from the query string.
            Dim moduleId As Integer
            If Not Integer.TryParse(Request.QueryString(ParameterKeys.ModuleId), moduleId) Then
                ' otherwise assign a default value
                moduleId = -1
            End If
            Return Session(RSCommon.SessionKey(moduleId, key))
        End Get
    End Property


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If GetValue(ParameterKeys.ReportPath) Is Nothing OrElse GetValue(ParameterKeys.ServerURL) Is Nothing Then
            ReportViewer2.Visible = False
            Exit Sub
        Else
            If DotNetNuke.Framework.AJAX.IsInstalled Then
                ' Set on every request, postbacks included, but only when DotNetNuke reports AJAX
                ' as installed; a missing timeout converts to 0.
                ScriptManager.GetCurrent(Me.Page).AsyncPostBackTimeout = CInt(GetValue(ParameterKeys.Timeout))
            End If

            ' Postbacks reuse what the viewer already holds, so options, credentials, URL and path
            ' are applied only on the first request.
            If IsPostBack = False Then
                ReportViewer2.ShowBackButton = CBool(GetValue(ParameterKeys.ShowBackButton))
                ReportViewer2.ShowExportControls = CBool(GetValue(ParameterKeys.ShowExportControls))
                ReportViewer2.ShowFindControls = CBool(GetValue(ParameterKeys.ShowFindControls))
                ReportViewer2.ShowPageNavigationControls = CBool(GetValue(ParameterKeys.ShowPageNavigationControls))
                ReportViewer2.ShowPrintButton = CBool(GetValue(ParameterKeys.ShowPrintButton))
                ReportViewer2.ShowRefreshButton = CBool(GetValue(ParameterKeys.ShowRefreshButton))
                ReportViewer2.Width = CType(GetValue(ParameterKeys.Width), Unit)
                ReportViewer2.Height = CType(GetValue(ParameterKeys.Height), Unit)
                ReportViewer2.ZoomMode = CType(GetValue(ParameterKeys.ZoomMode), ZoomMode)
                ReportViewer2.ZoomPercent = CInt(GetValue(ParameterKeys.ZoomPercent))
                ReportViewer2.PromptAreaCollapsed = CBool(GetValue(ParameterKeys.PromptAreaCollapsed))
                ReportViewer2.ShowParameterPrompts = CBool(GetValue(ParameterKeys.ShowParameterPrompts))
                ReportViewer2.ShowDocumentMapButton = CBool(GetValue(ParameterKeys.ShowDocumentMapButton))
                ReportViewer2.DocumentMapCollapsed = CBool(GetValue(ParameterKeys.DocumentMapCollapsed))
                ReportViewer2.DocumentMapWidth = CType(GetValue(ParameterKeys.DocumentMapWidth), Unit)
                ReportViewer2.SizeToReportContent = CBool(GetValue(ParameterKeys.SizeToReportContent))

                Dim secureURI As ReportServerURI = New ReportServerURI
                Dim cred As ReportServerCredentials

                ReportViewer2.Visible = True

                ' A missing or empty stored domain passes an empty domain to the credentials.
                If GetValue(ParameterKeys.Domain) = "" Then
                    cred = New ReportServerCredentials(CStr(GetValue(ParameterKeys.UserName)), CStr(GetValue(ParameterKeys.Password)), "")
                Else
                    cred = New ReportServerCredentials(CStr(GetValue(ParameterKeys.UserName)), CStr(GetValue(ParameterKeys.Password)), CStr(GetValue(ParameterKeys.Domain)))
                End If


                ReportViewer2.ServerReport.ReportServerCredentials = cred
                ReportViewer2.ServerReport.ReportServerUrl = New Uri(secureURI.GetReportServer(New Uri(CStr(GetValue(ParameterKeys.ServerURL)))).ToString)

                ReportViewer2.ServerReport.ReportPath = CStr(GetValue(ParameterKeys.ReportPath))

                ' ParameterCount must be present in session, since ToString is called on it;
                ' parameters are pushed only when the count is positive.
                If CInt(GetValue(ParameterKeys.ParameterCount).ToString) > 0 Then
                    ReportViewer2.ServerReport.SetParameters(GetValue(ParameterKeys.DNNParameters))
                End If
            End If
        End If
    End Sub

End Class
