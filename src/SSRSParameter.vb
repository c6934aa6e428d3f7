' One stored report parameter for a module: a name and value pair keyed by ParmId and scoped by
' portal and module. SSRSController reads, inserts, updates and deletes these.
Imports System

<Serializable()> _
Public Class SSRSParameter

#Region " Private Members "

    ''' <summary>
    ''' The fields are Protected, so a subclass can change them without going through the
    ''' properties.
    ''' </summary>
    Protected _Parmid As Integer
    Protected _portalId As Integer
    Protected _moduleId As Integer
    ''' <summary>
    ''' Name and value start as empty strings instead of Nothing until something assigns them.
    ''' </summary>
    Protected _parmName As String = String.Empty
    Protected _parmValue As String = String.Empty

#End Region

#Region " Properties "

    Public Property ParmId() As Integer
        Get
            Return _Parmid
        End Get
        Set(value As Integer)
            _Parmid = value
        End Set
    End Property
    Public Property PortalId() As Integer
        Get
            Return _portalId
        End Get
        Set(value As Integer)
            _portalId = value
        End Set
    End Property

    Public Property ModuleId() As Integer
        Get
            Return _moduleId
        End Get
        Set(value As Integer)
            _moduleId = value
        End Set
    End Property

    Public Property ParmName() As String
        Get
            Return _parmName
        End Get
        Set(value As String)
            _parmName = value
        End Set
    End Property

    Public Property ParmValue() As String
        Get
            Return _parmValue
        End Get
        Set(value As String)
            _parmValue = value
        End Set
    End Property

#End Region

End Class
