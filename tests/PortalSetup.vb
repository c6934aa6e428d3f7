Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals

''' <summary>What the portal holds before the module runs: a portal and its "Site Settings" module, which SSRSInfo.Password reads.</summary>
Public Module PortalSetup
    Public Sub EnsurePortal()
        If New PortalController().GetPortals().Count > 0 Then Return
        Call New PortalController().AddPortal(New PortalInfo With {.PortalId = 0, .PortalName = "Test"})
        Call New ModuleController().AddModule(New ModuleInfo With {.ModuleID = 1, .TabID = 1, .PortalID = 0, .FriendlyName = "Site Settings"})
    End Sub
End Module
