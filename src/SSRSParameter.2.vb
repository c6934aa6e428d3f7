' Represents one name and value pair stored per module, read by SSRSController.GetParametersList
' and written by InsertParameters and UpdateParameters. Its fields are Protected so a subclass can
' reach them directly, and the properties do no validation.
Imports Microsoft.VisualBasic

Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Services.Localization

<Serializable()> _
Public Class SSRSParameter
#Region "Private Members"

    Protected _Parmid As Integer
    Protected _portalId As Integer
    Protected _moduleId As Integer
    Protected _parmName As String
    Protected _parmValue As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' New instances start with empty strings rather than Nothing for name and value, so callers
    ''' can compare or concatenate them before filling. The integer ids start at zero.
    ''' </summary>
    Public Sub New()
        _parmName = String.Empty
        _parmValue = String.Empty
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Zero until filled from a row; InsertParameters does not send it.
    ''' </summary>
    Public Property ParmId() As Integer
        Get
            Return _Parmid
        End Get
        Set(ByVal value As Integer)
            _Parmid = value
        End Set
    End Property

    Public Property PortalId() As Integer
        Get
            Return _portalId
        End Get
        Set(ByVal value As Integer)
            _portalId = value
        End Set
    End Property

    Public Property ModuleId() As Integer
        Get
            Return _moduleId
        End Get
        Set(ByVal value As Integer)
            _moduleId = value
        End Set
    End Property

    Public Property ParmName() As String
        Get
            Return _parmName
        End Get
        Set(ByVal value As String)
            _parmName = value
        End Set
    End Property

    Public Property ParmValue() As String
        Get
            Return _parmValue
        End Get
        Set(ByVal value As String)
            _parmValue = value
        End Set
    End Property

#End Region

End Class
