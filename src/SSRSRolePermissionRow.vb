' A plain row holding a role's id and name with an AllowView flag. Unlike the other info classes
' it is not marked Serializable.
Imports System
Imports DotNetNuke.Security.Roles
Public Class SSRSRolePermissionRow
    Private _roleId As Integer

    Public Property RoleId() As Integer
        Get
            Return _roleId
        End Get
        Set(value As Integer)
            _roleId = value
        End Set
    End Property

    Private _roleName As String

    Public Property RoleName() As String
        Get
            Return _roleName
        End Get
        Set(value As String)
            _roleName = value
        End Set
    End Property

    Private _allowView As Boolean

    ''' <summary>
    ''' The brackets are not needed for this name; the property is still called AllowView.
    ''' </summary>
    Public Property [AllowView]() As Boolean
        Get
            Return _allowView
        End Get
        Set(value As Boolean)
            _allowView = value
        End Set
    End Property
End Class
