' Holds one report server's connection details, as read by SSRSController.GetServers and written
' by UpdateServer. All properties but Password are plain field accessors. The Password getter
' returns the decrypted stored value. The first time it runs with AppActivationSetting empty, it
' also reads or seeds a date setting on a module of the lowest-numbered portal, then caches that
' date joined with RSCommon.AppEncryptKey in RSCommon.AppActivationSetting.
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Abstractions
Imports DotNetNuke.Abstractions.Portals

<Serializable()> _
Public Class SSRSInfo

    Public Sub New()
    End Sub

#Region "Public Properties"

#Region "Report Server Properties"
    Dim _ServerId As Integer
    Dim _PortalId As Integer
    Dim _ServerName As String
    Dim _ServerURL As String
    Dim _ServerVersion As String
    Dim _UserName As String
    Dim _Password As String
    Dim _Domain As String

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

    Public Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(ByVal value As String)
            _ServerName = value
        End Set
    End Property

    Public Property ServerURL() As String
        Get
            Return _ServerURL
        End Get
        Set(ByVal value As String)
            _ServerURL = value
        End Set
    End Property

    Public Property ServerVersion() As String
        Get
            Return _ServerVersion
        End Get
        Set(ByVal value As String)
            _ServerVersion = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property

    Public Property Password() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so this branch also runs while
            ' the shared field is still uninitialised. Once the field is set, the branch is
            ' skipped for the rest of the process.
            If (RSCommon.AppActivationSetting = "") Then


                Dim ObjModule As ModuleInfo = New ModuleInfo()
                Dim objModuleCtrl As ModuleController = New ModuleController()
                Dim collection As ArrayList = New PortalController().GetPortals()
                Dim portalIDs As ArrayList = New ArrayList()

                For i As Integer = 0 To (collection.Count) - 1
                    Dim portalInfo As IPortalInfo = TryCast(collection(i), IPortalInfo)
                    If (portalInfo IsNot Nothing) Then
                        portalIDs.Add(portalInfo.PortalId)
                    End If
                Next i
                Dim moduleSettings As Hashtable

                ' Sorting makes portalIDs(0) the lowest portal id, e.g. ids 3, 0, 7 give 0. With
                ' no portals the index throws.
                portalIDs.Sort()

                Dim _FirstPortalID As Integer = CType(portalIDs(0), Integer)

                ObjModule = objModuleCtrl.GetModuleByDefinition(_FirstPortalID, "Site Settings")

                ' Falls back to the "User Accounts" module when no "Site Settings" module is
                ' found. If neither is found, ObjModule is Nothing and the next line throws.
                If (ObjModule Is Nothing) Then
                    ObjModule = objModuleCtrl.GetModuleByDefinition(_FirstPortalID, "User Accounts")
                End If

                moduleSettings = ObjModule.ModuleSettings

                Dim defaultDtate As String

                ' A blank setting is seeded with today's date in MM/dd/yyyy form and saved back to
                ' the module, so later runs reuse that same value.
                If (CStr(moduleSettings("ModuleDefaultDate")) = "") Then
                    objModuleCtrl.UpdateModuleSetting(ObjModule.ModuleID, "ModuleDefaultDate", Now.ToString("MM/dd/yyyy"))
                    defaultDtate = Now.ToString("MM/dd/yyyy")
                Else
                    defaultDtate = CStr(moduleSettings("ModuleDefaultDate"))
                End If

                RSCommon.AppActivationSetting = defaultDtate + RSCommon.AppEncryptKey
            End If

            ' The setter stores its value as given while this getter decrypts, so whatever is
            ' assigned is read back through Crypto.Decrypt with the AppServerPasswordKey key.
            Return Crypto.Decrypt(_Password, RSCommon.AppServerPasswordKey)

        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Public Property Domain() As String
        Get
            Return _Domain
        End Get
        Set(ByVal value As String)
            _Domain = value
        End Set
    End Property
#End Region

#End Region

End Class
