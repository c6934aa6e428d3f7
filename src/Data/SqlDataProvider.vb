' Implements the data contract against SQL Server by calling one stored procedure per method
' through the Data Access Application Block's SqlHelper. The constructor reads the connection
' string, database owner and object qualifier once. Every procedure name is built from the owner,
' the qualifier, "BS_SSRS_" and a fixed suffix. Argument arrays are matched to procedure
' parameters by position, so their order must follow each procedure's declaration. Methods
' returning IDataReader leave the reader open for the caller to read and close.
Option Strict On
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.ApplicationBlocks.Data
Imports DotNetNuke ' Common, Common.Utilities, Services.Search
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Framework.Providers

Namespace Data

    Public Class SqlDataProvider
        Inherits DataProvider

#Region " Private Members "

        Private Const ProviderType As String = "data"
        Private Const ModuleQualifier As String = "SSRS"

        ''' <summary>
        ''' Field initializers run before the constructor body, so the constructor can read the
        ''' default provider from this configuration.
        ''' </summary>
        Private _providerConfiguration As ProviderConfiguration = ProviderConfiguration.GetProviderConfiguration(ProviderType)

        Private _connectionString As String
        Private _providerPath As String
        Private _objectQualifier As String
        Private _owner As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Needs the "data" provider section and its default provider entry to exist; every
        ''' attribute read here comes from that entry.
        ''' </summary>
        Public Sub New()

            ' Read the configuration specific information for this provider
            Dim objProvider As Framework.Providers.Provider = CType(_providerConfiguration.Providers(_providerConfiguration.DefaultProvider), Framework.Providers.Provider)

            ' Read the attributes for this provider

            'Get Connection string from web.config
            _connectionString = DotNetNuke.Common.Utilities.Config.GetConnectionString()

            ' The site's main connection string wins; the provider's own connectionString
            ' attribute is used only when that is empty.
            If _connectionString = "" Then
                ' Use connection string specified in provider
                _connectionString = objProvider.Attributes("connectionString")
            End If

            _providerPath = objProvider.Attributes("providerPath")

            _objectQualifier = objProvider.Attributes("objectQualifier")
            ' After these steps a non-empty qualifier always ends with an underscore and a
            ' non-empty owner with a dot, so the parts join directly. Example: owner "dbo" and
            ' qualifier "dnn" give "dbo.dnn_BS_SSRS_GetServer"; both empty give
            ' "BS_SSRS_GetServer".
            If _objectQualifier <> "" And _objectQualifier.EndsWith("_") = False Then
                _objectQualifier += "_"
            End If

            _owner = objProvider.Attributes("databaseOwner")
            If _owner <> "" And _owner.EndsWith(".") = False Then
                _owner += "."
            End If

        End Sub

#End Region

#Region " Properties "

        Public ReadOnly Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
        End Property

        Public ReadOnly Property ProviderPath() As String
            Get
                Return _providerPath
            End Get
        End Property

        Public ReadOnly Property ObjectQualifier() As String
            Get
                Return _objectQualifier
            End Get
        End Property

        Public ReadOnly Property DatabaseOwner() As String
            Get
                Return _owner
            End Get
        End Property

        ''' <summary>
        ''' Same prefix that GetFullyQualifiedName builds.
        ''' </summary>
        Private ReadOnly Property FullPrefix() As String
            Get
                Return DatabaseOwner & ObjectQualifier & "BS_SSRS_"
            End Get
        End Property

#End Region

#Region "Private Functions"

        ''' <summary>
        ''' Every stored procedure call in this class goes through here, so changing the prefix
        ''' renames all procedures at once.
        ''' </summary>
        Private Function GetFullyQualifiedName(ByVal name As String) As String
            Return DatabaseOwner & ObjectQualifier & "BS_SSRS_" & name
        End Function

        ''' <summary>
        ''' Maps DotNetNuke's Null sentinel for the field's type to DBNull.Value and leaves other
        ''' values unchanged.
        ''' </summary>
        Private Function GetNull(ByVal field As Object) As Object
            Return Null.GetNull(field, DBNull.Value)
        End Function

#End Region

#Region " Servers "

        ''' <summary>
        ''' SqlHelper opens its own connection for the reader and ties it to the reader, so closing
        ''' the reader releases the connection.
        ''' </summary>
        Public Overrides Function GetServers(ByVal PortalId As Integer) As IDataReader
            Return CType(SqlHelper.ExecuteReader(Me.ConnectionString, GetFullyQualifiedName("GetServer"), New Object() {PortalId}), IDataReader)
        End Function

        Public Overrides Sub UpdateServer(ByVal PortalId As Integer, ByVal ServerId As Integer, ByVal ServerName As String, ByVal ServerURL As String, ByVal ServerVersion As String, ByVal Username As String, ByVal Password As String, ByVal Domain As String)
            ' The Password argument is encrypted with EncryptTripleDes and
            ' RSCommon.AppServerPasswordKey inside this call, and the result is what the procedure
            ' receives. The other values go through as given, in the order the procedure expects.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("UpdateServer"), New Object() {PortalId, ServerId, ServerName, ServerURL, ServerVersion, Username, Global.Licensing.Utilities.CryptoHelper.EncryptTripleDes(Password, RSCommon.AppServerPasswordKey), Domain})
        End Sub

        Public Overrides Sub DeleteServer(ByVal ServerId As Integer)
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("DeleteServer"), New Object() {ServerId})
        End Sub

#End Region

#Region " Parameters "

        Public Overrides Function GetParametersList(ByVal ModuleId As Integer) As IDataReader
            ' Parameters are looked up by module, not by portal.
            Return CType(SqlHelper.ExecuteReader(Me.ConnectionString, GetFullyQualifiedName("GetParams"), New Object() {ModuleId}), IDataReader)
        End Function

        Public Overrides Sub InsertParameters(ByVal portalid As Integer, ByVal moduleid As Integer, ByVal parmname As String, ByVal parmvalue As String)
            ' The insert procedure receives no parameter id, while the update procedure below
            ' takes one first.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("InsertParams"), New Object() {portalid, moduleid, parmname, parmvalue})
        End Sub

        Public Overrides Sub UpdateParameters(ByVal ParmId As Integer, ByVal PortalId As Integer, ByVal ModuleId As Integer, ByVal ParmName As String, ByVal Parmvalue As String)
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("UpdateParams"), New Object() {ParmId, PortalId, ModuleId, ParmName, Parmvalue})
        End Sub

        Public Overrides Sub DeleteParameter(ByVal ParmId As Integer)
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("DeleteParams"), New Object() {ParmId})
        End Sub

#End Region

#Region " Upgrade Methods "

        Public Overrides Sub Upgrade(ByVal Version As String)
            ' Passes the version string to the Upgrade procedure unchanged.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("Upgrade"), New Object() {Version})
        End Sub

#End Region

#Region " Folder Permissions "

        Public Overrides Function GetFolderPermissions(ByVal ServerId As Integer, ByVal Folder As String) As System.Data.IDataReader
            Return CType(SqlHelper.ExecuteReader(Me.ConnectionString, GetFullyQualifiedName("GetFolderPermissions"), New Object() {ServerId, Folder}), IDataReader)
        End Function
#End Region

#Region " Report Permissions"

        Public Overrides Function GetReportPermissions(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String) As System.Data.IDataReader
            ' Reads through the GetItemPermissions procedure, filtered by server, item path and
            ' EnumType.
            Return CType(SqlHelper.ExecuteReader(Me.ConnectionString, GetFullyQualifiedName("GetItemPermissions"), New Object() {ServerId, ItemPath, EnumType}), IDataReader)
        End Function

        Public Overrides Sub InsertReportPermissions(ByVal PortalId As Integer, ByVal RoleId As Integer, ByVal ServerId As Integer, ByVal Folder As String, ByVal ItemPath As String, ByVal EnumType As String)
            ' Adds one row linking a role to an item on a server, together with its folder, path
            ' and EnumType.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("AddReportPermission"), New Object() {PortalId, RoleId, ServerId, Folder, ItemPath, EnumType})
        End Sub

        Public Overrides Sub DeleteReportPermissions(ByVal ServerId As Integer, ByVal ItemPath As String, ByVal EnumType As String)
            ' The deletion keys mirror GetReportPermissions: server, item path and EnumType.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("DeleteReportPermission"), New Object() {ServerId, ItemPath, EnumType})
        End Sub

        Public Overrides Sub DeleteFolderPermissions(ByVal ServerId As Integer, ByVal Folder As String)
            ' The folder-level delete takes only the server and the folder.
            SqlHelper.ExecuteNonQuery(Me.ConnectionString, GetFullyQualifiedName("DeleteFolderPermission"), New Object() {ServerId, Folder})
        End Sub

        Public Overrides Function GetUserItemPermissions(ByVal ServerId As Integer) As System.Data.IDataReader
            ' Reads the item permissions for a whole server in one reader.
            Return CType(SqlHelper.ExecuteReader(Me.ConnectionString, GetFullyQualifiedName("GetUserItemPermissions"), New Object() {ServerId}), IDataReader)
        End Function
#End Region

    End Class

End Namespace
