' Ties one role in a portal to a report-server item, given by server, folder, item path and an
' EnumType string. SSRSController inserts these and reads and deletes them by server, path and
' type. Option Strict and Option Explicit are on here, so implicit narrowing conversions and
' undeclared variables do not compile in this file.
Option Strict On
Option Explicit On

Imports System

<Serializable()>
Public Class SSRSReportPermission
    ''' <summary>
    ''' This id is read back by CBO.FillCollection but not sent on insert, so it is ignored when a
    ''' new row is written.
    ''' </summary>
    Private _reportpermissionId As Integer
    Public Property ReportPermissionId() As Integer
        Get
            Return _reportpermissionId
        End Get
        Set(value As Integer)
            _reportpermissionId = value
        End Set
    End Property

    Private _portalId As Integer
    Public Property PortalId() As Integer
        Get
            Return _portalId
        End Get
        Set(value As Integer)
            _portalId = value
        End Set
    End Property
    Private _roleId As Integer
    Public Property RoleId() As Integer
        Get
            Return _roleId
        End Get
        Set(value As Integer)
            _roleId = value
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
    ''' <summary>
    ''' Kept as a string rather than an enum, and the controller matches it as text when reading and
    ''' deleting.
    ''' </summary>
    Private _EnumType As String
    Public Property EnumType() As String
        Get
            Return _EnumType
        End Get
        Set(value As String)
            _EnumType = value
        End Set
    End Property
End Class
