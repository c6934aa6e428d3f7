' Holds the results of asynchronous calls to the report server's management service, the callback
' signatures for those calls, and the fixed option values the service exchanges. Each
' completed-call class takes the raw results array, the error, the cancel flag and the caller's
' state object from its Friend constructor. It keeps the array and exposes its slots through typed
' read-only properties, and each property first rethrows any failure or cancellation. Each
' callback delegate pairs a sender with either one of these classes or, when the call returns
' nothing, the plain base event arguments. The enums travel as XML by member name, so their
' spelling has to match the values the service sends and accepts.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Partial Public Class ReportingService2005
    
    Partial Public Class ListRolesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the call in the service's order, with slot 0 holding the Role
        ''' array. The array is stored by reference, so changes made to it through another
        ''' reference show up in Result.
        ''' </summary>
        Private _results As Object()
        
        ''' <summary>
        ''' Friend, so only code inside this assembly can create the object. The exception and
        ''' cancelled arguments go to the base class, which decides later whether Result may be
        ''' read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The language requires this base call to be the first statement. Error, Cancelled
            ' and UserState are therefore set before any property can run.
            MyBase.New(exception, cancelled, userState)
            ' There is no copy and no null check here. A Nothing array is accepted now and
            ' only fails when Result indexes it, with a NullReferenceException.
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Meant to be read once the completion callback fires. On a failed or cancelled call
        ''' it throws instead of returning a partial value.
        ''' </summary>
        Public ReadOnly Property Result() As Role()
            Get
                ' When Error is set this throws a TargetInvocationException wrapping it, and
                ' when the call was cancelled it throws an InvalidOperationException. The cast
                ' below therefore runs only for a call that succeeded.
                Me.RaiseExceptionIfNecessary
                ' CType on an Object holding an array acts as a reference cast. A Nothing slot
                ' yields Nothing, an array of another element type throws
                ' InvalidCastException, and an empty results array throws
                ' IndexOutOfRangeException.
                Return CType(Me._results(0),Role())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members rather than into them.
    ''' DesignerCategory "code" keeps the designer from opening the class as a visual component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRolePropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This call fills two slots: slot 0 carries the Task array and slot 1 the description
        ''' string.
        ''' </summary>
        Private _results As Object()
        
        ''' <summary>
        ''' Same contract as the other completed-call classes: base state is set first, then the
        ''' array is kept as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Reads slot 0. The failure check runs again on each access, so Result and Description
        ''' can be read in either order.
        ''' </summary>
        Public ReadOnly Property Result() As Task()
            Get
                ' Both properties of this class share this guard. Without it a failed call
                ' would surface as a cast or index error instead of the real fault held in
                ' Error.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot comes back as Nothing rather than an empty array, so callers
                ' have to test it before looping.
                Return CType(Me._results(0),Task())
            End Get
        End Property
        
        ''' <summary>
        ''' Second value of the same call, read from slot 1. If the results array has only one
        ''' entry, this property throws IndexOutOfRangeException while Result still works.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                ' Repeats the guard because a caller may read Description without ever
                ' touching Result.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String returns Nothing for a Nothing slot. A value of
                ' another type goes through the runtime's string conversion rather than
                ' failing at once.
                Return CType(Me._results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSystemPoliciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only slot 0 is read, as a Policy array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passing the three completion values up lets the base class own the Error,
            ' Cancelled and UserState state that every property here relies on.
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Follows the same guard-then-cast order. A handler that never checks Error still gets
        ''' the fault here, the first time it reads Result.
        ''' </summary>
        Public ReadOnly Property Result() As Policy()
            Get
                Me.RaiseExceptionIfNecessary
                ' A results array whose slot 0 is not a Policy array throws
                ' InvalidCastException here rather than when the data is used.
                Return CType(Me._results(0),Policy())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPoliciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the Policy array and slot 1 the inherit flag. Both come from one call,
        ''' so they describe the same item.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the user state object as given, which lets a handler match
            ' this result to the call that started it.
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Reads the policies only. The inherit flag sits apart in slot 1 and is read through
        ''' InheritParent.
        ''' </summary>
        Public ReadOnly Property Result() As Policy()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Policy())
            End Get
        End Property
        
        ''' <summary>
        ''' Boolean read from slot 1 of the results array.
        ''' </summary>
        Public ReadOnly Property InheritParent() As Boolean
            Get
                ' Without this guard a failed call would still report a flag, because the
                ' conversion below never fails on Nothing.
                Me.RaiseExceptionIfNecessary
                ' Converting a Nothing slot to Boolean gives False rather than throwing. For
                ' example, results = {policies, Nothing} reads as InheritParent = False, the
                ' same as an explicit False.
                Return CType(Me._results(1),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSystemPermissionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One slot is used: a String array in slot 0.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' A successful call whose slot 0 is Nothing returns Nothing here. An empty list and a
        ''' missing list therefore look different to the caller.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' The String array is returned as stored, so changes a handler makes to it
                ' also change what later reads of Result return.
                Return CType(Me._results(0),String())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPermissionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 carries a String array, read the same way as in the class above.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Guarded like every other Result. Reading it from inside a handler for a cancelled
        ''' call throws InvalidOperationException.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateModelCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 carries the Warning array that the call returns.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' A successful call can still report Warning entries. Their presence does not set
        ''' Error, so handlers have to check both.
        ''' </summary>
        Public ReadOnly Property Result() As Warning()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast only runs after the guard, so an exception here means slot 0 held
                ' something other than a Warning array.
                Return CType(Me._results(0),Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetModelDefinitionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a single Byte array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Returns the bytes exactly as received; nothing in this class parses or validates
        ''' them.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Byte array is a reference type, so this cast returns the same array object
                ' stored in _results, not a copy.
                Return CType(Me._results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetModelDefinitionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same single-slot layout as the other Warning-returning classes.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Warning array from slot 0. A Nothing value means the call reported no list at all.
        ''' </summary>
        Public ReadOnly Property Result() As Warning()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListModelPerspectivesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a ModelCatalogItem array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Reads slot 0 after the usual guard. A cast failure surfaces as InvalidCastException,
        ''' not as the call's own error.
        ''' </summary>
        Public ReadOnly Property Result() As ModelCatalogItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ModelCatalogItem())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserModelCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a Byte array, the call's only return value.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' As with the other Byte array result, the bytes come back undecoded and uncopied.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListModelItemChildrenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a ModelItem array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Guard first, then a reference cast from slot 0. An empty results array throws
        ''' IndexOutOfRangeException after the guard passes.
        ''' </summary>
        Public ReadOnly Property Result() As ModelItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ModelItem())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetModelItemPermissionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a String array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Same access rules as the other String array results: guarded, uncopied, and Nothing
        ''' when the slot is Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetModelItemPoliciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots, laid out like the policy class above: the Policy array in slot 0 and the
        ''' inherit flag in slot 1.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Reads only slot 0. The flag in slot 1 is independent of it, so either property can
        ''' be read first.
        ''' </summary>
        Public ReadOnly Property Result() As Policy()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Policy())
            End Get
        End Property
        
        ''' <summary>
        ''' Read from slot 1. A missing value converts to False, as traced in the earlier
        ''' InheritParent property.
        ''' </summary>
        Public ReadOnly Property InheritParent() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts through the runtime's Boolean rules, so a stored string such as
                ' "True" would also convert rather than throw.
                Return CType(Me._results(1),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListModelDrillthroughReportsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a ModelDrillthroughReport array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Guarded read of slot 0. Each access runs the check again, so reading the property
        ''' twice costs two checks but returns the same array.
        ''' </summary>
        Public ReadOnly Property Result() As ModelDrillthroughReport()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ModelDrillthroughReport())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenerateModelCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a Warning array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' A failed call never reaches the cast, so an empty or Nothing warnings list always
        ''' comes from a call that succeeded.
        ''' </summary>
        Public ReadOnly Property Result() As Warning()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegenerateModelCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a Warning array.
        ''' </summary>
        Private _results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' The same guard-then-cast contract as the other Warning results, so one handler
        ''' routine can process any of them.
        ''' </summary>
        Public ReadOnly Property Result() As Warning()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Warning())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The members have no explicit values, so And is 0 and Or is 1 by position. XML
    ''' serialization writes the member name, so renaming a member changes the text on the wire,
    ''' while reordering members changes only the numeric value.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum BooleanOperatorEnum
        
        ''' <summary>
        ''' The brackets escape the VB keyword. The member's name is still And, and that is the
        ''' text that gets serialized.
        ''' </summary>
        [And]
        
        ''' <summary>
        ''' The brackets escape the keyword here too. Because Or comes second, its numeric value
        ''' is 1.
        ''' </summary>
        [Or]
    End Enum
    
    ''' <summary>
    ''' Callback for a call that returns no value, so it takes the base AsyncCompletedEventArgs.
    ''' Handlers have to read e.Error and e.Cancelled themselves, because no Result property is
    ''' there to raise them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CancelBatchCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Typed to its own argument class rather than the base, so a handler reaches the call's
    ''' return values without casting.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CancelJobCompletedEventHandler(ByVal sender As Object, ByVal e As CancelJobCompletedEventArgs)
    
    ''' <summary>
    ''' Positional values: Contains is 0 and Equals is 1. A field of this type left at its
    ''' default holds Contains.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum ConditionEnum
        
        Contains
        
        Equals
    End Enum
    
    ''' <summary>
    ''' Like the other typed callbacks, it gets an argument class that carries return values, so
    ''' the operation returns data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateBatchCompletedEventHandler(ByVal sender As Object, ByVal e As CreateBatchCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateDataDrivenSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As CreateDataDrivenSubscriptionCompletedEventArgs)
    
    ''' <summary>
    ''' Uses the base arguments, so completion reports only success, failure or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateDataSourceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateLinkedReportCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Handlers receive the class whose Result holds the Warning array, so they can inspect
    ''' warnings after a successful call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateModelCompletedEventHandler(ByVal sender As Object, ByVal e As CreateModelCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateReportCompletedEventHandler(ByVal sender As Object, ByVal e As CreateReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateReportHistorySnapshotCompletedEventHandler(ByVal sender As Object, ByVal e As CreateReportHistorySnapshotCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateResourceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Base arguments only: a handler learns whether the call failed or was cancelled, and
    ''' nothing more.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateRoleCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As CreateScheduleCompletedEventArgs)
    
    ''' <summary>
    ''' Typed callback. A handler has to check Error or read a guarded property before using any
    ''' value the call returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub CreateSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSubscriptionCompletedEventArgs)
    
    ''' <summary>
    ''' Prompt is 0, Store is 1, Integrated is 2 and None is 3, by declaration order.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum CredentialRetrievalEnum
        
        Prompt
        
        ''' <summary>
        ''' The brackets change neither the numeric value nor the serialized name, which both
        ''' stay Store and 1.
        ''' </summary>
        [Store]
        
        Integrated
        
        ''' <summary>
        ''' None is last, so its value is 3, not 0. A field of this type left at its default
        ''' holds Prompt, not None.
        ''' </summary>
        None
    End Enum
    
    ''' <summary>
    ''' Base arguments: success is the absence of both e.Error and e.Cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DeleteItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DeleteReportHistorySnapshotCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DeleteRoleCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DeleteScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DeleteSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub DisableDataSourceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Detail is 0 and List is 1, so Detail is the default value of a field of this type.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum DrillthroughType
        
        Detail
        
        List
    End Enum
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub EnableDataSourceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Base arguments, so a handler gets only completion status and the user state object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ExecuteBatchCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Live is 0 and Snapshot is 1, so a field left at its default means Live.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum ExecutionSettingEnum
        
        Live
        
        Snapshot
    End Enum
    
    ''' <summary>
    ''' All is a fourth value, 3, not a bitwise combination of the other three, because the enum
    ''' has no Flags attribute. Combining members with Or gives numbers that match no member.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum ExtensionTypeEnum
        
        Delivery
        
        Render
        
        Data
        
        All
    End Enum
    
    ''' <summary>
    ''' Typed callback for a call that returns data through its own argument class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub FindItemsCompletedEventHandler(ByVal sender As Object, ByVal e As FindItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub FireEventCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub FlushCacheCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the Warning-returning GenerateModel argument class, so handlers read warnings
    ''' through its guarded Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GenerateModelCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateModelCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetCacheOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCacheOptionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetDataDrivenSubscriptionPropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataDrivenSubscriptionPropertiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetDataSourceContentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSourceContentsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetExecutionOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExecutionOptionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetExtensionSettingsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExtensionSettingsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetItemDataSourcePromptsCompletedEventHandler(ByVal sender As Object, ByVal e As GetItemDataSourcePromptsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetItemDataSourcesCompletedEventHandler(ByVal sender As Object, ByVal e As GetItemDataSourcesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetItemTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetItemTypeCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class whose Result is the raw Byte array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetModelDefinitionCompletedEventHandler(ByVal sender As Object, ByVal e As GetModelDefinitionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetModelItemPermissionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetModelItemPermissionsCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class that exposes both the Policy array and the InheritParent flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetModelItemPoliciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetModelItemPoliciesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetPermissionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPermissionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetPoliciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetPoliciesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetPropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetPropertiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetRenderResourceCompletedEventHandler(ByVal sender As Object, ByVal e As GetRenderResourceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetReportDefinitionCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportDefinitionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetReportHistoryLimitCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportHistoryLimitCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetReportHistoryOptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportHistoryOptionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetReportLinkCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportLinkCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetReportParametersCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportParametersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetResourceContentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetResourceContentsCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class that exposes both the Task array and the Description.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetRolePropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolePropertiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetSchedulePropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSchedulePropertiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetSubscriptionPropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSubscriptionPropertiesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetSystemPermissionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemPermissionsCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class whose single Result is a Policy array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetSystemPoliciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemPoliciesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetSystemPropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemPropertiesCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the Byte array result class, the same way as the model definition callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub GetUserModelCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserModelCompletedEventArgs)
    
    ''' <summary>
    ''' Base arguments: the call returns nothing, so a handler checks only Error and Cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub InheritModelItemParentSecurityCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub InheritParentSecurityCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' PathBased is 0 and GUIDBased is 1, so a field left at its default selects PathBased.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum ItemNamespaceEnum
        
        PathBased
        
        GUIDBased
    End Enum
    
    ''' <summary>
    ''' Seven members with values 0 to 6 in order. Unknown is 0, so a field left at its default
    ''' reads as Unknown, and Model is 6.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum ItemTypeEnum
        
        Unknown
        
        Folder
        
        Report
        
        Resource
        
        LinkedReport
        
        DataSource
        
        Model
    End Enum
    
    ''' <summary>
    ''' Values 0 to 3 in declaration order. Render is 0 and is the default.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum JobActionEnum
        
        Render
        
        SnapshotCreation
        
        ReportHistoryCreation
        
        ExecuteQuery
    End Enum
    
    ''' <summary>
    ''' New is 0, Running is 1 and CancelRequested is 2. The brackets only escape the keyword
    ''' New, and the serialized name stays New.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum JobStatusEnum
        
        [New]
        
        Running
        
        CancelRequested
    End Enum
    
    ''' <summary>
    ''' User is 0 and System is 1. A field left at its default reads as User.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>  _
    Public Enum JobTypeEnum
        
        User
        
        System
    End Enum
    
    ''' <summary>
    ''' Typed callback whose argument class carries the call's returned data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListChildrenCompletedEventHandler(ByVal sender As Object, ByVal e As ListChildrenCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListDependentItemsCompletedEventHandler(ByVal sender As Object, ByVal e As ListDependentItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListEventsCompletedEventHandler(ByVal sender As Object, ByVal e As ListEventsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListExtensionsCompletedEventHandler(ByVal sender As Object, ByVal e As ListExtensionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListJobsCompletedEventHandler(ByVal sender As Object, ByVal e As ListJobsCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class whose Result is a ModelDrillthroughReport array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListModelDrillthroughReportsCompletedEventHandler(ByVal sender As Object, ByVal e As ListModelDrillthroughReportsCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with the class whose Result is a ModelItem array. As with every typed callback
    ''' here, reading that Result rethrows the call's failure or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>  _
    Public Delegate Sub ListModelItemChildrenCompletedEventHandler(ByVal sender As Object, ByVal e As ListModelItemChildrenCompletedEventArgs)
End Class

Partial Public Class ReportingService2005

#Region " Delegates and Events "

    ''' <summary>
    ''' Each delegate is the handler shape for one completion event of the reporting service
    ''' proxy. The second parameter shows what the handler can read: a dedicated
    ''' ...CompletedEventArgs class carries the operation's returned data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListModelPerspectivesCompletedEventHandler(sender As Object, e As ListModelPerspectivesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListReportHistoryCompletedEventHandler(sender As Object, e As ListReportHistoryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListRolesCompletedEventHandler(sender As Object, e As ListRolesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListScheduledReportsCompletedEventHandler(sender As Object, e As ListScheduledReportsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListSchedulesCompletedEventHandler(sender As Object, e As ListSchedulesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListSecureMethodsCompletedEventHandler(sender As Object, e As ListSecureMethodsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListSubscriptionsCompletedEventHandler(sender As Object, e As ListSubscriptionsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListSubscriptionsUsingDataSourceCompletedEventHandler(sender As Object, e As ListSubscriptionsUsingDataSourceCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ListTasksCompletedEventHandler(sender As Object, e As ListTasksCompletedEventArgs)

    ''' <summary>
    ''' Handlers typed with plain AsyncCompletedEventArgs receive only Error, Cancelled and
    ''' UserState, because the matching operation returns nothing. Check Error before treating
    ''' the call as successful.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub LogoffCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub LogonUserCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub MoveItemCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub PauseScheduleCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub PrepareQueryCompletedEventHandler(sender As Object, e As PrepareQueryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub RegenerateModelCompletedEventHandler(sender As Object, e As RegenerateModelCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub RemoveAllModelItemPoliciesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ResumeScheduleCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetCacheOptionsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetDataDrivenSubscriptionPropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetDataSourceContentsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetExecutionOptionsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetItemDataSourcesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' SetModelDefinition and SetReportDefinition are the only Set operations here with their
    ''' own argument classes, so their handlers receive data back. Every other Set handler gets
    ''' plain AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetModelDefinitionCompletedEventHandler(sender As Object, e As SetModelDefinitionCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetModelDrillthroughReportsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetModelItemPoliciesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetPoliciesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetPropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetReportDefinitionCompletedEventHandler(sender As Object, e As SetReportDefinitionCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetReportHistoryLimitCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetReportHistoryOptionsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetReportLinkCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetReportParametersCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetResourceContentsCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetRolePropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetSchedulePropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetSubscriptionPropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetSystemPoliciesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub SetSystemPropertiesCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub UpdateReportExecutionSnapshotCompletedEventHandler(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312")>
    Public Delegate Sub ValidateExtensionSettingsCompletedEventHandler(sender As Object, e As ValidateExtensionSettingsCompletedEventArgs)
#End Region

#Region " Enumerations "

    ''' <summary>
    ''' XmlSerializer writes and reads these enums under the schema namespace in
    ''' XmlTypeAttribute, using each member's name as the text. Renaming a member changes what
    ''' is sent and which incoming text parses. Text from the server that matches no member
    ''' makes deserialization fail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum ModelItemTypeEnum
        Model

        EntityFolder

        FieldFolder

        Entity

        Attribute

        Role
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum ParameterStateEnum
        HasValidValue

        MissingValidValue

        HasOutstandingDependencies

        DynamicValuesUnavailable
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum ParameterTypeEnum
        ''' <summary>
        ''' The square brackets only escape names that are Visual Basic keywords; the member is
        ''' still called Boolean, and that is the text serialized.
        ''' </summary>
        [Boolean]

        DateTime

        [Integer]

        Float

        [String]
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum ScheduleStateEnum
        Ready

        Running

        Paused

        Expired

        Failing
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum SecurityScopeEnum
        System

        Catalog

        Model

        All
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum SensitivityEnum
        ''' <summary>
        ''' True and False are enum members, not Boolean values. With default numbering True is
        ''' 0, False is 1 and Auto is 2, so a conversion to Boolean would read True as False.
        ''' Compare against the named member instead.
        ''' </summary>
        [True]
        [False]
        Auto
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")>
    Public Enum WeekNumberEnum
        FirstWeek

        SecondWeek

        ThirdWeek

        FourthWeek

        LastWeek
    End Enum
#End Region

End Class
