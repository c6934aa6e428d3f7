' Client proxy for a remote SOAP licensing service with one operation, GenerateLicense. It takes
' an application name, version, customer name and email, and returns an ActivationKey.
' RequestTrialLicense1 offers the call three ways: blocking, a Begin/End pair, and an event-based
' Async method that raises GenerateLicenseCompleted. ActivationKey is the XML-mapped reply, and
' GenerateLicenseCompletedEventArgs hands either the reply or the failure to event handlers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Trial
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RequestTrialLicense1Soap", [Namespace]:="http://tempuri.org/")>  _
    Public Class RequestTrialLicense1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate created lazily on the first event-based call and reused for later
        ''' ones.
        ''' </summary>
        Private GenerateLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Public Sub New()
            MyBase.New
            ' Every new proxy targets this fixed endpoint; callers may assign Url afterwards to
            ' point elsewhere.
            Me.Url = "https://license.vendor.example/RequestTrialLicense1.asmx"
        End Sub
        
        '''<remarks/>
        Public Event GenerateLicenseCompleted As GenerateLicenseCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GenerateLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String) As ActivationKey
            ' Invoke blocks until the reply arrives and throws on SOAP faults or transport errors.
            ' The reply's single return value is element 0.
            Dim results() As Object = Me.Invoke("GenerateLicense", New Object() {AppName, AppVersion, CustName, CustEmail})
            Return CType(results(0),ActivationKey)
        End Function
        
        '''<remarks/>
        Public Function BeginGenerateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the request without blocking. The returned IAsyncResult must be given to
            ' EndGenerateLicense to obtain the key or the error.
            Return Me.BeginInvoke("GenerateLicense", New Object() {AppName, AppVersion, CustName, CustEmail}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGenerateLicense(ByVal asyncResult As System.IAsyncResult) As ActivationKey
            ' EndInvoke waits if the call is still running and rethrows any failure from it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ActivationKey)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String)
            ' Passes Nothing as user state, so handlers cannot tell concurrent calls of this
            ' overload apart.
            Me.GenerateLicenseAsync(AppName, AppVersion, CustName, CustEmail, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String, ByVal userState As Object)
            If (Me.GenerateLicenseOperationCompleted Is Nothing) Then
                Me.GenerateLicenseOperationCompleted = AddressOf Me.OnGenerateLicenseOperationCompleted
            End If
            ' The userState tags this call, so CancelAsync can target it and the completed event
            ' can report it back.
            Me.InvokeAsync("GenerateLicense", New Object() {AppName, AppVersion, CustName, CustEmail}, Me.GenerateLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateLicenseOperationCompleted(ByVal arg As Object)
            ' GenerateLicenseCompletedEvent is the field VB creates behind the event. It is
            ' Nothing when no handler is attached, and in that case the result is dropped.
            If (Not (Me.GenerateLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The base class passes InvokeCompletedEventArgs through the callback. Its
                ' results, error, cancel flag and user state are copied into the event's own
                ' argument type.
                RaiseEvent GenerateLicenseCompleted(Me, New GenerateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending InvokeAsync call started with the same userState; the completed
            ' event then reports Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ActivationKey
        
        ''' <summary>
        ''' These fields back the properties below, which XmlSerializer fills from the reply by
        ''' element name in the service namespace.
        ''' </summary>
        Private keyField As String
        
        Private resultField As Boolean
        
        Private resultTextField As String
        
        Private appNameField As String
        
        Private appVersionField As String
        
        ''' <summary>
        ''' A Date, so a reply without this element leaves it at Date.MinValue.
        ''' </summary>
        Private expirationDateField As Date
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Result() As Boolean
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ResultText() As String
            Get
                Return Me.resultTextField
            End Get
            Set
                Me.resultTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AppName() As String
            Get
                Return Me.appNameField
            End Get
            Set
                Me.appNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AppVersion() As String
            Get
                Return Me.appVersionField
            End Get
            Set
                Me.appVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenerateLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds it. The base class keeps the error, cancel
        ''' flag and user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ActivationKey
            Get
                ' Throws when the call failed or was cancelled, so handlers should check Error and
                ' Cancelled before reading the key.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ActivationKey)
            End Get
        End Property
    End Class
End Namespace
