' Declares the completion events of a WCF client for the forms-creation service; the class derives
' from ClientBase over the service contract and also implements that same contract. Each event has
' its own typed EventArgs class, so a subscriber receives the result type that belongs to that one
' operation. Option Strict On forbids implicit narrowing conversions, which matters when handlers
' read those typed results.
Option Strict On
Option Explicit On



Partial Public Class FormsCreationServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService)
    Implements FormsCreatorServiceConnector.FormsCreatorSvc.IFormsCreationService
    
    ''' <summary>
    ''' Being Partial, the class can gain members in other declarations; these events only add
    ''' subscription points, which callers attach to with AddHandler or a WithEvents variable and
    ''' Handles.
    ''' </summary>
    Public Event UpdateDepartmentsByFormIdCompleted As System.EventHandler(Of UpdateDepartmentsByFormIdCompletedEventArgs)
    
    Public Event FormsGroupListGetbyCompanyIdCompleted As System.EventHandler(Of FormsGroupListGetbyCompanyIdCompletedEventArgs)
    
    Public Event ListFormsByCompanyIDCompleted As System.EventHandler(Of ListFormsByCompanyIDCompletedEventArgs)
    
    Public Event FormsDataCompleted As System.EventHandler(Of FormsDataCompletedEventArgs)
    
    Public Event ListUserAssignedFormsCompleted As System.EventHandler(Of ListUserAssignedFormsCompletedEventArgs)
    
    Public Event ListGroupsAndAssignedFormsCompleted As System.EventHandler(Of ListGroupsAndAssignedFormsCompletedEventArgs)
    
    Public Event ListuersAssignedByFormIDCompleted As System.EventHandler(Of ListuersAssignedByFormIDCompletedEventArgs)
    
    Public Event ListDepartmentsAssignedByFormIDCompleted As System.EventHandler(Of ListDepartmentsAssignedByFormIDCompletedEventArgs)
    
    ''' <summary>
    ''' ShowHistory10Completed and ShowHistoryCompleted are distinct events with distinct argument
    ''' types, so a handler attached to one never receives the other's notifications.
    ''' </summary>
    Public Event ShowHistory10Completed As System.EventHandler(Of ShowHistory10CompletedEventArgs)
    
    Public Event ShowHistoryCompleted As System.EventHandler(Of ShowHistoryCompletedEventArgs)
    
    Public Event FrmStrucDataSelectMobileCompleted As System.EventHandler(Of FrmStrucDataSelectMobileCompletedEventArgs)
    
    Public Event ResetOnlineLinkCompleted As System.EventHandler(Of ResetOnlineLinkCompletedEventArgs)
    
    Public Event ListOnlineFormsCompleted As System.EventHandler(Of ListOnlineFormsCompletedEventArgs)
    
    Public Event AssignFormsOnlineCompleted As System.EventHandler(Of AssignFormsOnlineCompletedEventArgs)
    
    Public Event AssignIntegratedFormsCompleted As System.EventHandler(Of AssignIntegratedFormsCompletedEventArgs)
    
    Public Event ListIntegratedFormsCompleted As System.EventHandler(Of ListIntegratedFormsCompletedEventArgs)
    
    Public Event GetFormFromGuidCompleted As System.EventHandler(Of GetFormFromGuidCompletedEventArgs)
    
    Public Event AssignMultipleFormsCompleted As System.EventHandler(Of AssignMultipleFormsCompletedEventArgs)
    
End Class
