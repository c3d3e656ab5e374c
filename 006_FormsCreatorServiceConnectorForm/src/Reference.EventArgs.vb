' Each class here carries the outcome of one asynchronous service operation to its completion
' handler, and all of them follow the same pattern on top of AsyncCompletedEventArgs. The
' constructor hands the exception, the cancellation flag and the caller's user state to the base
' class, and keeps the operation's raw results array. Result first calls
' RaiseExceptionIfNecessary, so a failed or cancelled call throws instead of returning data. Only
' then does it convert element 0 of that array to the operation's return type. The classes share
' no state, and each instance must be constructed with its results before Result is read.
Option Strict On
Option Explicit On



''' <summary>
''' DebuggerStepThrough makes the debugger step over these members rather than into them. The class
''' exposes the history operation's outcome as an ObservableCollection of FormStructureReturnClass.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ShowHistory10CompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the values the operation returned, boxed as Object. Only index 0 is ever read, so any
    ''' further elements are kept but not exposed.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class exposes these three arguments as Error, Cancelled and UserState, and its
    ''' RaiseExceptionIfNecessary relies on them. The results array is stored without being
    ''' inspected, so a bad array shows up only when Result is read.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            ' This throws a TargetInvocationException wrapping Error when an error was recorded,
            ' and otherwise an InvalidOperationException when Cancelled is set. Without this call,
            ' a failed call would return whatever happens to sit in the array.
            Me.RaiseExceptionIfNecessary
            ' Option Strict On forbids implicit narrowing from Object, so the explicit CType is
            ' required. If element 0 is Nothing, the property returns Nothing rather than an empty
            ' collection.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

''' <summary>
''' This has the same Result type and getter logic as ShowHistory10CompletedEventArgs, but each
''' instance reads only its own results array.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ShowHistoryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' Arrays are reference types, so this keeps the caller's array itself rather than a copy.
        ' A later change to element 0 by the caller is therefore visible through Result.
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

''' <summary>
''' The data for the mobile structure selection arrives as a collection of FormStructureReturnClass.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FrmStrucDataSelectMobileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            Me.RaiseExceptionIfNecessary
            ' Every read returns the same collection object stored in the array. An item added by
            ' one handler is therefore seen by every other reader of this instance.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

''' <summary>
''' Unlike the collection-returning classes above, Result here is a single AssignFormsOnlineResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ResetOnlineLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As AssignFormsOnlineResult
        Get
            Me.RaiseExceptionIfNecessary
            ' If element 0 holds some other type, CType throws InvalidCastException at this point,
            ' not in the constructor.
            Return CType(Me.results(0),AssignFormsOnlineResult)
        End Get
    End Property
End Class

''' <summary>
''' This shares its Result type with ResetOnlineLinkCompletedEventArgs and
''' AssignFormsOnlineCompletedEventArgs, so code that consumes an AssignFormsOnlineResult can serve
''' all three.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListOnlineFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As AssignFormsOnlineResult
        Get
            ' The check runs on every read, not once. Reading Result repeatedly after a failed
            ' call throws each time.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),AssignFormsOnlineResult)
        End Get
    End Property
End Class

''' <summary>
''' This carries a single AssignFormsOnlineResult from the online-assignment call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class AssignFormsOnlineCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' A Nothing results array is accepted here. A later read of Result then fails with
    ''' NullReferenceException, unless the error or cancellation check throws first.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As AssignFormsOnlineResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),AssignFormsOnlineResult)
        End Get
    End Property
End Class

''' <summary>
''' Result is a collection of AssignFormsOnlineResult, one object per element, rather than the
''' single result the online-form classes return.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class AssignIntegratedFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' Example: with results = {coll}, exception Nothing and cancelled False, the check
            ' passes and coll is returned unchanged.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult))
        End Get
    End Property
End Class

''' <summary>
''' Same shape as AssignIntegratedFormsCompletedEventArgs; Result yields a collection of
''' AssignFormsOnlineResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListIntegratedFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The field is private, so Result is the only way out, and reading it always passes the error
    ''' check first.
    ''' </summary>
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignFormsOnlineResult))
        End Get
    End Property
End Class

''' <summary>
''' Wraps the lookup outcome as one GetFormFromGuidResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetFormFromGuidCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As GetFormFromGuidResult
        Get
            ' With cancelled True and exception Nothing, the read throws
            ' InvalidOperationException. With an exception present, the exception takes precedence
            ' over the cancelled flag.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),GetFormFromGuidResult)
        End Get
    End Property
End Class

''' <summary>
''' Result has the type FilledFomrsMultipleUserResult, a name used here as it stands.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class AssignMultipleFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFomrsMultipleUserResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FilledFomrsMultipleUserResult)
        End Get
    End Property
End Class

''' <summary>
''' Shares FilledFomrsMultipleUserResult with AssignMultipleFormsCompletedEventArgs; only the class
''' name tells the two completions apart.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListAssignToMultipleUserCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FilledFomrsMultipleUserResult
        Get
            Me.RaiseExceptionIfNecessary
            ' An empty results array makes this index throw IndexOutOfRangeException once the
            ' error check has passed.
            Return CType(Me.results(0),FilledFomrsMultipleUserResult)
        End Get
    End Property
End Class

''' <summary>
''' Carries the email alert operation's single EmailAlertReturnClass value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class EmailAlertFunctionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As EmailAlertReturnClass
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),EmailAlertReturnClass)
        End Get
    End Property
End Class

''' <summary>
''' Same Result type as EmailAlertFunctionCompletedEventArgs, so handlers for both can share
''' result-processing code.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListEmailAlertCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As EmailAlertReturnClass
        Get
            Me.RaiseExceptionIfNecessary
            ' A successful call whose element 0 is Nothing yields Nothing here, and callers must
            ' test for it before using the value.
            Return CType(Me.results(0),EmailAlertReturnClass)
        End Get
    End Property
End Class

''' <summary>
''' Result is a collection of FormGroupsResult, the only class in this set returning that item type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListUserAssignedFormsForMobileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult)
        Get
            Me.RaiseExceptionIfNecessary
            ' The handler receives the exact collection instance from the array. Any
            ' CollectionChanged subscribers attached to it are therefore shared across readers.
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormGroupsResult))
        End Get
    End Property
End Class

''' <summary>
''' Returns one FormStructureReturnClass, not a collection, even though other classes here use the
''' same item type inside collections.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DefaltStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormStructureReturnClass
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormStructureReturnClass)
        End Get
    End Property
End Class

''' <summary>
''' Like DefaltStatusCompletedEventArgs, this yields a single FormStructureReturnClass.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveAsFunctionForTrackerCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormStructureReturnClass
        Get
            Me.RaiseExceptionIfNecessary
            ' The conversion is checked at run time against FormStructureReturnClass, so a
            ' collection stored at index 0 would raise InvalidCastException here.
            Return CType(Me.results(0),FormStructureReturnClass)
        End Get
    End Property
End Class

''' <summary>
''' Exposes the currency operation's single CurrencyResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class CurrencyFunctionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CurrencyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CurrencyResult)
        End Get
    End Property
End Class

''' <summary>
''' Uses the same CurrencyResult type as CurrencyFunctionCompletedEventArgs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListCurrencyDetailsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' userState is passed to the base unchanged. It lets a handler match this completion to the
    ''' call that started it when several calls are outstanding.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As CurrencyResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CurrencyResult)
        End Get
    End Property
End Class

''' <summary>
''' The four classes that follow all return StatusConditionsResult and differ only in the operation
''' they complete.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveStatusConditionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusConditionsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusConditionsResult)
        End Get
    End Property
End Class

''' <summary>
''' Result is a single StatusConditionsResult from the retrieval call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetStatusConditionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusConditionsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusConditionsResult)
        End Get
    End Property
End Class

''' <summary>
''' Multi variant of the save completion, still returning one StatusConditionsResult rather than a
''' collection.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class SaveStatusConditionsMultiCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusConditionsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusConditionsResult)
        End Get
    End Property
End Class

''' <summary>
''' Multi variant of the retrieval completion, with the same single StatusConditionsResult shape.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class GetStatusConditionsMultiCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusConditionsResult
        Get
            ' Reading Result on a cancelled call throws. A handler should check Cancelled and
            ' Error first if it needs to avoid catching exceptions.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusConditionsResult)
        End Get
    End Property
End Class

''' <summary>
''' Result is a collection of AssignFormsFlatResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FlattableFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult))
        End Get
    End Property
End Class

''' <summary>
''' Shares the AssignFormsFlatResult collection type with FlattableFormsCompletedEventArgs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DisplayFlatTableFormsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of AssignFormsFlatResult))
        End Get
    End Property
End Class

''' <summary>
''' Returns the draft listing as a collection of FormStructureReturnClass.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListDraftFormsByCompanyIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass)
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Collections.ObjectModel.ObservableCollection(Of FormStructureReturnClass))
        End Get
    End Property
End Class

''' <summary>
''' Result is one FormGroupStructureResult object rather than a list of groups.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ListGroupsAndAssignedFormsWithEmailTemplatesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormGroupStructureResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormGroupStructureResult)
        End Get
    End Property
End Class

''' <summary>
''' Carries a single StatusFormEmailsResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class EmailTemplateStatusCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusFormEmailsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusFormEmailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Same StatusFormEmailsResult type as EmailTemplateStatusCompletedEventArgs.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ViewEmailTemplatesAndStatusAssociationCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As StatusFormEmailsResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),StatusFormEmailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Result is the FormTemplateStatusSavingResult returned by the save call.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FormTemplateStatusSaveCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormTemplateStatusSavingResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormTemplateStatusSavingResult)
        End Get
    End Property
End Class

''' <summary>
''' Result is the FormTemplateStatusRetrieveResult returned by the retrieve call, a different type
''' from the save counterpart above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class FormTemplateStatusRetrieveCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As FormTemplateStatusRetrieveResult
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),FormTemplateStatusRetrieveResult)
        End Get
    End Property
End Class

''' <summary>
''' The only class here whose Result is a value type, Boolean.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class ServiceActivationCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' A boxed Boolean converts directly, but Nothing at index 0 converts to False. A
            ' missing value therefore cannot be told apart from a real False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class
