' Stand-in for the xsp4 web server (Debian's mono-xsp4 4.2 fails to start on this machine's Mono 6.8): serves ASP.NET applications from folders through HttpListener. Usage: WebHost.exe port /vpath:folder [/vpath:folder ...]
Imports System.IO
Imports System.Net
Imports System.Web
Imports System.Web.Hosting

Module WebHost
    ''' <summary>
    ''' Arguments are positional, with the port first and then vpath:folder pairs, whereas xsp4
    ''' takes them as --port and --applications options.
    ''' </summary>
    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        Dim hosts As New Dictionary(Of String, AppHost)()
        For Each application As String In args.Skip(1)
            Dim virtualPath As String = application.Substring(0, application.IndexOf(":"c))
            Dim folder As String = Path.GetFullPath(application.Substring(application.IndexOf(":"c) + 1))
            Directory.CreateDirectory(Path.Combine(folder, "bin"))
            File.Copy(GetType(AppHost).Assembly.Location, Path.Combine(folder, "bin", "WebHost.exe"), True)
            hosts(virtualPath) = CreateHost(virtualPath, folder)
        Next
        listener.Start()
        Console.WriteLine("Listening on port " & args(0))
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(context, hosts))
        End While
    End Sub

    Private ReadOnly Folders As New Dictionary(Of String, String)()

    Private Function CreateHost(virtualPath As String, folder As String) As AppHost
        Folders(virtualPath) = folder
        Return CType(ApplicationHost.CreateApplicationHost(GetType(AppHost), virtualPath, folder), AppHost)
    End Function

    Private Sub Serve(context As HttpListenerContext, hosts As Dictionary(Of String, AppHost))
        Try
            Dim requestPath As String = context.Request.Url.AbsolutePath
            Dim virtualPath As String = hosts.Keys.Where(Function(v) requestPath.Equals(v, StringComparison.OrdinalIgnoreCase) OrElse requestPath.StartsWith(v.TrimEnd("/"c) & "/", StringComparison.OrdinalIgnoreCase)).OrderByDescending(Function(v) v.Length).FirstOrDefault()
            If virtualPath Is Nothing Then
                context.Response.StatusCode = 404
            Else
                Dim request As New RequestData With {.Verb = context.Request.HttpMethod, .Page = requestPath.Substring(virtualPath.TrimEnd("/"c).Length).TrimStart("/"c),
                    .Query = context.Request.Url.Query.TrimStart("?"c), .RemoteAddress = context.Request.RemoteEndPoint.Address.ToString(), .LocalPort = context.Request.LocalEndPoint.Port}
                For Each name As String In context.Request.Headers.AllKeys
                    request.Headers(name) = context.Request.Headers(name)
                Next
                Using body As New MemoryStream()
                    context.Request.InputStream.CopyTo(body)
                    request.Body = body.ToArray()
                End Using
                Dim response As ResponseData
                Try
                    response = hosts(virtualPath).Process(request)
                Catch ex As AppDomainUnloadedException
                    ' ASP.NET unloads the application when its files change; start it again.
                    hosts(virtualPath) = CreateHost(virtualPath, Folders(virtualPath))
                    response = hosts(virtualPath).Process(request)
                End Try
                context.Response.StatusCode = response.Status
                For Each header As KeyValuePair(Of String, String) In response.Headers
                    If header.Key.Equals("Content-Length", StringComparison.OrdinalIgnoreCase) Then Continue For
                    If header.Key.Equals("Content-Type", StringComparison.OrdinalIgnoreCase) Then context.Response.ContentType = header.Value Else context.Response.AddHeader(header.Key, header.Value)
                Next
                context.Response.OutputStream.Write(response.Body, 0, response.Body.Length)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex)
            context.Response.StatusCode = 500
        End Try
        context.Response.Close()
    End Sub
End Module

<Serializable>
Public Class RequestData
    Public Verb, Page, Query, RemoteAddress As String
    Public LocalPort As Integer
    Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Body As Byte()
End Class

<Serializable>
Public Class ResponseData
    Public Status As Integer = 200
    Public Headers As New List(Of KeyValuePair(Of String, String))()
    Public Body As Byte()
End Class

''' <summary>Lives in the application's domain and runs one request through ASP.NET.</summary>
Public Class AppHost
    Inherits MarshalByRefObject

    Public Function Process(request As RequestData) As ResponseData
        Dim worker As New WorkerRequest(request)
        HttpRuntime.ProcessRequest(worker)
        worker.Done.WaitOne()
        worker.Response.Body = worker.Output.ToArray()
        Return worker.Response
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class

Public Class WorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly _request As RequestData
    Public ReadOnly Response As New ResponseData()
    Public ReadOnly Output As New MemoryStream()
    Public ReadOnly Done As New Threading.ManualResetEvent(False)

    Public Sub New(request As RequestData)
        MyBase.New(request.Page, request.Query, TextWriter.Null)
        _request = request
    End Sub

    ' SimpleWorkerRequest takes what follows a page's first "/" as path info; pages in sub-folders are served whole.
    Public Overrides Function GetUriPath() As String
        Return HttpRuntime.AppDomainAppVirtualPath.TrimEnd("/"c) & "/" & _request.Page
    End Function

    Public Overrides Function GetFilePath() As String
        Return GetUriPath()
    End Function

    Public Overrides Function GetPathInfo() As String
        Return ""
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        Return Path.Combine(HttpRuntime.AppDomainAppPath, _request.Page.Replace("/"c, Path.DirectorySeparatorChar))
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return _request.Verb
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return _request.RemoteAddress
    End Function

    ' The host name the browser asked for, as Request.Url shows it.
    Public Overrides Function GetServerName() As String
        Return New Uri("http://" & _request.Headers("Host")).Host
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return _request.LocalPort
    End Function

    Public Overrides Function GetKnownRequestHeader(index As Integer) As String
        Dim value As String = Nothing
        _request.Headers.TryGetValue(GetKnownRequestHeaderName(index), value)
        Return value
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Return _request.Headers.Where(Function(h) GetKnownRequestHeaderIndex(h.Key) < 0).Select(Function(h) New String() {h.Key, h.Value}).ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return _request.Body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
        Response.Status = statusCode
    End Sub

    Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
        Response.Headers.Add(New KeyValuePair(Of String, String)(GetKnownResponseHeaderName(index), value))
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
        Response.Headers.Add(New KeyValuePair(Of String, String)(name, value))
    End Sub

    Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
        Output.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(filename As String, offset As Long, length As Long)
        Using file As FileStream = IO.File.OpenRead(filename)
            file.Seek(offset, SeekOrigin.Begin)
            Dim data(CInt(If(length < 0, file.Length - offset, length)) - 1) As Byte
            file.Read(data, 0, data.Length)
            Output.Write(data, 0, data.Length)
        End Using
    End Sub

    Public Overrides Sub EndOfRequest()
        Done.Set()
    End Sub
End Class
