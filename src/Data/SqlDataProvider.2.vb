' Implements the abstract data layer against SQL Server by calling stored procedures through the
' Data Application Block's SqlHelper. The constructor reads the connection string and naming
' settings from the platform's "data" provider configuration. Every public method then builds a
' procedure name from the owner, object qualifier and module prefix, and passes its arguments by
' position. Each returned reader keeps its connection open until the caller closes it, and
' database failures surface as exceptions from SqlHelper.
#Region " Namespaces "

Imports System
Imports System.Data
Imports System.Configuration.ConfigurationManager
Imports System.Configuration
Imports System.Data.SqlClient

Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
Imports Microsoft.ApplicationBlocks.Data

#End Region

Namespace Data

#Region " Provider "

Public Class SqlDataProvider
	Inherits DataProvider

#Region " Private Members "

  Private Const ProviderType As String = "data"
  Private Const ModuleQualifier As String = "SSRS"

  ''' <summary>
  ''' This is a field initializer, so it is loaded before the constructor body runs and can be read
  ''' there.
  ''' </summary>
  Private _providerConfiguration As Framework.Providers.ProviderConfiguration = Framework.Providers.ProviderConfiguration.GetProviderConfiguration(ProviderType)
  Private _connectionString As String
  Private _providerPath As String
  Private _objectQualifier As String
  Private _databaseOwner As String

#End Region

#Region " Constructors "

  Public Sub New()

    ' get provider configuration based on configuration element name
    Dim objProvider As Framework.Providers.Provider = CType(_providerConfiguration.Providers(_providerConfiguration.DefaultProvider), Framework.Providers.Provider)

    ' Read the configuration specific information for this provider
    _connectionString = Common.Utilities.Config.GetConnectionString()
    ' Use connection string specified in provider 
    If _connectionString = "" Then
      _connectionString = objProvider.Attributes("connectionString")
    End If
    _providerPath = objProvider.Attributes("providerPath")
    _objectQualifier = objProvider.Attributes("objectQualifier")
    ' Ensures a trailing separator so the names concatenate correctly: "dnn" becomes "dnn_",
    ' "dnn_" stays as it is, and an empty qualifier stays empty.
    If _objectQualifier <> "" And _objectQualifier.EndsWith("_") = False Then
      _objectQualifier += "_"
    End If
    _databaseOwner = objProvider.Attributes("databaseOwner")
    ' Applies the same rule to the owner, so "dbo" becomes "dbo." and the prefix reads
    ' "dbo.dnn_SSRS".
    If _databaseOwner <> "" And _databaseOwner.EndsWith(".") = False Then
      _databaseOwner += "."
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
      Return _databaseOwner
    End Get
  End Property

  ''' <summary>
  ''' Gives the same prefix that GetFullyQualifiedName puts in front of each procedure name.
  ''' </summary>
  Private ReadOnly Property NamePrefix() As String
    Get
      Return DatabaseOwner & ObjectQualifier & ModuleQualifier
    End Get
  End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' For example, owner "dbo.", qualifier "dnn_" and name "GetServers" give
    ''' "dbo.dnn_SSRSGetServers". With both settings empty, the result is just "SSRSGetServers".
    ''' </summary>
    Private Function GetFullyQualifiedName(name As String) As String
        Return DatabaseOwner & ObjectQualifier & ModuleQualifier & name
    End Function

    ''' <summary>
    ''' Maps the platform's null value for the field's type to DBNull.Value, so it can be sent as
    ''' SQL NULL. Other values pass through unchanged.
    ''' </summary>
    Private Function GetNull(Field As Object) As Object
        Return Null.GetNull(Field, DBNull.Value)
    End Function

#End Region

#Region " Public Methods "

  Public Overrides Function GetServers(PortalId As Integer) As IDataReader
      ' SqlHelper matches the trailing values to the procedure's parameters by position. The order
      ' of the arguments here must therefore follow the procedure's parameter order.
      Return CType(SqlHelper.ExecuteReader(ConnectionString, GetFullyQualifiedName("GetServers"), PortalId), IDataReader)
  End Function

  Public Overrides Sub UpdateServer(PortalId As Integer, ServerId As Integer, ServerName As String, ServerURL As String, ServerVersion As String, Username As String, Password As String, Domain As String)
      ' The password is encrypted with the application key before it reaches the procedure. The
      ' other fields are passed unchanged.
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("UpdateServer"), PortalId, ServerId, ServerName, ServerURL, ServerVersion, Username, Crypto.Encrypt(Password, RSCommon.AppServerPasswordKey), Domain)
  End Sub

  Public Overrides Sub DeleteServer(ServerId As Integer)
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("DeleteServer"), ServerId)
  End Sub

  Public Overrides Function GetParametersList(ModuleId As Integer) As IDataReader
      Return CType(SqlHelper.ExecuteReader(ConnectionString, GetFullyQualifiedName("GetParametersList"), ModuleId), IDataReader)
  End Function

  Public Overrides Sub InsertParameters(portalid As Integer, moduleid As Integer, parmname As String, parmvalue As String)
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("InsertParameters"), portalid, moduleid, parmname, parmvalue)
  End Sub

  Public Overrides Sub UpdateParameters(ParmId As Integer, PortalId As Integer, ModuleId As Integer, ParmName As String, Parmvalue As String)
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("UpdateParameters"), ParmId, PortalId, ModuleId, ParmName, Parmvalue)
  End Sub

  Public Overrides Sub DeleteParameter(ParmId As Integer)
      ' Builds the name of the DeleteParameters procedure first, then deletes by the single
      ' ParmId.
      Dim strFullQual As String = GetFullyQualifiedName("DeleteParameters")
      SqlHelper.ExecuteNonQuery(ConnectionString, strFullQual, ParmId)
  End Sub

  Public Overrides Sub Upgrade(Version As String)
      ' Passes the version string as the only argument to the Upgrade procedure.
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("Upgrade"), Version)
  End Sub

  Public Overrides Function GetFolderPermissions(ServerId As Integer, Folder As String) As IDataReader
      Return CType(SqlHelper.ExecuteReader(ConnectionString, GetFullyQualifiedName("FolderPermissionsSelect"), ServerId, Folder), IDataReader)
  End Function

  Public Overrides Function GetReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String) As IDataReader
      Return CType(SqlHelper.ExecuteReader(ConnectionString, GetFullyQualifiedName("ReportPermissionsSelect"), ServerId, ItemPath, EnumType), IDataReader)
  End Function

  Public Overrides Sub InsertReportPermissions(PortalId As Integer, RoleId As Integer, ServerId As Integer, Folder As String, ItemPath As String, EnumType As String)
      ' Each call sends a single RoleId together with the server, folder, item path and type.
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("ReportPermissionsInsert"), PortalId, RoleId, ServerId, Folder, ItemPath, EnumType)
  End Sub

  Public Overrides Sub DeleteReportPermissions(ServerId As Integer, ItemPath As String, EnumType As String)
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("ReportPermissionsDelete"), ServerId, ItemPath, EnumType)
  End Sub

  Public Overrides Sub DeleteFolderPermissions(ServerId As Integer, Folder As String)
      SqlHelper.ExecuteNonQuery(ConnectionString, GetFullyQualifiedName("FolderPermissionsDelete"), ServerId, Folder)
  End Sub

    Public Overrides Function GetUserItemPermissions(ServerId As Integer) As IDataReader
        ' Only ServerId is passed here, unlike the folder and report reads, which also pass a
        ' path.
        Return CType(SqlHelper.ExecuteReader(ConnectionString, GetFullyQualifiedName("UserItemPermissionsSelect"), ServerId), IDataReader)
    End Function

#End Region

End Class

#End Region

End Namespace
