' Holds one report server's settings, filled by CBO.FillCollection or by the caller. Every
' property stores and returns its value unchanged except Password. Password keeps whatever was set
' but returns it passed through CryptoHelper.DecryptTripleDes with RSCommon.AppServerPasswordKey.
Imports System
Imports DotNetNuke.Entities.Users
<Serializable()> _
Public Class SSRSInfo
    Private _PortalId As Integer
    Private _ServerId As Integer
    Private _ServerName As String
    Private _ServerURL As String
    Private _ServerVersion As String
    Private _UserName As String
    Private _Password As String
    Private _Domain As String

    Public Property PortalId() As Integer
        Get
            Return _PortalId
        End Get
        Set(value As Integer)
            _PortalId = value
        End Set
    End Property
    Public Property ServerId() As Integer
        Get
            Return _ServerId
        End Get
        Set(value As Integer)
            _ServerId = value
        End Set
    End Property
    Public Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(value As String)
            _ServerName = value
        End Set
    End Property
    Public Property ServerURL() As String
        Get
            Return _ServerURL
        End Get
        Set(value As String)
            _ServerURL = value
        End Set
    End Property
    Public Property ServerVersion() As String
        Get
            Return _ServerVersion
        End Get
        Set(value As String)
            _ServerVersion = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(value As String)
            _UserName = value
        End Set
    End Property
    Public Property Password() As String
        Get
            ' The setter takes the stored form and the getter returns the decrypted form,
            ' decrypting again on every read. Copying one object's Password into another's would
            ' store decrypted text, which the next read would try to decrypt.
            Return Licensing.Utilities.CryptoHelper.DecryptTripleDes(_Password, RSCommon.AppServerPasswordKey)
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property
    Public Property Domain() As String
        Get
            Return _Domain
        End Get
        Set(value As String)
            _Domain = value
        End Set
    End Property
End Class
