' Gives the SSRS module its platform export, import and upgrade hooks. Export reads the portal's
' report servers, the module's report parameters and its module settings, and writes them as one
' <SSRS> XML string. Import parses that same shape back and binds every server, parameter and
' setting to the target module and its portal. Both methods rely on the same element names, so a
' setting key added to one must be added to the other or it will not round-trip. Upgrade work is
' chosen by exact version string, and its outcome is reported as a status string rather than
' thrown.
Imports System.Xml
Imports System.Collections.Generic
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Modules.Definitions
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports System.Text
Imports System.Web

Namespace Components
''' <summary>
''' Inherits PortalModuleBase only for members such as TabId, which both IPortable methods pass to
''' ModuleController.GetModule. The interface methods are invoked by DotNetNuke during module
''' packaging, page import and package upgrade.
''' </summary>
Public Class FeatureController
    Inherits PortalModuleBase
    Implements IPortable, IUpgradeable

#Region " Optional Interfaces "
    ''' <summary>
    ''' Returns a human-readable status that the platform records for the given version step. Steps
    ''' that fail inside the 08.00.00 branch report the error in that status instead of raising it.
    ''' </summary>
    Public Function UpgradeModule(ByVal Version As String) As String Implements IUpgradeable.UpgradeModule
        ' Any Version not listed below falls through the Select unchanged and returns this default
        ' text.
        Dim Status As String = "SSRS - No Upgrade Performed"

        ' Matching is an exact string comparison, so "6.1.0" would not match "06.01.00" and
        ' nothing would run for it.
        Select Case Version
            Case "06.01.00"
                Status = "SSRS - Upgrading RS2005 Instances to SSRS"

                ' The actual data migration for this version lives in SSRSController.Upgrade; this
                ' method only sets the status and delegates.
                Dim objSSRSController As New SSRSController
                objSSRSController.Upgrade(Version)

            Case "08.00.00"
                Try
                    'The settings.ascx control needs to be removed from the module Definitions
                    Status = "SSRS - Removing the old Settings.ascx control"
                    ' Walks desktop module, then module definition, then control by key. Any
                    ' missing link ends the chain quietly, so rerunning the step after the control
                    ' is gone still returns the removal status without error.
                    Dim desktopModuleInfo As DesktopModuleInfo = DesktopModuleController.GetDesktopModuleByModuleName("SSRS", -1)
                    If desktopModuleInfo IsNot Nothing Then
                        Dim moduleDefinitionInfo As ModuleDefinitionInfo = ModuleDefinitionController.GetModuleDefinitionByFriendlyName("SQL Reporting Services", desktopModuleInfo.DesktopModuleID)
                        If moduleDefinitionInfo IsNot Nothing Then
                            Dim controlInfo As ModuleControlInfo = ModuleControlController.GetModuleControlByControlKey("Settings", moduleDefinitionInfo.ModuleDefID)
                            If controlInfo IsNot Nothing Then
                                ' Removes only the control registered under the "Settings" key for
                                ' the "SQL Reporting Services" definition; other controls of the
                                ' module are untouched.
                                ModuleControlController.DeleteModuleControl(controlInfo.ModuleControlID)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' The exception is swallowed here, so a failed removal does not abort the
                    ' upgrade; the message is appended to the status text.
                    Status = "SSRS - Error removing the old Settings.ascx control " & ex.Message
                End Try
        End Select

        Return Status

    End Function
#End Region

#Region " IPortable Implementation "

    ''' <summary>
    ''' Builds the XML by string concatenation with every value passed through XmlUtils.XMLEncode,
    ''' so characters such as &lt; or &amp; in names and URLs come out escaped. Sections appear in a
    ''' fixed order: servers, then parameters, then settings.
    ''' </summary>
    Public Function ExportModule(ByVal ModuleID As Integer) As String Implements IPortable.ExportModule
        Dim sbXML As New StringBuilder
        Dim objModules As New ModuleController
        ' TabId comes from the PortalModuleBase context of this instance and is passed alongside
        ' ModuleID to look up the module.
        Dim objModule As ModuleInfo = objModules.GetModule(ModuleID, TabId)

        Dim objSSRSController As New SSRSController
        ' Servers are fetched for the whole portal, while parameters below are fetched for this
        ' one module, so an export carries every server the portal knows about.
        Dim arrSSRSServers As ArrayList = objSSRSController.GetServers(objModule.PortalID)
        Dim arrSSRSParameters As ArrayList = objSSRSController.GetParametersList(ModuleID)

        sbXML.Append("<SSRS>")

        'SSRS Servers
        If (arrSSRSServers.Count > 0) Then
            ' The <SSRSServers> wrapper is written only when at least one server exists. An empty
            ' list therefore omits the element, and ImportModule then skips the server step
            ' entirely.
            sbXML.Append("<SSRSServers>")
            For Each objSSRSInfo As SSRSInfo In arrSSRSServers
                sbXML.Append("<SSRSServer>")
                sbXML.Append("<Domain>")
                sbXML.Append(XmlUtils.XMLEncode(objSSRSInfo.Domain))
                sbXML.Append("</Domain>")
                sbXML.Append("<Password>")
                ' The password is passed through Crypto.Encrypt with RSCommon.AppServerPasswordKey
                ' before being XML-encoded, so the export never holds the value as it sits in
                ' SSRSInfo.Password.
                sbXML.Append(XmlUtils.XMLEncode(Crypto.Encrypt(objSSRSInfo.Password, RSCommon.AppServerPasswordKey)))
                sbXML.Append("</Password>")
                sbXML.Append("<PortalId>")
                ' Numeric ids are converted with CStr before encoding. ServerId and PortalId are
                ' written here but are not read back by ImportModule.
                sbXML.Append(XmlUtils.XMLEncode(CStr(objSSRSInfo.PortalId)))
                sbXML.Append("</PortalId>")
                sbXML.Append("<ServerId>")
                sbXML.Append(XmlUtils.XMLEncode(CStr(objSSRSInfo.ServerId)))
                sbXML.Append("</ServerId>")
                sbXML.Append("<ServerName>")
                sbXML.Append(XmlUtils.XMLEncode(objSSRSInfo.ServerName))
                sbXML.Append("</ServerName>")
                sbXML.Append("<ServerURL>")
                sbXML.Append(XmlUtils.XMLEncode(objSSRSInfo.ServerURL))
                sbXML.Append("</ServerURL>")
                sbXML.Append("<ServerVersion>")
                sbXML.Append(XmlUtils.XMLEncode(objSSRSInfo.ServerVersion))
                sbXML.Append("</ServerVersion>")
                sbXML.Append("<UserName>")
                sbXML.Append(XmlUtils.XMLEncode(objSSRSInfo.UserName))
                sbXML.Append("</UserName>")
                sbXML.Append("</SSRSServer>")
            Next
            sbXML.Append("</SSRSServers>")
        End If

        'Parameters
        If (arrSSRSParameters.Count > 0) Then
            ' Like the servers, the parameters wrapper is omitted when the module has none.
            ' ModuleId, ParmId and PortalId are exported, but import only uses ParmName and
            ' ParmValue.
            sbXML.Append("<SSRSParameters>")
            For Each itmSSRSParameter As SSRSParameter In arrSSRSParameters
                sbXML.Append("<SSRSParameter>")
                sbXML.Append("<ModuleId>")
                sbXML.Append(XmlUtils.XMLEncode(CStr(itmSSRSParameter.ModuleId)))
                sbXML.Append("</ModuleId>")
                sbXML.Append("<ParmId>")
                sbXML.Append(XmlUtils.XMLEncode(CStr(itmSSRSParameter.ParmId)))
                sbXML.Append("</ParmId>")
                sbXML.Append("<ParmName>")
                sbXML.Append(XmlUtils.XMLEncode(itmSSRSParameter.ParmName))
                sbXML.Append("</ParmName>")
                sbXML.Append("<ParmValue>")
                sbXML.Append(XmlUtils.XMLEncode(itmSSRSParameter.ParmValue))
                sbXML.Append("</ParmValue>")
                sbXML.Append("<PortalId>")
                sbXML.Append(XmlUtils.XMLEncode(CStr(itmSSRSParameter.PortalId)))
                sbXML.Append("</PortalId>")
                sbXML.Append("</SSRSParameter>")
            Next
            sbXML.Append("</SSRSParameters>")
        End If

        'Settings
        Dim objSettings As Hashtable = objModule.ModuleSettings
        ' Unlike the two sections above, the settings section is always written and always holds
        ' exactly one <SSRSSetting> element, even when every setting is blank.
        sbXML.Append("<SSRSSettings><SSRSSetting>")

        ' CStr of a missing Hashtable key yields an empty string, so an absent or empty
        ' allowselection is exported as "False". For example, a module that never saved
        ' allowselection exports <allowselection>False</allowselection>, and the importing module
        ' then gets that setting explicitly stored as False.
        If CStr(objSettings("allowselection")) <> "" Then
            sbXML.Append("<allowselection>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("allowselection"))))
            sbXML.Append("</allowselection>")
        Else
            sbXML.Append("<allowselection>" & XmlUtils.XMLEncode("False") & "</allowselection>")
        End If

        ' From here on, each setting that is missing or empty is left out of the XML entirely. An
        ' import then leaves the target module's existing value for that key unchanged rather than
        ' clearing it.
        If CStr(objSettings("showback")) <> "" Then
            sbXML.Append("<showback>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showback"))))
            sbXML.Append("</showback>")
        End If

        If CStr(objSettings("filter")) <> "" Then
            sbXML.Append("<filter>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("filter"))))
            sbXML.Append("</filter>")
        End If

        If CStr(objSettings("filterinclude")) <> "" Then
            sbXML.Append("<filterinclude>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("filterinclude"))))
            sbXML.Append("</filterinclude>")
        End If

        If CStr(objSettings("showexport")) <> "" Then
            sbXML.Append("<showexport>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showexport"))))
            sbXML.Append("</showexport>")
        End If

        If CStr(objSettings("showfind")) <> "" Then
            sbXML.Append("<showfind>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showfind"))))
            sbXML.Append("</showfind>")
        End If

        If CStr(objSettings("showpagenav")) <> "" Then
            sbXML.Append("<showpagenav>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showpagenav"))))
            sbXML.Append("</showpagenav>")
        End If

        If CStr(objSettings("showprint")) <> "" Then
            sbXML.Append("<showprint>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showprint"))))
            sbXML.Append("</showprint>")
        End If

        If CStr(objSettings("showrefresh")) <> "" Then
            sbXML.Append("<showrefresh>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showrefresh"))))
            sbXML.Append("</showrefresh>")
        End If

        If CStr(objSettings("showzoom")) <> "" Then
            sbXML.Append("<showzoom>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showzoom"))))
            sbXML.Append("</showzoom>")
        End If

        If CStr(objSettings("width")) <> "" Then
            sbXML.Append("<width>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("width"))))
            sbXML.Append("</width>")
        End If

        If CStr(objSettings("height")) <> "" Then
            sbXML.Append("<height>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("height"))))
            sbXML.Append("</height>")
        End If

        If CStr(objSettings("zoommode")) <> "" Then
            sbXML.Append("<zoommode>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("zoommode"))))
            sbXML.Append("</zoommode>")
        End If

        If CStr(objSettings("zoompercent")) <> "" Then
            sbXML.Append("<zoompercent>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("zoompercent"))))
            sbXML.Append("</zoompercent>")
        End If

        If CStr(objSettings("folder")) <> "" Then
            sbXML.Append("<folder>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("folder"))))
            sbXML.Append("</folder>")
        End If

        If CStr(objSettings("report")) <> "" Then
            sbXML.Append("<report>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("report"))))
            sbXML.Append("</report>")
        End If

        If CStr(objSettings("allowpassuserinfo")) <> "" Then
            sbXML.Append("<allowpassuserinfo>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("allowpassuserinfo"))))
            sbXML.Append("</allowpassuserinfo>")
        End If

        If CStr(objSettings("showtablenavigation")) <> "" Then
            sbXML.Append("<showtablenavigation>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("showtablenavigation"))))
            sbXML.Append("</showtablenavigation>")
        End If

        If CStr(objSettings("displayreportname")) <> "" Then
            sbXML.Append("<displayreportname>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("displayreportname"))))
            sbXML.Append("</displayreportname>")
        End If

        If CStr(objSettings("displayfoldername")) <> "" Then
            sbXML.Append("<displayfoldername>")
            sbXML.Append(XmlUtils.XMLEncode(CStr(objSettings("displayfoldername"))))
            sbXML.Append("</displayfoldername>")
        End If

        ' Closes the single setting element and the root, matching the fixed structure that
        ' ImportModule reads back.
        sbXML.Append("</SSRSSetting></SSRSSettings>")
        sbXML.Append("</SSRS>")

        Return sbXML.ToString
    End Function
    ''' <summary>
    ''' Reads the &lt;SSRS&gt; root through Globals.GetContent and applies each section only if its
    ''' wrapper element is present. Content must therefore have the shape produced by ExportModule.
    ''' Version and UserID are not used.
    ''' </summary>
    Public Sub ImportModule(ByVal ModuleID As Integer, ByVal Content As String, ByVal Version As String, ByVal UserID As Integer) Implements IPortable.ImportModule
        Dim objSSRSNode As XmlNode
        Dim objSSRSServersNode As XmlNode
        Dim objSSRSParametersNode As XmlNode
        Dim objSSRSSettingsNode As XmlNode

        ' The three section lookups below are relative to this root node. Each section is
        ' optional, and a missing one is simply skipped.
        objSSRSNode = DotNetNuke.Common.Globals.GetContent(Content, "SSRS")
        objSSRSServersNode = objSSRSNode.SelectSingleNode("SSRSServers")
        objSSRSParametersNode = objSSRSNode.SelectSingleNode("SSRSParameters")
        objSSRSSettingsNode = objSSRSNode.SelectSingleNode("SSRSSettings")

        Dim objModules As New ModuleController
        Dim objModule As ModuleInfo = objModules.GetModule(ModuleID, TabId)
        Dim objSSRSController As New SSRSController

        'Server List
        'Get the current list to compare with the imported one
        If (Not objSSRSServersNode Is Nothing) Then
            ' The portal's current servers are read once, before any insert, so servers added
            ' during this loop are not compared against later nodes in the same import.
            Dim arrSSRSServers As ArrayList = objSSRSController.GetServers(objModule.PortalID)
            ' When the portal has no servers yet, every exported server is added without any
            ' duplicate check.
            If arrSSRSServers.Count = 0 Then
                ' Each <SSRSServer> must contain all six child elements read below. A missing
                ' child makes SelectSingleNode return Nothing, and reading its InnerText then
                ' throws.
                For Each objServerNode As XmlNode In objSSRSServersNode.SelectNodes("SSRSServer")
                    Dim objSSRSInfo As New SSRSInfo
                    ' Servers are tied to the importing module's portal, not to the PortalId in
                    ' the XML. This lets content exported from one portal land in another. The
                    ' ServerId in the XML is not read.
                    objSSRSInfo.PortalId = objModule.PortalID
                    objSSRSInfo.Domain = objServerNode.SelectSingleNode("Domain").InnerText
                    objSSRSInfo.UserName = objServerNode.SelectSingleNode("UserName").InnerText
                    objSSRSInfo.Password = objServerNode.SelectSingleNode("Password").InnerText
                    objSSRSInfo.ServerName = objServerNode.SelectSingleNode("ServerName").InnerText
                    objSSRSInfo.ServerURL = objServerNode.SelectSingleNode("ServerURL").InnerText
                    objSSRSInfo.ServerVersion = objServerNode.SelectSingleNode("ServerVersion").InnerText
                    'Update the servers
                    objSSRSController.UpdateServer(objSSRSInfo)
                Next
            Else
                'Servers already exist so just add the new ones not the existing ones
                'If the current list of servers contains an Server already don't add it to the new module
                For Each objServerNode As XmlNode In objSSRSServersNode.SelectNodes("SSRSServer")
                    ' Duplicates are detected only by ServerURL string equality. For example, if
                    ' the portal holds URLs A and B and the XML lists A and C, only C is written;
                    ' a server with the same URL but different credentials is not updated.
                    Dim blnFound As Boolean = False
                    For Each objMyServer As SSRSInfo In arrSSRSServers
                        'Check to see if this server is already configured for the module
                        If objMyServer.ServerURL = objServerNode.SelectSingleNode("ServerURL").InnerText Then
                            blnFound = True
                        End If
                    Next
                    ' Unmatched servers get the same field mapping as in the empty-portal branch
                    ' above.
                    If Not blnFound Then
                        Dim objSSRSInfo As New SSRSInfo
                        objSSRSInfo.PortalId = objModule.PortalID
                        objSSRSInfo.Domain = objServerNode.SelectSingleNode("Domain").InnerText
                        objSSRSInfo.UserName = objServerNode.SelectSingleNode("UserName").InnerText
                        objSSRSInfo.Password = objServerNode.SelectSingleNode("Password").InnerText
                        objSSRSInfo.ServerName = objServerNode.SelectSingleNode("ServerName").InnerText
                        objSSRSInfo.ServerURL = objServerNode.SelectSingleNode("ServerURL").InnerText
                        objSSRSInfo.ServerVersion = objServerNode.SelectSingleNode("ServerVersion").InnerText
                        'Update the servers
                        objSSRSController.UpdateServer(objSSRSInfo)
                    End If
                Next
            End If
        End If

        'Parameters
        If (Not objSSRSParametersNode Is Nothing) Then
            ' Every exported parameter is passed to UpdateParameters with no comparison against
            ' the module's existing parameters.
            For Each objParameterNode As XmlNode In objSSRSParametersNode.SelectNodes("SSRSParameter")
                Dim objParameterInfo As New SSRSParameter
                ' PortalId and ModuleId come from the import target, so parameters exported from
                ' another module id are rebound to this one. The exported ParmId is ignored and
                ' never set here.
                objParameterInfo.PortalId = objModule.PortalID
                'Need to map the correct module ID
                objParameterInfo.ModuleId = ModuleID
                objParameterInfo.ParmName = objParameterNode.SelectSingleNode("ParmName").InnerText
                objParameterInfo.ParmValue = objParameterNode.SelectSingleNode("ParmValue").InnerText
                objSSRSController.UpdateParameters(objParameterInfo)
            Next
        End If

        'Settings
        If (Not objSSRSSettingsNode Is Nothing) Then
            ' ExportModule writes a single SSRSSetting element. If several are present, each is
            ' applied in document order, and a later node overwrites any key it repeats.
            For Each objSettingNode As XmlNode In objSSRSSettingsNode.SelectNodes("SSRSSetting")
                ' One ModuleController is created per setting node and used for all of that node's
                ' UpdateModuleSetting calls.
                Dim objModuleController As New ModuleController

                ' Each key is written only when its element exists. An element that exists but is
                ' empty stores an empty string, while an absent element leaves the current value
                ' as it was.
                If objSettingNode.SelectSingleNode("allowselection") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "allowselection", objSettingNode.SelectSingleNode("allowselection").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showback") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showback", objSettingNode.SelectSingleNode("showback").InnerText)
                End If

                If objSettingNode.SelectSingleNode("filter") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "filter", objSettingNode.SelectSingleNode("filter").InnerText)
                End If

                If objSettingNode.SelectSingleNode("filterinclude") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "filterinclude", objSettingNode.SelectSingleNode("filterinclude").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showexport") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showexport", objSettingNode.SelectSingleNode("showexport").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showfind") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showfind", objSettingNode.SelectSingleNode("showfind").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showpagenav") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showpagenav", objSettingNode.SelectSingleNode("showpagenav").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showprint") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showprint", objSettingNode.SelectSingleNode("showprint").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showrefresh") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showrefresh", objSettingNode.SelectSingleNode("showrefresh").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showzoom") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showzoom", objSettingNode.SelectSingleNode("showzoom").InnerText)
                End If

                If objSettingNode.SelectSingleNode("width") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "width", objSettingNode.SelectSingleNode("width").InnerText)
                End If

                If objSettingNode.SelectSingleNode("height") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "height", objSettingNode.SelectSingleNode("height").InnerText)
                End If

                If objSettingNode.SelectSingleNode("zoommode") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "zoommode", objSettingNode.SelectSingleNode("zoommode").InnerText)
                End If

                If objSettingNode.SelectSingleNode("zoompercent") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "zoompercent", objSettingNode.SelectSingleNode("zoompercent").InnerText)
                End If

                If objSettingNode.SelectSingleNode("folder") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "folder", objSettingNode.SelectSingleNode("folder").InnerText)
                End If

                If objSettingNode.SelectSingleNode("report") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "report", objSettingNode.SelectSingleNode("report").InnerText)
                End If

                If objSettingNode.SelectSingleNode("allowpassuserinfo") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "allowpassuserinfo", objSettingNode.SelectSingleNode("allowpassuserinfo").InnerText)
                End If

                If objSettingNode.SelectSingleNode("showtablenavigation") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "showtablenavigation", objSettingNode.SelectSingleNode("showtablenavigation").InnerText)
                End If

                If objSettingNode.SelectSingleNode("displayreportname") IsNot Nothing Then
                    objModuleController.UpdateModuleSetting(ModuleID, "displayreportname", objSettingNode.SelectSingleNode("displayreportname").InnerText)
                End If

                If objSettingNode.SelectSingleNode("displayfoldername") IsNot Nothing Then
                    ' The key list here must stay in step with the one in ExportModule. A key
                    ' handled on only one side is silently dropped during export or import.
                    objModuleController.UpdateModuleSetting(ModuleID, "displayfoldername", objSettingNode.SelectSingleNode("displayfoldername").InnerText)
                End If

            Next
        End If

    End Sub

#End Region
End Class
End Namespace
