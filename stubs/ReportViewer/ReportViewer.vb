' Stand-in for the report viewer control (Microsoft.ReportViewer.WebForms): a plain WebControl that keeps a server report's url, path, credentials and parameters and shows it as the HTML the report server renders.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Security.Principal
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml

Namespace Microsoft.Reporting.WebForms
    Public Interface IReportServerCredentials
        ReadOnly Property ImpersonationUser As WindowsIdentity
        ReadOnly Property NetworkCredentials As ICredentials
        Function GetFormsCredentials(ByRef authCookie As Cookie, ByRef userName As String, ByRef password As String, ByRef authority As String) As Boolean
    End Interface

    Public Enum ZoomMode
        Percent
        PageWidth
        FullPage
    End Enum

    Public Enum ParameterDataType
        [String]
        [Boolean]
        [DateTime]
        [Integer]
        [Float]
    End Enum

    Public Class ReportParameter
        Public Property Name As String
        Public ReadOnly Property Values As New StringCollection()

        Public Sub New(name As String, value As String)
            Me.Name = name
            Values.Add(value)
        End Sub
    End Class

    Public Class ReportParameterInfo
        Public Property Name As String
        Public Property Prompt As String
        Public Property DataType As ParameterDataType
    End Class

    Public Class ReportParameterInfoCollection
        Inherits List(Of ReportParameterInfo)
    End Class

    Public Class Warning
        Public Property Message As String
    End Class

    ''' <summary>A report on a report server, reached by URL access: {ReportServerUrl}?{ReportPath}&amp;rs:...</summary>
    Public Class ServerReport
        Private ReadOnly _parameters As New List(Of ReportParameter)()

        Public Property ReportServerUrl As Uri
        Public Property ReportPath As String
        Public Property DisplayName As String
        Public Property ReportServerCredentials As IReportServerCredentials

        Public ReadOnly Property IsDrillthroughReport As Boolean
            Get
                ' Always False here, since there is no drillthrough; in the real control it is
                ' true while a drillthrough report is shown.
                Return False
            End Get
        End Property

        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            For Each parameter As ReportParameter In parameters
                _parameters.RemoveAll(Function(p) p.Name = parameter.Name)
                _parameters.Add(parameter)
            Next
        End Sub

        ''' <summary>The parameters the report defines, read from its definition on the server.</summary>
        Public Function GetParameters() As ReportParameterInfoCollection
            Dim definition As New XmlDocument()
            definition.LoadXml(Text.Encoding.UTF8.GetString(Request("&rs:Command=GetReportDefinition", Nothing)))
            Dim infos As New ReportParameterInfoCollection()
            For Each node As XmlElement In definition.SelectNodes("//Parameter")
                infos.Add(New ReportParameterInfo With {.Name = node.GetAttribute("Name"), .Prompt = node.GetAttribute("Prompt"),
                          .DataType = CType([Enum].Parse(GetType(ParameterDataType), If(node.GetAttribute("DataType"), "String"), True), ParameterDataType)})
            Next
            Return infos
        End Function

        ''' <summary>
        ''' deviceInfo is ignored, and format is passed to the server only as rs:Format.
        ''' </summary>
        Public Function Render(format As String, deviceInfo As String, ByRef mimeType As String, ByRef encoding As String, ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            Dim query As String = "&rs:Format=" & Uri.EscapeDataString(format)
            For Each parameter As ReportParameter In _parameters
                For Each value As String In parameter.Values
                    query &= "&" & Uri.EscapeDataString(parameter.Name) & "=" & Uri.EscapeDataString(If(value, ""))
                Next
            Next
            Dim bytes As Byte() = Request(query, mimeType)
            ' Encoding, extension, streams and warnings are fixed values here rather than what the
            ' rendering reports, so fileNameExtension is empty even for PDF or Excel output.
            encoding = "utf-8"
            fileNameExtension = ""
            streams = New String() {}
            warnings = New Warning() {}
            Return bytes
        End Function

        Private Function Request(query As String, ByRef contentType As String) As Byte()
            Dim web As HttpWebRequest = CType(WebRequest.Create(ReportServerUrl.ToString() & "?" & Uri.EscapeDataString(ReportPath).Replace("%2F", "/") & query), HttpWebRequest)
            ' Only NetworkCredentials is used; ImpersonationUser and GetFormsCredentials are never
            ' called, unlike the real control, which supports impersonation and forms
            ' authentication.
            If ReportServerCredentials IsNot Nothing Then web.Credentials = ReportServerCredentials.NetworkCredentials
            Using response As HttpWebResponse = CType(web.GetResponse(), HttpWebResponse), body As New MemoryStream()
                response.GetResponseStream().CopyTo(body)
                contentType = response.ContentType
                Return body.ToArray()
            End Using
        End Function
    End Class

    Public Class ReportViewer
        Inherits WebControl

        ''' <summary>
        ''' These toolbar, prompt, document map and zoom settings are only stored; RenderContents
        ''' reads none of them and draws no toolbar or parameter prompts, as the real control does.
        ''' </summary>
        Public Property ShowBackButton As Boolean = True
        Public Property ShowExportControls As Boolean = True
        Public Property ShowFindControls As Boolean = True
        Public Property ShowPageNavigationControls As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowZoomControl As Boolean = True
        Public Property ShowParameterPrompts As Boolean = True
        Public Property ShowDocumentMapButton As Boolean = True
        Public Property PromptAreaCollapsed As Boolean
        Public Property DocumentMapCollapsed As Boolean
        Public Property DocumentMapWidth As Unit
        Public Property AsyncRendering As Boolean = True
        Public Property SizeToReportContent As Boolean
        Public Property ZoomMode As ZoomMode = ZoomMode.Percent
        Public Property ZoomPercent As Integer = 100

        ''' <summary>Kept in the session for the control, so that it lasts across postbacks.</summary>
        Public ReadOnly Property ServerReport As ServerReport
            Get
                Dim key As String = "ReportViewer:" & UniqueID
                If Page?.Session Is Nothing Then
                    If _serverReport Is Nothing Then _serverReport = New ServerReport()
                    Return _serverReport
                End If
                If Page.Session(key) Is Nothing Then Page.Session(key) = New ServerReport()
                Return CType(Page.Session(key), ServerReport)
            End Get
        End Property
        Private _serverReport As ServerReport

        ''' <summary>
        ''' Does nothing here; the real control returns from a drillthrough report to its parent
        ''' report.
        ''' </summary>
        Public Sub PerformBack()
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            If String.IsNullOrEmpty(ServerReport.ReportPath) OrElse ServerReport.ReportServerUrl Is Nothing Then Return
            Try
                writer.Write(Text.Encoding.UTF8.GetString(ServerReport.Render("HTML4.0", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)))
            Catch ex As WebException
                writer.Write("<div class=""reportError"">" & HttpUtility.HtmlEncode(ex.Message) & "</div>")
            End Try
        End Sub
    End Class
End Namespace
