' Carries one row of folder permission data from DataProvider.GetFolderPermissions, filled by
' CBO.FillCollection in SSRSController.GetFolderPermissions. Properties are plain reads and writes
' of private fields with no validation. Strings stay Nothing and integers zero until set or filled
' from a matching column.
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Abstractions.Portals

''' <summary>
''' The public parameterless constructor below is what lets CBO.FillCollection create one instance
''' per reader row. The Serializable attribute allows instances to pass through .NET serialization.
''' </summary>
<Serializable()> _
Public Class SSRSFolderPermission

#Region "Private Members"

    Dim _PortalId As Integer
    Dim _ServerId As Integer
    Dim _Folder As String
    Dim _ItemPath As String
    Dim _EnumType As String
    Dim _PermissionCount As Integer

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Public Properties"

    Public Property PortalId() As Integer
        Get
            Return _PortalId
        End Get
        Set(ByVal value As Integer)
            _PortalId = value
        End Set
    End Property

    Public Property ServerId() As Integer
        Get
            Return _ServerId
        End Get
        Set(ByVal value As Integer)
            _ServerId = value
        End Set
    End Property

    Public Property Folder() As String
        Get
            Return _Folder
        End Get
        Set(ByVal value As String)
            _Folder = value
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
    ''' Filled only from a column named PermissionCount; nothing in this class computes it.
    ''' </summary>
    Public Property PermissionCount() As Integer
        Get
            Return _PermissionCount
        End Get
        Set(ByVal value As Integer)
            _PermissionCount = value
        End Set
    End Property

#End Region

End Class
