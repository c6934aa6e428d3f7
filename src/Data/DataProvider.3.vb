' Declares the abstract data-access contract for report servers, module parameters and report or
' folder permissions, plus a shared accessor that returns the concrete provider. Callers such as
' SSRSController call Instance() and then one abstract member. Reads come back as IDataReader and
' writes return nothing, so a concrete subclass owns all SQL and connection handling.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports Microsoft.ApplicationBlocks.Data
Imports Microsoft.Extensions.DependencyInjection

Namespace Data
    Public MustInherit Class DataProvider
#Region "Shared/Static Methods"

        ' return the provider
        Public Shared Function Instance() As DataProvider

            ' Resolves the registered subclass through the platform's provider factory on each
            ' call. This class cannot be created itself because it is MustInherit.
            Return Globals.GetProviderFactory(Of DataProvider)()

        End Function

#End Region


#Region " Servers CRUD"
        ''' <summary>
        ''' Reads are returned as open data readers that SSRSController maps to entity lists by
        ''' column name, so result columns must match the entity property names.
        ''' </summary>
        Public MustOverride Function GetServers(PortalId As Integer) As IDataReader
        Public MustOverride Sub UpdateServer(PortalId As Integer, ServerId As Integer, ServerName As String, ServerURL As String, ServerVersion As String, UserName As String, Password As String, Domain As String)
        Public MustOverride Sub DeleteServer(ServerId As Integer)
#End Region

#Region " Parameters CRUD"
        Public MustOverride Function GetParametersList(ModuleId As Integer) As IDataReader
        Public MustOverride Sub InsertParameters(portalId As Integer, moduleId As Integer, parmName As String, parmValue As String)
        Public MustOverride Sub UpdateParameters(parmId As Integer, portalId As Integer, moduleId As Integer, parmName As String, parmValue As String)
        Public MustOverride Sub DeleteParameter(parmId As Integer)
        Public MustOverride Sub Upgrade(version As String)
#End Region

#Region " Report Permissions"

        Public MustOverride Function GetFolderPermissions(ServerId As Integer, Folder As String) As IDataReader
        Public MustOverride Function GetReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String) As IDataReader
        Public MustOverride Sub InsertReportPermissions(PortalId As Integer, RoleId As Integer, ServerId As Integer, Folder As String, ItemPath As String, EnumType As String)
        Public MustOverride Sub DeleteReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String)
        Public MustOverride Sub DeleteFolderPermissions(ServerId As Integer, Folder As String)
        Public MustOverride Function GetUserItemPermissions(ServerId As Integer) As IDataReader

#End Region

    End Class

End Namespace
