' Stand-in for a SQL Server Reporting Services report server: the report service's ListChildren over the catalog in Catalog.xml, Basic authentication, and URL access for the viewer (report definition and a plain rendering of the report's rows).
Imports System.Configuration
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace ReportServerStandIn
    Public Module Catalog
        Public Const ServiceNamespace As String = "http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"

        Public Function Load() As XmlDocument
            Dim document As New XmlDocument()
            document.Load(HttpContext.Current.Server.MapPath("~/Catalog.xml"))
            Return document
        End Function

        ''' <summary>The element at a catalog path such as /Sales/Orders; Nothing when there is none.</summary>
        Public Function Find(document As XmlDocument, path As String) As XmlElement
            Dim node As XmlElement = document.DocumentElement
            For Each name As String In path.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                node = node.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(child) child.GetAttribute("Name") = name)
                If node Is Nothing Then Return Nothing
            Next
            Return node
        End Function
    End Module

    <XmlType([Namespace]:=Catalog.ServiceNamespace)>
    Public Class CatalogItem
        Public ID As String
        Public Name As String
        Public Path As String
        Public Type As String
        Public Description As String
        Public Hidden As Boolean
    End Class

    <WebService([Namespace]:=Catalog.ServiceNamespace)>
    Public Class ReportService2005
        Inherits WebService

        <WebMethod(), SoapDocumentMethod(Catalog.ServiceNamespace & "/ListChildren", RequestNamespace:=Catalog.ServiceNamespace, ResponseNamespace:=Catalog.ServiceNamespace, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ListChildren(Item As String, Recursive As Boolean) As <XmlArray("CatalogItems")> CatalogItem()
            Dim folder As XmlElement = Catalog.Find(Catalog.Load(), If(Item, ""))
            If folder Is Nothing OrElse (folder.Name <> "Folder" AndAlso folder.Name <> "Catalog") Then
                Throw New SoapException("The item '" & Item & "' cannot be found.", SoapException.ClientFaultCode)
            End If
            Dim items As New List(Of CatalogItem)()
            AddChildren(folder, If(Item = "/", "", Item.TrimEnd("/"c)), Recursive, items)
            Return items.ToArray()
        End Function

        Private Sub AddChildren(folder As XmlElement, path As String, recursive As Boolean, items As List(Of CatalogItem))
            For Each child As XmlElement In folder.ChildNodes.OfType(Of XmlElement)().Where(Function(e) e.HasAttribute("Name"))
                Dim childPath As String = path & "/" & child.GetAttribute("Name")
                ' ID is set to the item's path, whereas Reporting Services gives each catalog item
                ' a GUID as its ID.
                items.Add(New CatalogItem With {.ID = childPath, .Name = child.GetAttribute("Name"), .Path = childPath, .Type = child.Name,
                          .Description = child.GetAttribute("Description"), .Hidden = child.GetAttribute("Hidden") = "true"})
                If recursive AndAlso child.Name = "Folder" Then AddChildren(child, childPath, True, items)
            Next
        End Sub
    End Class

    ''' <summary>Refuses requests without the configured Basic credentials, and answers URL access (?/path&amp;rs:...).</summary>
    Public Class ReportServerModule
        Implements IHttpModule

        Public Sub Init(application As HttpApplication) Implements IHttpModule.Init
            AddHandler application.BeginRequest, AddressOf BeginRequest
        End Sub

        Public Sub Dispose() Implements IHttpModule.Dispose
        End Sub

        Private Sub BeginRequest(sender As Object, e As EventArgs)
            Dim application As HttpApplication = CType(sender, HttpApplication)
            Dim context As HttpContext = application.Context
            If Not Authorized(context.Request.Headers("Authorization")) Then
                context.Response.StatusCode = 401
                context.Response.AddHeader("WWW-Authenticate", "Basic realm=""ReportServer""")
                application.CompleteRequest()
            ElseIf context.Request.Url.Query.StartsWith("?/") Then
                UrlAccess(context)
                application.CompleteRequest()
            End If
        End Sub

        Private Function Authorized(header As String) As Boolean
            If header Is Nothing OrElse Not header.StartsWith("Basic ") Then Return False
            Dim pair As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6)))
            Dim user As String = pair.Substring(0, Math.Max(pair.IndexOf(":"c), 0))
            Return user.Substring(user.IndexOf("\"c) + 1) = ConfigurationManager.AppSettings("UserName") AndAlso pair.Substring(pair.IndexOf(":"c) + 1) = ConfigurationManager.AppSettings("Password")
        End Function

        Private Sub UrlAccess(context As HttpContext)
            Dim query As String = context.Request.Url.Query.Substring(1)
            Dim rawPath As String = query.Split("&"c)(0)
            Dim path As String = HttpUtility.UrlDecode(rawPath)
            Dim values As Collections.Specialized.NameValueCollection = HttpUtility.ParseQueryString(query.Substring(rawPath.Length))
            Dim report As XmlElement = Catalog.Find(Catalog.Load(), path)
            If report Is Nothing OrElse (report.Name <> "Report" AndAlso report.Name <> "LinkedReport") Then
                context.Response.StatusCode = 404
                context.Response.Write("The item '" & HttpUtility.HtmlEncode(path) & "' cannot be found.")
            ElseIf values("rs:Command") = "GetReportDefinition" Then
                context.Response.ContentType = "text/xml"
                ' The definition returned is the catalog element itself, not the report's RDL as
                ' Reporting Services returns it.
                context.Response.Write(report.OuterXml)
            Else
                Render(context, report, values)
            End If
        End Sub

        ''' <summary>The report's rows that match every parameter given a value: HTML for the HTML formats, CSV for the others.</summary>
        Private Sub Render(context As HttpContext, report As XmlElement, values As Collections.Specialized.NameValueCollection)
            Dim format As String = If(values("rs:Format"), "HTML4.0").ToUpperInvariant()
            Dim rows = report.SelectNodes("Row").OfType(Of XmlElement)().Where(Function(row) row.Attributes.OfType(Of XmlAttribute)().All(Function(a) String.IsNullOrEmpty(values(a.Name)) OrElse values(a.Name) = a.Value)).ToList()
            Dim columns As List(Of String) = report.SelectNodes("Row/@*").OfType(Of XmlAttribute)().Select(Function(a) a.Name).Distinct().ToList()
            Dim output As New Text.StringBuilder()
            ' The HTML is a plain table of the matching rows rather than the report's laid-out
            ' pages, and rows are filtered by attributes named like the query's parameters, not by
            ' the report's own queries.
            If format.StartsWith("HTML") Then
                context.Response.ContentType = "text/html"
                output.Append("<h3>" & HttpUtility.HtmlEncode(report.GetAttribute("Name")) & "</h3><table border=""1""><tr>")
                columns.ForEach(Sub(c) output.Append("<th>" & HttpUtility.HtmlEncode(c) & "</th>"))
                output.Append("</tr>")
                For Each row As XmlElement In rows
                    output.Append("<tr>")
                    columns.ForEach(Sub(c) output.Append("<td>" & HttpUtility.HtmlEncode(row.GetAttribute(c)) & "</td>"))
                    output.Append("</tr>")
                Next
                output.Append("</table>")
            Else
                ' PDF, EXCEL and WORD get those content types, but the body is the same
                ' comma-separated text as CSV, not a document in that format as Reporting Services
                ' renders it.
                context.Response.ContentType = If(format = "PDF", "application/pdf", If(format = "EXCEL", "application/vnd.ms-excel", If(format = "WORD", "application/msword", "text/csv")))
                output.AppendLine(String.Join(",", columns))
                rows.ForEach(Sub(row) output.AppendLine(String.Join(",", columns.Select(Function(c) row.GetAttribute(c)))))
            End If
            context.Response.Write(output.ToString())
        End Sub
    End Class
End Namespace
