' Defines a client proxy for the forms creation service by deriving from WCF's ClientBase, which
' owns the channel to the remote endpoint, while also implementing the same service contract
' interface so callers can use it wherever that contract is expected. For each service operation
' the class keeps three delegate fields whose types match the three callbacks
' ClientBase.InvokeAsync accepts: one starts the call, one ends it and collects outputs, and one
' raises the completion on the caller's synchronization context. The public Completed events, each
' typed by its own event args class, are how that event-based asynchronous pattern hands results
' back to the caller. The constructors only forward endpoint settings to ClientBase, so the chosen
' constructor must yield a usable binding and address before any operation is invoked. The
' DebuggerStepThrough attribute makes the debugger step over these members instead of into them.
Option Strict On
Option Explicit On

Imports System


<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Begin half of the SaveAsFunction triple: a BeginOperationDelegate receives the operation's
    ''' inputs as an object array, plus an AsyncCallback and a state object, and returns the
    ''' IAsyncResult of the call it started.
    ''' </summary>
    Private onBeginSaveAsFunctionDelegate As BeginOperationDelegate
    
    ''' <summary>
    ''' An EndOperationDelegate takes that IAsyncResult and returns the operation's outputs as an
    ''' object array; ClientBase wraps that array, together with any error, cancellation flag and
    ''' user state, in an InvokeAsyncCompletedEventArgs.
    ''' </summary>
    Private onEndSaveAsFunctionDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' ClientBase posts this callback through the SynchronizationContext captured when the async
    ''' call began, so in a Windows Forms UI it runs on the UI thread; its single object argument is
    ''' the InvokeAsyncCompletedEventArgs built after the end step.
    ''' </summary>
    Private onSaveAsFunctionCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The same begin, end and completed triple repeats for every operation that follows, always in
    ''' that order and always with the same three delegate types, with field names built from the
    ''' operation name.
    ''' </summary>
    Private onBeginFormsFunctionsDelegate As BeginOperationDelegate
    
    Private onEndFormsFunctionsDelegate As EndOperationDelegate
    
    Private onFormsFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListFormsFunctionsDelegate As BeginOperationDelegate
    
    Private onEndListFormsFunctionsDelegate As EndOperationDelegate
    
    Private onListFormsFunctionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Listuers is spelled this way in all three field names of this triple and in the matching
    ''' event and event args names, so a search for the operation must use that spelling.
    ''' </summary>
    Private onBeginListuersByFormIDDelegate As BeginOperationDelegate
    
    Private onEndListuersByFormIDDelegate As EndOperationDelegate
    
    Private onListuersByFormIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginUpdateDepartmentsByFormIdDelegate As BeginOperationDelegate
    
    Private onEndUpdateDepartmentsByFormIdDelegate As EndOperationDelegate
    
    Private onUpdateDepartmentsByFormIdCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFormsGroupListGetbyCompanyIdDelegate As BeginOperationDelegate
    
    Private onEndFormsGroupListGetbyCompanyIdDelegate As EndOperationDelegate
    
    Private onFormsGroupListGetbyCompanyIdCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListFormsByCompanyIDDelegate As BeginOperationDelegate
    
    Private onEndListFormsByCompanyIDDelegate As EndOperationDelegate
    
    Private onListFormsByCompanyIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFormsDataDelegate As BeginOperationDelegate
    
    Private onEndFormsDataDelegate As EndOperationDelegate
    
    Private onFormsDataCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' ListUserAssignedForms has its own triple, separate from the ForMobile variant further down,
    ''' so the delegates and completion callbacks of the two calls never share a field.
    ''' </summary>
    Private onBeginListUserAssignedFormsDelegate As BeginOperationDelegate
    
    Private onEndListUserAssignedFormsDelegate As EndOperationDelegate
    
    Private onListUserAssignedFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListGroupsAndAssignedFormsDelegate As BeginOperationDelegate
    
    Private onEndListGroupsAndAssignedFormsDelegate As EndOperationDelegate
    
    Private onListGroupsAndAssignedFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListuersAssignedByFormIDDelegate As BeginOperationDelegate
    
    Private onEndListuersAssignedByFormIDDelegate As EndOperationDelegate
    
    Private onListuersAssignedByFormIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListDepartmentsAssignedByFormIDDelegate As BeginOperationDelegate
    
    Private onEndListDepartmentsAssignedByFormIDDelegate As EndOperationDelegate
    
    Private onListDepartmentsAssignedByFormIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' ShowHistory10 and ShowHistory below are distinct operations, each with its own three fields;
    ''' nothing in this class links the two.
    ''' </summary>
    Private onBeginShowHistory10Delegate As BeginOperationDelegate
    
    Private onEndShowHistory10Delegate As EndOperationDelegate
    
    Private onShowHistory10CompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginShowHistoryDelegate As BeginOperationDelegate
    
    Private onEndShowHistoryDelegate As EndOperationDelegate
    
    Private onShowHistoryCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFrmStrucDataSelectMobileDelegate As BeginOperationDelegate
    
    Private onEndFrmStrucDataSelectMobileDelegate As EndOperationDelegate
    
    Private onFrmStrucDataSelectMobileCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginResetOnlineLinkDelegate As BeginOperationDelegate
    
    Private onEndResetOnlineLinkDelegate As EndOperationDelegate
    
    Private onResetOnlineLinkCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListOnlineFormsDelegate As BeginOperationDelegate
    
    Private onEndListOnlineFormsDelegate As EndOperationDelegate
    
    Private onListOnlineFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginAssignFormsOnlineDelegate As BeginOperationDelegate
    
    Private onEndAssignFormsOnlineDelegate As EndOperationDelegate
    
    Private onAssignFormsOnlineCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginAssignIntegratedFormsDelegate As BeginOperationDelegate
    
    Private onEndAssignIntegratedFormsDelegate As EndOperationDelegate
    
    Private onAssignIntegratedFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListIntegratedFormsDelegate As BeginOperationDelegate
    
    Private onEndListIntegratedFormsDelegate As EndOperationDelegate
    
    Private onListIntegratedFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetFormFromGuidDelegate As BeginOperationDelegate
    
    Private onEndGetFormFromGuidDelegate As EndOperationDelegate
    
    Private onGetFormFromGuidCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginAssignMultipleFormsDelegate As BeginOperationDelegate
    
    Private onEndAssignMultipleFormsDelegate As EndOperationDelegate
    
    Private onAssignMultipleFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListAssignToMultipleUserDelegate As BeginOperationDelegate
    
    Private onEndListAssignToMultipleUserDelegate As EndOperationDelegate
    
    Private onListAssignToMultipleUserCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginEmailAlertFunctionDelegate As BeginOperationDelegate
    
    Private onEndEmailAlertFunctionDelegate As EndOperationDelegate
    
    Private onEmailAlertFunctionCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListEmailAlertDelegate As BeginOperationDelegate
    
    Private onEndListEmailAlertDelegate As EndOperationDelegate
    
    Private onListEmailAlertCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Mobile variant of the assigned forms listing; its triple is independent of the one for
    ''' ListUserAssignedForms.
    ''' </summary>
    Private onBeginListUserAssignedFormsForMobileDelegate As BeginOperationDelegate
    
    Private onEndListUserAssignedFormsForMobileDelegate As EndOperationDelegate
    
    Private onListUserAssignedFormsForMobileCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginDefaltStatusDelegate As BeginOperationDelegate
    
    Private onEndDefaltStatusDelegate As EndOperationDelegate
    
    Private onDefaltStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginSaveAsFunctionForTrackerDelegate As BeginOperationDelegate
    
    Private onEndSaveAsFunctionForTrackerDelegate As EndOperationDelegate
    
    Private onSaveAsFunctionForTrackerCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginCurrencyFunctionDelegate As BeginOperationDelegate
    
    Private onEndCurrencyFunctionDelegate As EndOperationDelegate
    
    Private onCurrencyFunctionCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListCurrencyDetailsDelegate As BeginOperationDelegate
    
    Private onEndListCurrencyDetailsDelegate As EndOperationDelegate
    
    Private onListCurrencyDetailsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginSaveStatusConditionsDelegate As BeginOperationDelegate
    
    Private onEndSaveStatusConditionsDelegate As EndOperationDelegate
    
    Private onSaveStatusConditionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetStatusConditionsDelegate As BeginOperationDelegate
    
    Private onEndGetStatusConditionsDelegate As EndOperationDelegate
    
    Private onGetStatusConditionsCompletedDelegate As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' The Multi variants of the status condition operations get their own triples rather than
    ''' reusing the single SaveStatusConditions and GetStatusConditions fields.
    ''' </summary>
    Private onBeginSaveStatusConditionsMultiDelegate As BeginOperationDelegate
    
    Private onEndSaveStatusConditionsMultiDelegate As EndOperationDelegate
    
    Private onSaveStatusConditionsMultiCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginGetStatusConditionsMultiDelegate As BeginOperationDelegate
    
    Private onEndGetStatusConditionsMultiDelegate As EndOperationDelegate
    
    Private onGetStatusConditionsMultiCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFlattableFormsDelegate As BeginOperationDelegate
    
    Private onEndFlattableFormsDelegate As EndOperationDelegate
    
    Private onFlattableFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginDisplayFlatTableFormsDelegate As BeginOperationDelegate
    
    Private onEndDisplayFlatTableFormsDelegate As EndOperationDelegate
    
    Private onDisplayFlatTableFormsCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListDraftFormsByCompanyIDDelegate As BeginOperationDelegate
    
    Private onEndListDraftFormsByCompanyIDDelegate As EndOperationDelegate
    
    Private onListDraftFormsByCompanyIDCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginListGroupsAndAssignedFormsWithEmailTemplatesDelegate As BeginOperationDelegate
    
    Private onEndListGroupsAndAssignedFormsWithEmailTemplatesDelegate As EndOperationDelegate
    
    Private onListGroupsAndAssignedFormsWithEmailTemplatesCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginEmailTemplateStatusDelegate As BeginOperationDelegate
    
    Private onEndEmailTemplateStatusDelegate As EndOperationDelegate
    
    Private onEmailTemplateStatusCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginViewEmailTemplatesAndStatusAssociationDelegate As BeginOperationDelegate
    
    Private onEndViewEmailTemplatesAndStatusAssociationDelegate As EndOperationDelegate
    
    Private onViewEmailTemplatesAndStatusAssociationCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFormTemplateStatusSaveDelegate As BeginOperationDelegate
    
    Private onEndFormTemplateStatusSaveDelegate As EndOperationDelegate
    
    Private onFormTemplateStatusSaveCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginFormTemplateStatusRetrieveDelegate As BeginOperationDelegate
    
    Private onEndFormTemplateStatusRetrieveDelegate As EndOperationDelegate
    
    Private onFormTemplateStatusRetrieveCompletedDelegate As System.Threading.SendOrPostCallback
    
    Private onBeginServiceActivationDelegate As BeginOperationDelegate
    
    Private onEndServiceActivationDelegate As EndOperationDelegate
    
    ''' <summary>
    ''' Last triple in the class; an added operation would follow the same layout of one
    ''' BeginOperationDelegate, one EndOperationDelegate and one SendOrPostCallback field.
    ''' </summary>
    Private onServiceActivationCompletedDelegate As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        ' With no arguments ClientBase looks up the endpoint for this contract in the application
        ' configuration file; if none is configured, or more than one is configured for the
        ' contract, ClientBase throws InvalidOperationException.
        MyBase.New
    End Sub
    
    '''<remarks/>
    Public Sub New(ByVal endpointConfigurationName As String)
        ' Selects a client endpoint element by its name attribute, which is how a caller chooses
        ' when the configuration holds several endpoints for this contract; an unknown name makes
        ' ClientBase throw.
        MyBase.New(endpointConfigurationName)
    End Sub
    
    '''<remarks/>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        ' Takes the binding and behaviors from the named configuration endpoint but replaces its
        ' address with the given string, which must parse as a valid URI or construction fails.
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    '''<remarks/>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        ' Same override as the string form, but with a prebuilt EndpointAddress, which can also
        ' carry an endpoint identity and address headers that a plain string cannot express.
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    '''<remarks/>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        ' Uses no configuration at all: binding and address come entirely from code, so settings
        ' such as timeouts, security and message size limits must already be set on the binding
        ' passed in.
        MyBase.New(binding, remoteAddress)
    End Sub
    
    '''<remarks/>
    Public Event SaveAsFunctionCompleted As System.EventHandler(Of SaveAsFunctionCompletedEventArgs)
    
    '''<remarks/>
    Public Event FormsFunctionsCompleted As System.EventHandler(Of FormsFunctionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListFormsFunctionsCompleted As System.EventHandler(Of ListFormsFunctionsCompletedEventArgs)
    
    '''<remarks/>
    Public Event ListuersByFormIDCompleted As System.EventHandler(Of ListuersByFormIDCompletedEventArgs)
    
End Class
