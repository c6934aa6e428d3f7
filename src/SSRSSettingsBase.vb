' Common ModuleSettingsBase subclass for settings controls; it adds only an empty constructor.
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules

Public Class SSRSSettingsBase
    Inherits ModuleSettingsBase

    Public Sub New()
    End Sub

End Class
