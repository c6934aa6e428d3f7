' A result row returned by GetFolderPermissions: server, folder, item path and EnumType, plus a
' PermissionCount read from the query.
Imports System

<Serializable()>
Public Class SSRSFolderPermission
    Private _portalId As Integer
    Public Property PortalId() As Integer
        Get
            Return _portalId
        End Get
        Set(value As Integer)
            _portalId = value
        End Set
    End Property
    Private _ServerId As Integer
    Public Property ServerId() As Integer
        Get
            Return _ServerId
        End Get
        Set(value As Integer)
            _ServerId = value
        End Set
    End Property
    Private _Folder As String
    Public Property Folder() As String
        Get
            Return _Folder
        End Get
        Set(value As String)
            _Folder = value
        End Set
    End Property
    Private _ItemPath As String
    Public Property ItemPath() As String
        Get
            Return _ItemPath
        End Get
        Set(value As String)
            _ItemPath = value
        End Set
    End Property
    Private _EnumType As String
    Public Property EnumType() As String
        Get
            Return _EnumType
        End Get
        Set(value As String)
            _EnumType = value
        End Set
    End Property
    ''' <summary>
    ''' Filled by CBO.FillCollection only when the result has a column with this name; otherwise it
    ''' stays 0.
    ''' </summary>
    Private _permissionCount As Integer
    Public Property PermissionCount() As Integer
        Get
            Return _permissionCount
        End Get
        Set(value As Integer)
            _permissionCount = value
        End Set
    End Property
End Class
