' Client proxy for a remote SOAP license activation operation. The application name, version,
' user, computer and key go out as one wrapped document-literal request, and the reply is
' deserialized into an ActivationKey. There are three ways to call it: the blocking
' ActivateLicense, the Begin/End pair built on IAsyncResult, and the event-based
' ActivateLicenseAsync. The event-based call raises ActivateLicenseCompleted with an
' ActivateLicenseCompletedEventArgs, whose Result property rethrows any failure. Transport and XML
' serialization come from the SoapHttpClientProtocol base class.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Activate
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Activate1Soap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Activate1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        ''' <summary>
        ''' The completion callback is created on the first event-based call and then reused for
        ''' every later call, so no delegate is allocated per request.
        ''' </summary>
        Private ActivateLicenseOperationCompleted As System.Threading.SendOrPostCallback
        Public Event ActivateLicenseCompleted As ActivateLicenseCompletedEventHandler
        
        Public Sub New()
            MyBase.New
            ' This is only the default endpoint; callers can set Url to another address before
            ' invoking.
            Me.Url = "https://license.vendor.example/Activate1.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal User As String, ByVal Computer As String, ByVal Key As String) As ActivationKey
            ' The array order must match the SOAP parameter order, and the single return value
            ' comes back as element 0.
            Dim results() As Object = Me.Invoke("ActivateLicense", New Object() {AppName, AppVersion, User, Computer, Key})
            Return CType(results(0),ActivationKey)
        End Function
        
        ''' <summary>
        ''' Returns at once; the caller must later pass the returned IAsyncResult to
        ''' EndActivateLicense to get the key.
        ''' </summary>
        Public Function BeginActivateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal User As String, ByVal Computer As String, ByVal Key As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ActivateLicense", New Object() {AppName, AppVersion, User, Computer, Key}, callback, asyncState)
        End Function
        
        Public Function EndActivateLicense(ByVal asyncResult As System.IAsyncResult) As ActivationKey
            ' Blocks until the call finishes and rethrows any error raised during the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ActivationKey)
        End Function
        
        Public Overloads Sub ActivateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal User As String, ByVal Computer As String, ByVal Key As String)
            ' Passes Nothing as userState, so this call cannot be told apart from other pending
            ' calls or cancelled individually.
            Me.ActivateLicenseAsync(AppName, AppVersion, User, Computer, Key, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this call in the completion event and is the token CancelAsync uses
        ''' to cancel it.
        ''' </summary>
        Public Overloads Sub ActivateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal User As String, ByVal Computer As String, ByVal Key As String, ByVal userState As Object)
            If (Me.ActivateLicenseOperationCompleted Is Nothing) Then
                Me.ActivateLicenseOperationCompleted = AddressOf Me.OnActivateLicenseOperationCompleted
            End If
            Me.InvokeAsync("ActivateLicense", New Object() {AppName, AppVersion, User, Computer, Key}, Me.ActivateLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivateLicenseOperationCompleted(ByVal arg As Object)
            ' ActivateLicenseCompletedEvent is the hidden delegate field Visual Basic creates for
            ' the event; when no handler is attached, the arguments object is never built.
            If (Not (Me.ActivateLicenseCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that InvokeAsync passes to the callback; it
                ' carries the results, the error, the cancelled flag and the userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivateLicenseCompleted(Me, New ActivateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call started with the same userState; its completion event then
        ''' reports Cancelled as True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ActivationKey
        ''' <summary>
        ''' XmlSerializer fills these fields through the public read/write properties below,
        ''' matching element names to property names.
        ''' </summary>
        Private keyField As String
        Private resultField As Boolean
        Private resultTextField As String
        Private appNameField As String
        Private appVersionField As String
        ''' <summary>
        ''' Stays at the default Date value when the reply omits this element.
        ''' </summary>
        Private expirationDateField As Date
        
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        Public Property Result() As Boolean
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
        
        Public Property ResultText() As String
            Get
                Return Me.resultTextField
            End Get
            Set
                Me.resultTextField = value
            End Set
        End Property
        
        Public Property AppName() As String
            Get
                Return Me.appNameField
            End Get
            Set
                Me.appNameField = value
            End Set
        End Property
        
        Public Property AppVersion() As String
            Get
                Return Me.appVersionField
            End Get
            Set
                Me.appVersionField = value
            End Set
        End Property
        
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ActivateLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Holds the raw result array from the invocation; element 0 is the ActivationKey.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ActivationKey
            Get
                ' Throws if the call failed or was cancelled, so Result never hands back a partial
                ' value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ActivationKey)
            End Get
        End Property
    End Class
End Namespace
