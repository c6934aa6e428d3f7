' Holds the data classes that XmlSerializer converts to and from the service's SOAP XML when
' tasks, events, extensions, subscriptions, parameters, data sources, data sets and schedules are
' exchanged with the report server. Each public property only returns or stores one private field,
' and no class validates or computes anything, so the XML shape comes entirely from property names
' and serialization attributes. Polymorphic slots are typed as empty base classes
' (ParameterValueOrFieldReference, DataSourceDefinitionOrReference, RecurrencePattern), and
' attributes map each concrete subclass to its own element name in both directions. Some
' value-type members have a companion Specified flag, which must be True for the value to be
' written and which is set when the value is read. All classes nest inside ReportingService2005,
' so outside code names them through that class.
Option Strict On
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Web.Services

Partial Public Class ReportingService2005
    
    ''' <summary>
    ''' The attribute set here recurs on every class: XmlType places the type in the service's XML
    ''' namespace so element names match its schema, Serializable permits runtime serialization of
    ''' instances, DebuggerStepThrough makes the debugger step over the trivial accessors, and
    ''' DesignerCategory keeps design-time tools treating the class as plain code. Task itself
    ''' carries three strings that stay Nothing until assigned or filled from a response.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Task
        
        ''' <summary>
        ''' Like every string field in these classes, it starts as Nothing, and XmlSerializer leaves
        ''' a Nothing string out of the message instead of writing an empty element.
        ''' </summary>
        Private _taskId As String
        
        Private _name As String
        
        Private _description As String
        
        ''' <summary>
        ''' XmlSerializer uses the property name as the element name, so renaming TaskID, Name or
        ''' Description, or any property in this file, changes the XML and stops it matching the
        ''' service's messages.
        ''' </summary>
        Public Property TaskID() As String
            Get
                Return Me._taskId
            End Get
            Set
                Me._taskId = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set
                Me._description = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single event type string; the brackets let the class carry the reserved word Event
    ''' as its name without affecting the XML type name.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class [Event]
        
        ''' <summary>
        ''' The field name differs from the property name, but only the property name reaches the
        ''' XML, so this value is written and read as a Type element.
        ''' </summary>
        Private _eventType As String
        
        ''' <summary>
        ''' Brackets are required because Type is a reserved word in Visual Basic; they are not part
        ''' of the serialized element name.
        ''' </summary>
        Public Property [Type]() As String
            Get
                Return Me._eventType
            End Get
            Set
                Me._eventType = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one server extension through its category enum, two name strings and two flags.
    ''' None of its members has a Specified companion, so on writing both Booleans and the enum are
    ''' always emitted, with False or the enum's zero value when never set.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Extension
        
        ''' <summary>
        ''' An enum field that is never assigned holds the underlying value zero, and that is what
        ''' gets serialized if ExtensionType is left alone.
        ''' </summary>
        Private _extensionType As ExtensionTypeEnum
        
        Private _name As String
        
        ''' <summary>
        ''' Kept apart from _name with no rule linking the two; each is assigned and serialized
        ''' independently.
        ''' </summary>
        Private _localizedName As String
        
        ''' <summary>
        ''' Starts False; because neither this nor _isModelGenerationSupported has a Specified flag,
        ''' a False read back cannot be told apart from an element the response left out.
        ''' </summary>
        Private _visible As Boolean
        
        Private _isModelGenerationSupported As Boolean
        
        ''' <summary>
        ''' Under Option Strict, assigning an Integer here needs an explicit conversion to
        ''' ExtensionTypeEnum.
        ''' </summary>
        Public Property ExtensionType() As ExtensionTypeEnum
            Get
                Return Me._extensionType
            End Get
            Set
                Me._extensionType = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property LocalizedName() As String
            Get
                Return Me._localizedName
            End Get
            Set
                Me._localizedName = value
            End Set
        End Property
        
        Public Property Visible() As Boolean
            Get
                Return Me._visible
            End Get
            Set
                Me._visible = value
            End Set
        End Property
        
        Public Property IsModelGenerationSupported() As Boolean
            Get
                Return Me._isModelGenerationSupported
            End Get
            Set
                Me._isModelGenerationSupported = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Gathers one subscription's identity, owner, report path, delivery settings, status text, an
    ''' ActiveState of condition flags, and audit data. Only LastExecuted has a Specified companion;
    ''' ModifiedDate and IsDataDriven have none and are always written.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Subscription
        
        ''' <summary>
        ''' Identifier string taken as given; nothing here checks its format or uniqueness.
        ''' </summary>
        Private _subscriptionId As String
        
        Private _owner As String
        
        ''' <summary>
        ''' _path, _virtualPath and _report are separate strings with no rule tying them together;
        ''' each is set and serialized on its own.
        ''' </summary>
        Private _path As String
        
        Private _virtualPath As String
        
        Private _report As String
        
        ''' <summary>
        ''' The setter stores the reference it is given without copying, so later edits to that
        ''' ExtensionSettings object also show through DeliverySettings.
        ''' </summary>
        Private _deliverySettings As ExtensionSettings
        
        Private _description As String
        
        Private _status As String
        
        ''' <summary>
        ''' A reference to an ActiveState object, not a Boolean; it stays Nothing until assigned or
        ''' deserialized, so code reading Active.MissingParameterValue or any other flag must check
        ''' Active for Nothing first.
        ''' </summary>
        Private _active As ActiveState
        
        ''' <summary>
        ''' Meaningful only when _lastExecutedSpecified is True; otherwise it holds Date's default
        ''' value and the element was absent from the message.
        ''' </summary>
        Private _lastExecuted As Date
        
        Private _lastExecutedSpecified As Boolean
        
        Private _modifiedBy As String
        
        ''' <summary>
        ''' Has no Specified partner, so it is written on every serialization, even when never
        ''' assigned.
        ''' </summary>
        Private _modifiedDate As Date
        
        Private _eventType As String
        
        Private _isDataDriven As Boolean
        
        Public Property SubscriptionID() As String
            Get
                Return Me._subscriptionId
            End Get
            Set
                Me._subscriptionId = value
            End Set
        End Property
        
        Public Property Owner() As String
            Get
                Return Me._owner
            End Get
            Set
                Me._owner = value
            End Set
        End Property
        
        Public Property Path() As String
            Get
                Return Me._path
            End Get
            Set
                Me._path = value
            End Set
        End Property
        
        Public Property VirtualPath() As String
            Get
                Return Me._virtualPath
            End Get
            Set
                Me._virtualPath = value
            End Set
        End Property
        
        Public Property Report() As String
            Get
                Return Me._report
            End Get
            Set
                Me._report = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here leaves the DeliverySettings element out of the message; an assigned object
        ''' is written with all of its nested settings.
        ''' </summary>
        Public Property DeliverySettings() As ExtensionSettings
            Get
                Return Me._deliverySettings
            End Get
            Set
                Me._deliverySettings = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set
                Me._description = value
            End Set
        End Property
        
        Public Property Status() As String
            Get
                Return Me._status
            End Get
            Set
                Me._status = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the shared ActiveState reference, or Nothing when the response carried no Active
        ''' element.
        ''' </summary>
        Public Property Active() As ActiveState
            Get
                Return Me._active
            End Get
            Set
                Me._active = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting LastExecuted alone does not put it in a request; LastExecutedSpecified must also
        ''' be True. Example: assigning a date while the flag stays False produces XML with no
        ''' LastExecuted element at all.
        ''' </summary>
        Public Property LastExecuted() As Date
            Get
                Return Me._lastExecuted
            End Get
            Set
                Me._lastExecuted = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; XmlSerializer recognises the Specified
        ''' suffix by name, reads it to decide whether to write LastExecuted, and sets it True when
        ''' that element arrives in a response.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property LastExecutedSpecified() As Boolean
            Get
                Return Me._lastExecutedSpecified
            End Get
            Set
                Me._lastExecutedSpecified = value
            End Set
        End Property
        
        Public Property ModifiedBy() As String
            Get
                Return Me._modifiedBy
            End Get
            Set
                Me._modifiedBy = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without a Specified companion this is always serialized, so an unset value goes out as
        ''' Date's default, midnight on the first day of year 1.
        ''' </summary>
        Public Property ModifiedDate() As Date
            Get
                Return Me._modifiedDate
            End Get
            Set
                Me._modifiedDate = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string with no link to the Event class; it is serialized as an EventType element
        ''' like any other string member.
        ''' </summary>
        Public Property EventType() As String
            Get
                Return Me._eventType
            End Get
            Set
                Me._eventType = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written; an unset value is sent as false.
        ''' </summary>
        Public Property IsDataDriven() As Boolean
            Get
                Return Me._isDataDriven
            End Get
            Set
                Me._isDataDriven = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs an extension name with an array of settings typed on the empty base class, so each
    ''' entry may be either a literal ParameterValue or a ParameterFieldReference.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExtensionSettings
        
        Private _extension As String
        
        ''' <summary>
        ''' Nothing and a zero-length array differ: Nothing omits the ParameterValues element, while
        ''' an empty array writes an empty wrapper element.
        ''' </summary>
        Private _parameterValues() As ParameterValueOrFieldReference
        
        ''' <summary>
        ''' The Extension string and the ParameterValues array are independent; nothing here checks
        ''' that the settings suit the named extension.
        ''' </summary>
        Public Property Extension() As String
            Get
                Return Me._extension
            End Get
            Set
                Me._extension = value
            End Set
        End Property
        
        ''' <summary>
        ''' The two XmlArrayItem attributes let the array hold mixed subclasses: each entry is
        ''' written under the element name of its runtime type, and on reading the element name
        ''' decides which class is built. Example: an array of one ParameterValue followed by one
        ''' ParameterFieldReference serializes as two child elements in that order with those names.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(GetType(ParameterFieldReference)),  _
         System.Xml.Serialization.XmlArrayItemAttribute(GetType(ParameterValue))>  _
        Public Property ParameterValues() As ParameterValueOrFieldReference()
            Get
                Return Me._parameterValues
            End Get
            Set
                Me._parameterValues = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds two strings, a parameter name and a field alias; inside ParameterValues it is told
    ''' apart from ParameterValue only by its runtime type and element name.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ParameterFieldReference
        Inherits ParameterValueOrFieldReference
        
        Private _parameterName As String
        
        Private _fieldAlias As String
        
        ''' <summary>
        ''' Has no link to ParameterValue.Name; the two subclasses share no members beyond their
        ''' empty base.
        ''' </summary>
        Public Property ParameterName() As String
            Get
                Return Me._parameterName
            End Get
            Set
                Me._parameterName = value
            End Set
        End Property
        
        Public Property FieldAlias() As String
            Get
                Return Me._fieldAlias
            End Get
            Set
                Me._fieldAlias = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base class that exists only to give ParameterValues a common element type; the
    ''' XmlInclude attributes register both subclasses with XmlSerializer wherever this base
    ''' appears. The XmlArrayItem list on ExtensionSettings.ParameterValues names the same two
    ''' types.
    ''' </summary>
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(ParameterFieldReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ParameterValue)),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ParameterValueOrFieldReference
    End Class
    
    ''' <summary>
    ''' A name, value and label, all strings; numbers and dates travel as text, and their formatting
    ''' is left to whoever fills Value.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ParameterValue
        Inherits ParameterValueOrFieldReference
        
        Private _name As String
        
        ''' <summary>
        ''' Nothing omits the Value element, while an empty string writes an empty one, so the two
        ''' reach the service as different messages.
        ''' </summary>
        Private _value As String
        
        Private _label As String
        
        ''' <summary>
        ''' Nothing here checks that Name matches a parameter the report defines; whatever string is
        ''' set is sent as is.
        ''' </summary>
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property Value() As String
            Get
                Return Me._value
            End Get
            Set
                Me._value = value
            End Set
        End Property
        
        Public Property Label() As String
            Get
                Return Me._label
            End Get
            Set
                Me._label = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Five condition flags, each paired with a Specified flag, so every condition has three
    ''' observable states: absent, present and False, or present and True.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ActiveState
        
        ''' <summary>
        ''' Meaningful only when _deliveryExtensionRemovedSpecified is True; a response that omits
        ''' this element leaves both fields False.
        ''' </summary>
        Private _deliveryExtensionRemoved As Boolean
        
        Private _deliveryExtensionRemovedSpecified As Boolean
        
        Private _sharedDataSourceRemoved As Boolean
        
        Private _sharedDataSourceRemovedSpecified As Boolean
        
        Private _missingParameterValue As Boolean
        
        Private _missingParameterValueSpecified As Boolean
        
        Private _invalidParameterValue As Boolean
        
        Private _invalidParameterValueSpecified As Boolean
        
        Private _unknownReportParameter As Boolean
        
        Private _unknownReportParameterSpecified As Boolean
        
        ''' <summary>
        ''' To send this flag, DeliveryExtensionRemovedSpecified must also be set True; the same
        ''' pairing governs the other four conditions in this class.
        ''' </summary>
        Public Property DeliveryExtensionRemoved() As Boolean
            Get
                Return Me._deliveryExtensionRemoved
            End Get
            Set
                Me._deliveryExtensionRemoved = value
            End Set
        End Property
        
        ''' <summary>
        ''' Checking this before reading DeliveryExtensionRemoved separates a condition the message
        ''' never mentioned from one reported as False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DeliveryExtensionRemovedSpecified() As Boolean
            Get
                Return Me._deliveryExtensionRemovedSpecified
            End Get
            Set
                Me._deliveryExtensionRemovedSpecified = value
            End Set
        End Property
        
        Public Property SharedDataSourceRemoved() As Boolean
            Get
                Return Me._sharedDataSourceRemoved
            End Get
            Set
                Me._sharedDataSourceRemoved = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property SharedDataSourceRemovedSpecified() As Boolean
            Get
                Return Me._sharedDataSourceRemovedSpecified
            End Get
            Set
                Me._sharedDataSourceRemovedSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: a response carrying only a MissingParameterValue element set to true yields
        ''' MissingParameterValue True and MissingParameterValueSpecified True, while the other four
        ''' pairs stay False and False.
        ''' </summary>
        Public Property MissingParameterValue() As Boolean
            Get
                Return Me._missingParameterValue
            End Get
            Set
                Me._missingParameterValue = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property MissingParameterValueSpecified() As Boolean
            Get
                Return Me._missingParameterValueSpecified
            End Get
            Set
                Me._missingParameterValueSpecified = value
            End Set
        End Property
        
        Public Property InvalidParameterValue() As Boolean
            Get
                Return Me._invalidParameterValue
            End Get
            Set
                Me._invalidParameterValue = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property InvalidParameterValueSpecified() As Boolean
            Get
                Return Me._invalidParameterValueSpecified
            End Get
            Set
                Me._invalidParameterValueSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other conditions, a True value set here without UnknownReportParameterSpecified
        ''' is not written.
        ''' </summary>
        Public Property UnknownReportParameter() As Boolean
            Get
                Return Me._unknownReportParameter
            End Get
            Set
                Me._unknownReportParameter = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property UnknownReportParameterSpecified() As Boolean
            Get
                Return Me._unknownReportParameterSpecified
            End Get
            Set
                Me._unknownReportParameterSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one setting of an extension: names, a current value, error text, several flags and
    ''' an optional list of allowed values. Only Required has a Specified companion; ReadOnly,
    ''' Encrypted and IsPassword are always written, as false when unset.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExtensionParameter
        
        Private _name As String
        
        Private _displayName As String
        
        Private _required As Boolean
        
        ''' <summary>
        ''' Lets a response distinguish an absent Required element from one explicitly false; a
        ''' False read here means Required was not sent.
        ''' </summary>
        Private _requiredSpecified As Boolean
        
        Private _readOnly As Boolean
        
        ''' <summary>
        ''' No member of this class reacts to _encrypted or _isPassword; those flags are carried for
        ''' calling code to act on, and the value string is stored and serialized as given.
        ''' </summary>
        Private _value As String
        
        Private _error As String
        
        Private _encrypted As Boolean
        
        Private _isPassword As Boolean
        
        ''' <summary>
        ''' Nothing when the message carries no ValidValues element; otherwise each entry is a label
        ''' and value pair.
        ''' </summary>
        Private _validValues() As ValidValue
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property DisplayName() As String
            Get
                Return Me._displayName
            End Get
            Set
                Me._displayName = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when RequiredSpecified is also True.
        ''' </summary>
        Public Property Required() As Boolean
            Get
                Return Me._required
            End Get
            Set
                Me._required = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RequiredSpecified() As Boolean
            Get
                Return Me._requiredSpecified
            End Get
            Set
                Me._requiredSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Bracketed because ReadOnly is a Visual Basic keyword; the element name stays ReadOnly.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return Me._readOnly
            End Get
            Set
                Me._readOnly = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here checks that Value is one of ValidValues; any string is accepted and sent.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me._value
            End Get
            Set
                Me._value = value
            End Set
        End Property
        
        ''' <summary>
        ''' Bracketed because Error is a Visual Basic keyword; the XML element is still named Error.
        ''' </summary>
        Public Property [Error]() As String
            Get
                Return Me._error
            End Get
            Set
                Me._error = value
            End Set
        End Property
        
        Public Property Encrypted() As Boolean
            Get
                Return Me._encrypted
            End Get
            Set
                Me._encrypted = value
            End Set
        End Property
        
        Public Property IsPassword() As Boolean
            Get
                Return Me._isPassword
            End Get
            Set
                Me._isPassword = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArrayItem renames each entry, so the list is written as a ValidValues element holding
        ''' Value children, each of which contains its own Label and Value elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Value")>  _
        Public Property ValidValues() As ValidValue()
            Get
                Return Me._validValues
            End Get
            Set
                Me._validValues = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Label and value pair used as the element type of ExtensionParameter.ValidValues; since that
    ''' property renames items, each instance appears in XML as a Value element rather than
    ''' ValidValue.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidValue
        
        Private _label As String
        
        Private _value As String
        
        Public Property Label() As String
            Get
                Return Me._label
            End Get
            Set
                Me._label = value
            End Set
        End Property
        
        Public Property Value() As String
            Get
                Return Me._value
            End Get
            Set
                Me._value = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a command type and command text as strings plus an optional integer timeout; no member
    ''' parses or runs the command.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class QueryDefinition
        
        Private _commandType As String
        
        Private _commandText As String
        
        ''' <summary>
        ''' Meaningful only with _timeoutSpecified; a zero here with the flag False means no timeout
        ''' was sent, not a timeout of zero.
        ''' </summary>
        Private _timeout As Integer
        
        Private _timeoutSpecified As Boolean
        
        ''' <summary>
        ''' Command type is free text; nothing restricts it to a fixed set of values.
        ''' </summary>
        Public Property CommandType() As String
            Get
                Return Me._commandType
            End Get
            Set
                Me._commandType = value
            End Set
        End Property
        
        Public Property CommandText() As String
            Get
                Return Me._commandText
            End Get
            Set
                Me._commandText = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: Timeout set to 30 with TimeoutSpecified left False sends no Timeout element;
        ''' setting the flag True as well sends 30.
        ''' </summary>
        Public Property Timeout() As Integer
            Get
                Return Me._timeout
            End Get
            Set
                Me._timeout = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TimeoutSpecified() As Boolean
            Get
                Return Me._timeoutSpecified
            End Get
            Set
                Me._timeoutSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs an alias with a name; DataSetDefinition keeps an array of these as its field list.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Field
        
        Private _alias As String
        
        Private _name As String
        
        ''' <summary>
        ''' Bracketed because Alias is a Visual Basic keyword; the element is written and read as
        ''' Alias.
        ''' </summary>
        Public Property [Alias]() As String
            Get
                Return Me._alias
            End Get
            Set
                Me._alias = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes a data set: a field list, a query, a collation string, four sensitivity settings
    ''' and a name. All four sensitivities share SensitivityEnum and each has its own Specified
    ''' flag, so any subset can be sent while the rest are left out of the message.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataSetDefinition
        
        ''' <summary>
        ''' Without an XmlArrayItem attribute each entry is written as a Field element inside a
        ''' Fields wrapper; Nothing omits the wrapper entirely.
        ''' </summary>
        Private _fields() As Field
        
        ''' <summary>
        ''' Stores the QueryDefinition reference it is given without copying; Nothing omits the
        ''' Query element.
        ''' </summary>
        Private _query As QueryDefinition
        
        ''' <summary>
        ''' Written only when _caseSensitivitySpecified is True; the accent, kanatype and width
        ''' fields follow the same rule with their own flags.
        ''' </summary>
        Private _caseSensitivity As SensitivityEnum
        
        Private _caseSensitivitySpecified As Boolean
        
        Private _collation As String
        
        Private _accentSensitivity As SensitivityEnum
        
        Private _accentSensitivitySpecified As Boolean
        
        Private _kanatypeSensitivity As SensitivityEnum
        
        Private _kanatypeSensitivitySpecified As Boolean
        
        Private _widthSensitivity As SensitivityEnum
        
        Private _widthSensitivitySpecified As Boolean
        
        Private _name As String
        
        Public Property Fields() As Field()
            Get
                Return Me._fields
            End Get
            Set
                Me._fields = value
            End Set
        End Property
        
        Public Property Query() As QueryDefinition
            Get
                Return Me._query
            End Get
            Set
                Me._query = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: setting CaseSensitivity and CaseSensitivitySpecified while the accent, kanatype
        ''' and width flags stay False writes a CaseSensitivity element and no other sensitivity
        ''' element.
        ''' </summary>
        Public Property CaseSensitivity() As SensitivityEnum
            Get
                Return Me._caseSensitivity
            End Get
            Set
                Me._caseSensitivity = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CaseSensitivitySpecified() As Boolean
            Get
                Return Me._caseSensitivitySpecified
            End Get
            Set
                Me._caseSensitivitySpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Collation is a free string sent alongside the sensitivity settings; no check ties it to
        ''' them.
        ''' </summary>
        Public Property Collation() As String
            Get
                Return Me._collation
            End Get
            Set
                Me._collation = value
            End Set
        End Property
        
        Public Property AccentSensitivity() As SensitivityEnum
            Get
                Return Me._accentSensitivity
            End Get
            Set
                Me._accentSensitivity = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AccentSensitivitySpecified() As Boolean
            Get
                Return Me._accentSensitivitySpecified
            End Get
            Set
                Me._accentSensitivitySpecified = value
            End Set
        End Property
        
        Public Property KanatypeSensitivity() As SensitivityEnum
            Get
                Return Me._kanatypeSensitivity
            End Get
            Set
                Me._kanatypeSensitivity = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property KanatypeSensitivitySpecified() As Boolean
            Get
                Return Me._kanatypeSensitivitySpecified
            End Get
            Set
                Me._kanatypeSensitivitySpecified = value
            End Set
        End Property
        
        Public Property WidthSensitivity() As SensitivityEnum
            Get
                Return Me._widthSensitivity
            End Get
            Set
                Me._widthSensitivity = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property WidthSensitivitySpecified() As Boolean
            Get
                Return Me._widthSensitivitySpecified
            End Get
            Set
                Me._widthSensitivitySpecified = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Combines one data source slot with one DataSetDefinition. The slot is typed on an empty base
    ''' class and resolved by element name to a full definition, a reference, or an
    ''' invalid-reference marker.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataRetrievalPlan
        
        ''' <summary>
        ''' May hold any of the three DataSourceDefinitionOrReference subclasses, so callers test
        ''' its runtime type, for example with TypeOf ... Is DataSourceReference, before casting
        ''' under Option Strict.
        ''' </summary>
        Private _item As DataSourceDefinitionOrReference
        
        Private _dataSet As DataSetDefinition
        
        ''' <summary>
        ''' Each XmlElement attribute ties an element name to a subclass: on writing, the object's
        ''' runtime type picks the name; on reading, the name picks the class. Example: a
        ''' DataSourceReference instance is written as a DataSourceReference element, and an
        ''' incoming InvalidDataSourceReference element produces an InvalidDataSourceReference
        ''' object.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DataSourceDefinition", GetType(DataSourceDefinition)),  _
         System.Xml.Serialization.XmlElementAttribute("DataSourceReference", GetType(DataSourceReference)),  _
         System.Xml.Serialization.XmlElementAttribute("InvalidDataSourceReference", GetType(InvalidDataSourceReference))>  _
        Public Property Item() As DataSourceDefinitionOrReference
            Get
                Return Me._item
            End Get
            Set
                Me._item = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a shared reference to the DataSetDefinition; Nothing omits the DataSet element.
        ''' </summary>
        Public Property DataSet() As DataSetDefinition
            Get
                Return Me._dataSet
            End Get
            Set
                Me._dataSet = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Full inline data source description: extension name, connection string, credential mode and
    ''' credentials, plus several Boolean switches. ImpersonateUser and Enabled are optional through
    ''' Specified flags; the other Booleans and the enum are always written.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataSourceDefinition
        Inherits DataSourceDefinitionOrReference
        
        Private _extension As String
        
        ''' <summary>
        ''' Held exactly as given; the class neither parses nor validates the connection string.
        ''' </summary>
        Private _connectString As String
        
        Private _useOriginalConnectString As Boolean
        
        Private _originalConnectStringExpressionBased As Boolean
        
        ''' <summary>
        ''' An unassigned enum field holds the underlying value zero, and with no Specified flag
        ''' that value is always serialized.
        ''' </summary>
        Private _credentialRetrieval As CredentialRetrievalEnum
        
        Private _windowsCredentials As Boolean
        
        Private _impersonateUser As Boolean
        
        ''' <summary>
        ''' Only when this is True is _impersonateUser written; a response without ImpersonateUser
        ''' leaves both False.
        ''' </summary>
        Private _impersonateUserSpecified As Boolean
        
        Private _prompt As String
        
        Private _userName As String
        
        Private _password As String
        
        Private _enabled As Boolean
        
        Private _enabledSpecified As Boolean
        
        ''' <summary>
        ''' Separate from ExtensionSettings.Extension; the two classes share the name but no data.
        ''' </summary>
        Public Property Extension() As String
            Get
                Return Me._extension
            End Get
            Set
                Me._extension = value
            End Set
        End Property
        
        Public Property ConnectString() As String
            Get
                Return Me._connectString
            End Get
            Set
                Me._connectString = value
            End Set
        End Property
        
        Public Property UseOriginalConnectString() As Boolean
            Get
                Return Me._useOriginalConnectString
            End Get
            Set
                Me._useOriginalConnectString = value
            End Set
        End Property
        
        Public Property OriginalConnectStringExpressionBased() As Boolean
            Get
                Return Me._originalConnectStringExpressionBased
            End Get
            Set
                Me._originalConnectStringExpressionBased = value
            End Set
        End Property
        
        ''' <summary>
        ''' Under Option Strict, numeric values must be converted explicitly to
        ''' CredentialRetrievalEnum before assignment.
        ''' </summary>
        Public Property CredentialRetrieval() As CredentialRetrievalEnum
            Get
                Return Me._credentialRetrieval
            End Get
            Set
                Me._credentialRetrieval = value
            End Set
        End Property
        
        Public Property WindowsCredentials() As Boolean
            Get
                Return Me._windowsCredentials
            End Get
            Set
                Me._windowsCredentials = value
            End Set
        End Property
        
        Public Property ImpersonateUser() As Boolean
            Get
                Return Me._impersonateUser
            End Get
            Set
                Me._impersonateUser = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ImpersonateUserSpecified() As Boolean
            Get
                Return Me._impersonateUserSpecified
            End Get
            Set
                Me._impersonateUserSpecified = value
            End Set
        End Property
        
        Public Property Prompt() As String
            Get
                Return Me._prompt
            End Get
            Set
                Me._prompt = value
            End Set
        End Property
        
        Public Property UserName() As String
            Get
                Return Me._userName
            End Get
            Set
                Me._userName = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me._password
            End Get
            Set
                Me._password = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when EnabledSpecified is True; a response without Enabled leaves both False,
        ''' which should not be read as disabled.
        ''' </summary>
        Public Property Enabled() As Boolean
            Get
                Return Me._enabled
            End Get
            Set
                Me._enabled = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EnabledSpecified() As Boolean
            Get
                Return Me._enabledSpecified
            End Get
            Set
                Me._enabledSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base class that lets DataRetrievalPlan.Item hold any of its three subclasses; the
    ''' XmlInclude attributes register them with XmlSerializer wherever this base type is used.
    ''' </summary>
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(InvalidDataSourceReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DataSourceReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DataSourceDefinition)),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataSourceDefinitionOrReference
    End Class
    
    ''' <summary>
    ''' Has no members; its meaning lies entirely in its type and, inside DataRetrievalPlan, its
    ''' element name, so code detects it with a type test.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InvalidDataSourceReference
        Inherits DataSourceDefinitionOrReference
    End Class
    
    ''' <summary>
    ''' Names a data source by a single reference string instead of describing it inline as
    ''' DataSourceDefinition does.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataSourceReference
        Inherits DataSourceDefinitionOrReference
        
        Private _reference As String
        
        ''' <summary>
        ''' Taken as given; nothing here checks that the reference resolves to anything.
        ''' </summary>
        Public Property Reference() As String
            Get
                Return Me._reference
            End Get
            Set
                Me._reference = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes a schedule with identity, creator, description, a ScheduleDefinition, next and
    ''' last run times, a references flag and a state. NextRunTime and LastRunTime are optional via
    ''' Specified flags; ReferencesPresent and State are always written.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Schedule
        
        Private _scheduleId As String
        
        Private _name As String
        
        ''' <summary>
        ''' Holds the timing rules as a shared reference; Nothing omits the Definition element.
        ''' </summary>
        Private _definition As ScheduleDefinition
        
        Private _description As String
        
        Private _creator As String
        
        Private _nextRunTime As Date
        
        Private _nextRunTimeSpecified As Boolean
        
        Private _lastRunTime As Date
        
        Private _lastRunTimeSpecified As Boolean
        
        Private _referencesPresent As Boolean
        
        ''' <summary>
        ''' Never-assigned state holds the enum's underlying value zero, which is always serialized
        ''' because no Specified flag exists.
        ''' </summary>
        Private _state As ScheduleStateEnum
        
        ''' <summary>
        ''' Identifier string taken as given, with no format check.
        ''' </summary>
        Public Property ScheduleID() As String
            Get
                Return Me._scheduleId
            End Get
            Set
                Me._scheduleId = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property Definition() As ScheduleDefinition
            Get
                Return Me._definition
            End Get
            Set
                Me._definition = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set
                Me._description = value
            End Set
        End Property
        
        Public Property Creator() As String
            Get
                Return Me._creator
            End Get
            Set
                Me._creator = value
            End Set
        End Property
        
        ''' <summary>
        ''' A NextRunTime read from a response is valid only when NextRunTimeSpecified is True;
        ''' otherwise it holds Date's default value.
        ''' </summary>
        Public Property NextRunTime() As Date
            Get
                Return Me._nextRunTime
            End Get
            Set
                Me._nextRunTime = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property NextRunTimeSpecified() As Boolean
            Get
                Return Me._nextRunTimeSpecified
            End Get
            Set
                Me._nextRunTimeSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same pairing applies: LastRunTime is written or trusted only together with
        ''' LastRunTimeSpecified.
        ''' </summary>
        Public Property LastRunTime() As Date
            Get
                Return Me._lastRunTime
            End Get
            Set
                Me._lastRunTime = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property LastRunTimeSpecified() As Boolean
            Get
                Return Me._lastRunTimeSpecified
            End Get
            Set
                Me._lastRunTimeSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written; an unset value is sent as false.
        ''' </summary>
        Public Property ReferencesPresent() As Boolean
            Get
                Return Me._referencesPresent
            End Get
            Set
                Me._referencesPresent = value
            End Set
        End Property
        
        Public Property State() As ScheduleStateEnum
            Get
                Return Me._state
            End Get
            Set
                Me._state = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Defines when a schedule runs: a start date and time, an optional end date and at most one
    ''' recurrence pattern chosen among five subclasses. It derives from
    ''' ScheduleDefinitionOrReference.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ScheduleDefinition
        Inherits ScheduleDefinitionOrReference
        
        ''' <summary>
        ''' Has no Specified flag, so it is always serialized, as Date's default value if never set.
        ''' </summary>
        Private _startDateTime As Date
        
        Private _endDate As Date
        
        Private _endDateSpecified As Boolean
        
        ''' <summary>
        ''' A single slot, so assigning a new pattern replaces the old one; a definition cannot
        ''' carry two recurrences at once.
        ''' </summary>
        Private _item As RecurrencePattern
        
        Public Property StartDateTime() As Date
            Get
                Return Me._startDateTime
            End Get
            Set
                Me._startDateTime = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when EndDateSpecified is True; leaving the flag False sends a definition
        ''' with no end date.
        ''' </summary>
        Public Property EndDate() As Date
            Get
                Return Me._endDate
            End Get
            Set
                Me._endDate = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EndDateSpecified() As Boolean
            Get
                Return Me._endDateSpecified
            End Get
            Set
                Me._endDateSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The five XmlElement attributes map recurrence subclasses to element names. Example:
        ''' assigning a WeeklyRecurrence writes a WeeklyRecurrence element, and reading a
        ''' MinuteRecurrence element builds a MinuteRecurrence object; callers test the runtime type
        ''' before casting.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DailyRecurrence", GetType(DailyRecurrence)),  _
         System.Xml.Serialization.XmlElementAttribute("MinuteRecurrence", GetType(MinuteRecurrence)),  _
         System.Xml.Serialization.XmlElementAttribute("MonthlyDOWRecurrence", GetType(MonthlyDOWRecurrence)),  _
         System.Xml.Serialization.XmlElementAttribute("MonthlyRecurrence", GetType(MonthlyRecurrence)),  _
         System.Xml.Serialization.XmlElementAttribute("WeeklyRecurrence", GetType(WeeklyRecurrence))>  _
        Public Property Item() As RecurrencePattern
            Get
                Return Me._item
            End Get
            Set
                Me._item = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries one Integer, DaysInterval; with no Specified flag it is always written, and an unset
    ''' value goes out as 0. Nothing here rejects zero or negative values.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DailyRecurrence
        Inherits RecurrencePattern
        
        Private _daysInterval As Integer
        
        Public Property DaysInterval() As Integer
            Get
                Return Me._daysInterval
            End Get
            Set
                Me._daysInterval = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base for the recurrence subclasses; its five XmlInclude attributes register them with
    ''' XmlSerializer so ScheduleDefinition.Item can carry any of them.
    ''' </summary>
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(MonthlyDOWRecurrence)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MonthlyRecurrence)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DailyRecurrence)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WeeklyRecurrence)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MinuteRecurrence)),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RecurrencePattern
    End Class
    
    ''' <summary>
    ''' Combines an optional week number with a DaysOfWeekSelector and a MonthsOfYearSelector; both
    ''' selectors are references that stay Nothing until assigned, and a Nothing selector omits its
    ''' element.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MonthlyDOWRecurrence
        Inherits RecurrencePattern
        
        Private _whichWeek As WeekNumberEnum
        
        Private _whichWeekSpecified As Boolean
        
        Private _daysOfWeek As DaysOfWeekSelector
        
        Private _monthsOfYear As MonthsOfYearSelector
        
        ''' <summary>
        ''' Example: with WhichWeekSpecified left False, only DaysOfWeek and MonthsOfYear (when not
        ''' Nothing) are written and no WhichWeek element appears.
        ''' </summary>
        Public Property WhichWeek() As WeekNumberEnum
            Get
                Return Me._whichWeek
            End Get
            Set
                Me._whichWeek = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property WhichWeekSpecified() As Boolean
            Get
                Return Me._whichWeekSpecified
            End Get
            Set
                Me._whichWeekSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stores the selector reference it is given, so changes made later to that selector object
        ''' also show here.
        ''' </summary>
        Public Property DaysOfWeek() As DaysOfWeekSelector
            Get
                Return Me._daysOfWeek
            End Get
            Set
                Me._daysOfWeek = value
            End Set
        End Property
        
        Public Property MonthsOfYear() As MonthsOfYearSelector
            Get
                Return Me._monthsOfYear
            End Get
            Set
                Me._monthsOfYear = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Seven independent Boolean flags, one per weekday; none has a Specified companion, so every
    ''' flag is always serialized and any combination, including all False, can be sent. Example:
    ''' setting only Monday and Friday True writes seven elements, two of them true.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DaysOfWeekSelector
        
        ''' <summary>
        ''' All seven fields start False, so a new selector selects no day until flags are set.
        ''' </summary>
        Private _sunday As Boolean
        
        Private _monday As Boolean
        
        Private _tuesday As Boolean
        
        Private _wednesday As Boolean
        
        Private _thursday As Boolean
        
        Private _friday As Boolean
        
        Private _saturday As Boolean
        
        Public Property Sunday() As Boolean
            Get
                Return Me._sunday
            End Get
            Set
                Me._sunday = value
            End Set
        End Property
        
        Public Property Monday() As Boolean
            Get
                Return Me._monday
            End Get
            Set
                Me._monday = value
            End Set
        End Property
        
        Public Property Tuesday() As Boolean
            Get
                Return Me._tuesday
            End Get
            Set
                Me._tuesday = value
            End Set
        End Property
        
        Public Property Wednesday() As Boolean
            Get
                Return Me._wednesday
            End Get
            Set
                Me._wednesday = value
            End Set
        End Property
        
        Public Property Thursday() As Boolean
            Get
                Return Me._thursday
            End Get
            Set
                Me._thursday = value
            End Set
        End Property
        
        Public Property Friday() As Boolean
            Get
                Return Me._friday
            End Get
            Set
                Me._friday = value
            End Set
        End Property
        
        Public Property Saturday() As Boolean
            Get
                Return Me._saturday
            End Get
            Set
                Me._saturday = value
            End Set
        End Property
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class MonthsOfYearSelector
        
        ''' <summary>
        ''' Month flags of MonthsOfYearSelector, a partial class whose fields all start False; each
        ''' month property reads and writes one field, and since none has a Specified flag every
        ''' month exposed as a property is always serialized.
        ''' </summary>
        Private _january As Boolean
        
        Private _february As Boolean
        
        Private _march As Boolean
        
        Private _april As Boolean
        
        Private _may As Boolean
        
        Private _june As Boolean
        
        Private _july As Boolean
        
        Private _august As Boolean
        
        Private _september As Boolean
        
        Private _october As Boolean
        
        Private _november As Boolean
        
        Private _december As Boolean
        
        ''' <summary>
        ''' Example: a selector with January and July set True serializes those two as true and each
        ''' other month property as false.
        ''' </summary>
        Public Property January() As Boolean
            Get
                Return Me._january
            End Get
            Set
                Me._january = value
            End Set
        End Property
        
        Public Property February() As Boolean
            Get
                Return Me._february
            End Get
            Set
                Me._february = value
            End Set
        End Property
        
        Public Property March() As Boolean
            Get
                Return Me._march
            End Get
            Set
                Me._march = value
            End Set
        End Property
        
        Public Property April() As Boolean
            Get
                Return Me._april
            End Get
            Set
                Me._april = value
            End Set
        End Property
        
        Public Property May() As Boolean
            Get
                Return Me._may
            End Get
            Set
                Me._may = value
            End Set
        End Property
        
        Public Property June() As Boolean
            Get
                Return Me._june
            End Get
            Set
                Me._june = value
            End Set
        End Property
        
        Public Property July() As Boolean
            Get
                Return Me._july
            End Get
            Set
                Me._july = value
            End Set
        End Property
        
        Public Property August() As Boolean
            Get
                Return Me._august
            End Get
            Set
                Me._august = value
            End Set
        End Property
        
        Public Property September() As Boolean
            Get
                Return Me._september
            End Get
            Set
                Me._september = value
            End Set
        End Property
        
        Public Property October() As Boolean
            Get
                Return Me._october
            End Get
            Set
                Me._october = value
            End Set
        End Property
    End Class
    
End Class
