' Defines the serializable message types that XmlSerializer maps to and from the report server's
' SOAP messages, all nested in ReportingService2005 and bound to one XML namespace. Members that
' can hold several shapes are typed as empty base classes, and XmlInclude or XmlElement attributes
' list which derived types may appear, such as a schedule definition versus a schedule reference.
' Optional value-typed members pair with an XxxSpecified flag that must be True for the value to
' be sent and that the serializer sets when the value arrives. CatalogItem implements IComparable,
' so an array of listed items sorts folders first, reports and linked reports next, everything
' else last, and by name within each group. The CompletedEventArgs classes hold an asynchronous
' call's result array and rethrow its error or cancellation when Result is read. Option Strict Off
' is what lets CompareTo put Integer literals into String variables.
Option Strict Off
Option Explicit On


Partial Public Class ReportingService2005
    
    Partial Public Class MonthsOfYearSelector
        
        Public Property November() As Boolean
            Get
                Return Me._november
            End Get
            Set
                Me._november = value
            End Set
        End Property
        
        Public Property December() As Boolean
            Get
                Return Me._december
            End Get
            Set
                Me._december = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Serializable also opens the type to binary serialization, DebuggerStepThrough makes the
    ''' debugger step over its property bodies, and XmlType ties the element names to the service
    ''' namespace so incoming XML only binds when that namespace matches.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class MonthlyRecurrence
        Inherits ReportingService2005.RecurrencePattern
        
        ''' <summary>
        ''' Days is carried as a single string; nothing on this side parses or validates it, so
        ''' whatever text is assigned is written unchanged.
        ''' </summary>
        Private _days As String
        
        ''' <summary>
        ''' When this is Nothing the MonthsOfYear element is left out of the message; a selector
        ''' whose flags are all False is still written, with every month set to False.
        ''' </summary>
        Private _monthsOfYear As ReportingService2005.MonthsOfYearSelector
        
        Public Property Days() As String
            Get
                Return Me._days
            End Get
            Set
                Me._days = value
            End Set
        End Property
        
        Public Property MonthsOfYear() As ReportingService2005.MonthsOfYearSelector
            Get
                Return Me._monthsOfYear
            End Get
            Set
                Me._monthsOfYear = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class WeeklyRecurrence
        Inherits ReportingService2005.RecurrencePattern
        
        ''' <summary>
        ''' WeeksInterval is written only when _weeksIntervalSet is True. Example: setting
        ''' WeeksInterval = 2 but leaving WeeksIntervalSpecified False sends no WeeksInterval
        ''' element at all.
        ''' </summary>
        Private _weeksInterval As Integer
        
        Private _weeksIntervalSet As Boolean
        
        Private _daysOfWeek As ReportingService2005.DaysOfWeekSelector
        
        Public Property WeeksInterval() As Integer
            Get
                Return Me._weeksInterval
            End Get
            Set
                Me._weeksInterval = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, while XmlSerializer still pairs it with
        ''' WeeksInterval through the Specified suffix; renaming either property breaks that
        ''' pairing, and the value would then always be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property WeeksIntervalSpecified() As Boolean
            Get
                Return Me._weeksIntervalSet
            End Get
            Set
                Me._weeksIntervalSet = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the DaysOfWeek element; there is no check that at least one day is chosen.
        ''' </summary>
        Public Property DaysOfWeek() As ReportingService2005.DaysOfWeekSelector
            Get
                Return Me._daysOfWeek
            End Get
            Set
                Me._daysOfWeek = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' MinutesInterval has no Specified flag, so it is always serialized, and an instance never
    ''' given an interval sends 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class MinuteRecurrence
        Inherits ReportingService2005.RecurrencePattern
        
        Private _minutesInterval As Integer
        
        Public Property MinutesInterval() As Integer
            Get
                Return Me._minutesInterval
            End Get
            Set
                Me._minutesInterval = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' This empty base stands for any schedule slot. The XmlInclude list tells the serializer the
    ''' three derived types it may meet, and an instance serialized through this base type carries
    ''' its runtime type as xsi:type; a subclass not listed here makes serialization fail with an
    ''' InvalidOperationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.NoSchedule)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.ScheduleReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.ScheduleDefinition))>  _
    Public Class ScheduleDefinitionOrReference
    End Class
    
    ''' <summary>
    ''' NoSchedule holds no data; its meaning lies only in its type, which reaches the other side
    ''' through xsi:type or the element name chosen for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class NoSchedule
        Inherits ReportingService2005.ScheduleDefinitionOrReference
    End Class
    
    ''' <summary>
    ''' A reference to a schedule by identifier, with an optional Definition alongside it; either
    ''' string or definition left Nothing is simply not written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class ScheduleReference
        Inherits ReportingService2005.ScheduleDefinitionOrReference
        
        ''' <summary>
        ''' Sent exactly as assigned; an empty or unknown ID is not checked here.
        ''' </summary>
        Private _scheduleId As String
        
        ''' <summary>
        ''' Typed as the concrete ScheduleDefinition, so no type choice is involved for this member.
        ''' </summary>
        Private _definition As ReportingService2005.ScheduleDefinition
        
        Public Property ScheduleID() As String
            Get
                Return Me._scheduleId
            End Get
            Set
                Me._scheduleId = value
            End Set
        End Property
        
        Public Property Definition() As ReportingService2005.ScheduleDefinition
            Get
                Return Me._definition
            End Get
            Set
                Me._definition = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' CreationDate and Size have no Specified flags, so both are always written: DateTime.MinValue
    ''' and 0 for a snapshot whose values were never set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class ReportHistorySnapshot
        
        Private _historyId As String
        
        Private _creationDate As Date
        
        Private _size As Integer
        
        Public Property HistoryID() As String
            Get
                Return Me._historyId
            End Get
            Set
                Me._historyId = value
            End Set
        End Property
        
        Public Property CreationDate() As Date
            Get
                Return Me._creationDate
            End Get
            Set
                Me._creationDate = value
            End Set
        End Property
        
        Public Property Size() As Integer
            Get
                Return Me._size
            End Get
            Set
                Me._size = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' All three members are strings, so each element is present exactly when its string is not
    ''' Nothing; no Specified flags are needed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class DataSourcePrompt
        
        Private _name As String
        
        Private _dataSourceId As String
        
        Private _prompt As String
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property DataSourceID() As String
            Get
                Return Me._dataSourceId
            End Get
            Set
                Me._dataSourceId = value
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
    End Class
    
    ''' <summary>
    ''' Pairs a name with exactly one data source shape, chosen by the element name described on
    ''' Item.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class DataSource
        
        Private _name As String
        
        Private _item As ReportingService2005.DataSourceDefinitionOrReference
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        ''' <summary>
        ''' On reading, the element name picks the concrete type: a DataSourceReference element
        ''' becomes a DataSourceReference object. On writing, the runtime type picks the element
        ''' name; the value must be one of the three listed types or Nothing, which omits the
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DataSourceDefinition", GetType(ReportingService2005.DataSourceDefinition)),  _
         System.Xml.Serialization.XmlElementAttribute("DataSourceReference", GetType(ReportingService2005.DataSourceReference)),  _
         System.Xml.Serialization.XmlElementAttribute("InvalidDataSourceReference", GetType(ReportingService2005.InvalidDataSourceReference))>  _
        Public Property Item() As ReportingService2005.DataSourceDefinitionOrReference
            Get
                Return Me._item
            End Get
            Set
                Me._item = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The strings are omitted when Nothing, but StartDateTime and the three enums have no
    ''' Specified flags, so they are always serialized even on a Job built locally and left
    ''' unfilled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class Job
        
        Private _jobId As String
        
        Private _name As String
        
        Private _path As String
        
        Private _description As String
        
        Private _machine As String
        
        Private _user As String
        
        ''' <summary>
        ''' An unset StartDateTime is DateTime.MinValue, and that value is written, since nothing
        ''' marks it as absent.
        ''' </summary>
        Private _startDateTime As Date
        
        ''' <summary>
        ''' Each enum field holds the enum's zero value until assigned, and that is what gets
        ''' serialized.
        ''' </summary>
        Private _action As ReportingService2005.JobActionEnum
        
        Private _type As ReportingService2005.JobTypeEnum
        
        Private _status As ReportingService2005.JobStatusEnum
        
        Public Property JobID() As String
            Get
                Return Me._jobId
            End Get
            Set
                Me._jobId = value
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
        
        Public Property Path() As String
            Get
                Return Me._path
            End Get
            Set
                Me._path = value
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
        
        Public Property Machine() As String
            Get
                Return Me._machine
            End Get
            Set
                Me._machine = value
            End Set
        End Property
        
        Public Property User() As String
            Get
                Return Me._user
            End Get
            Set
                Me._user = value
            End Set
        End Property
        
        Public Property StartDateTime() As Date
            Get
                Return Me._startDateTime
            End Get
            Set
                Me._startDateTime = value
            End Set
        End Property
        
        Public Property Action() As ReportingService2005.JobActionEnum
            Get
                Return Me._action
            End Get
            Set
                Me._action = value
            End Set
        End Property
        
        Public Property Type() As ReportingService2005.JobTypeEnum
            Get
                Return Me._type
            End Get
            Set
                Me._type = value
            End Set
        End Property
        
        Public Property Status() As ReportingService2005.JobStatusEnum
            Get
                Return Me._status
            End Get
            Set
                Me._status = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base for the two expiration kinds; as with the schedule base, only the types in the
    ''' XmlInclude list can be serialized through it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.TimeExpiration)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.ScheduleExpiration))>  _
    Public Class ExpirationDefinition
    End Class
    
    ''' <summary>
    ''' Expiry after a span given in whole minutes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class TimeExpiration
        Inherits ReportingService2005.ExpirationDefinition
        
        ''' <summary>
        ''' Always written because no Specified flag exists; 0 goes out when never set.
        ''' </summary>
        Private _minutes As Integer
        
        Public Property Minutes() As Integer
            Get
                Return Me._minutes
            End Get
            Set
                Me._minutes = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Expiry tied to a schedule rather than a fixed span, with the schedule given inline or by
    ''' reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class ScheduleExpiration
        Inherits ReportingService2005.ExpirationDefinition
        
        Private _item As ReportingService2005.ScheduleDefinitionOrReference
        
        ''' <summary>
        ''' NoSchedule also derives from ScheduleDefinitionOrReference but has no element name here,
        ''' so only a ScheduleDefinition, a ScheduleReference or Nothing can be serialized in this
        ''' slot.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ScheduleDefinition", GetType(ReportingService2005.ScheduleDefinition)),  _
         System.Xml.Serialization.XmlElementAttribute("ScheduleReference", GetType(ReportingService2005.ScheduleReference))>  _
        Public Property Item() As ReportingService2005.ScheduleDefinitionOrReference
            Get
                Return Me._item
            End Get
            Set
                Me._item = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one report parameter. Nearly every value-typed member has a Specified flag, so a
    ''' maintainer building one to send must set both the value and its flag; read from a response,
    ''' a False flag means the element was absent and the value is just the type default.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class ReportParameter
        
        Private _name As String
        
        ''' <summary>
        ''' Type and State are enums and, like the Booleans below, need their Specified flags set to
        ''' be sent.
        ''' </summary>
        Private _type As ReportingService2005.ParameterTypeEnum
        
        Private _typeSpecified As Boolean
        
        ''' <summary>
        ''' Nullable, AllowBlank, MultiValue, QueryParameter, PromptUser and the two QueryBased
        ''' flags each keep a separate Boolean for "was it present"; without it a missing element
        ''' and an explicit False would look the same.
        ''' </summary>
        Private _nullable As Boolean
        
        Private _nullableSpecified As Boolean
        
        Private _allowBlank As Boolean
        
        Private _allowBlankSpecified As Boolean
        
        Private _multiValue As Boolean
        
        Private _multiValueSpecified As Boolean
        
        Private _queryParameter As Boolean
        
        Private _queryParameterSpecified As Boolean
        
        ''' <summary>
        ''' Strings and arrays need no Specified companion: Nothing leaves their element out.
        ''' </summary>
        Private _prompt As String
        
        Private _promptUser As Boolean
        
        Private _promptUserSpecified As Boolean
        
        ''' <summary>
        ''' Dependencies, ValidValues and DefaultValues are arrays passed through by reference;
        ''' Nothing omits the wrapper element, and an empty array writes an empty wrapper.
        ''' </summary>
        Private _dependencies() As String
        
        Private _validValuesQueryBased As Boolean
        
        Private _validValuesQueryBasedSpecified As Boolean
        
        Private _validValues() As ReportingService2005.ValidValue
        
        Private _defaultValuesQueryBased As Boolean
        
        Private _defaultValuesQueryBasedSpecified As Boolean
        
        Private _defaultValues() As String
        
        Private _state As ReportingService2005.ParameterStateEnum
        
        Private _stateSpecified As Boolean
        
        Private _errorMessage As String
        
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
            End Set
        End Property
        
        Public Property Type() As ReportingService2005.ParameterTypeEnum
            Get
                Return Me._type
            End Get
            Set
                Me._type = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: Type assigned while TypeSpecified stays False sends no Type element, so the
        ''' receiver sees the type as absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypeSpecified() As Boolean
            Get
                Return Me._typeSpecified
            End Get
            Set
                Me._typeSpecified = value
            End Set
        End Property
        
        Public Property Nullable() As Boolean
            Get
                Return Me._nullable
            End Get
            Set
                Me._nullable = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property NullableSpecified() As Boolean
            Get
                Return Me._nullableSpecified
            End Get
            Set
                Me._nullableSpecified = value
            End Set
        End Property
        
        Public Property AllowBlank() As Boolean
            Get
                Return Me._allowBlank
            End Get
            Set
                Me._allowBlank = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AllowBlankSpecified() As Boolean
            Get
                Return Me._allowBlankSpecified
            End Get
            Set
                Me._allowBlankSpecified = value
            End Set
        End Property
        
        Public Property MultiValue() As Boolean
            Get
                Return Me._multiValue
            End Get
            Set
                Me._multiValue = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property MultiValueSpecified() As Boolean
            Get
                Return Me._multiValueSpecified
            End Get
            Set
                Me._multiValueSpecified = value
            End Set
        End Property
        
        Public Property QueryParameter() As Boolean
            Get
                Return Me._queryParameter
            End Get
            Set
                Me._queryParameter = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property QueryParameterSpecified() As Boolean
            Get
                Return Me._queryParameterSpecified
            End Get
            Set
                Me._queryParameterSpecified = value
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
        
        Public Property PromptUser() As Boolean
            Get
                Return Me._promptUser
            End Get
            Set
                Me._promptUser = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PromptUserSpecified() As Boolean
            Get
                Return Me._promptUserSpecified
            End Get
            Set
                Me._promptUserSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry is wrapped as a Dependency item inside a Dependencies element: {"A","B"}
        ''' becomes Dependencies holding two Dependency elements, A then B, in array order.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Dependency")>  _
        Public Property Dependencies() As String()
            Get
                Return Me._dependencies
            End Get
            Set
                Me._dependencies = value
            End Set
        End Property
        
        Public Property ValidValuesQueryBased() As Boolean
            Get
                Return Me._validValuesQueryBased
            End Get
            Set
                Me._validValuesQueryBased = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ValidValuesQueryBasedSpecified() As Boolean
            Get
                Return Me._validValuesQueryBasedSpecified
            End Get
            Set
                Me._validValuesQueryBasedSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No XmlArrayItem name is given, so each entry is written under the serializer's default
        ''' item name for its type, ValidValue.
        ''' </summary>
        Public Property ValidValues() As ReportingService2005.ValidValue()
            Get
                Return Me._validValues
            End Get
            Set
                Me._validValues = value
            End Set
        End Property
        
        Public Property DefaultValuesQueryBased() As Boolean
            Get
                Return Me._defaultValuesQueryBased
            End Get
            Set
                Me._defaultValuesQueryBased = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DefaultValuesQueryBasedSpecified() As Boolean
            Get
                Return Me._defaultValuesQueryBasedSpecified
            End Get
            Set
                Me._defaultValuesQueryBasedSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Entries are written as Value items: {"1","2"} becomes a DefaultValues element with two
        ''' Value children; the array keeps its order on both reading and writing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Value")>  _
        Public Property DefaultValues() As String()
            Get
                Return Me._defaultValues
            End Get
            Set
                Me._defaultValues = value
            End Set
        End Property
        
        Public Property State() As ReportingService2005.ParameterStateEnum
            Get
                Return Me._state
            End Get
            Set
                Me._state = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: a parameter read back without a State element has StateSpecified False and
        ''' State at the enum's zero value, which must not be taken as a real state.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property StateSpecified() As Boolean
            Get
                Return Me._stateSpecified
            End Get
            Set
                Me._stateSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string with no link to State; the code does not require one when the other is set.
        ''' </summary>
        Public Property ErrorMessage() As String
            Get
                Return Me._errorMessage
            End Get
            Set
                Me._errorMessage = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Credentials for one data source, matched to it by DataSourceName. All three strings,
    ''' Password included, are serialized like any other member, each left out only when it is
    ''' Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class DataSourceCredentials
        
        Private _dataSourceName As String
        
        Private _userName As String
        
        Private _password As String
        
        Public Property DataSourceName() As String
            Get
                Return Me._dataSourceName
            End Get
            Set
                Me._dataSourceName = value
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
    End Class
    
    ''' <summary>
    ''' Every member is a string, Severity and Code included, so values arrive unchecked and any
    ''' comparison against them is a plain string comparison.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class Warning
        
        Private _code As String
        
        Private _severity As String
        
        Private _objectName As String
        
        Private _objectType As String
        
        Private _message As String
        
        Public Property Code() As String
            Get
                Return Me._code
            End Get
            Set
                Me._code = value
            End Set
        End Property
        
        Public Property Severity() As String
            Get
                Return Me._severity
            End Get
            Set
                Me._severity = value
            End Set
        End Property
        
        Public Property ObjectName() As String
            Get
                Return Me._objectName
            End Get
            Set
                Me._objectName = value
            End Set
        End Property
        
        Public Property ObjectType() As String
            Get
                Return Me._objectType
            End Get
            Set
                Me._objectType = value
            End Set
        End Property
        
        Public Property Message() As String
            Get
                Return Me._message
            End Get
            Set
                Me._message = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A catalog entry as listed by the service. Besides its serialized data it implements
    ''' IComparable, so Array.Sort on an array of these uses CompareTo, which groups by Type and
    ''' then orders by Name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class CatalogItem
        Implements System.IComparable
        
        ''' <summary>
        ''' Backs the ID property and is written under the ID element name.
        ''' </summary>
        Private _id As String
        
        Private _name As String
        
        Private _path As String
        
        Private _virtualPath As String
        
        ''' <summary>
        ''' The value CompareTo reads to put the item in its sort group.
        ''' </summary>
        Private _type As ReportingService2005.ItemTypeEnum
        
        ''' <summary>
        ''' Size, Hidden, CreationDate, ModifiedDate and ExecutionDate each have a Specified flag;
        ''' an item read without that element keeps the type default, such as 0 or
        ''' DateTime.MinValue, with the flag False.
        ''' </summary>
        Private _size As Integer
        
        Private _sizeSpecified As Boolean
        
        Private _description As String
        
        Private _hidden As Boolean
        
        Private _hiddenSpecified As Boolean
        
        ''' <summary>
        ''' Check CreationDateSpecified before trusting this; an absent date reads as
        ''' DateTime.MinValue.
        ''' </summary>
        Private _creationDate As Date
        
        Private _creationDateSpecified As Boolean
        
        Private _modifiedDate As Date
        
        Private _modifiedDateSpecified As Boolean
        
        Private _createdBy As String
        
        Private _modifiedBy As String
        
        Private _mimeType As String
        
        Private _executionDate As Date
        
        Private _executionDateSpecified As Boolean
        
        Public Property ID() As String
            Get
                Return Me._id
            End Get
            Set
                Me._id = value
            End Set
        End Property
        
        ''' <summary>
        ''' Name is the second sort key in CompareTo; a Nothing name is joined as an empty string,
        ''' so such an item sorts first within its group.
        ''' </summary>
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set
                Me._name = value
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
        
        Public Property Type() As ReportingService2005.ItemTypeEnum
            Get
                Return Me._type
            End Get
            Set
                Me._type = value
            End Set
        End Property
        
        Public Property Size() As Integer
            Get
                Return Me._size
            End Get
            Set
                Me._size = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property SizeSpecified() As Boolean
            Get
                Return Me._sizeSpecified
            End Get
            Set
                Me._sizeSpecified = value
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
        
        Public Property Hidden() As Boolean
            Get
                Return Me._hidden
            End Get
            Set
                Me._hidden = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HiddenSpecified() As Boolean
            Get
                Return Me._hiddenSpecified
            End Get
            Set
                Me._hiddenSpecified = value
            End Set
        End Property
        
        Public Property CreationDate() As Date
            Get
                Return Me._creationDate
            End Get
            Set
                Me._creationDate = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CreationDateSpecified() As Boolean
            Get
                Return Me._creationDateSpecified
            End Get
            Set
                Me._creationDateSpecified = value
            End Set
        End Property
        
        Public Property ModifiedDate() As Date
            Get
                Return Me._modifiedDate
            End Get
            Set
                Me._modifiedDate = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ModifiedDateSpecified() As Boolean
            Get
                Return Me._modifiedDateSpecified
            End Get
            Set
                Me._modifiedDateSpecified = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me._createdBy
            End Get
            Set
                Me._createdBy = value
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
        
        Public Property MimeType() As String
            Get
                Return Me._mimeType
            End Get
            Set
                Me._mimeType = value
            End Set
        End Property
        
        Public Property ExecutionDate() As Date
            Get
                Return Me._executionDate
            End Get
            Set
                Me._executionDate = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ExecutionDateSpecified() As Boolean
            Get
                Return Me._executionDateSpecified
            End Get
            Set
                Me._executionDateSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Builds for each item a key of group digit, separator and name, then compares the two
        ''' keys as strings. Folders rank 0, reports and linked reports 1, any other type 2, so the
        ''' leading digit decides the group before names are looked at.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' obj must be a CatalogItem: any other type fails this cast with InvalidCastException,
            ' and Nothing passes the cast but throws NullReferenceException when other.Type is read
            ' below.
            Dim other = CType(obj,CatalogItem)
            ' Declared as String but given Integer literals; Option Strict Off converts them
            ' implicitly, so the ranks become "0", "1" and "2" and are later compared as text.
            Dim TypeThis As String
            Dim TypeOther As String
            If other.Type = ItemTypeEnum.Folder Then
                TypeOther = 0
            ElseIf other.Type = ItemTypeEnum.LinkedReport Then
                TypeOther = 1
            ElseIf other.Type = ItemTypeEnum.Report Then
                TypeOther = 1
            Else
                ' Every ItemTypeEnum value other than the three tested lands here, so all
                ' remaining kinds share the last group.
                TypeOther = 2
            End If
            ' Same mapping as above, applied to this instance; the two chains must stay identical
            ' or an item would rank differently depending on which side of the comparison it is
            ' on.
            If  _
                Me.Type = ItemTypeEnum.Folder Then
                TypeThis = 0
            ElseIf  _
                Me.Type = ItemTypeEnum.LinkedReport Then
                TypeThis = 1
            ElseIf  _
                Me.Type = ItemTypeEnum.Report Then
                TypeThis = 1
            Else
                TypeThis = 2
            End If
            ' String.CompareTo is culture-sensitive. Example: this Report "Alpha" gives
            ' "1"+separator+"Alpha", other Folder "Zeta" gives "0"+separator+"Zeta"; the first
            ' characters differ, the result is positive, and the folder sorts first despite its
            ' later name. Two reports "Beta" and "Alpha" share the digit and separator, so the
            ' names decide and the result is positive, putting Alpha first.
            Dim result = (TypeThis & Localization.StringTable.Text346() & Name).CompareTo(TypeOther & Localization.StringTable.Text346() & other.Name)
            If (result = 0) Then
                result = (TypeThis & Localization.StringTable.Text346() & Name).CompareTo(TypeOther & Localization.StringTable.Text346() & other.Name)
            End If
            ' Negative puts this item first, positive puts it after, 0 means equal keys; a report
            ' and a linked report with the same name return 0, and Array.Sort does not keep their
            ' original order.
            Return result
        End Function
    End Class
    
    ''' <summary>
    ''' Brackets are needed because Property is a Visual Basic keyword. A generic name and value
    ''' pair; the XmlInclude lets an array declared as this type also hold SearchCondition
    ''' instances, written with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReportingService2005.SearchCondition))>  _
    Public Class [Property]
        
        Private _name As String
        
        Private _value As String
        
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
    End Class
    
    ''' <summary>
    ''' A name and value pair with a comparison condition added; it can be passed wherever a
    ''' Property is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Class SearchCondition
        Inherits ReportingService2005.[Property]
        
        ''' <summary>
        ''' Condition is sent only when ConditionSpecified is True; otherwise the element is omitted
        ''' and the receiver gets just the name and value.
        ''' </summary>
        Private _condition As ReportingService2005.ConditionEnum
        
        Private _conditionSpecified As Boolean
        
        Public Property Condition() As ReportingService2005.ConditionEnum
            Get
                Return Me._condition
            End Get
            Set
                Me._condition = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ConditionSpecified() As Boolean
            Get
                Return Me._conditionSpecified
            End Get
            Set
                Me._conditionSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Travels as a SOAP header instead of in the message body, so the proxy attaches it to calls
    ''' declared to use it. XmlRoot with IsNullable False means a Nothing header is not written as
    ''' an xsi:nil element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", IsNullable:=false)>  _
    Public Class BatchHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Serialized as given when not Nothing; the header itself does not check its format.
        ''' </summary>
        Private _batchId As String
        
        Private _anyAttr() As System.Xml.XmlAttribute
        
        Public Property BatchID() As String
            Get
                Return Me._batchId
            End Get
            Set
                Me._batchId = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAnyAttribute collects every attribute on the header element that no member maps, so
        ''' unknown attributes are kept on reading and written back out when the same instance is
        ''' sent.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me._anyAttr
            End Get
            Set
                Me._anyAttr = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAP header carrying one ItemNamespaceEnum choice, plus the same catch-all for unmapped
    ''' attributes as BatchHeader.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", IsNullable:=false)>  _
    Public Class ItemNamespaceHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' No Specified flag, so the value is always written once the header is attached, the
        ''' enum's zero value if never assigned.
        ''' </summary>
        Private _itemNamespace As ReportingService2005.ItemNamespaceEnum
        
        Private _anyAttr() As System.Xml.XmlAttribute
        
        Public Property ItemNamespace() As ReportingService2005.ItemNamespaceEnum
            Get
                Return Me._itemNamespace
            End Get
            Set
                Me._itemNamespace = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me._anyAttr
            End Get
            Set
                Me._anyAttr = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result wrapper for the asynchronous call; the base class stores the error, the cancelled
    ''' flag and the caller's state object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListSecureMethodsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw array from the call; only element 0 is read.
        ''' </summary>
        Private _results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in this assembly; the array is kept by reference, not
        ''' copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Each read of Result checks the outcome before touching the array.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled; in both cases the cast below is
                ' never reached, so a missing array cannot surface as a cast error.
                Me.RaiseExceptionIfNecessary
                ' A direct cast of the first element: a value of another type throws
                ' InvalidCastException, and Nothing comes back as Nothing.
                Return CType(Me._results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, with the first element read as one string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, returning an array of Property pairs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSystemPropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.[Property]()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.[Property]())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern; the CatalogItem array comes back in the order received, so sorting through
    ''' CompareTo is left to whoever reads it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListChildrenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.CatalogItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.CatalogItem())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern and result type as ListChildrenCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDependentItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.CatalogItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.CatalogItem())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as GetSystemPropertiesCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.[Property]()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.[Property]())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, but the result is a value type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetItemTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.ItemTypeEnum
            Get
                Me.RaiseExceptionIfNecessary
                ' The first element holds a boxed ItemTypeEnum and is unboxed here; a Nothing
                ' element gives the enum's zero value rather than an error.
                Return CType(Me._results(0),ReportingService2005.ItemTypeEnum)
            End Get
        End Property
    End Class
    
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"), _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", IsNullable:=false)> _
    Public Class ServerInfoHeader
        Inherits System.Web.Services.Protocols.SoapHeader
    End Class

    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Class Role
    End Class

    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Class Policy
    End Class

    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Class ModelItem
    End Class

    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Class ModelCatalogItem
    End Class

    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Class ModelDrillthroughReport
    End Class

End Class
