''' <summary>
''' Carries the outcome of asynchronous service calls to the code that handles their completion,
''' with one event-args class per operation, each built on AsyncCompletedEventArgs. Whoever
''' completes an operation passes the raw reply as an object array, together with any error, the
''' cancelled flag and the user state. Each class keeps that array, and only its first element is
''' ever read. Reading Result first calls RaiseExceptionIfNecessary, so a failed call surfaces as a
''' TargetInvocationException wrapping the error and a cancelled call as an
''' InvalidOperationException. Only after that is element zero cast to the operation's return type,
''' so handlers should check Error and Cancelled before touching Result.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class SelectIntegrationStatusListCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Holds the reply array by reference, exactly as passed in, and nothing here validates it. An
    ''' empty or Nothing array is only noticed when Result is read, as an IndexOutOfRangeException
    ''' or a NullReferenceException respectively.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' The exception, cancelled flag and user state go to the base class, which exposes them as
    ''' Error, Cancelled and UserState. Handlers can inspect those without reading Result and so
    ''' without risking a throw.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
        Get
            ' Throws before the cast when the call failed or was cancelled, so a handler never
            ' gets a value from a reply that did not complete normally.
            Me.RaiseExceptionIfNecessary()
            ' The collection is returned as stored, not copied, so items a handler adds raise
            ' change notifications to anything bound to it. A Nothing element yields Nothing, and
            ' an element of another type raises InvalidCastException.
            Return CType(Me.results(0), System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult))
        End Get
    End Property
End Class

''' <summary>
''' Same shape and same Result element type as the status-list class above, so a handler cannot tell
''' the two apart by Result type alone, only by which event-args class it receives.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class SelectIntegrationDetailsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Only index zero of this array matters to this class; any further elements the completing
    ''' code puts in are ignored.
    ''' </summary>
    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult)
        Get
            ' For example, if the call failed with a FaultException, Error holds it and this line
            ' throws a TargetInvocationException whose InnerException is that same exception.
            Me.RaiseExceptionIfNecessary()
            ' A reply array of one ObservableCollection returns that collection; an array whose
            ' first element is Nothing returns Nothing, which the handler must test before
            ' enumerating.
            Return CType(Me.results(0), System.Collections.ObjectModel.ObservableCollection(Of IntegrationResult))
        End Get
    End Property
End Class

''' <summary>
''' Wraps a single AdvancedSearchResult rather than a collection, so any paging or list data lives
''' inside that result object.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class AdvancedSearchCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' The user state passed here is whatever the caller supplied when starting the call, which
    ''' lets one handler tell apart several searches running at once.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As AdvancedSearchResult
        Get
            ' Reading Result on a cancelled search throws InvalidOperationException even if a
            ' reply array was stored, because the cancelled check comes first.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), AdvancedSearchResult)
        End Get
    End Property
End Class

''' <summary>
''' Returns the same AdvancedSearchResult type as the first-page class, so code that reads one page
''' can read the next unchanged.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class NextPageAdvancedSearchCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As AdvancedSearchResult
        Get
            Me.RaiseExceptionIfNecessary()
            ' The cast is a reference conversion, so the handler receives the very object that was
            ' placed in the reply array.
            Return CType(Me.results(0), AdvancedSearchResult)
        End Get
    End Property
End Class

''' <summary>
''' Returns one FilledFormReturn; any list of forms is carried inside that object rather than as
''' separate array elements.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetFormListByCompanyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' Stores the array without copying, so later changes to the array by the completing code would
    ''' be visible through Result.
    ''' </summary>
    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As FilledFormReturn
        Get
            ' Throwing here on error keeps a handler from reading a FilledFormReturn that was
            ' never filled by a successful reply.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), FilledFormReturn)
        End Get
    End Property
End Class

''' <summary>
''' The Result type name is used as declared, and this class only casts to it.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UserMultipleFormsPermissionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As UserFilledFormsPermisisonReturn
        Get
            Me.RaiseExceptionIfNecessary()
            ' An element of any type other than UserFilledFormsPermisisonReturn fails here with
            ' InvalidCastException instead of being converted.
            Return CType(Me.results(0), UserFilledFormsPermisisonReturn)
        End Get
    End Property
End Class

''' <summary>
''' Returns an observable collection of InstanceDetailsResult, the same type as the instance-name
''' listing class near the end.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class ListInstanceByUserIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
        Get
            Me.RaiseExceptionIfNecessary()
            ' Binding this collection directly to a list control lets later edits by the handler
            ' update the view without rebinding.
            Return CType(Me.results(0), System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))
        End Get
    End Property
End Class

''' <summary>
''' One of many classes here whose Result is a BaseResults; the reply type alone does not identify
''' which operation completed.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class AssignToUserCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            ' A handler that only needs to know success or failure can read Error and skip Result,
            ' avoiding the exception thrown here.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Mirrors the assign-to-user class, with the same BaseResults reply and the same error behaviour.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class AssignToDepartmentsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            ' Returns Nothing when the reply's first element is Nothing, so callers should test
            ' before reading members of BaseResults.
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Only the BaseResults reply is carried, so any details of the link must be read from that object.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class LinkDataTableToFormStructureCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The constructor performs no work beyond storing state, so building these args never
        ' throws, even for a Nothing array.
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Returns a DataTableResults, one of the few table-specific reply types here, unlike the
''' BaseResults used by the table update class below.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetDataTableDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataTableResults
        Get
            ' Errors and cancellation are reported through exceptions from this call rather than
            ' through a Nothing Result.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DataTableResults)
        End Get
    End Property
End Class

''' <summary>
''' The update counterpart of the data-table read, replying only with BaseResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateDataTableDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            ' If the array was built with no elements, this index raises IndexOutOfRangeException
            ' after the error checks pass.
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Carries a BaseResults reply for a data-set update, following the same store-then-cast pattern as
''' every class here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateDataSetCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' DataSetListResults is shared with the assigned-data-sets class, so one routine can process both
''' replies.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetDataSetListCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataSetListResults
        Get
            Me.RaiseExceptionIfNecessary()
            ' The conversion happens on every read of Result, so repeated reads repeat the error
            ' check and return the same object.
            Return CType(Me.results(0), DataSetListResults)
        End Get
    End Property
End Class

''' <summary>
''' DataTableListResults is also the reply type of the assigned-users and assigned-departments
''' classes below.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetUserDataTablesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataTableListResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DataTableListResults)
        End Get
    End Property
End Class

''' <summary>
''' Same Result type as the user-data-tables class; only the class distinguishes the operation.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetAssignedUsersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataTableListResults
        Get
            ' A cancelled call throws InvalidOperationException here whatever the array holds.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DataTableListResults)
        End Get
    End Property
End Class

''' <summary>
''' Identical in behaviour to the assigned-users class, with a DataTableListResults reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetAssignedDepartmentsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataTableListResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DataTableListResults)
        End Get
    End Property
End Class

''' <summary>
''' Uses DataSetListResults like the data-set list class above, not the table list type used by its
''' neighbours.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetAssignedDataSetsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataSetListResults
        Get
            Me.RaiseExceptionIfNecessary()
            ' The handler receives the stored object itself, so changes it makes are seen by any
            ' other code holding these args.
            Return CType(Me.results(0), DataSetListResults)
        End Get
    End Property
End Class

''' <summary>
''' The only class here that returns a DBIntegrationLinkResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetIntegrationCompanyLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DBIntegrationLinkResult
        Get
            Me.RaiseExceptionIfNecessary()
            ' An error check precedes the cast, so a faulted call never reaches the
            ' InvalidCastException path.
            Return CType(Me.results(0), DBIntegrationLinkResult)
        End Get
    End Property
End Class

''' <summary>
''' The write side of the company-link read above, reduced to a BaseResults reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateIntegrationCompanyLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Despite the check in its name, the reply is a plain BaseResults, so any outcome must be read
''' from that object.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class CheckDBIntegrationStructureLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Same pattern as the company-link update, with a BaseResults reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateIntegrationStructureLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Replies with BaseResults, while the submission query class below replies with
''' DBIntegrationSubmissionsResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateIntegrationSubmissionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Shares DBIntegrationSubmissionsResults with the submit-form-data class that follows.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetCompanyIntegrationSubmissionsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DBIntegrationSubmissionsResults
        Get
            ' The TargetInvocationException thrown on failure keeps the original fault as its
            ' InnerException for logging.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DBIntegrationSubmissionsResults)
        End Get
    End Property
End Class

''' <summary>
''' Returns the same DBIntegrationSubmissionsResults type as the submissions query above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class DBIntegration_SubmitFormDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DBIntegrationSubmissionsResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DBIntegrationSubmissionsResults)
        End Get
    End Property
End Class

''' <summary>
''' Carries a DataStringResults, so any form content arrives inside that object rather than as raw
''' text.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetFilledForm_ByIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataStringResults
        Get
            Me.RaiseExceptionIfNecessary()
            ' A Nothing first element returns Nothing here rather than an empty DataStringResults.
            Return CType(Me.results(0), DataStringResults)
        End Get
    End Property
End Class

''' <summary>
''' The update side of the trigger-link pair, replying with BaseResults.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class UpdateIntegrationTriggerLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Returns a DataIntegerResults, unlike its update counterpart above.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetIntegrationTriggerLinkCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As DataIntegerResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), DataIntegerResults)
        End Get
    End Property
End Class

''' <summary>
''' Returns a single InstanceServiceData object rather than a collection of instances.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetAllForms_ByUserCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As InstanceServiceData
        Get
            Me.RaiseExceptionIfNecessary()
            ' This cast is reached only after RaiseExceptionIfNecessary returns normally.
            Return CType(Me.results(0), InstanceServiceData)
        End Get
    End Property
End Class

''' <summary>
''' Carries a BaseResults reply like most update-style classes in this file.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class SubmissionConfirmationCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' Returns SentEmailsResult; the details class below uses a separate SentEmailDetailsResult type.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetSentEmailsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As SentEmailsResult
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), SentEmailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Returns SentEmailDetailsResult, which is distinct from the list type above and cannot be cast
''' between them.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class GetEmailDetailsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As SentEmailDetailsResult
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), SentEmailDetailsResult)
        End Get
    End Property
End Class

''' <summary>
''' Replies with BaseResults, so a handler learns only what that object reports about the resend.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class ReSendEmailCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' BaseResults reply, with the same throw-on-error rule as the other classes here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class DeleteMetaItemTemplateCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As BaseResults
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), BaseResults)
        End Get
    End Property
End Class

''' <summary>
''' The only class whose Result is MetaDataUpdates.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class CheckForMetaDataUpdatesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As MetaDataUpdates
        Get
            Me.RaiseExceptionIfNecessary()
            ' When no failure occurred but the reply holds Nothing, this returns Nothing, so check
            ' before reading its members.
            Return CType(Me.results(0), MetaDataUpdates)
        End Get
    End Property
End Class

''' <summary>
''' Uses the same observable InstanceDetailsResult collection as the user-ID listing class, so one
''' display routine can take either reply.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class ListInstanceByInstantNameCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult)
        Get
            Me.RaiseExceptionIfNecessary()
            ' As with every class here, only element zero is read, and the collection comes back
            ' uncopied for direct binding.
            Return CType(Me.results(0), System.Collections.ObjectModel.ObservableCollection(Of InstanceDetailsResult))
        End Get
    End Property
End Class
