' Defines the abstract data layer for the module's report servers, report parameters and report or
' folder permissions, and holds the single concrete provider that callers reach through Instance.
' The shared constructor builds that provider once by reflection, so every call to Instance
' returns the same object. All database work then goes through that object's overrides of the
' abstract members.
#Region " Namespaces "

Imports System
Imports System.Data

Imports DotNetNuke
Imports DotNetNuke.Framework

#End Region

Namespace Data
Public MustInherit Class DataProvider

#Region " Shared/Static Methods "

  ' singleton reference to the instantiated object 
  Private Shared objProvider As DataProvider = Nothing

  ' constructor
  Shared Sub New()
    ' Runs once, before the first use of any shared member, so Instance never has to create the
    ' object itself. An exception thrown here surfaces as a TypeInitializationException on that
    ' first use.
    CreateProvider()
  End Sub

  ' dynamically create provider
  Private Shared Sub CreateProvider()
    ' Asks the platform to instantiate the configured "data" provider type from the given
    ' namespace. The cast fails if the created object does not derive from DataProvider.
    objProvider = CType(Framework.Reflection.CreateObject("data", "MELVANIA.Modules.SSRS.Data", ""), DataProvider)
  End Sub

  ' return the provider
  Public Shared Function Instance() As DataProvider
    Return objProvider
  End Function

#End Region

  ' implement these methods in the derived class

    Public MustOverride Function GetServers(PortalId As Integer) As IDataReader

    Public MustOverride Sub UpdateServer(PortalId As Integer, ServerId As Integer, ServerName As String, ServerURL As String, ServerVersion As String, Username As String, Password As String, Domain As String)

    Public MustOverride Sub DeleteServer(ServerId As Integer)

    Public MustOverride Function GetParametersList(ModuleId As Integer) As IDataReader

    Public MustOverride Sub InsertParameters(portalid As Integer, moduleid As Integer, parmname As String, parmvalue As String)

    Public MustOverride Sub UpdateParameters(ParmId As Integer, PortalId As Integer, ModuleId As Integer, ParmName As String, Parmvalue As String)

    Public MustOverride Sub DeleteParameter(ParmId As Integer)

    Public MustOverride Sub Upgrade(Version As String)

    Public MustOverride Function GetFolderPermissions(ServerId As Integer, Folder As String) As IDataReader

    Public MustOverride Function GetReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String) As IDataReader

    Public MustOverride Sub InsertReportPermissions(PortalId As Integer, RoleId As Integer, ServerId As Integer, Folder As String, ItemPath As String, EnumType As String)

    Public MustOverride Sub DeleteReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String)

    Public MustOverride Sub DeleteFolderPermissions(ServerId As Integer, Folder As String)

    Public MustOverride Function GetUserItemPermissions(ServerId As Integer) As IDataReader

End Class
End Namespace
