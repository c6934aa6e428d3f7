' Stand-in for the DotNetNuke portal host (DotNetNuke.dll): portals, tabs, modules, users and roles kept in memory, only as the module calls them.
Imports System.Web

Namespace DotNetNuke.Entities.Portals
    Public Class PortalInfo
        Implements DotNetNuke.Abstractions.Portals.IPortalInfo
        Public Property PortalId As Integer Implements DotNetNuke.Abstractions.Portals.IPortalInfo.PortalId
        Public Property PortalName As String
    End Class

    Public Class PortalController
        Private Shared ReadOnly _portals As New ArrayList()

        Public Sub AddPortal(portal As PortalInfo)
            SyncLock _portals
                _portals.Add(portal)
            End SyncLock
        End Sub

        Public Function GetPortals() As ArrayList
            SyncLock _portals
                Return New ArrayList(_portals)
            End SyncLock
        End Function
    End Class

    ''' <summary>The settings of the portal that serves the current request.</summary>
    Public Class PortalSettings
        Public Property PortalId As Integer
        Public Property ActiveTab As DotNetNuke.Entities.Tabs.TabInfo
        Public Property SSLEnforced As Boolean
        Public Property AdministratorRoleName As String = "Administrators"

        Public Shared Property Current As PortalSettings
            Get
                Return CType(RequestState.Items()("PortalSettings"), PortalSettings)
            End Get
            Set(value As PortalSettings)
                RequestState.Items()("PortalSettings") = value
            End Set
        End Property
    End Class

    ''' <summary>Per-request items: HttpContext.Items in a request, one shared table outside one.</summary>
    Friend Module RequestState
        Private ReadOnly _outsideRequest As New Hashtable()
        Function Items() As IDictionary
            If HttpContext.Current IsNot Nothing Then Return HttpContext.Current.Items
            Return _outsideRequest
        End Function
    End Module
End Namespace

Namespace DotNetNuke.Entities.Tabs
    Public Class TabInfo
        Public Property TabID As Integer
        Public Property PortalID As Integer
        Public Property TabName As String = ""
        Public Property Title As String = ""
        Public Property Description As String = ""
    End Class

    Public Class TabController
        Private Shared ReadOnly _tabs As New Dictionary(Of Integer, TabInfo)()

        Public Sub AddTab(tab As TabInfo)
            SyncLock _tabs
                _tabs(tab.TabID) = tab
            End SyncLock
        End Sub

        ''' <summary>
        ''' ignoreCache changes nothing here, since no tab is cached. In the portal, True reads the
        ''' tab from the database instead of its cache.
        ''' </summary>
        Public Function GetTab(tabId As Integer, portalId As Integer, ignoreCache As Boolean) As TabInfo
            SyncLock _tabs
                Dim tab As TabInfo = Nothing
                If _tabs.TryGetValue(tabId, tab) AndAlso tab.PortalID = portalId Then Return tab
                Return Nothing
            End SyncLock
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Entities.Modules
    Public Class ModuleInfo
        Public Property ModuleID As Integer
        ''' <summary>-1 (the portal's null integer) until the module is placed on a page.</summary>
        Public Property TabID As Integer = -1
        Public Property PortalID As Integer
        Public Property ModuleTitle As String = ""
        ''' <summary>The friendly name of the module definition it is an instance of.</summary>
        Public Property FriendlyName As String = ""

        Public ReadOnly Property ModuleSettings As Hashtable
            Get
                Return New ModuleController().GetModuleSettings(ModuleID)
            End Get
        End Property
    End Class

    Public Class ModuleController
        Private Shared ReadOnly _modules As New List(Of ModuleInfo)()
        Private Shared ReadOnly _settings As New Dictionary(Of Integer, Hashtable)()

        Public Sub AddModule(objModule As ModuleInfo)
            SyncLock _modules
                _modules.RemoveAll(Function(m) m.ModuleID = objModule.ModuleID)
                _modules.Add(objModule)
            End SyncLock
        End Sub

        ''' <summary>The module on the given tab; a tab of -1 finds it whatever its tab.</summary>
        Public Function GetModule(moduleId As Integer, tabId As Integer) As ModuleInfo
            SyncLock _modules
                Return _modules.Find(Function(m) m.ModuleID = moduleId AndAlso (tabId = -1 OrElse m.TabID = tabId))
            End SyncLock
        End Function

        Public Function GetModuleByDefinition(portalId As Integer, friendlyName As String) As ModuleInfo
            SyncLock _modules
                Return _modules.Find(Function(m) m.PortalID = portalId AndAlso m.FriendlyName = friendlyName)
            End SyncLock
        End Function

        Public Function GetModuleSettings(moduleId As Integer) As Hashtable
            SyncLock _settings
                Dim settings As Hashtable = Nothing
                If _settings.TryGetValue(moduleId, settings) Then Return New Hashtable(settings)
                Return New Hashtable()
            End SyncLock
        End Function

        Public Sub UpdateModuleSetting(moduleId As Integer, settingName As String, settingValue As String)
            SyncLock _settings
                If Not _settings.ContainsKey(moduleId) Then _settings(moduleId) = New Hashtable()
                _settings(moduleId)(settingName) = settingValue
            End SyncLock
        End Sub

        ''' <summary>Clears the portal's output cache of the module; nothing is cached here.</summary>
        Public Shared Sub SynchronizeModule(moduleId As Integer)
        End Sub
    End Class

    Public Interface IPortable
        Function ExportModule(moduleId As Integer) As String
        Sub ImportModule(moduleId As Integer, content As String, version As String, userId As Integer)
    End Interface

    Public Interface IUpgradeable
        Function UpgradeModule(version As String) As String
    End Interface

    Public Interface IActionable
        ReadOnly Property ModuleActions As Actions.ModuleActionCollection
    End Interface

    Public Class DesktopModuleInfo
        Public Property DesktopModuleID As Integer
        Public Property PortalID As Integer = -1
        Public Property ModuleName As String
    End Class

    Public Class DesktopModuleController
        Friend Shared ReadOnly DesktopModules As New List(Of DesktopModuleInfo)()

        Public Shared Sub AddDesktopModule(desktopModule As DesktopModuleInfo)
            DesktopModules.Add(desktopModule)
        End Sub

        Public Shared Function GetDesktopModuleByModuleName(moduleName As String, portalId As Integer) As DesktopModuleInfo
            Return DesktopModules.Find(Function(d) d.ModuleName = moduleName AndAlso (d.PortalID = portalId OrElse d.PortalID = -1))
        End Function
    End Class

    Public Class ModuleControlInfo
        Public Property ModuleControlID As Integer
        Public Property ModuleDefID As Integer
        Public Property ControlKey As String
        Public Property ControlSrc As String
    End Class

    Public Class ModuleControlController
        Private Shared ReadOnly _controls As New List(Of ModuleControlInfo)()

        Public Shared Sub AddModuleControl(control As ModuleControlInfo)
            SyncLock _controls
                _controls.Add(control)
            End SyncLock
        End Sub

        Public Shared Function GetModuleControlByControlKey(controlKey As String, moduleDefId As Integer) As ModuleControlInfo
            SyncLock _controls
                Return _controls.Find(Function(c) String.Equals(c.ControlKey, controlKey, StringComparison.OrdinalIgnoreCase) AndAlso c.ModuleDefID = moduleDefId)
            End SyncLock
        End Function

        Public Shared Sub DeleteModuleControl(moduleControlId As Integer)
            SyncLock _controls
                _controls.RemoveAll(Function(c) c.ModuleControlID = moduleControlId)
            End SyncLock
        End Sub
    End Class
End Namespace

Namespace DotNetNuke.Entities.Modules.Definitions
    Public Class ModuleDefinitionInfo
        Public Property ModuleDefID As Integer
        Public Property DesktopModuleID As Integer
        Public Property FriendlyName As String
    End Class

    Public Class ModuleDefinitionController
        Private Shared ReadOnly _definitions As New List(Of ModuleDefinitionInfo)()

        Public Shared Sub AddModuleDefinition(definition As ModuleDefinitionInfo)
            _definitions.Add(definition)
        End Sub

        Public Shared Function GetModuleDefinitionByFriendlyName(friendlyName As String, desktopModuleId As Integer) As ModuleDefinitionInfo
            Return _definitions.Find(Function(d) d.FriendlyName = friendlyName AndAlso d.DesktopModuleID = desktopModuleId)
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Entities.Modules.Actions
    Public Class ModuleActionType
        Public Const EditContent As String = "EditContent"
    End Class

    Public Class ModuleAction
        Public Property ID As Integer
        Public Property Title As String
        Public Property CommandName As String
        Public Property Url As String
        Public Property Secure As DotNetNuke.Security.SecurityAccessLevel
        Public Property Visible As Boolean
    End Class

    Public Class ModuleActionCollection
        Inherits List(Of ModuleAction)

        ''' <summary>
        ''' cmdArg, icon, useActionEvent and newWindow are dropped because this ModuleAction has no
        ''' property for them. The portal's ModuleAction keeps each one.
        ''' </summary>
        Public Overloads Function Add(id As Integer, title As String, cmdName As String, cmdArg As String, icon As String, url As String, useActionEvent As Boolean, secure As DotNetNuke.Security.SecurityAccessLevel, visible As Boolean, newWindow As Boolean) As ModuleAction
            Dim action As New ModuleAction With {.ID = id, .Title = title, .CommandName = cmdName, .Url = url, .Secure = secure, .Visible = visible}
            Add(action)
            Return action
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Entities.Profile
    Public Class ProfilePropertyDefinition
        Public Property PropertyName As String
        Public Property PropertyValue As String
    End Class

    Public Class ProfilePropertyDefinitionCollection
        Inherits List(Of ProfilePropertyDefinition)

        ''' <summary>The property of that name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As ProfilePropertyDefinition
            Get
                Return Find(Function(p) String.Equals(p.PropertyName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class
End Namespace

Namespace DotNetNuke.Entities.Users
    Public Class UserProfile
        Public ReadOnly Property ProfileProperties As New DotNetNuke.Entities.Profile.ProfilePropertyDefinitionCollection()
    End Class

    Public Class UserInfo
        Public Property UserID As Integer = -1
        Public Property PortalID As Integer
        Public Property Username As String = ""
        Public Property Email As String = ""
        Public Property IsSuperUser As Boolean
        Public Property Roles As String() = New String() {}
        Public ReadOnly Property Profile As New UserProfile()
    End Class

    Public Class UserController
        Public Shared ReadOnly Property Instance As New UserController()

        ''' <summary>The user signed in for the current request; an anonymous user when there is none.</summary>
        Public Function GetCurrentUserInfo() As UserInfo
            Dim user As UserInfo = CType(DotNetNuke.Entities.Portals.RequestState.Items()("UserInfo"), UserInfo)
            Return If(user, New UserInfo())
        End Function

        Public Sub SetCurrentUserInfo(user As UserInfo)
            DotNetNuke.Entities.Portals.RequestState.Items()("UserInfo") = user
        End Sub
    End Class
End Namespace

Namespace DotNetNuke.Security
    ''' <summary>
    ''' The portal's enum also has ControlPanel (-3), SkinObject (-2) and ViewPermissions (4), which
    ''' have no counterpart here.
    ''' </summary>
    Public Enum SecurityAccessLevel
        Anonymous = -1
        View = 0
        Edit = 1
        Admin = 2
        Host = 3
    End Enum

    Public Class PortalSecurity
        ''' <summary>True when the current user holds one of the roles (separated by ";"), or is a superuser.</summary>
        Public Shared Function IsInRoles(roles As String) As Boolean
            Dim user As DotNetNuke.Entities.Users.UserInfo = DotNetNuke.Entities.Users.UserController.Instance.GetCurrentUserInfo()
            If user.IsSuperUser Then Return True
            ' The portal's IsInRoles also lets anyone pass for "All Users" and an anonymous user
            ' pass for "Unauthenticated Users", and it reads a leading "!" as a denial. Here a
            ' role counts only when its exact, case-sensitive name is in UserInfo.Roles.
            For Each role As String In If(roles, "").Split(";"c)
                If role <> "" AndAlso Array.IndexOf(user.Roles, role) >= 0 Then Return True
            Next
            Return False
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Security.Roles
    Public Class RoleInfo
        Public Property RoleID As Integer
        Public Property PortalID As Integer
        Public Property RoleName As String
    End Class

    Public Class RoleController
        Private Shared ReadOnly _roles As New List(Of RoleInfo)()

        Public Sub AddRole(role As RoleInfo)
            SyncLock _roles
                _roles.RemoveAll(Function(r) r.RoleID = role.RoleID)
                _roles.Add(role)
            End SyncLock
        End Sub

        ''' <summary>Gives the user the role: its name in UserInfo.Roles, and a row in the portal database's UserRoles table.</summary>
        Public Sub AddUserRole(user As DotNetNuke.Entities.Users.UserInfo, role As RoleInfo)
            user.Roles = user.Roles.Concat({role.RoleName}).ToArray()
            Dim config As DotNetNuke.Framework.Providers.ProviderConfiguration = DotNetNuke.Framework.Providers.ProviderConfiguration.GetProviderConfiguration("data")
            Dim qualifier As String = CType(config.Providers(config.DefaultProvider), DotNetNuke.Framework.Providers.Provider).Attributes("objectQualifier")
            Using connection As New MySqlConnector.MySqlConnection(DotNetNuke.Common.Utilities.Config.GetConnectionString()), command As New MySqlConnector.MySqlCommand("INSERT INTO " & If(qualifier <> "" AndAlso Not qualifier.EndsWith("_"), qualifier & "_", qualifier) & "UserRoles (UserID, RoleID) VALUES (@user, @role)", connection)
                command.Parameters.AddWithValue("@user", user.UserID)
                command.Parameters.AddWithValue("@role", role.RoleID)
                connection.Open()
                command.ExecuteNonQuery()
            End Using
        End Sub

        Public Function GetRoles(portalId As Integer, predicate As Func(Of RoleInfo, Boolean)) As IList(Of RoleInfo)
            SyncLock _roles
                Return _roles.Where(Function(r) r.PortalID = portalId AndAlso predicate(r)).ToList()
            End SyncLock
        End Function
    End Class
End Namespace
