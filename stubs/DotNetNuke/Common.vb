' Stand-in for the DotNetNuke portal host (DotNetNuke.dll): Globals, CBO, Null, XmlUtils, Config, providers and reflection, only as the module calls them.
Imports System.Collections.Specialized
Imports System.Configuration
Imports System.Reflection
Imports System.Xml

Namespace DotNetNuke.Common
    Public Module Globals
        Private _provider As IServiceProvider

        ''' <summary>The portal's service container; it serves INavigationManager.</summary>
        Public Property DependencyProvider As IServiceProvider
            Get
                If _provider Is Nothing Then
                    Dim services As New Microsoft.Extensions.DependencyInjection.ServiceCollection()
                    Microsoft.Extensions.DependencyInjection.ServiceCollectionServiceExtensions.AddSingleton(Of DotNetNuke.Abstractions.INavigationManager, NavigationManager)(services)
                    _provider = Microsoft.Extensions.DependencyInjection.ServiceCollectionContainerBuilderExtensions.BuildServiceProvider(services)
                End If
                Return _provider
            End Get
            Set(value As IServiceProvider)
                _provider = value
            End Set
        End Property

        Public ReadOnly Property ApplicationPath As String
            Get
                Dim path As String = If(System.Web.HttpRuntime.AppDomainAppVirtualPath, "/")
                Return path.TrimEnd("/"c)
            End Get
        End Property

        Public ReadOnly Property HostPath As String
            Get
                Return ApplicationPath & "/Portals/_default/"
            End Get
        End Property

        ''' <summary>Returns the element named contentType from exported module content.</summary>
        Public Function GetContent(content As String, contentType As String) As XmlNode
            Dim doc As New XmlDocument()
            doc.LoadXml(content)
            Return doc.SelectSingleNode(contentType)
        End Function
    End Module

    ''' <summary>Builds the portal's page URLs: Default.aspx?tabid=..&amp;ctl=..&amp;name=value.</summary>
    Public Class NavigationManager
        Implements DotNetNuke.Abstractions.INavigationManager

        Public Function NavigateURL(tabId As Integer) As String Implements DotNetNuke.Abstractions.INavigationManager.NavigateURL
            Return NavigateURL(tabId, String.Empty)
        End Function

        Public Function NavigateURL(tabId As Integer, controlKey As String, ParamArray additionalParameters As String()) As String Implements DotNetNuke.Abstractions.INavigationManager.NavigateURL
            Dim url As String = ApplicationPath & "/Default.aspx?tabid=" & tabId
            If Not String.IsNullOrEmpty(controlKey) Then url &= "&ctl=" & controlKey
            For Each parameter As String In additionalParameters
                Dim pair As String() = parameter.Split("="c)
                url &= "&" & pair(0) & "=" & If(pair.Length > 1, Uri.EscapeDataString(parameter.Substring(pair(0).Length + 1)), "")
            Next
            Return url
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Abstractions
    Public Interface INavigationManager
        Function NavigateURL(tabId As Integer) As String
        Function NavigateURL(tabId As Integer, controlKey As String, ParamArray additionalParameters As String()) As String
    End Interface
End Namespace

Namespace DotNetNuke.Abstractions.Portals
    Public Interface IPortalInfo
        Property PortalId As Integer
    End Interface
End Namespace

Namespace DotNetNuke.Common.Utilities
    Public Class CBO
        ''' <summary>One object of objType per row; each column is set on the property of the same name.</summary>
        Public Shared Function FillCollection(dr As IDataReader, objType As Type) As ArrayList
            Dim list As New ArrayList()
            Try
                While dr.Read()
                    Dim obj As Object = Activator.CreateInstance(objType)
                    For i As Integer = 0 To dr.FieldCount - 1
                        Dim prop As PropertyInfo = objType.GetProperty(dr.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                        ' Here a DBNull column leaves the property at its type's default, such as
                        ' 0 for an Integer or Nothing for a String. The portal's CBO writes its
                        ' own null value instead, such as -1 for an Integer.
                        If prop IsNot Nothing AndAlso prop.CanWrite AndAlso Not dr.IsDBNull(i) Then
                            prop.SetValue(obj, Convert.ChangeType(dr.GetValue(i), prop.PropertyType), Nothing)
                        End If
                    Next
                    list.Add(obj)
                End While
            Finally
                dr.Close()
            End Try
            Return list
        End Function
    End Class

    Public Class Null
        Public Shared Function GetNull(field As Object, objDBNull As Object) As Object
            ' Here only Nothing, an Integer of -1 and Date.MinValue count as null. The portal's
            ' Null.IsNull also treats other types' null values, such as Double.MinValue and
            ' Guid.Empty, as null.
            If field Is Nothing OrElse (TypeOf field Is Integer AndAlso CInt(field) = -1) OrElse (TypeOf field Is Date AndAlso CDate(field) = Date.MinValue) Then Return objDBNull
            Return field
        End Function
    End Class

    Public Class XmlUtils
        Public Shared Function XMLEncode(value As String) As String
            Return System.Security.SecurityElement.Escape(If(value, ""))
        End Function
    End Class

    Public Class Config
        ''' <summary>The portal's connection string, "SiteSqlServer" in web.config.</summary>
        Public Shared Function GetConnectionString() As String
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("SiteSqlServer")
            Return If(setting Is Nothing, "", setting.ConnectionString)
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Framework.Providers
    Public Class Provider
        Public Property Name As String
        Public Property Type As String
        Public ReadOnly Property Attributes As New NameValueCollection()
    End Class

    ''' <summary>The &lt;dotnetnuke&gt;&lt;data defaultProvider=".."&gt;&lt;providers&gt;&lt;add name type .../&gt; section of web.config.</summary>
    Public Class ProviderConfiguration
        Implements IConfigurationSectionHandler

        Public Property DefaultProvider As String
        Public ReadOnly Property Providers As New Hashtable()

        Public Shared Function GetProviderConfiguration(strProvider As String) As ProviderConfiguration
            Return CType(ConfigurationManager.GetSection("dotnetnuke/" & strProvider), ProviderConfiguration)
        End Function

        Public Function Create(parent As Object, configContext As Object, section As XmlNode) As Object Implements IConfigurationSectionHandler.Create
            Dim config As New ProviderConfiguration With {.DefaultProvider = section.Attributes("defaultProvider").Value}
            For Each node As XmlNode In section.SelectNodes("providers/add")
                Dim p As New Provider With {.Name = node.Attributes("name").Value, .Type = node.Attributes("type")?.Value}
                For Each attribute As XmlAttribute In node.Attributes
                    p.Attributes.Add(attribute.Name, attribute.Value)
                Next
                config.Providers.Add(p.Name, p)
            Next
            Return config
        End Function
    End Class
End Namespace

Namespace DotNetNuke.Framework
    Public Class Reflection
        ''' <summary>Creates the default provider of the given type: ObjectNamespace &amp; "." &amp; provider name.</summary>
        Public Shared Function CreateObject(objectProviderType As String, objectNamespace As String, objectAssemblyName As String) As Object
            Dim config As Providers.ProviderConfiguration = Providers.ProviderConfiguration.GetProviderConfiguration(objectProviderType)
            Dim typeName As String = objectNamespace & "." & config.DefaultProvider
            If objectAssemblyName <> "" Then typeName &= ", " & objectAssemblyName
            Return Activator.CreateInstance(CreateType(typeName, True))
        End Function

        ''' <summary>Finds a type by name in the loaded assemblies; Nothing when there is none.</summary>
        Public Shared Function CreateType(typeName As String, useCache As Boolean) As Type
            ' useCache is ignored, so every call searches the assemblies again. The portal keeps
            ' found types in a cache when it is True.
            Dim found As Type = Type.GetType(typeName, False, True)
            If found IsNot Nothing Then Return found
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                found = asm.GetType(typeName, False, True)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function
    End Class

    Public Class AJAX
        Public Shared ReadOnly Property IsInstalled As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Adds a ScriptManager to the current page's form when it has none.</summary>
        Public Shared Sub RegisterScriptManager()
            Dim page As System.Web.UI.Page = TryCast(System.Web.HttpContext.Current?.Handler, System.Web.UI.Page)
            If page IsNot Nothing AndAlso System.Web.UI.ScriptManager.GetCurrent(page) Is Nothing AndAlso page.Form IsNot Nothing Then
                page.Form.Controls.AddAt(0, New System.Web.UI.ScriptManager With {.ID = "ScriptManager"})
            End If
        End Sub
    End Class
End Namespace
