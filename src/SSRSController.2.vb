' Gives pages a typed layer over DataProvider for servers, module parameters and report
' permissions. Each method resolves the provider with Instance() per call. It then either passes
' entity fields through in the provider's parameter order, or turns the returned reader into an
' ArrayList of the matching entity type with CBO.FillCollection. It keeps no state of its own
' beyond what PortalModuleBase brings.
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Security
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Abstractions
Imports DotNetNuke.Abstractions.Portals
Imports DotNetNuke.Entities.Portals
Imports System
Imports System.Collections

Public Class SSRSController
    Inherits PortalModuleBase

#Region " Servers CRUD"

    Public Function GetServers(PortalId As Integer) As ArrayList
        ' FillCollection creates one SSRSInfo per row by matching column names to property names.
        ' An empty result gives an empty list.
        Return CBO.FillCollection(Data.DataProvider.Instance().GetServers(PortalId), GetType(SSRSInfo))
    End Function
    Public Sub UpdateServer(objSSRS As SSRSInfo)
        ' Reading objSSRS.Password runs the SSRSInfo getter, so the provider receives
        ' Crypto.Decrypt of the stored field rather than the raw field. On the first read in the
        ' process, that getter may also write the ModuleDefaultDate module setting.
        Data.DataProvider.Instance().UpdateServer(objSSRS.PortalId, objSSRS.ServerId, objSSRS.ServerName, objSSRS.ServerURL, objSSRS.ServerVersion, objSSRS.UserName, objSSRS.Password, objSSRS.Domain)
    End Sub
    Public Sub DeleteServer(ServerId As Integer)
        Data.DataProvider.Instance().DeleteServer(ServerId)
    End Sub

#End Region

#Region " Parameters CRUD"

    Public Function GetParametersList(ModuleId As Integer) As ArrayList
        Return CBO.FillCollection(Data.DataProvider.Instance().GetParametersList(ModuleId), GetType(SSRSParameter))
    End Function
    Public Sub InsertParameters(objParameter As SSRSParameter)
        ' ParmId is not passed, so the identifier of the new row is left to the provider.
        Data.DataProvider.Instance().InsertParameters(objParameter.PortalId, objParameter.ModuleId, objParameter.ParmName, objParameter.ParmValue)
    End Sub
    Public Sub UpdateParameters(objParameter As SSRSParameter)
        Data.DataProvider.Instance().UpdateParameters(objParameter.ParmId, objParameter.PortalId, objParameter.ModuleId, objParameter.ParmName, objParameter.ParmValue)
    End Sub
    Public Sub DeleteParameters(parmId As Integer)
        Data.DataProvider.Instance().DeleteParameter(parmId)
    End Sub

    Public Sub Upgrade(version As String)
        Data.DataProvider.Instance().Upgrade(version)
    End Sub
#End Region

#Region " Report Permission"

    Public Function GetFolderPermissions(ServerId As Integer, Folder As String) As ArrayList
        Return CBO.FillCollection(Data.DataProvider.Instance().GetFolderPermissions(ServerId, Folder), GetType(SSRSFolderPermission))
    End Function

    Public Function GetReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String) As ArrayList
        Return CBO.FillCollection(Data.DataProvider.Instance().GetReportPermissions(ServerId, ItemPath, EnumType), GetType(SSRSReportPermission))
    End Function
    Public Sub InsertReportPermissions(objReportPermissions As SSRSReportPermission)
        ' ReportPermissionId is not passed. Each insert carries one RoleId for the given server,
        ' folder, item path and type string.
        Data.DataProvider.Instance().InsertReportPermissions(objReportPermissions.PortalId, objReportPermissions.RoleId, objReportPermissions.ServerId, objReportPermissions.Folder, objReportPermissions.ItemPath, objReportPermissions.EnumType)
    End Sub
    Public Sub DeleteReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String)
        Data.DataProvider.Instance().DeleteReportPermissions(ServerId, ItemPath, EnumType)
    End Sub

    Public Sub DeleteFolderPermissions(ServerId As Integer, Folder As String)
        Data.DataProvider.Instance().DeleteFolderPermissions(ServerId, Folder)
    End Sub

    Public Function GetUserItemPermissions(ServerId As Integer) As ArrayList
        Return CBO.FillCollection(Data.DataProvider.Instance().GetUserItemPermissions(ServerId), GetType(SSRSUserItemPermission))
    End Function

#End Region

End Class
