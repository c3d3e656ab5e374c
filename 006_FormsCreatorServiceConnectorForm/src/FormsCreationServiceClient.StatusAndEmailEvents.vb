' Declares, on the partial WCF client proxy for the forms-creation service, a completion event for
' each operation on list assignment, email alerts, statuses, currency, flat tables, drafts and
' email templates, each typed to its own EventArgs class.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' A handler attached here receives the sender and a
    ''' ListAssignToMultipleUserCompletedEventArgs, and it is called only for this operation's
    ''' completion.
    ''' </summary>
    Public Event ListAssignToMultipleUserCompleted As System.EventHandler(Of ListAssignToMultipleUserCompletedEventArgs)
    
    Public Event EmailAlertFunctionCompleted As System.EventHandler(Of EmailAlertFunctionCompletedEventArgs)
    
    Public Event ListEmailAlertCompleted As System.EventHandler(Of ListEmailAlertCompletedEventArgs)
    
    Public Event ListUserAssignedFormsForMobileCompleted As System.EventHandler(Of ListUserAssignedFormsForMobileCompletedEventArgs)
    
    Public Event DefaltStatusCompleted As System.EventHandler(Of DefaltStatusCompletedEventArgs)
    
    Public Event SaveAsFunctionForTrackerCompleted As System.EventHandler(Of SaveAsFunctionForTrackerCompletedEventArgs)
    
    Public Event CurrencyFunctionCompleted As System.EventHandler(Of CurrencyFunctionCompletedEventArgs)
    
    Public Event ListCurrencyDetailsCompleted As System.EventHandler(Of ListCurrencyDetailsCompletedEventArgs)
    
    ''' <summary>
    ''' The single and Multi status-condition save and get operations each have their own event, so
    ''' a handler on one of them does not see the others complete.
    ''' </summary>
    Public Event SaveStatusConditionsCompleted As System.EventHandler(Of SaveStatusConditionsCompletedEventArgs)
    
    Public Event GetStatusConditionsCompleted As System.EventHandler(Of GetStatusConditionsCompletedEventArgs)
    
    Public Event SaveStatusConditionsMultiCompleted As System.EventHandler(Of SaveStatusConditionsMultiCompletedEventArgs)
    
    Public Event GetStatusConditionsMultiCompleted As System.EventHandler(Of GetStatusConditionsMultiCompletedEventArgs)
    
    ''' <summary>
    ''' FlattableForms and DisplayFlatTableForms are separate events with separate argument types,
    ''' so a caller needs a handler on each.
    ''' </summary>
    Public Event FlattableFormsCompleted As System.EventHandler(Of FlattableFormsCompletedEventArgs)
    
    Public Event DisplayFlatTableFormsCompleted As System.EventHandler(Of DisplayFlatTableFormsCompletedEventArgs)
    
    Public Event ListDraftFormsByCompanyIDCompleted As System.EventHandler(Of ListDraftFormsByCompanyIDCompletedEventArgs)
    
    Public Event ListGroupsAndAssignedFormsWithEmailTemplatesCompleted As System.EventHandler(Of ListGroupsAndAssignedFormsWithEmailTemplatesCompletedEventArgs)
    
    Public Event EmailTemplateStatusCompleted As System.EventHandler(Of EmailTemplateStatusCompletedEventArgs)
    
    Public Event ViewEmailTemplatesAndStatusAssociationCompleted As System.EventHandler(Of ViewEmailTemplatesAndStatusAssociationCompletedEventArgs)
    
End Class
