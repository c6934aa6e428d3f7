' Moves a reporting module's configuration between installations and runs its version-specific
' upgrade steps, acting as the DotNetNuke portability and upgrade hook for the module.
' ExportModule builds an XML string of the portal's report servers, the module's report parameters
' and its stored module settings. ImportModule reads that same shape back into a target module.
' Element names must match exactly between the two, because the import looks them up with
' case-sensitive XPath. UpgradeModule is independent of the other two and returns a status string
' to its caller.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Collections
Imports System.Text
Imports System.Xml
Imports System.Xml.XPath

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Entities
Imports DotNetNuke.Security
Imports DotNetNuke.Services.Search
Imports MELVANIA.Modules.SSRS.modSSRS
Imports DotNetNuke.Entities.Modules
Imports Licensing.Utilities
Imports Localization

Namespace Components
    ''' <summary>
    ''' Inherits PortalModuleBase so that TabId is available to GetModule in both export and import.
    ''' It implements IPortable for export and import, and IUpgradeable for UpgradeModule.
    ''' </summary>
    Public Class FeatureController
        Inherits DotNetNuke.Entities.Modules.PortalModuleBase
        Implements IPortable
        Implements IUpgradeable

        ''' <summary>
        ''' Returns a message string rather than throwing for the control-panel case. Only the two
        ''' matched version strings do any work; any other Version returns the initial
        ''' StringTable.Text136() value unchanged.
        ''' </summary>
        Public Function UpgradeModule(ByVal Version As String) As String Implements IUpgradeable.UpgradeModule

            ' Starts with the default message so that an unmatched Version still returns something
            ' non-empty from the string table.
            Dim ExceptionString As String = StringTable.Text136()
            Select Case Version
                ' Select Case takes the first match, so if RSCommon.VersionNumber and
                ' StringTable.Text138() ever held the same value, only this branch would run.
                Case Is = RSCommon.VersionNumber
                    ' The message is set before Upgrade is called, and this branch has no Try, so
                    ' an exception from SSRSController.Upgrade reaches the caller instead of being
                    ' folded into the returned string.
                    ExceptionString = RSCommon.MenuPlacementCheck

                    Dim ctrSSRS As New SSRSController
                    ctrSSRS.Upgrade(Version)

                Case Is = StringTable.Text138()
                    Try
                        ' This message is the result when the removal succeeds or when any lookup
                        ' finds nothing, because only the Catch replaces it.
                        ExceptionString = RSCommon.ControlPanelUninstall

                        ' Uninstall Control Panel (if needed)
                        Dim moduleInfo As DesktopModuleInfo = DesktopModuleController.GetDesktopModuleByModuleName(RSCommon.ModuleName, -1)
                        ' Each lookup depends on the ID from the previous one: desktop module,
                        ' then module definition by friendly name, then control by key. A missing
                        ' link at any level skips the rest quietly, so running this again after
                        ' removal does nothing.
                        If moduleInfo IsNot Nothing Then
                            ' Passing moduleInfo.DesktopModuleID restricts the friendly-name
                            ' search to this module's own definitions.
                            Dim moduleDefinitionInfo As DotNetNuke.Entities.Modules.Definitions.ModuleDefinitionInfo = DotNetNuke.Entities.Modules.Definitions.ModuleDefinitionController.GetModuleDefinitionByFriendlyName(RSCommon.ControlPanelDefinitionName, moduleInfo.DesktopModuleID)

                            If moduleDefinitionInfo IsNot Nothing Then
                                Dim moduleControl As ModuleControlInfo = ModuleControlController.GetModuleControlByControlKey(RSCommon.ControlPanelControlKey, moduleDefinitionInfo.ModuleDefID)

                                If moduleControl IsNot Nothing Then
                                    ' Only the single control found by
                                    ' RSCommon.ControlPanelControlKey is deleted. The desktop
                                    ' module and its definition are left in place.
                                    ModuleControlController.DeleteModuleControl(moduleControl.ModuleControlID)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Unable to uninstall control panel
                        ExceptionString = StringTable.Text144() & ex.Message
                    End Try

            End Select

            ' Callers get the status text in both the success and failure paths; failure is
            ' signalled only by the Text144 prefix plus the exception message.
            Return ExceptionString

        End Function

        ''' <summary>
        ''' Output is built as three optional sections inside a mainHeader root. The ssrs and parms
        ''' sections appear only when they have entries, while settings is always written. Servers
        ''' are read per portal but parameters per module, so every module in a portal exports the
        ''' same server list.
        ''' </summary>
        Public Function ExportModule(ByVal ModuleID As Integer) As String Implements IPortable.ExportModule
            Dim sb As New StringBuilder

            Dim ModuleController As DotNetNuke.Entities.Modules.ModuleController = New ModuleController
            ' _objModule is used without a check, so ModuleID must resolve to a module on the
            ' current TabId. Otherwise the PortalID read below throws.
            Dim _objModule As DotNetNuke.Entities.Modules.ModuleInfo = ModuleController.GetModule(ModuleID, TabId)
            Dim SSRSController As New SSRSController

            Dim Servers As ArrayList = SSRSController.GetServers(_objModule.PortalID)
            Dim Parms As ArrayList = SSRSController.GetParametersList(ModuleID)

            sb.Append("<mainHeader>")

            ' With zero servers the whole ssrs element is omitted. ImportModule then finds no ssrs
            ' node and leaves the target's servers alone.
            If Servers.Count > 0 Then
                sb.Append("<ssrs>")
                For Each OptionEntry As SSRSInfo In Servers
                    sb.Append("<server>")
                    sb.Append("<domain>")
                    sb.Append(XmlUtils.XMLEncode(OptionEntry.Domain))
                    sb.Append("</domain>")
                    sb.Append("<password>")
                    ' The stored password is written Triple-DES encrypted with
                    ' RSCommon.AppServerPasswordKey, then XML-escaped because the cipher text is a
                    ' string that may contain markup characters.
                    sb.Append(XmlUtils.XMLEncode(CryptoHelper.EncryptTripleDes(OptionEntry.Password, RSCommon.AppServerPasswordKey)))
                    sb.Append("</password>")
                    sb.Append("<portalId>")
                    ' Numeric IDs go through CStr before XMLEncode. portalId and serverId are
                    ' exported, but ImportModule does not read either; it assigns the target
                    ' module's portal instead.
                    sb.Append(XmlUtils.XMLEncode(CStr(OptionEntry.PortalId)))
                    sb.Append("</portalId>")
                    sb.Append("<serverId>")
                    sb.Append(XmlUtils.XMLEncode(CStr(OptionEntry.ServerId)))
                    sb.Append("</serverId>")
                    ' This element name is capitalised differently from its siblings. ImportModule
                    ' selects "ServerName" with the same casing, and the two must stay identical
                    ' because XPath is case-sensitive.
                    sb.Append("<ServerName>")
                    sb.Append(XmlUtils.XMLEncode(OptionEntry.ServerName))
                    sb.Append("</ServerName>")
                    sb.Append("<serverURL>")
                    sb.Append(XmlUtils.XMLEncode(OptionEntry.ServerURL))
                    sb.Append("</serverURL>")
                    sb.Append("<serverVersion>")
                    sb.Append(XmlUtils.XMLEncode(OptionEntry.ServerVersion))
                    sb.Append("</serverVersion>")
                    sb.Append("<userName>")
                    sb.Append(XmlUtils.XMLEncode(OptionEntry.UserName))
                    sb.Append("</userName>")
                    sb.Append("</server>")
                Next
                sb.Append("</ssrs>")
            End If

            ' Parameters are fetched for ModuleID alone. As with servers, an empty list means no
            ' parms element at all.
            If Parms.Count > 0 Then
                sb.Append("<parms>")
                For Each SSRSParam As SSRSParameter In Parms
                    sb.Append("<parm>")
                    sb.Append("<moduleId>")
                    ' moduleId, parmId and portalId are written out, but on import only parmName
                    ' and parmValue are taken; the IDs come from the target module.
                    sb.Append(XmlUtils.XMLEncode(CStr(SSRSParam.ModuleId)))
                    sb.Append("</moduleId>")
                    sb.Append("<parmId>")
                    sb.Append(XmlUtils.XMLEncode(CStr(SSRSParam.ParmId)))
                    sb.Append("</parmId>")
                    sb.Append("<parmName>")
                    sb.Append(XmlUtils.XMLEncode(SSRSParam.ParmName))
                    sb.Append("</parmName>")
                    sb.Append("<parmValue>")
                    sb.Append(XmlUtils.XMLEncode(SSRSParam.ParmValue))
                    sb.Append("</parmValue>")
                    sb.Append("<portalId>")
                    sb.Append(XmlUtils.XMLEncode(CStr(SSRSParam.PortalId)))
                    sb.Append("</portalId>")
                    sb.Append("</parm>")
                Next
                sb.Append("</parms>")
            End If

            Dim objModuleSettings As Hashtable
            ' ModuleSettings is a Hashtable, so a key that was never stored returns Nothing, which
            ' CType turns into a Nothing string before the PropertyNotSet comparison.
            objModuleSettings = _objModule.ModuleSettings

            sb.Append("<settings>")

            ' Each setting's key constant is used directly as its element name, so every
            ' SSRSSetting_ constant must be a valid XML element name. ImportModule looks the
            ' settings up by the same constants.
            If CType(objModuleSettings(SSRSSetting_Button_Add_Page), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_Button_Add_Page & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_Button_Add_Page), String)))
                sb.Append("</" & SSRSSetting_Button_Add_Page & ">")
            Else
                ' This is the only setting that is written even when unset. It then receives
                ' RSCommon.MyFileMustExistOnPageLoadDefault, so an imported module always gets a
                ' value for this key.
                sb.Append("<" & SSRSSetting_Button_Add_Page & ">" & XmlUtils.XMLEncode(RSCommon.MyFileMustExistOnPageLoadDefault) & "</" & SSRSSetting_Button_Add_Page & ">")
            End If

            ' Every setting from here on is omitted when it equals PropertyNotSet. Import then
            ' leaves the target's existing value for that key untouched rather than clearing it.
            If CType(objModuleSettings(SSRSSetting_AllowInclusionOfExistingParms), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_AllowInclusionOfExistingParms & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_AllowInclusionOfExistingParms), String)))
                sb.Append("</" & SSRSSetting_AllowInclusionOfExistingParms & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_AllowReportFiltering), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_AllowReportFiltering & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_AllowReportFiltering), String)))
                sb.Append("</" & SSRSSetting_AllowReportFiltering & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_AllowReportSorting), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_AllowReportSorting & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_AllowReportSorting), String)))
                sb.Append("</" & SSRSSetting_AllowReportSorting & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_AutoLoadReport), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_AutoLoadReport & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_AutoLoadReport), String)))
                sb.Append("</" & SSRSSetting_AutoLoadReport & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_Button_Email_Options), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_Button_Email_Options & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_Button_Email_Options), String)))
                sb.Append("</" & SSRSSetting_Button_Email_Options & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_Button_Favorites), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_Button_Favorites & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_Button_Favorites), String)))
                sb.Append("</" & SSRSSetting_Button_Favorites & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_Button_Page_Properties), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_Button_Page_Properties & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_Button_Page_Properties), String)))
                sb.Append("</" & SSRSSetting_Button_Page_Properties & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_Button_Pdf), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_Button_Pdf & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_Button_Pdf), String)))
                sb.Append("</" & SSRSSetting_Button_Pdf & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_UsePortalEmailAccount), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_UsePortalEmailAccount & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_UsePortalEmailAccount), String)))
                sb.Append("</" & SSRSSetting_UsePortalEmailAccount & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_EmailFrom), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_EmailFrom & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_EmailFrom), String)))
                sb.Append("</" & SSRSSetting_EmailFrom & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_EmailMultiple), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_EmailMultiple & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_EmailMultiple), String)))
                sb.Append("</" & SSRSSetting_EmailMultiple & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_EmailTo), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_EmailTo & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_EmailTo), String)))
                sb.Append("</" & SSRSSetting_EmailTo & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_MyFile_MustExistOnPageLoad), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_MyFile_MustExistOnPageLoad & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_MyFile_MustExistOnPageLoad), String)))
                sb.Append("</" & SSRSSetting_MyFile_MustExistOnPageLoad & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_PromptForRefresh), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_PromptForRefresh & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_PromptForRefresh), String)))
                sb.Append("</" & SSRSSetting_PromptForRefresh & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_PromptIfParmsandProps), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_PromptIfParmsandProps & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_PromptIfParmsandProps), String)))
                sb.Append("</" & SSRSSetting_PromptIfParmsandProps & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_PromptManual), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_PromptManual & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_PromptManual), String)))
                sb.Append("</" & SSRSSetting_PromptManual & ">")
            End If

            ' The refresh interval is exported as the raw stored string; no number parsing or
            ' range check happens on either side.
            If CType(objModuleSettings(SSRSSetting_RefreshInterval), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_RefreshInterval & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_RefreshInterval), String)))
                sb.Append("</" & SSRSSetting_RefreshInterval & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_ReportNameDisplaytype), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_ReportNameDisplaytype & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_ReportNameDisplaytype), String)))
                sb.Append("</" & SSRSSetting_ReportNameDisplaytype & ">")
            End If

            If CType(objModuleSettings(SSRSSetting_ReportNotes), String) <> PropertyNotSet Then
                sb.Append("<" & SSRSSetting_ReportNotes & ">")
                sb.Append(XmlUtils.XMLEncode(CType(objModuleSettings(SSRSSetting_ReportNotes), String)))
                sb.Append("</" & SSRSSetting_ReportNotes & ">")
            End If

            ' settings closes unconditionally, so even a module with no stored settings exports an
            ' element holding at least the add-page value.
            sb.Append("</settings>")
            sb.Append("</mainHeader>")

            ' The result is a fragment rooted at mainHeader with no XML declaration; the framework
            ' is left to wrap and store it.
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Servers are merged into the target portal, parameters are added to the target module,
        ''' and settings are written key by key. Version and UserID are not used. The exported
        ''' password text is assigned to Password as read from the XML.
        ''' </summary>
        Public Sub ImportModule(ByVal ModuleID As Integer, ByVal Content As String, ByVal Version As String, ByVal UserID As Integer) Implements IPortable.ImportModule
            ' Common.Globals.GetContent parses Content and returns the node named by
            ' RSCommon.ModuleName. The ssrs, parms and settings lookups below are relative to that
            ' node, so each may come back Nothing independently.
            Dim _XmlNode As XmlNode = Common.Globals.GetContent(Content, RSCommon.ModuleName)
            Dim ReportServers As XmlNode = _XmlNode.SelectSingleNode("ssrs")
            Dim ReportParams As XmlNode = _XmlNode.SelectSingleNode("parms")
            Dim ReportSettings As XmlNode = _XmlNode.SelectSingleNode("settings")
            Dim ModuleController As DotNetNuke.Entities.Modules.ModuleController = New ModuleController
            ' As in export, the module must exist on TabId, because _objModule.PortalID is read
            ' for the server, parameter and portal assignments without a null check.
            Dim _objModule As DotNetNuke.Entities.Modules.ModuleInfo = ModuleController.GetModule(ModuleID, TabId)
            Dim SSRSController As New SSRSController

            If ReportServers IsNot Nothing Then
                Dim ExistingServers As ArrayList = SSRSController.GetServers(_objModule.PortalID)
                ' When the portal has no servers, every exported server is added without
                ' comparison. Otherwise each one is checked against the existing list by URL.
                If ExistingServers.Count = 0 Then
                    For Each ServerNode As XmlNode In ReportServers.SelectNodes("server")
                        Dim ImportServerEntry As New SSRSInfo
                        ' PortalId comes from the target module, not from the exported portalId,
                        ' so servers always land in the importing portal.
                        ImportServerEntry.PortalId = _objModule.PortalID
                        ' Each server element must contain domain, userName, password, ServerName,
                        ' serverURL and serverVersion. A missing one makes SelectSingleNode return
                        ' Nothing and InnerText throw, stopping the import partway through.
                        ImportServerEntry.Domain = ServerNode.SelectSingleNode("domain").InnerText
                        ImportServerEntry.UserName = ServerNode.SelectSingleNode("userName").InnerText
                        ImportServerEntry.Password = ServerNode.SelectSingleNode("password").InnerText

                        ImportServerEntry.ServerName = ServerNode.SelectSingleNode("ServerName").InnerText
                        ImportServerEntry.ServerURL = ServerNode.SelectSingleNode("serverURL").InnerText
                        ImportServerEntry.ServerVersion = ServerNode.SelectSingleNode("serverVersion").InnerText
                        ' No ServerId is set on the new entry; what UpdateServer does with that
                        ' default value is decided inside SSRSController.
                        SSRSController.UpdateServer(ImportServerEntry)
                    Next
                Else
                    For Each ServerNode As XmlNode In ReportServers.SelectNodes("server")
                        ' Despite its name, AddServer becomes True when a URL match is found, and
                        ' the entry is added only while it stays False.
                        Dim AddServer As Boolean = False

                        For Each ExistingServer As SSRSInfo In ExistingServers
                            ' Matching is an exact, case-sensitive string comparison on ServerURL.
                            ' For example, an existing URL that differs only by a trailing slash
                            ' or letter case counts as a different server and is added.
                            If ExistingServer.ServerURL = ServerNode.SelectSingleNode("serverURL").InnerText Then
                                AddServer = True
                            End If
                        Next

                        ' An imported server is therefore added only when its serverURL equals no
                        ' URL already in the portal. Duplicates are judged against the list read
                        ' before the loop, so two identical URLs inside the same import are both
                        ' added.
                        If AddServer = False Then
                            Dim ImportServerEntry As New SSRSInfo
                            ImportServerEntry.PortalId = _objModule.PortalID
                            ImportServerEntry.Domain = ServerNode.SelectSingleNode("domain").InnerText
                            ImportServerEntry.UserName = ServerNode.SelectSingleNode("userName").InnerText
                            ImportServerEntry.Password = ServerNode.SelectSingleNode("password").InnerText
                            ImportServerEntry.ServerName = ServerNode.SelectSingleNode("ServerName").InnerText
                            ImportServerEntry.ServerURL = ServerNode.SelectSingleNode("serverURL").InnerText
                            ImportServerEntry.ServerVersion = ServerNode.SelectSingleNode("serverVersion").InnerText
                            ' Both branches build the entry the same way. A change to which fields
                            ' are imported has to be made in each.
                            SSRSController.UpdateServer(ImportServerEntry)
                        End If
                    Next
                End If
            End If

            If ReportParams IsNot Nothing Then
                ' Every parm element is added with no duplicate check against parameters the
                ' module already has, so importing the same content twice calls UpdateParameters
                ' twice for each name.
                For Each ParmNode As XmlNode In ReportParams.SelectNodes("parm")
                    Dim ImportParmEntry As New SSRSParameter
                    ImportParmEntry.PortalId = _objModule.PortalID
                    ' ModuleId and PortalId are overridden with the importing module's values, and
                    ' ParmId is left at its default, so the exported IDs never reach the database.
                    ImportParmEntry.ModuleId = ModuleID
                    ' Each parm element must have parmName and parmValue children, or InnerText on
                    ' the missing node throws.
                    ImportParmEntry.ParmName = ParmNode.SelectSingleNode("parmName").InnerText
                    ImportParmEntry.ParmValue = ParmNode.SelectSingleNode("parmValue").InnerText
                    SSRSController.UpdateParameters(ImportParmEntry)
                Next
            End If

            ' The guard tests only the first settings node, but the loop walks every settings
            ' element under _XmlNode. Content holding two settings blocks applies both in order,
            ' and the later one wins for any key present in both.
            If ReportSettings IsNot Nothing Then
                For Each PageNode As XmlNode In _XmlNode.SelectNodes("settings")
                    ' A fresh ModuleController is created for each settings block; it keeps no
                    ' state between calls.
                    Dim objModules As New ModuleController
                    ' Each key is written only when its element exists, so an absent element
                    ' leaves the target module's current value in place. Element text, including
                    ' an empty string, is stored as given.
                    If PageNode.SelectSingleNode(SSRSSetting_Button_Add_Page) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_Button_Add_Page, PageNode.SelectSingleNode(SSRSSetting_Button_Add_Page).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_AllowInclusionOfExistingParms) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_AllowInclusionOfExistingParms, PageNode.SelectSingleNode(SSRSSetting_AllowInclusionOfExistingParms).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_AllowReportFiltering) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_AllowReportFiltering, PageNode.SelectSingleNode(SSRSSetting_AllowReportFiltering).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_AllowReportSorting) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_AllowReportSorting, PageNode.SelectSingleNode(SSRSSetting_AllowReportSorting).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_AutoLoadReport) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_AutoLoadReport, PageNode.SelectSingleNode(SSRSSetting_AutoLoadReport).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_Button_Email_Options) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_Button_Email_Options, PageNode.SelectSingleNode(SSRSSetting_Button_Email_Options).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_Button_Favorites) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_Button_Favorites, PageNode.SelectSingleNode(SSRSSetting_Button_Favorites).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_Button_Page_Properties) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_Button_Page_Properties, PageNode.SelectSingleNode(SSRSSetting_Button_Page_Properties).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_Button_Pdf) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_Button_Pdf, PageNode.SelectSingleNode(SSRSSetting_Button_Pdf).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_UsePortalEmailAccount) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_UsePortalEmailAccount, PageNode.SelectSingleNode(SSRSSetting_UsePortalEmailAccount).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_EmailFrom) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_EmailFrom, PageNode.SelectSingleNode(SSRSSetting_EmailFrom).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_EmailMultiple) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_EmailMultiple, PageNode.SelectSingleNode(SSRSSetting_EmailMultiple).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_EmailTo) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_EmailTo, PageNode.SelectSingleNode(SSRSSetting_EmailTo).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_MyFile_MustExistOnPageLoad) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_MyFile_MustExistOnPageLoad, PageNode.SelectSingleNode(SSRSSetting_MyFile_MustExistOnPageLoad).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_PromptForRefresh) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_PromptForRefresh, PageNode.SelectSingleNode(SSRSSetting_PromptForRefresh).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_PromptIfParmsandProps) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_PromptIfParmsandProps, PageNode.SelectSingleNode(SSRSSetting_PromptIfParmsandProps).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_PromptManual) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_PromptManual, PageNode.SelectSingleNode(SSRSSetting_PromptManual).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_RefreshInterval) IsNot Nothing Then
                        ' The refresh interval is stored as text exactly as imported, with no
                        ' numeric validation.
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_RefreshInterval, PageNode.SelectSingleNode(SSRSSetting_RefreshInterval).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_ReportNameDisplaytype) IsNot Nothing Then
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_ReportNameDisplaytype, PageNode.SelectSingleNode(SSRSSetting_ReportNameDisplaytype).InnerText)
                    End If

                    If PageNode.SelectSingleNode(SSRSSetting_ReportNotes) IsNot Nothing Then
                        ' This is the last of the per-key updates. A new setting has to be added
                        ' here and in ExportModule under the same constant for it to round-trip.
                        objModules.UpdateModuleSetting(ModuleID, SSRSSetting_ReportNotes, PageNode.SelectSingleNode(SSRSSetting_ReportNotes).InnerText)
                    End If

                Next
            End If

        End Sub

    End Class
End Namespace
