' Stand-in for the DotNetNuke portal host (DotNetNuke.dll): module control bases, localization, exceptions and tokens, only as the module calls them.
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.UI
Imports System.Xml
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Entities.Users

Namespace DotNetNuke.Entities.Modules
    ''' <summary>Base of a module's controls; the host sets ModuleConfiguration before the control loads.</summary>
    Public Class PortalModuleBase
        Inherits UserControl

        Private _localResourceFile As String
        Private _nextActionId As Integer = -1

        Public Property ModuleConfiguration As ModuleInfo = New ModuleInfo()

        Public ReadOnly Property ModuleId As Integer
            Get
                Return ModuleConfiguration.ModuleID
            End Get
        End Property

        Public ReadOnly Property TabId As Integer
            Get
                Return ModuleConfiguration.TabID
            End Get
        End Property

        Public ReadOnly Property PortalId As Integer
            Get
                Return ModuleConfiguration.PortalID
            End Get
        End Property

        Public ReadOnly Property PortalSettings As PortalSettings
            Get
                Return PortalSettings.Current
            End Get
        End Property

        Public ReadOnly Property UserInfo As UserInfo
            Get
                Return UserController.Instance.GetCurrentUserInfo()
            End Get
        End Property

        Public ReadOnly Property UserId As Integer
            Get
                Return UserInfo.UserID
            End Get
        End Property

        Public ReadOnly Property Settings As Hashtable
            Get
                Return ModuleConfiguration.ModuleSettings
            End Get
        End Property

        Public ReadOnly Property DependencyProvider As IServiceProvider
            Get
                Return DotNetNuke.Common.Globals.DependencyProvider
            End Get
        End Property

        Public ReadOnly Property ControlPath As String
            Get
                Return TemplateSourceDirectory & "/"
            End Get
        End Property

        ''' <summary>ControlPath/App_LocalResources/ and the control's file name, as Localization.GetString takes it.</summary>
        Public Property LocalResourceFile As String
            Get
                If _localResourceFile Is Nothing Then _localResourceFile = ControlPath & "App_LocalResources/" & IO.Path.GetFileName(AppRelativeVirtualPath)
                Return _localResourceFile
            End Get
            Set(value As String)
                _localResourceFile = value
            End Set
        End Property

        ''' <summary>True for a user who may edit the module: an administrator or a superuser.</summary>
        Public ReadOnly Property IsEditable As Boolean
            Get
                ' Only membership in the portal's administrator role is checked here, whereas
                ' DotNetNuke's IsEditable goes by the module's edit permissions and by whether the
                ' page is in edit mode.
                Return DotNetNuke.Security.PortalSecurity.IsInRoles(If(PortalSettings?.AdministratorRoleName, ""))
            End Get
        End Property

        Public Function EditUrl(controlKey As String) As String
            Return CType(DependencyProvider.GetService(GetType(DotNetNuke.Abstractions.INavigationManager)), DotNetNuke.Abstractions.INavigationManager).NavigateURL(TabId, controlKey, "mid=" & ModuleId)
        End Function

        Public Function GetNextActionID() As Integer
            _nextActionId += 1
            Return _nextActionId
        End Function
    End Class

    ''' <summary>Base of a module's settings control.</summary>
    Public Class ModuleSettingsBase
        Inherits PortalModuleBase

        Public Overridable Sub LoadSettings()
        End Sub

        Public Overridable Sub UpdateSettings()
        End Sub
    End Class
End Namespace

Namespace DotNetNuke.UI.UserControls
    ''' <summary>The portal's field label.</summary>
    Public Class LabelControl
        Inherits System.Web.UI.WebControls.Label
    End Class
End Namespace

Namespace DotNetNuke.Services.Localization
    Public Class Localization
        ''' <summary>The value of key in resourceFile &amp; ".resx" (a virtual path); a key without "." is read as key &amp; ".Text". Nothing when absent.</summary>
        Public Shared Function GetString(key As String, resourceFile As String) As String
            ' Only the one neutral .resx named here is read, from disk on every call and with no
            ' cache, whereas DotNetNuke's lookup also tries culture-specific files and portal or
            ' host customised versions of the file.
            If Not key.Contains(".") Then key &= ".Text"
            Dim path As String = resourceFile & ".resx"
            If path.StartsWith("/") OrElse path.StartsWith("~") Then path = HostingEnvironmentMapPath(path)
            If Not IO.File.Exists(path) Then Return Nothing
            Dim doc As New XmlDocument()
            doc.Load(path)
            Dim node As XmlNode = doc.SelectSingleNode("/root/data[@name='" & key & "']/value")
            Return If(node Is Nothing, Nothing, node.InnerText)
        End Function

        Private Shared Function HostingEnvironmentMapPath(virtualPath As String) As String
            Dim mapped As String = System.Web.Hosting.HostingEnvironment.MapPath(virtualPath)
            Return If(mapped, virtualPath)
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Services.Exceptions
    Public Class ModuleLoadException
        Inherits Exception
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class Exceptions
        ''' <summary>The portal's event log: here the host's error output.</summary>
        Public Shared Sub LogException(exc As Exception)
            Console.Error.WriteLine(exc.ToString())
        End Sub

        ''' <summary>Logs the error and shows its message in place of the module.</summary>
        Public Shared Sub ProcessModuleLoadException(ctrl As Control, exc As Exception)
            LogException(exc)
            ctrl.Controls.Add(New LiteralControl("<div class=""dnnFormMessage dnnFormError"">" & HttpUtility.HtmlEncode(exc.Message) & "</div>"))
        End Sub
    End Class
End Namespace

Namespace DotNetNuke.Services.Tokens
    ''' <summary>Replaces [Object:Property] tokens from the user (User), the module (Module), the portal (Portal) and the page (Tab).</summary>
    Public Class TokenReplace
        Public Property AccessingUser As UserInfo
        Public Property DebugMessages As Boolean
        Public Property ModuleInfo As DotNetNuke.Entities.Modules.ModuleInfo

        Public Function ReplaceEnvironmentTokens(source As String) As String
            ' Only [Object:Property] made of word characters matches, so a token with a format
            ' part such as [User:FirstName|...] is left as written, where DotNetNuke's
            ' TokenReplace would format it; values come from any public property by reflection,
            ' without its access-level checks.
            Return Regex.Replace(source, "\[(\w+):(\w+)\]", Function(m) Replace(m))
        End Function

        Private Function Replace(m As Match) As String
            Dim target As Object = Nothing
            Select Case m.Groups(1).Value.ToLowerInvariant()
                Case "user" : target = AccessingUser
                Case "module" : target = ModuleInfo
                Case "portal" : target = PortalSettings.Current
                Case "tab" : target = PortalSettings.Current?.ActiveTab
            End Select
            Dim prop As Reflection.PropertyInfo = target?.GetType().GetProperty(m.Groups(2).Value, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If prop Is Nothing Then Return If(DebugMessages, "Error accessing " & m.Value, m.Value)
            Return Convert.ToString(prop.GetValue(target, Nothing))
        End Function
    End Class
End Namespace
