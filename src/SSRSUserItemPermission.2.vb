' Carries one row from DataProvider.GetUserItemPermissions, which SSRSController maps by column
' name into a list for a given server. Each row pairs a UserId with an item path, an item type
' string and a permission count. Properties are plain field accessors.
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Abstractions.Portals

<Serializable()> _
Public Class SSRSUserItemPermission

#Region "Private Members"
    Dim _ServerId As Integer
    Dim _ItemPath As String
    Dim _EnumType As String
    Dim _PermissionCount As Integer
    Dim _UserId As Integer

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Public Properties"

    Public Property ServerId() As Integer
        Get
            Return _ServerId
        End Get
        Set(ByVal value As Integer)
            _ServerId = value
        End Set
    End Property

    Public Property ItemPath() As String
        Get
            Return _ItemPath
        End Get
        Set(ByVal value As String)
            _ItemPath = value
        End Set
    End Property

    Public Property EnumType() As String
        Get
            Return _EnumType
        End Get
        Set(ByVal value As String)
            _EnumType = value
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever count the provider returns in a PermissionCount column, and stays zero when
    ''' that column is absent.
    ''' </summary>
    Public Property PermissionCount() As Integer
        Get
            Return _PermissionCount
        End Get
        Set(ByVal value As Integer)
            _PermissionCount = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the folder and report permission types, this one carries a user id and no portal or
    ''' role id.
    ''' </summary>
    Public Property UserId() As Integer
        Get
            Return _UserId
        End Get
        Set(ByVal value As Integer)
            _UserId = value
        End Set
    End Property

#End Region

End Class
