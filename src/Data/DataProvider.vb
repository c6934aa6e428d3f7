' Defines the abstract data-access contract for report servers, per-module report parameters,
' folder and report permissions, and schema upgrades. One concrete provider is created once per
' application domain. The shared constructor builds that provider through DotNetNuke reflection
' from the "data" provider configuration. Callers reach it only through Instance, which returns
' that same object on every call. Readers returned by the Get methods are left to the caller to
' consume and close.
Option Strict On
Option Explicit On 

Imports DotNetNuke
Imports DotNetNuke.Framework

Namespace Data

    Public MustInherit Class DataProvider

#Region " Shared/Static Methods "

        ''' <summary>
        ''' Single provider shared by all callers, set once by the shared constructor.
        ''' </summary>
        Private Shared objProvider As DataProvider = Nothing

#End Region

#Region " Constructors "

        Protected Sub New()
        End Sub

        ''' <summary>
        ''' Runs once, before the first shared member is used; an exception thrown here leaves the
        ''' type unusable for the rest of the application domain.
        ''' </summary>
        Shared Sub New()
            CreateProvider()
        End Sub

        Private Shared Sub CreateProvider()
            ' Resolves the concrete class from the configured "data" provider for the "SSRS" name;
            ' the created object must inherit DataProvider, or the cast throws.
            objProvider = CType(Framework.Reflection.CreateObject("data", "SSRS", ""), DataProvider)
        End Sub

#End Region

#Region " Shared/Static Methods "

        Public Shared Shadows Function Instance() As DataProvider
            Return objProvider
        End Function

#End Region

#Region " Abstract methods "

        Public MustOverride Function GetServers(ByVal PortalId As Integer) As IDataReader
        Public MustOverride Sub UpdateServer(ByVal PortalId As Integer, ByVal ServerId As Integer, ByVal ServerName As String, ByVal ServerURL As String, ByVal ServerVersion As String, ByVal Username As String, ByVal Password As String, ByVal Domain As String)
        Public MustOverride Sub DeleteServer(ByVal ServerId As Integer)

        Public MustOverride Function GetParametersList(ByVal ModuleId As Integer) As IDataReader
        Public MustOverride Sub InsertParameters(ByVal portalid As Integer, ByVal moduleid As Integer, ByVal parmname As String, ByVal parmvalue As String)
        Public MustOverride Sub UpdateParameters(ByVal ParmId As Integer, ByVal PortalId As Integer, ByVal ModuleId As Integer, ByVal ParmName As String, ByVal Parmvalue As String)
        Public MustOverride Sub DeleteParameter(ByVal ParmId As Integer)

        Public MustOverride Sub Upgrade(ByVal Version As String)

        Public MustOverride Function GetFolderPermissions(ByVal ServerId As Integer, ByVal Folder As String) As IDataReader
        Public MustOverride Function GetReportPermissions(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String) As IDataReader
        Public MustOverride Sub InsertReportPermissions(ByVal PortalId As Integer, ByVal RoleId As Integer, ByVal ServerId As Integer, ByVal Folder As String, ByVal ItemPath As String, ByVal EnumType As String)
        Public MustOverride Sub DeleteReportPermissions(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String)
        Public MustOverride Sub DeleteFolderPermissions(ByVal ServerId As Integer, ByVal Folder As String)
        Public MustOverride Function GetUserItemPermissions(ByVal ServerId As Integer) As IDataReader

#End Region

    End Class

End Namespace
