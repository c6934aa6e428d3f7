' A thin layer between module code and the data provider. Each method forwards its arguments to
' DataProvider.Instance(). For reads, CBO.FillCollection turns the returned reader into an
' ArrayList of the matching info class, filling properties whose names match the columns. None of
' the methods checks its arguments.
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports MELVANIA.Modules.SSRS.Data

''' <summary>
''' Inherits PortalModuleBase, although none of the methods here use any of its members.
''' </summary>
Public Class SSRSController
        Inherits Entities.Modules.PortalModuleBase

#Region " Public Methods "

    Public Function GetServers(PortalId As Integer) As ArrayList
        ' Each row becomes an SSRSInfo through its property setters. Reading Password on the
        ' results then returns the decrypted value.
        Return CBO.FillCollection(DataProvider.Instance().GetServers(PortalId), GetType(SSRSInfo))
    End Function

    Public Sub UpdateServer(objSSRS As SSRSInfo)

        ' objSSRS.Password goes through the decrypting getter, so the provider receives decrypted
        ' text rather than the value stored in the object.
        DataProvider.Instance().UpdateServer(objSSRS.PortalId, objSSRS.ServerId, objSSRS.ServerName, objSSRS.ServerURL, objSSRS.ServerVersion, objSSRS.UserName, objSSRS.Password, objSSRS.Domain)

    End Sub

    Public Sub DeleteServer(ServerId As Integer)

        DataProvider.Instance().DeleteServer(ServerId)

    End Sub

    Public Function GetParametersList(ModuleId As Integer) As ArrayList

        Return CBO.FillCollection(DataProvider.Instance().GetParametersList(ModuleId), GetType(SSRSParameter))

    End Function

    Public Sub InsertParameters(objParameter As SSRSParameter)

        DataProvider.Instance().InsertParameters(objParameter.PortalId, objParameter.ModuleId, objParameter.ParmName, objParameter.ParmValue)

    End Sub

    Public Sub UpdateParameters(objParameter As SSRSParameter)

        ' Update sends ParmId to pick the row to change, while InsertParameters sends no id at
        ' all.
        DataProvider.Instance().UpdateParameters(objParameter.ParmId, objParameter.PortalId, objParameter.ModuleId, objParameter.ParmName, objParameter.ParmValue)

    End Sub

    Public Sub DeleteParameters(parmId As Integer)

        DataProvider.Instance().DeleteParameter(parmId)

    End Sub

    Public Sub Upgrade(version As String)

        DataProvider.Instance().Upgrade(version)

    End Sub

    Public Function GetFolderPermissions(ServerId As Integer, Folder As String) As ArrayList

        Return CBO.FillCollection(DataProvider.Instance().GetFolderPermissions(ServerId, Folder), GetType(SSRSFolderPermission))

    End Function

    Public Function GetReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String) As ArrayList

        ' ItemPath and the EnumType string are passed together, so the same path under two types
        ' is looked up separately.
        Return CBO.FillCollection(DataProvider.Instance().GetReportPermissions(ServerId, ItemPath, EnumType), GetType(SSRSReportPermission))

    End Function

    Public Sub InsertReportPermissions(objReportPermissions As SSRSReportPermission)

        ' ReportPermissionId is not passed, so any value set on the object is ignored on insert.
        DataProvider.Instance().InsertReportPermissions(objReportPermissions.PortalId, objReportPermissions.RoleId, objReportPermissions.ServerId, objReportPermissions.Folder, objReportPermissions.ItemPath, objReportPermissions.EnumType)

    End Sub

    Public Sub DeleteReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String)

        ' Deletes by the same server, path and type triple that GetReportPermissions reads with.
        DataProvider.Instance().DeleteReportPermissions(ServerId, ItemPath, EnumType)

    End Sub

    Public Sub DeleteFolderPermissions(ServerId As Integer, Folder As String)

        DataProvider.Instance().DeleteFolderPermissions(ServerId, Folder)

    End Sub

    Public Function GetUserItemPermissions(ServerId As Integer) As ArrayList

        Return CBO.FillCollection(DataProvider.Instance().GetUserItemPermissions(ServerId), GetType(SSRSUserItemPermission))

    End Function

#End Region

End Class
