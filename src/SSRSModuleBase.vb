' Common PortalModuleBase subclass for the module's views; it adds no members.
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules

Public Class SSRSModuleBase
    Inherits PortalModuleBase
End Class
