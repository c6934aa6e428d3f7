' The example portal's one page. As the portal does, it sets up the portal, its page, the module installed from its
' manifest, one instance of it and an administrator, then shows the module control whose key is in "ctl" with its actions menu.

Public Class DefaultPage
    Inherits Page

    Protected ContentPane As PlaceHolder

    ''' <summary>
    ''' Guards the one-time build in EnsurePortal. The three fields below are Shared, so one build
    ''' serves every request in the application domain.
    ''' </summary>
    Private Shared ReadOnly _lock As New Object()
    Private Shared _tab As Entities.Tabs.TabInfo
    ''' <summary>
    ''' EnsurePortal assigns this last, so a value other than Nothing means every step before it
    ''' finished. If any step throws, it stays Nothing and the next request runs all the steps
    ''' again.
    ''' </summary>
    Private Shared _module As ModuleInfo
    Private Shared _admin As UserInfo

    ''' <summary>
    ''' Runs on each request. The shared portal data is built only once, but PortalSettings.Current
    ''' and the current user live in HttpContext.Items, so both are set anew every time, before the
    ''' module control is loaded and can read them.
    ''' </summary>
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        EnsurePortal()
        PortalSettings.Current = New PortalSettings With {.PortalId = 0, .ActiveTab = _tab}
        UserController.Instance.SetCurrentUserInfo(_admin)
        ' Definition ID 1 is the one EnsurePortal gave every control from the manifest. The key
        ' match ignores case, so ctl=edit finds a control whose key is Edit.
        Dim control As ModuleControlInfo = ModuleControlController.GetModuleControlByControlKey(If(Request.QueryString("ctl"), ""), 1)
        If control Is Nothing Then Throw New HttpException(404, "No module control has the key " & Request.QueryString("ctl"))
        ' The manifest's controlSrc is taken relative to the application root. The cast throws
        ' InvalidCastException when the user control does not inherit PortalModuleBase.
        Dim moduleControl As PortalModuleBase = CType(LoadControl("~/" & control.ControlSrc), PortalModuleBase)
        moduleControl.ID = "ModuleControl"
        ' ID and ModuleConfiguration are set before Controls.Add because adding a control while
        ' the page is in Init runs the control's own Init at once, and it may read its module
        ' there.
        moduleControl.ModuleConfiguration = _module
        ContentPane.Controls.Add(moduleControl)
        ' Each action becomes a plain link, in collection order, whatever its Visible or Secure
        ' value.
        If TypeOf moduleControl Is IActionable Then
            For Each action As Actions.ModuleAction In CType(moduleControl, IActionable).ModuleActions
                ContentPane.Controls.Add(New HyperLink With {.Text = action.Title, .NavigateUrl = action.Url, .CssClass = "ModuleAction"})
            Next
        End If
    End Sub

    ''' <summary>Once per start: portal 0 with its "Site Settings" module, tab 1, the module from its manifest, its upgrades
    ''' for the versions the manifest lists, each status written to standard output, module 1 on the tab, the roles Administrators, Registered Users and Managers, and the administrator (user 1) in the first two.</summary>
    Private Sub EnsurePortal()
        ' Concurrent first requests wait here. Only the first one builds; the others then find
        ' _module set and return.
        SyncLock _lock
            If _module IsNot Nothing Then Return
            ' Portal 0 matches the PortalId that Page_Init puts in PortalSettings.
            Call New PortalController().AddPortal(New PortalInfo With {.PortalId = 0, .PortalName = "Example portal"})
            _tab = New Entities.Tabs.TabInfo With {.TabID = 1, .PortalID = 0, .TabName = "Reports", .Title = "Reports"}
            Call New TabController().AddTab(_tab)
            Dim manifest As New XmlDocument()
            manifest.Load(Server.MapPath("~/DesktopModules/SSRS/MELVANIA.Modules.SSRS.dnn"))
            Dim desktopModule As XmlNode = manifest.SelectSingleNode("//desktopModule")
            ' DesktopModuleID 1 ties the definition below to this desktop module. Only the first
            ' desktopModule element in the manifest is read.
            DesktopModuleController.AddDesktopModule(New DesktopModuleInfo With {.DesktopModuleID = 1, .ModuleName = desktopModule.SelectSingleNode("moduleName").InnerText})
            ' Only the first moduleDefinition is used. Its friendlyName also becomes module 1's
            ' FriendlyName below.
            Dim definition As XmlNode = desktopModule.SelectSingleNode("moduleDefinitions/moduleDefinition")
            ModuleDefinitionController.AddModuleDefinition(New ModuleDefinitionInfo With {.ModuleDefID = 1, .DesktopModuleID = 1, .FriendlyName = definition.SelectSingleNode("friendlyName").InnerText})
            Dim id As Integer = 0
            For Each moduleControl As XmlNode In definition.SelectNodes("moduleControls/moduleControl")
                ' IDs follow manifest order from 1, so three moduleControl elements get 1, 2 and
                ' 3. All of them sit under definition 1, which Page_Init searches.
                id += 1
                ModuleControlController.AddModuleControl(New ModuleControlInfo With {.ModuleControlID = id, .ModuleDefID = 1,
                    .ControlKey = moduleControl.SelectSingleNode("controlKey").InnerText, .ControlSrc = moduleControl.SelectSingleNode("controlSrc").InnerText})
            Next
            ' Picks the attributes element of the eventMessage whose processorCommand child is
            ' UpgradeModule. Without such a message, upgrade is Nothing and the next line throws
            ' NullReferenceException.
            Dim upgrade As XmlNode = manifest.SelectSingleNode("//eventMessage[processorCommand='UpgradeModule']/attributes")
            ' With throwOnError True, an unknown class name throws TypeLoadException, and a name
            ' without an assembly resolves only in the calling assembly or the core library.
            ' Upgrades run before the modules, the roles and the administrator exist.
            Dim controller As IUpgradeable = CType(Activator.CreateInstance(Type.GetType(upgrade.SelectSingleNode("businessControllerClass").InnerText, True)), IUpgradeable)
            ' Versions are not trimmed: a list "1.0, 1.1" calls UpgradeModule with "1.0" and then
            ' " 1.1".
            For Each version As String In upgrade.SelectSingleNode("upgradeVersionsList").InnerText.Split(","c)
                Console.WriteLine("UpgradeModule " & version & ": " & controller.UpgradeModule(version))
            Next
            Dim modules As New ModuleController()
            ' Module 2 is what GetModuleByDefinition(0, "Site Settings") finds. Its TabID 2 names
            ' no tab added here.
            modules.AddModule(New ModuleInfo With {.ModuleID = 2, .TabID = 2, .PortalID = 0, .FriendlyName = "Site Settings", .ModuleTitle = "Site Settings"})
            _admin = New UserInfo With {.UserID = 1, .PortalID = 0, .Username = "admin", .Email = "admin@example.org"}
            Dim roles As New RoleController()
            ' Role IDs 0 to 2 are the RoleID values AddUserRole writes to the database, which must
            ' therefore be reachable here. The administrator ends with Administrators and
            ' Registered Users, not Managers.
            For Each role As RoleInfo In {New RoleInfo With {.RoleID = 0, .PortalID = 0, .RoleName = "Administrators"}, New RoleInfo With {.RoleID = 1, .PortalID = 0, .RoleName = "Registered Users"}, New RoleInfo With {.RoleID = 2, .PortalID = 0, .RoleName = "Managers"}}
                roles.AddRole(role)
                If role.RoleName <> "Managers" Then roles.AddUserRole(_admin, role)
            Next
            ' Module 1 carries the manifest's friendlyName, so GetModuleByDefinition(0, that name)
            ' finds it. Its tab 1 lets the GetModule(1, 1) call below find it.
            modules.AddModule(New ModuleInfo With {.ModuleID = 1, .TabID = 1, .PortalID = 0, .FriendlyName = definition.SelectSingleNode("friendlyName").InnerText, .ModuleTitle = "Reports"})
            ' As the last assignment, this marks the build complete for the test at the top.
            _module = modules.GetModule(1, 1)
        End SyncLock
    End Sub
End Class
