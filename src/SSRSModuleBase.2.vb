' Declares an empty base class that derives from the platform's module control.
Imports DotNetNuke.Entities.Modules

Public Class SSRSModuleBase
	Inherits PortalModuleBase
End Class
