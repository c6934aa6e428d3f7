' Carries one report permission row linking a role to an item on a server, located by folder, item
' path and an item type string. SSRSController fills lists of it from GetReportPermissions and
' passes its fields to InsertReportPermissions. Properties are plain field accessors with no
' checks.
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Abstractions.Portals


''' <summary>
''' The parameterless constructor lets CBO.FillCollection create one instance per reader row, with
''' unmatched properties left at their defaults.
''' </summary>
<Serializable()> _
Public Class SSRSReportPermission

#Region "Private Members"
    Dim _ReportPermissionId As Integer
    Dim _PortalId As Integer
    Dim _RoleId As Integer
    Dim _ServerId As Integer
    Dim _Folder As String
    Dim _ItemPath As String
    Dim _EnumType As String

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Filled only on reads. InsertReportPermissions does not send it, so it stays zero on objects
    ''' built for insertion.
    ''' </summary>
    Public Property ReportPermissionId() As Integer
        Get
            Return _ReportPermissionId
        End Get
        Set(ByVal value As Integer)
            _ReportPermissionId = value
        End Set
    End Property

    Public Property PortalId() As Integer
        Get
            Return _PortalId
        End Get
        Set(ByVal value As Integer)
            _PortalId = value
        End Set
    End Property

    Public Property RoleId() As Integer
        Get
            Return _RoleId
        End Get
        Set(ByVal value As Integer)
            _RoleId = value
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

    ''' <summary>
    ''' Kept as free text. The same string must be used on insert, read and delete, since
    ''' GetReportPermissions and DeleteReportPermissions both take it alongside ServerId and
    ''' ItemPath.
    ''' </summary>
    Public Property EnumType() As String
        Get
            Return _EnumType
        End Get
        Set(ByVal value As String)
            _EnumType = value
        End Set
    End Property

#End Region

End Class
