Imports DotNetNuke.Entities.Modules

Public Class SSRSSettingsBase
	Inherits ModuleSettingsBase
End Class
