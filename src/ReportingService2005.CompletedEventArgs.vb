' Defines the completion arguments that the ReportingService2005 client hands back when its
' asynchronous calls finish, with a nested class for each of many operations. Each class passes
' the error, the cancellation flag and the caller's state object to AsyncCompletedEventArgs, and
' keeps the call's raw return values in a private Object array. Its read-only properties map fixed
' array slots to typed values: slot 0 is exposed as Result, and later slots as named outputs such
' as MimeType, Item, Warnings or Parameters. Each getter first calls RaiseExceptionIfNecessary, so
' a failed or cancelled call shows up as an exception when a value is read, not when the arguments
' object is built. With Option Strict Off, the CType calls on Object go through Visual Basic's
' runtime conversion rules, which shape how Nothing and mismatched values come out.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Partial Public Class ReportingService2005
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values in the order the getters expect them; this class reads only slot
        ''' 0, so a one-element array is enough.
        ''' </summary>
        Private _results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments; the exception and
        ''' cancelled values passed here decide whether Result later throws or returns.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Must stay the first statement, because Visual Basic requires the base
            ' constructor call before any other code; the base class keeps Error, Cancelled
            ' and UserState from it.
            MyBase.New(exception, cancelled, userState)
            ' Array assignment copies the reference, not the elements, so a later change to
            ' the caller's array is seen by Result.
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As ReportingService2005.Warning()
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or
                ' an InvalidOperationException when it was cancelled, and it does so before
                ' the array is indexed.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is cast to a Warning array: Nothing stays Nothing, and an object of
                ' an unrelated type makes the cast throw InvalidCastException at read time.
                Return CType(Me._results(0),ReportingService2005.Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportDefinitionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        ''' <summary>
        ''' The constructor neither checks the array's length nor the types of its elements; a
        ''' bad slot only surfaces when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Returns the stored byte array itself, so every read hands out the same instance, and
        ''' a caller that edits it changes what later reads return.
        ''' </summary>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 gives Nothing, not an empty array, so a caller should
                ' test for Nothing before reading Length.
                Return CType(Me._results(0),Byte())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SetReportDefinitionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Same layout as CreateReportCompletedEventArgs: warnings at index 0, and no other
        ''' slot is read.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Warning()
            Get
                ' Runs on every read, so a failed call throws each time Result is touched, not
                ' only the first time.
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetResourceContentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots are read here: index 0 holds the content bytes for Result and index 1 the
        ''' text for MimeType.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading Result needs only one array element; the length matters only for
                ' MimeType below.
                Return CType(Me._results(0),Byte())
            End Get
        End Property
        
        ''' <summary>
        ''' Reads slot 1, so the array needs at least two entries; with a one-element array
        ''' Result still works while this getter throws IndexOutOfRangeException.
        ''' </summary>
        Public ReadOnly Property MimeType() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Under Option Strict Off, CType from Object to String uses the runtime
                ' conversion helper, so a boxed number in slot 1 comes back as its text
                ' instead of failing.
                Return CType(Me._results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportParametersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' This one array backs every property read; the class never replaces or clears it
            ' after construction.
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Result reads slot 0 as a ReportParameter array and passes Nothing or an empty array
        ''' through as is, so a loop over it must handle both.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.ReportParameter()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.ReportParameter())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportLinkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        ''' <summary>
        ''' Built in the same way as the other classes here: base state first, then the results
        ''' array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Slot 0 as a String, with no trimming or checking done here.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType turns a Nothing slot into Nothing, not an empty string.
                Return CType(Me._results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRenderResourceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the bytes at index 0 and the MIME type text at index 1, the same two-slot
        ''' layout as GetResourceContentsCompletedEventArgs.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Byte())
            End Get
        End Property
        
        ''' <summary>
        ''' Each getter checks the call state on its own, so reading MimeType without Result
        ''' still throws on a failed or cancelled call.
        ''' </summary>
        Public ReadOnly Property MimeType() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetExecutionOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the setting and slot 1 the value behind Item.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' CType to ExecutionSettingEnum does not check that the number is a named member of
        ''' the enum; any integer value passes through.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.ExecutionSettingEnum
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.ExecutionSettingEnum)
            End Get
        End Property
        
        ''' <summary>
        ''' Item reads slot 1 as a ScheduleDefinitionOrReference; the two getters are
        ''' independent, so Item can be read without reading Result first.
        ''' </summary>
        Public ReadOnly Property Item() As ReportingService2005.ScheduleDefinitionOrReference
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),ReportingService2005.ScheduleDefinitionOrReference)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetCacheOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a Boolean for Result and slot 1 the value behind Item.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Under Option Strict Off, CType of Nothing to Boolean yields False, so a missing slot
        ''' 0 reads the same as a real False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' Item returns slot 1 as an ExpirationDefinition; nothing here ties it to Result, so
        ''' it can be Nothing whatever the Boolean says.
        ''' </summary>
        Public ReadOnly Property Item() As ReportingService2005.ExpirationDefinition
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),ReportingService2005.ExpirationDefinition)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListJobsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Later reads index straight into this array; a Nothing array makes every getter
            ' throw NullReferenceException after the state check.
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Returns the stored Job array itself, so sorting or editing it in place changes what
        ''' later reads of Result return.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Job()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Job())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CancelJobCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        ''' <summary>
        ''' The cancelled argument here is the state of the asynchronous call itself, separate
        ''' from the Boolean this class returns.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' If Cancelled is True the getter throws InvalidOperationException instead of
        ''' returning the Boolean in slot 0, so a cancelled call never reports a value.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 gives False here.
                Return CType(Me._results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDataSourceContentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No check of length or content happens at construction; a wrong type in slot 0 is
            ' found only when Result is read.
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' A single DataSourceDefinition, not an array; a slot holding an unrelated class
        ''' throws InvalidCastException on read.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.DataSourceDefinition
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.DataSourceDefinition)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetItemDataSourcesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' DataSource array from slot 0, handed back as stored without a copy.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.DataSource()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot gives Nothing, so callers should treat it as an absent list,
                ' not as zero items.
                Return CType(Me._results(0),ReportingService2005.DataSource())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetItemDataSourcePromptsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        ''' <summary>
        ''' Same construction order as the rest: base state first, so RaiseExceptionIfNecessary
        ''' has Error and Cancelled to check.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' DataSourcePrompt array from slot 0; empty and Nothing are both possible results of
        ''' the cast, and the getter does not tell them apart.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.DataSourcePrompt()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.DataSourcePrompt())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateReportHistorySnapshotCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: a String at index 0 and a Warning array at index 1.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Result is slot 0 as a String; the warnings from the same call sit next to it in slot
        ''' 1.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Reads index 1; for a results array {s, w}, Result returns s and this getter returns
        ''' w, and a one-element array makes this getter throw IndexOutOfRangeException.
        ''' </summary>
        Public ReadOnly Property Warnings() As ReportingService2005.Warning()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),ReportingService2005.Warning())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportHistoryOptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots are read: Result at 0 and KeepExecutionSnapshots at 1, both Boolean, and
        ''' Item at 2.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' A Nothing in slot 1 becomes False under CType, so it cannot be told apart from a
        ''' stored False.
        ''' </summary>
        Public ReadOnly Property KeepExecutionSnapshots() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' Index 2 is the highest slot read, so the array needs three entries; a two-element
        ''' array lets Result and KeepExecutionSnapshots work but makes Item throw
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public ReadOnly Property Item() As ReportingService2005.ScheduleDefinitionOrReference
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(2),ReportingService2005.ScheduleDefinitionOrReference)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportHistoryLimitCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: two Integers at 0 and 2, with a Boolean between them at 1.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Integer from slot 0; CType turns Nothing into 0, narrows a boxed Long that fits, and
        ''' throws OverflowException for one outside Integer range.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),Integer)
            End Get
        End Property
        
        ''' <summary>
        ''' IsSystem reads slot 1 as a Boolean, so Nothing there gives False.
        ''' </summary>
        Public ReadOnly Property IsSystem() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' SystemLimit reads slot 2; for results {10, True, 60}, Result gives 10, IsSystem
        ''' gives True and SystemLimit gives 60.
        ''' </summary>
        Public ReadOnly Property SystemLimit() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(2),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListReportHistoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Snapshot array from slot 0, returned as stored; the getter neither sorts nor filters
        ''' it.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.ReportHistorySnapshot()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.ReportHistorySnapshot())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class FindItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' CatalogItem array from slot 0, the same type and slot that
        ''' ListScheduledReportsCompletedEventArgs exposes, so code that takes CatalogItem
        ''' arrays can handle both.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.CatalogItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.CatalogItem())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateScheduleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' String from slot 0; it comes back unchecked, and Nothing stays Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetSchedulePropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' A single Schedule object from slot 0, not an array, unlike
        ''' ListSchedulesCompletedEventArgs.Result.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Schedule
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Schedule)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListScheduledReportsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Reads the same slot and type as FindItemsCompletedEventArgs.Result.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.CatalogItem()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.CatalogItem())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListSchedulesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Schedule array from slot 0; a slot holding a single Schedule instead of an array
        ''' would throw InvalidCastException here.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Schedule()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Schedule())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' String from slot 0; a boxed non-string value would be turned into its text by the
        ''' runtime conversion, not rejected.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateDataDrivenSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Same single String slot as CreateSubscriptionCompletedEventArgs.Result.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetSubscriptionPropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Eight slots, 0 through 7, one per getter below; Description, Status, EventType and
        ''' MatchData are all Strings, so a wrong index among them returns a neighbouring value
        ''' with no cast error.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Result is slot 0 as a String.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' ExtensionSettings reads slot 1; a value of another class there throws
        ''' InvalidCastException.
        ''' </summary>
        Public ReadOnly Property ExtensionSettings() As ReportingService2005.ExtensionSettings
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),ReportingService2005.ExtensionSettings)
            End Get
        End Property
        
        ''' <summary>
        ''' Description is slot 2; Nothing stays Nothing.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(2),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Active reads slot 3 and converts it to ActiveState.
        ''' </summary>
        Public ReadOnly Property Active() As ReportingService2005.ActiveState
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(3),ReportingService2005.ActiveState)
            End Get
        End Property
        
        ''' <summary>
        ''' Status reads slot 4 as a String.
        ''' </summary>
        Public ReadOnly Property Status() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(4),String)
            End Get
        End Property
        
        ''' <summary>
        ''' EventType reads slot 5 as a String.
        ''' </summary>
        Public ReadOnly Property EventType() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(5),String)
            End Get
        End Property
        
        ''' <summary>
        ''' MatchData reads slot 6 as a String.
        ''' </summary>
        Public ReadOnly Property MatchData() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(6),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Parameters is the last slot, index 7, so only this getter needs all eight entries;
        ''' with a seven-element array every other getter still works.
        ''' </summary>
        Public ReadOnly Property Parameters() As ReportingService2005.ParameterValue()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(7),ReportingService2005.ParameterValue())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDataDrivenSubscriptionPropertiesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Nine slots, 0 through 8; compared with GetSubscriptionPropertiesCompletedEventArgs,
        ''' a DataRetrievalPlan sits at index 2, so Description through MatchData each sit one
        ''' index higher and Parameters moves from 7 to 8.
        ''' </summary>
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
        
        ''' <summary>
        ''' ExtensionSettings keeps index 1, the same as in the plain subscription class.
        ''' </summary>
        Public ReadOnly Property ExtensionSettings() As ReportingService2005.ExtensionSettings
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(1),ReportingService2005.ExtensionSettings)
            End Get
        End Property
        
        ''' <summary>
        ''' DataRetrievalPlan reads slot 2, which is the slot that shifts all later indices by
        ''' one.
        ''' </summary>
        Public ReadOnly Property DataRetrievalPlan() As ReportingService2005.DataRetrievalPlan
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(2),ReportingService2005.DataRetrievalPlan)
            End Get
        End Property
        
        ''' <summary>
        ''' Description reads slot 3 here, not slot 2 as in
        ''' GetSubscriptionPropertiesCompletedEventArgs.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(3),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Active reads slot 4, converted to ActiveState.
        ''' </summary>
        Public ReadOnly Property Active() As ReportingService2005.ActiveState
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(4),ReportingService2005.ActiveState)
            End Get
        End Property
        
        ''' <summary>
        ''' Status reads slot 5 as a String.
        ''' </summary>
        Public ReadOnly Property Status() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(5),String)
            End Get
        End Property
        
        ''' <summary>
        ''' EventType reads slot 6 as a String.
        ''' </summary>
        Public ReadOnly Property EventType() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(6),String)
            End Get
        End Property
        
        ''' <summary>
        ''' MatchData reads slot 7 as a String.
        ''' </summary>
        Public ReadOnly Property MatchData() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(7),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Parameters reads slot 8 as a ParameterValueOrFieldReference array, not the
        ''' ParameterValue array of the plain subscription class, so shared code must handle the
        ''' two element types separately.
        ''' </summary>
        Public ReadOnly Property Parameters() As ReportingService2005.ParameterValueOrFieldReference()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(8),ReportingService2005.ParameterValueOrFieldReference())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PrepareQueryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: a DataSetDefinition at 0, a Boolean at 1 and a String array at 2.
        ''' </summary>
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Result is the DataSetDefinition from slot 0; Changed and ParameterNames come from
        ''' slots 1 and 2 of the same array.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.DataSetDefinition
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.DataSetDefinition)
            End Get
        End Property
        
        Public ReadOnly Property Changed() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 gives False here, the same as a stored False.
                Return CType(Me._results(1),Boolean)
            End Get
        End Property
        
        Public ReadOnly Property ParameterNames() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' The String array is cast directly, so a Nothing slot gives Nothing, not an
                ' empty array.
                Return CType(Me._results(2),String())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetExtensionSettingsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' ExtensionParameter array from slot 0, returned as stored.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.ExtensionParameter()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.ExtensionParameter())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ValidateExtensionSettingsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Same type and slot as GetExtensionSettingsCompletedEventArgs.Result, so once read,
        ''' both can go through the same handling code.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.ExtensionParameter()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.ExtensionParameter())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListSubscriptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Subscription array from slot 0; a failed call throws here instead of returning an
        ''' empty list.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Subscription()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Subscription())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListSubscriptionsUsingDataSourceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Same type and slot as ListSubscriptionsCompletedEventArgs.Result; only the call that
        ''' filled the array differs.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Subscription()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Subscription())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListExtensionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        ''' <summary>
        ''' As in every class here, the base constructor runs before the array is stored, so the
        ''' call state is set before any getter can run.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Extension array from slot 0, returned as the stored array.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Extension()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Extension())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListEventsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Event array from slot 0; a Nothing slot gives Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Event()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Event())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListTasksCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private _results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._results = results
        End Sub
        
        ''' <summary>
        ''' Task array from slot 0; as with the other getters, the state check comes before the
        ''' slot is read.
        ''' </summary>
        Public ReadOnly Property Result() As ReportingService2005.Task()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me._results(0),ReportingService2005.Task())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.312"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListRolesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
    End Class
    
End Class
