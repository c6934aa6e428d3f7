' A result row from GetUserItemPermissions for one server: a user id, an item path and its type,
' and a PermissionCount. CBO.FillCollection fills these by matching column names to the
' properties.
Imports System

<Serializable()>
Public Class SSRSUserItemPermission
    Private _ServerId As Integer
    Public Property ServerId() As Integer
        Get
            Return _ServerId
        End Get
        Set(value As Integer)
            _ServerId = value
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
    ''' Like UserId, this stays 0 whenever the query returns no column of the same name.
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
    Private _UserId As Integer
    Public Property UserId() As Integer
        Get
            Return _UserId
        End Get
        Set(value As Integer)
            _UserId = value
        End Set
    End Property
End Class
