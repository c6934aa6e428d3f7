' Wraps the report server's SOAP endpoint as a client object. The class inherits
' SoapHttpClientProtocol, which does the XML serialization and HTTP transport, and its constructor
' points Url at an address read from the localized string table. Callers keep one instance, set
' the server-info, batch and item-namespace header objects through the three properties, and
' subscribe to the completion events; each header value stays on the instance until it is
' reassigned. The XmlInclude attributes register the four listed types with the XML serializer so
' it can recognise them where a member's declared type is more general. Option Strict Off lets
' implicit narrowing conversions and late binding compile anywhere in the file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Partial Public Class ReportingService2005

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.312"), _
     DebuggerStepThrough(), _
     DesignerCategory("code"), _
     WebServiceBinding(Name:="ReportingService2005Soap", [Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"), _
     XmlInclude(GetType(ReportingService2005.DataSourceDefinitionOrReference)), _
     XmlInclude(GetType(ReportingService2005.ExpirationDefinition)), _
     XmlInclude(GetType(ReportingService2005.RecurrencePattern)), _
     XmlInclude(GetType(ReportingService2005.ScheduleDefinitionOrReference))> _
    Partial Public Class ReportingServiceSoapClient
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Holds the ServerInfoHeader read and written through ServerInfoHeaderValue. It is
        ''' Nothing after construction and keeps whatever was last assigned, so every later use
        ''' of this instance sees the same value.
        ''' </summary>
        Private _serverInfoHeader As ServerInfoHeader
        ''' <summary>
        ''' Each SendOrPostCallback field in this block is a delegate slot for one asynchronous
        ''' operation, and the constructor sets none of them, so each starts as Nothing.
        ''' SendOrPostCallback takes a single Object state argument, which is the shape that
        ''' SynchronizationContext.Post and AsyncOperation.PostOperationCompleted expect when
        ''' they deliver a completion back to the caller's context.
        ''' </summary>
        Private _listSecureMethodsCallback As System.Threading.SendOrPostCallback
        Private _createBatchCallback As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' Holds the BatchHeader exposed by BatchHeaderValue. In this code it changes only
        ''' through that property's setter, and it is Nothing until a caller assigns one.
        ''' </summary>
        Private _batchHeader As BatchHeader
        Private _cancelBatchCallback As System.Threading.SendOrPostCallback
        Private _executeBatchCallback As System.Threading.SendOrPostCallback
        Private _getSystemPropertiesCallback As System.Threading.SendOrPostCallback
        Private _setSystemPropertiesCallback As System.Threading.SendOrPostCallback
        Private _deleteItemCallback As System.Threading.SendOrPostCallback
        Private _moveItemCallback As System.Threading.SendOrPostCallback
        Private _listChildrenCallback As System.Threading.SendOrPostCallback
        Private _listDependentItemsCallback As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' Holds the ItemNamespaceHeader exposed by ItemNamespaceHeaderValue, and it is Nothing
        ''' until a caller assigns one.
        ''' </summary>
        Private _itemNamespaceHeader As ItemNamespaceHeader
        Private _getPropertiesCallback As System.Threading.SendOrPostCallback
        Private _setPropertiesCallback As System.Threading.SendOrPostCallback
        Private _getItemTypeCallback As System.Threading.SendOrPostCallback
        Private _createFolderCallback As System.Threading.SendOrPostCallback
        Private _createReportCallback As System.Threading.SendOrPostCallback
        Private _getReportDefinitionCallback As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' From here the names carry an on prefix, but the field type is still
        ''' SendOrPostCallback, the same as the fields above.
        ''' </summary>
        Private _onSetReportDefinitionCallback As System.Threading.SendOrPostCallback
        Private _onCreateResourceCallback As System.Threading.SendOrPostCallback
        Private _onSetResourceContentsCallback As System.Threading.SendOrPostCallback
        Private _onGetResourceContentsCallback As System.Threading.SendOrPostCallback
        Private _onGetReportParametersCallback As System.Threading.SendOrPostCallback
        Private _onSetReportParametersCallback As System.Threading.SendOrPostCallback
        Private _onCreateLinkedReportCallback As System.Threading.SendOrPostCallback
        Private _onGetReportLinkCallback As System.Threading.SendOrPostCallback
        Private _onSetReportLinkCallback As System.Threading.SendOrPostCallback
        Private _onGetRenderResourceCallback As System.Threading.SendOrPostCallback
        Private _onSetExecutionOptionsCallback As System.Threading.SendOrPostCallback
        Private _getExecutionOptionsCallback As System.Threading.SendOrPostCallback
        Private _setCacheOptionsCallback As System.Threading.SendOrPostCallback
        Private _getCacheOptionsCallback As System.Threading.SendOrPostCallback
        Private _updateReportExecutionSnapshotCallback As System.Threading.SendOrPostCallback
        Private _flushCacheCallback As System.Threading.SendOrPostCallback
        Private _listJobsCallback As System.Threading.SendOrPostCallback
        Private _cancelJobCallback As System.Threading.SendOrPostCallback
        Private _createDataSourceCallback As System.Threading.SendOrPostCallback
        Private _getDataSourceContentsCallback As System.Threading.SendOrPostCallback
        Private _setDataSourceContentsCallback As System.Threading.SendOrPostCallback
        Private _enableDataSourceCallback As System.Threading.SendOrPostCallback
        Private _disableDataSourceCallback As System.Threading.SendOrPostCallback
        Private _setItemDataSourcesCallback As System.Threading.SendOrPostCallback
        Private _getItemDataSourcesCallback As System.Threading.SendOrPostCallback
        Private _getItemDataSourcePromptsCallback As System.Threading.SendOrPostCallback
        Private _createReportHistorySnapshotCallback As System.Threading.SendOrPostCallback
        Private _setReportHistoryOptionsCallback As System.Threading.SendOrPostCallback
        Private _getReportHistoryOptionsCallback As System.Threading.SendOrPostCallback
        Private _setReportHistoryLimitCallback As System.Threading.SendOrPostCallback
        Private _getReportHistoryLimitCallback As System.Threading.SendOrPostCallback
        Private _listReportHistoryCallback As System.Threading.SendOrPostCallback
        Private _deleteReportHistorySnapshotCallback As System.Threading.SendOrPostCallback
        Private _findItemsCallback As System.Threading.SendOrPostCallback
        Private _createScheduleCallback As System.Threading.SendOrPostCallback
        Private _deleteScheduleCallback As System.Threading.SendOrPostCallback
        Private _setSchedulePropertiesCallback As System.Threading.SendOrPostCallback
        Private _getSchedulePropertiesCallback As System.Threading.SendOrPostCallback
        Private _listScheduledReportsCallback As System.Threading.SendOrPostCallback
        Private _listSchedulesCallback As System.Threading.SendOrPostCallback
        Private _pauseScheduleCallback As System.Threading.SendOrPostCallback
        Private _resumeScheduleCallback As System.Threading.SendOrPostCallback
        Private _createSubscriptionCallback As System.Threading.SendOrPostCallback
        Private _createDataDrivenSubscriptionCallback As System.Threading.SendOrPostCallback
        Private _setSubscriptionPropertiesCallback As System.Threading.SendOrPostCallback
        Private _setDataDrivenSubscriptionPropertiesCallback As System.Threading.SendOrPostCallback
        Private _getSubscriptionPropertiesCallback As System.Threading.SendOrPostCallback
        Private _getDataDrivenSubscriptionPropertiesCallback As System.Threading.SendOrPostCallback
        Private _deleteSubscriptionCallback As System.Threading.SendOrPostCallback
        Private _prepareQueryCallback As System.Threading.SendOrPostCallback
        Private _getExtensionSettingsCallback As System.Threading.SendOrPostCallback
        Private _validateExtensionSettingsCallback As System.Threading.SendOrPostCallback
        Private _listSubscriptionsCallback As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' The fields from here through the model-children entry end in OperationCompleted
        ''' instead of Callback. They are still plain SendOrPostCallback slots, so the suffix
        ''' marks no difference in type.
        ''' </summary>
        Private _listSubscriptionsUsingDataSourceOperationCompleted As System.Threading.SendOrPostCallback
        Private _listExtensionsOperationCompleted As System.Threading.SendOrPostCallback
        Private _listEventsOperationCompleted As System.Threading.SendOrPostCallback
        Private _fireEventOperationCompleted As System.Threading.SendOrPostCallback
        Private _listTasksOperationCompleted As System.Threading.SendOrPostCallback
        Private _listRolesOperationCompleted As System.Threading.SendOrPostCallback
        Private _createRoleOperationCompleted As System.Threading.SendOrPostCallback
        Private _deleteRoleOperationCompleted As System.Threading.SendOrPostCallback
        Private _getRolePropertiesOperationCompleted As System.Threading.SendOrPostCallback
        Private _setRolePropertiesOperationCompleted As System.Threading.SendOrPostCallback
        Private _getSystemPoliciesOperationCompleted As System.Threading.SendOrPostCallback
        Private _setSystemPoliciesOperationCompleted As System.Threading.SendOrPostCallback
        Private _getPoliciesOperationCompleted As System.Threading.SendOrPostCallback
        Private _setPoliciesOperationCompleted As System.Threading.SendOrPostCallback
        Private _inheritParentSecurityOperationCompleted As System.Threading.SendOrPostCallback
        Private _getSystemPermissionsOperationCompleted As System.Threading.SendOrPostCallback
        Private _getPermissionsOperationCompleted As System.Threading.SendOrPostCallback
        Private _logonUserOperationCompleted As System.Threading.SendOrPostCallback
        Private _logoffOperationCompleted As System.Threading.SendOrPostCallback
        Private _createModelOperationCompleted As System.Threading.SendOrPostCallback
        Private _getModelDefinitionOperationCompleted As System.Threading.SendOrPostCallback
        Private _setModelDefinitionOperationCompleted As System.Threading.SendOrPostCallback
        Private _listModelPerspectivesOperationCompleted As System.Threading.SendOrPostCallback
        Private _getUserModelOperationCompleted As System.Threading.SendOrPostCallback
        Private _listModelItemChildrenOperationCompleted As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' The suffix returns to Callback for the remaining model and model-item fields, again
        ''' with the same delegate type.
        ''' </summary>
        Private _getModelItemPermissionsCallback As System.Threading.SendOrPostCallback
        Private _getModelItemPoliciesCallback As System.Threading.SendOrPostCallback
        Private _setModelItemPoliciesCallback As System.Threading.SendOrPostCallback
        Private _inheritModelItemParentSecurityCallback As System.Threading.SendOrPostCallback
        Private _removeAllModelItemPoliciesCallback As System.Threading.SendOrPostCallback
        Private _setModelDrillthroughReportsCallback As System.Threading.SendOrPostCallback
        Private _listModelDrillthroughReportsCallback As System.Threading.SendOrPostCallback
        Private _generateModelCallback As System.Threading.SendOrPostCallback
        Private _regenerateModelCallback As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Creates a client that is ready to send. The base protocol is initialized first, then
        ''' Url is filled before the instance is returned, so no caller receives a client
        ''' without an address. Reassigning Url afterwards redirects later requests on this
        ''' instance only.
        ''' </summary>
        Public Sub New()
            ' Runs the SoapHttpClientProtocol constructor before Url is touched, because Url
            ' belongs to the base protocol class.
            MyBase.New()
            ' The address comes from string table entry Text242 rather than a literal, so
            ' changing the endpoint means changing that entry. The entry is fetched again on
            ' every construction.
            Me.Url = Localization.StringTable.Text242()
        End Sub

        ''' <summary>
        ''' Passes straight through to _serverInfoHeader with no check. Assigning Nothing clears
        ''' the stored header, and the getter returns whatever the setter last stored.
        ''' </summary>
        Public Property ServerInfoHeaderValue() As ServerInfoHeader
            Get
                Return Me._serverInfoHeader
            End Get
            Set(value As ServerInfoHeader)
                Me._serverInfoHeader = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter touch only _batchHeader. Nothing here validates the value, so
        ''' assigning Nothing simply removes the stored batch header from the instance.
        ''' </summary>
        Public Property BatchHeaderValue() As BatchHeader
            Get
                Return Me._batchHeader
            End Get
            Set(value As BatchHeader)
                Me._batchHeader = value
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as the other two header properties. The stored
        ''' ItemNamespaceHeader is replaced on every set, and reading it before any set yields
        ''' Nothing.
        ''' </summary>
        Public Property ItemNamespaceHeaderValue() As ItemNamespaceHeader
            Get
                Return Me._itemNamespaceHeader
            End Get
            Set(value As ItemNamespaceHeader)
                Me._itemNamespaceHeader = value
            End Set
        End Property

        ''' <summary>
        ''' Completion events follow, one per operation. Subscribers attach with AddHandler or
        ''' through a WithEvents variable, and each event has its own delegate type, so a
        ''' handler written for one event cannot be attached to another.
        ''' </summary>
        Public Event ListSecureMethodsCompleted As ListSecureMethodsCompletedEventHandler

        ''' <summary>
        ''' Raised for the batch-creation operation only. Creating, cancelling and executing a
        ''' batch each have their own event, so one handler does not see all three steps.
        ''' </summary>
        Public Event CreateBatchCompleted As CreateBatchCompletedEventHandler

        Public Event CancelBatchCompleted As CancelBatchCompletedEventHandler

        ''' <summary>
        ''' ExecuteBatchCompleted is separate from CreateBatchCompleted and
        ''' CancelBatchCompleted, so a handler listening for one batch step does not hear the
        ''' others.
        ''' </summary>
        Public Event ExecuteBatchCompleted As ExecuteBatchCompletedEventHandler

        ''' <summary>
        ''' The read and write operations for system properties complete through two separate
        ''' events, so code that needs both results must subscribe to both.
        ''' </summary>
        Public Event GetSystemPropertiesCompleted As GetSystemPropertiesCompletedEventHandler

        Public Event SetSystemPropertiesCompleted As SetSystemPropertiesCompletedEventHandler

        ''' <summary>
        ''' DeleteItemCompleted is the last event declared on the class. If an event has no
        ''' subscriber, Visual Basic's RaiseEvent does nothing for it, so raising an
        ''' unsubscribed event is harmless.
        ''' </summary>
        Public Event DeleteItemCompleted As DeleteItemCompletedEventHandler

        ''' <summary>
        ''' The items under Item, and under its sub-folders too when Recursive is True.
        ''' </summary>
        <SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/ListChildren", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ListChildren(ByVal Item As String, ByVal Recursive As Boolean) As <XmlArray("CatalogItems")> CatalogItem()
            Dim results() As Object = Me.Invoke("ListChildren", New Object() {Item, Recursive})
            Return CType(results(0), CatalogItem())
        End Function

    End Class

End Class
