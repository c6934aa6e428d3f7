' Holds the client-side pieces for reaching report servers and the trial license service. The
' delegate and enum types nested in ReportingService2005 describe completion handlers and the
' values that XmlSerializer reads and writes. RequestTrialLicense1 sends one SOAP operation in
' three styles: a blocking call, a Begin/End pair, or a call whose result arrives through
' GenerateLicenseCompleted. That operation returns an ActivationKey, or wraps it in
' GenerateLicenseCompletedEventArgs. ReportServerCredentials hands a fixed user, password and
' domain to the Report Viewer. ReportServerURI turns a stored server address into either the
' server root or the service endpoint, and both of its methods use the same test on the last path
' segment.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic
Imports System.Web

Namespace Trial

    ''' <summary>
    ''' Inheriting SoapHttpClientProtocol gives the class its Url, Invoke, BeginInvoke, EndInvoke
    ''' and InvokeAsync members. The base class wraps the arguments in a SOAP envelope, posts it to
    ''' Url and deserializes the reply, and every public call below goes through it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="RequestTrialLicense1Soap", [Namespace]:="http://tempuri.org/")>
    Public Class RequestTrialLicense1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback that InvokeAsync calls when an event-style request finishes; it forwards to
        ''' OnGenerateLicenseOperationCompleted.
        ''' </summary>
        Private GenerateLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Public Sub New()
            MyBase.New()
            ' Every new client takes its Url from the string table. To send one instance somewhere
            ' else, set Url on that instance after construction.
            Me.Url = Localization.StringTable.Text45()
        End Sub

        ''' <summary>
        ''' Raised once for each GenerateLicenseAsync call, whether the call succeeded, failed or
        ''' was cancelled. It is raised only when at least one handler is attached.
        ''' </summary>
        Public Event GenerateLicenseCompleted As GenerateLicenseCompletedEventHandler

        ''' <summary>
        ''' The attribute fixes the SOAP action and the wrapped literal style. The four arguments
        ''' therefore travel as child elements of one request element, in parameter order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GenerateLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GenerateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String) As ActivationKey
            ' Invoke looks up the SOAP settings by the method name it receives, so the
            ' string-table entry must name a method of this class that carries
            ' SoapDocumentMethodAttribute. A SOAP fault from the service is thrown here as a
            ' SoapException.
            Dim results() As Object = Me.Invoke(Localization.StringTable.Text46(), New Object() {AppName, AppVersion, CustName, CustEmail})
            ' The operation has one return value, so index 0 holds the deserialized ActivationKey.
            ' CType throws InvalidCastException if that slot holds anything else.
            Return CType(results(0), ActivationKey)
        End Function

        Public Function BeginGenerateLicense(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. The IAsyncResult must later go to EndGenerateLicense, which yields
            ' the key or rethrows the failure.
            Return Me.BeginInvoke(Localization.StringTable.Text46(), New Object() {AppName, AppVersion, CustName, CustEmail}, callback, asyncState)
        End Function

        Public Function EndGenerateLicense(ByVal asyncResult As System.IAsyncResult) As ActivationKey
            ' EndInvoke blocks until the request completes and rethrows any error from it. A
            ' failure started by BeginGenerateLicense therefore surfaces here, not in the
            ' callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), ActivationKey)
        End Function

        Public Overloads Sub GenerateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String)
            ' Forwards with userState Nothing, so handlers for this call see Nothing in
            ' e.UserState.
            Me.GenerateLicenseAsync(AppName, AppVersion, CustName, CustEmail, Nothing)
        End Sub

        Public Overloads Sub GenerateLicenseAsync(ByVal AppName As String, ByVal AppVersion As String, ByVal CustName As String, ByVal CustEmail As String, ByVal userState As Object)
            ' The delegate is created on the first event-style call and kept in the field, so
            ' later calls reuse the same instance.
            If (Me.GenerateLicenseOperationCompleted Is Nothing) Then
                Me.GenerateLicenseOperationCompleted = AddressOf Me.OnGenerateLicenseOperationCompleted
            End If
            ' Returns immediately. userState travels with the request and comes back unchanged in
            ' the event arguments, which lets a handler tell overlapping calls apart.
            Me.InvokeAsync(Localization.StringTable.Text46(), New Object() {AppName, AppVersion, CustName, CustEmail}, Me.GenerateLicenseOperationCompleted, userState)
        End Sub

        Private Sub OnGenerateLicenseOperationCompleted(ByVal arg As Object)
            ' GenerateLicenseCompletedEvent is the hidden field Visual Basic creates behind the
            ' event. Testing it skips building event arguments when nobody listens.
            If (Not (Me.GenerateLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged. A failure or
                ' cancellation is rethrown only when a handler reads Result.
                RaiseEvent GenerateLicenseCompleted(Me, New GenerateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The base CancelAsync is Protected, so Shadows republishes it as Public. It cancels the
        ''' pending call started with the same userState, and the completion event then reports
        ''' Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class ActivationKey

        Private keyField As String

        Private resultField As Boolean

        Private resultTextField As String

        Private appNameField As String

        Private appVersionField As String

        ''' <summary>
        ''' Date is a value type, so when the reply lacks this element the field keeps Date.MinValue
        ''' instead of Nothing.
        ''' </summary>
        Private expirationDateField As Date

        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As String)
                Me.keyField = value
            End Set
        End Property

        Public Property Result() As Boolean
            Get
                Return Me.resultField
            End Get
            Set(ByVal value As Boolean)
                Me.resultField = value
            End Set
        End Property

        Public Property ResultText() As String
            Get
                Return Me.resultTextField
            End Get
            Set(ByVal value As String)
                Me.resultTextField = value
            End Set
        End Property

        Public Property AppName() As String
            Get
                Return Me.appNameField
            End Get
            Set(ByVal value As String)
                Me.appNameField = value
            End Set
        End Property

        Public Property AppVersion() As String
            Get
                Return Me.appVersionField
            End Get
            Set(ByVal value As String)
                Me.appVersionField = value
            End Set
        End Property

        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set(ByVal value As Date)
                Me.expirationDateField = value
            End Set
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GenerateLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly, such as
        ''' OnGenerateLicenseOperationCompleted, creates these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ActivationKey
            Get
                ' If the call failed, this throws a TargetInvocationException wrapping Error; if
                ' the call was cancelled, it throws InvalidOperationException. Handlers should
                ' check e.Error and e.Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary()
                ' On success, slot 0 holds the ActivationKey, the same slot the blocking
                ' GenerateLicense reads.
                Return CType(Me.results(0), ActivationKey)
            End Get
        End Property
    End Class
End Namespace

''' <summary>
''' Supplies the Report Viewer with a fixed user name, password and domain for network
''' authentication against the report server. The Serializable attribute lets the object
''' serialize along with its three string fields.
''' </summary>
<Serializable()> _
Public Class ReportServerCredentials
    Implements Microsoft.Reporting.WebForms.IReportServerCredentials

    ''' <summary>
    ''' The three values are kept exactly as given to the constructor and nothing here decrypts
    ''' them. The password must already be plain text, such as the value SSRSInfo.Password
    ''' returns.
    ''' </summary>
    Private _UserName As String
    Private _PassWord As String
    Private _DomainName As String

    Public Sub New(ByVal userName As String, ByVal password As String, ByVal domain As String)

        _UserName = userName
        _PassWord = password
        _DomainName = domain

    End Sub

    Public ReadOnly Property ImpersonationUser() As Security.Principal.WindowsIdentity Implements Microsoft.Reporting.WebForms.IReportServerCredentials.ImpersonationUser
        Get

            ' Use default identity.
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property NetworkCredentials() As System.Net.ICredentials Implements Microsoft.Reporting.WebForms.IReportServerCredentials.NetworkCredentials
        Get

            ' A new NetworkCredential is built from the stored strings on every read. The
            ' fields are set only in the constructor, so different credentials need a new
            ' instance.
            Dim objRs As New System.Net.NetworkCredential(_UserName, _PassWord, _DomainName)
            Return objRs

        End Get
    End Property

    ''' <summary>
    ''' authCookie is left as received and the other three outputs are filled from the stored
    ''' values. The False return is what tells the viewer not to take this path.
    ''' </summary>
    Public Function GetFormsCredentials(ByRef authCookie As System.Net.Cookie, ByRef userName As String, ByRef password As String, ByRef authority As String) As Boolean Implements Microsoft.Reporting.WebForms.IReportServerCredentials.GetFormsCredentials

        ' Do not use forms credentials to authenticate.
        userName = _UserName
        password = _PassWord
        authority = _DomainName

        Return False

    End Function

End Class

Public Class ReportServerURI
    ''' <summary>
    ''' If the last path segment contains the Text39 string, rebuilds the address from scheme
    ''' and authority plus every segment but the last. Otherwise it returns the same Uri object.
    ''' For example, with segments "/", "reports/" and "x", and the marker found in "x", the
    ''' result is the authority followed by "/reports/". The rebuild drops any query or
    ''' fragment.
    ''' </summary>
    Public Function GetReportServer(uriIn As Uri) As Uri
        Dim uriOut As Uri = uriIn
        Dim bRptServer As Boolean = False
        ' Segments works only on an absolute Uri, so uriIn must be absolute and not Nothing.
        ' The test uses Contains, which is case-sensitive and matches the marker anywhere in
        ' the last segment.
        If (uriIn.Segments(uriIn.Segments.Length - 1).Contains(Localization.StringTable.Text39())) Then bRptServer = True

        If bRptServer Then
            Dim tempUriString As String = uriIn.GetLeftPart(UriPartial.Authority)
            ' The loop stops at Length - 2 to skip the last segment. Each kept segment already
            ' ends in a slash, so plain concatenation rebuilds the path. With only the root
            ' segment the loop never runs and the result is the bare authority.
            For segment As Integer = 0 To uriIn.Segments.Length - 2
                tempUriString = tempUriString + uriIn.Segments(segment).ToString()
            Next
            uriOut = New Uri(tempUriString)
        End If
        Return uriOut
    End Function
    ''' <summary>
    ''' Uses the same marker test as GetReportServer, so an address that method would trim comes
    ''' back unchanged here. Any other address gets one of four string-table suffixes, chosen by
    ''' the version and by its final character. For example, version equal to Text40 plus an
    ''' address ending in the Text31 character gives the address followed by Text41.
    ''' </summary>
    Public Function GetReportService(uriIn As Uri, Optional strVersion As String = "") As Uri
        Dim uriOut As Uri = uriIn
        Dim bRptServer As Boolean = False
        If (uriIn.Segments(uriIn.Segments.Length - 1).Contains(Localization.StringTable.Text39())) Then bRptServer = True
        If Not bRptServer Then
            ' This is exact, case-sensitive equality, and every other version value takes the
            ' Text43/Text44 branch.
            If strVersion = Localization.StringTable.Text40() Then
                ' Only the last character of the whole URI string is compared, so a query or
                ' fragment decides the choice as much as a path. A Uri with no path gets a
                ' trailing slash added by Uri itself, which then becomes that last character.
                If uriIn.ToString().Substring(uriIn.ToString().Length - 1, 1) = Localization.StringTable.Text31() Then
                    ' New Uri throws UriFormatException if the combined text is not a valid
                    ' absolute address.
                    uriOut = New Uri(uriIn.ToString() & Localization.StringTable.Text41())
                Else
                    uriOut = New Uri(uriIn.ToString() & Localization.StringTable.Text42())
                End If
            Else
                If uriIn.ToString().Substring(uriIn.ToString().Length - 1, 1) = Localization.StringTable.Text31() Then
                    uriOut = New Uri(uriIn.ToString() & Localization.StringTable.Text43())
                Else
                    uriOut = New Uri(uriIn.ToString() & Localization.StringTable.Text44())
                End If
            End If
        End If
        Return uriOut
    End Function
End Class
