Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>A browser for the started example portal: keeps the session cookie and posts a page's form back as a browser does.</summary>
Public Class PortalBrowser
    Public Const Portal As String = "http://localhost:8080/Default.aspx"
    Public Const ServerURL As String = "http://127.0.0.1:8080/ReportServer"
    Public Const RefusingServerURL As String = "http://localhost:8080/ReportServer"
    Public Const OrdersLink As String = Portal & "?tabid=1&ItemPath=%2FSales%2FOrders&EnumType=Report"
    Private ReadOnly _cookies As New CookieContainer()
    Public Html, Url As String
    Public Headers As WebHeaderCollection

    Public Function [Get](address As String) As String
        Return Send(address, Nothing)
    End Function

    ''' <summary>Posts the form back with its fields, the changes given as name, value pairs (Nothing leaves one out) and the event target.</summary>
    Public Function Post(target As String, ParamArray changes As String()) As String
        Dim fields As New Dictionary(Of String, String)()
        For Each input As Match In Regex.Matches(Html, "<input([^>]*)>")
            Dim attributes As String = input.Groups(1).Value
            Dim name As String = Attribute(attributes, "name"), type As String = If(Attribute(attributes, "type"), "text")
            If name Is Nothing OrElse {"submit", "image", "button"}.Contains(type) Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not attributes.Contains("checked") Then Continue For
            fields(name) = If(Attribute(attributes, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each list As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Groups(2).Value, "<option value=""([^""]*)""")
            If selected.Success Then fields(list.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value)
        Next
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = ""
        For i As Integer = 0 To changes.Length - 1 Step 2
            If changes(i + 1) Is Nothing Then fields.Remove(changes(i)) Else fields(changes(i)) = changes(i + 1)
        Next
        Return Send(Url, String.Join("&", fields.Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(f.Value))))
    End Function

    Private Shared Function Attribute(attributes As String, name As String) As String
        Dim found As Match = Regex.Match(attributes, "\b" & name & "=""([^""]*)""")
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

    Private Function Send(address As String, body As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(address), HttpWebRequest)
        request.CookieContainer = _cookies
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New IO.StreamWriter(request.GetRequestStream())
                writer.Write(body)
            End Using
        End If
        Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Url = response.ResponseUri.ToString()
            Headers = response.Headers
            Using reader As New IO.StreamReader(response.GetResponseStream())
                Html = reader.ReadToEnd()
            End Using
        End Using
        Return Html
    End Function

    ''' <summary>On the open server administration screen, adds a server through the grid's footer, or with the command cmdTest tests it.</summary>
    Public Sub AddServer(url As String, username As String, password As String, version As String, Optional command As String = "cmdAdd")
        Dim footer As String = Regex.Matches(Html, "ModuleControl\$dgServers\$ctl\d+\$(?=cmdAdd)").Cast(Of Match)().Last().Value
        Post(footer & command, footer & "txtServerURL", url, footer & "txtUsername", username, footer & "txtPassword", password, footer & "cmbServerVersion", version)
    End Sub

    ''' <summary>On the server administration screen, adds the report server stand-in under another address with a password it refuses, and returns its id.</summary>
    Public Function AddRefusingServer() As Integer
        [Get](Portal & "?ctl=Servers")
        AddServer(RefusingServerURL, "reports", "wrong", "RS2008")
        Return New SSRSController().GetServers(0).Cast(Of SSRSInfo)().First(Function(s) s.ServerURL = RefusingServerURL).ServerId
    End Function

    ''' <summary>Opens the screen and posts its form back from a new session, as after the session is lost, choosing the server.</summary>
    Public Function ChooseServerInANewSession(screen As String, serverId As Integer) As PortalBrowser
        [Get](Portal & "?ctl=" & screen)
        Dim lost As New PortalBrowser With {.Html = Html, .Url = Url}
        lost.Post("ModuleControl$cmbReportServer", "ModuleControl$cmbReportServer", CStr(serverId))
        Return lost
    End Function

    ''' <summary>Through the screens, as an administrator does: adds the report server stand-in when it is not listed, then sets the module's folder, report and selection in its settings.</summary>
    Public Shared Function Configure(folder As String, allowSelection As Boolean, Optional report As String = Nothing) As PortalBrowser
        Dim browser As New PortalBrowser()
        browser.Get(Portal & "?ctl=Servers")
        If Not browser.Html.Contains(">" & ServerURL & "<") Then
            browser.AddServer(ServerURL, "reports", "reports-pass", "RS2008")
        End If
        browser.Get(Portal & "?ctl=ModuleSettings")
        Dim serverId As String = Regex.Match(browser.Html, "<option[^>]*value=""(\d+)"">" & ServerURL & "<").Groups(1).Value
        browser.Post("ModuleControl$cmbReportServer", "ModuleControl$cmbReportServer", serverId)
        browser.Post("ModuleControl$cmbFolder", "ModuleControl$cmbFolder", folder)
        browser.Post("ModuleControl$chkAllowSelection", "ModuleControl$chkAllowSelection", If(allowSelection, "on", Nothing))
        browser.Post("ModuleControl$cmdUpdate", "ModuleControl$cmbReport", report)
        Return browser
    End Function
End Class
