Option Strict On
Option Explicit On


Namespace NotificationService
    
    ''' <summary>
    ''' The DataContract name "TemplateType.Method" and the namespace must match the service's enum
    ''' for values to deserialize. EnumMember without a Value sends each member by its name, not by
    ''' its number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TemplateType.Method", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification")>  _
    Public Enum TemplateTypeMethod
        
        ''' <summary>
        ''' Create is 0, the default value of any unset TemplateTypeMethod field, such as ActionType
        ''' in a new request.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        [Create] = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Update = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Notify = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Delete = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Retrieve = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ListNotificationTemplates = 5
        
        ''' <summary>
        ''' The member name, including its spelling, is the text sent on the wire. Renaming it would
        ''' make the value unknown to the service.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SavetNotificationTemplates = 6
    End Enum
    
    ''' <summary>
    ''' As with TemplateTypeMethod, values travel by member name. The numbers only matter inside
    ''' this process, where 0 (Information) is the default.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TemplateType.NotificationTemplates", [Namespace]:="http://schemas.datacontract.org/2004/07/Notification")>  _
    Public Enum TemplateTypeNotificationTemplates
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Information = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Acknowledge = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Responses = 2
        
        ''' <summary>
        ''' Form is 3. It is sent as the text Form, not as the number.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Form = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MetaData = 4
    End Enum
    
    ''' <summary>
    ''' ConfigurationName is the contract name that client endpoint configuration must name.
    ''' Changing it stops the endpoint entry from being found.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="NotificationService.INotificationService")>  _
    Public Interface INotificationService
        
        ''' <summary>
        ''' Synchronous form of the operation. The Action and ReplyAction URIs must match the
        ''' service's operation for requests to be dispatched and replies accepted.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/NotificationTemplatesMethods", ReplyAction:="http://tempuri.org/INotificationService/NotificationTemplatesMethodsResponse")>  _
        Function NotificationTemplatesMethods(ByVal NotificationTemplateDetails As NotificationsServiceConnector.NotificationService.NotificationTemplateRequest, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.NotificationResult
        
        ''' <summary>
        ''' AsyncPattern true with the same Action as the synchronous method maps both to one
        ''' operation on the wire. This pair is only a different way to call it from the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/NotificationTemplatesMethods", ReplyAction:="http://tempuri.org/INotificationService/NotificationTemplatesMethodsResponse")>  _
        Function BeginNotificationTemplatesMethods(ByVal NotificationTemplateDetails As NotificationsServiceConnector.NotificationService.NotificationTemplateRequest, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Carries no attribute. It is paired by name with BeginNotificationTemplatesMethods and
        ''' must receive the IAsyncResult that Begin returned.
        ''' </summary>
        Function EndNotificationTemplatesMethods(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.NotificationResult
        
        ''' <summary>
        ''' Takes its request and a SecurityClass and returns an AssignNotificationsResult, the same
        ''' result type as UpdateUserNotificationFunction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/AssignNotifications", ReplyAction:="http://tempuri.org/INotificationService/AssignNotificationsResponse")>  _
        Function AssignNotifications(ByVal Details As NotificationsServiceConnector.NotificationService.AssignNotificationsRequest, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.AssignNotificationsResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/AssignNotifications", ReplyAction:="http://tempuri.org/INotificationService/AssignNotificationsResponse")>  _
        Function BeginAssignNotifications(ByVal Details As NotificationsServiceConnector.NotificationService.AssignNotificationsRequest, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndAssignNotifications(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.AssignNotificationsResult
        
        ''' <summary>
        ''' Selects by an integer UserID. The reply type is shared with GetNotificationSentList,
        ''' which selects by company instead.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/GetUserNotifications", ReplyAction:="http://tempuri.org/INotificationService/GetUserNotificationsResponse")>  _
        Function GetUserNotifications(ByVal UserID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.UserAssignedNotificationListResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/GetUserNotifications", ReplyAction:="http://tempuri.org/INotificationService/GetUserNotificationsResponse")>  _
        Function BeginGetUserNotifications(ByVal UserID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetUserNotifications(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.UserAssignedNotificationListResult
        
        ''' <summary>
        ''' The result type is AssignNotificationsResult, so callers of this update read the same
        ''' shape as callers of AssignNotifications.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/UpdateUserNotificationFunction", ReplyAction:="http://tempuri.org/INotificationService/UpdateUserNotificationFunctionResponse")>  _
        Function UpdateUserNotificationFunction(ByVal Details As NotificationsServiceConnector.NotificationService.UpdateNotificationClass, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.AssignNotificationsResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/UpdateUserNotificationFunction", ReplyAction:="http://tempuri.org/INotificationService/UpdateUserNotificationFunctionResponse")>  _
        Function BeginUpdateUserNotificationFunction(ByVal Details As NotificationsServiceConnector.NotificationService.UpdateNotificationClass, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndUpdateUserNotificationFunction(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.AssignNotificationsResult
        
        ''' <summary>
        ''' The companyID parameter starts lower case, unlike UserID and NotificationID in the other
        ''' operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/GetNotificationSentList", ReplyAction:="http://tempuri.org/INotificationService/GetNotificationSentListResponse")>  _
        Function GetNotificationSentList(ByVal companyID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.UserAssignedNotificationListResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/GetNotificationSentList", ReplyAction:="http://tempuri.org/INotificationService/GetNotificationSentListResponse")>  _
        Function BeginGetNotificationSentList(ByVal companyID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetNotificationSentList(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.UserAssignedNotificationListResult
        
        ''' <summary>
        ''' Takes a NotificationID and returns a NotificationUsersResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/GetNotificationUserList", ReplyAction:="http://tempuri.org/INotificationService/GetNotificationUserListResponse")>  _
        Function GetNotificationUserList(ByVal NotificationID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass) As NotificationsServiceConnector.NotificationService.NotificationUsersResult
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/GetNotificationUserList", ReplyAction:="http://tempuri.org/INotificationService/GetNotificationUserListResponse")>  _
        Function BeginGetNotificationUserList(ByVal NotificationID As Integer, ByVal Security As NotificationsServiceConnector.NotificationService.SecurityClass, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndGetNotificationUserList(ByVal result As System.IAsyncResult) As NotificationsServiceConnector.NotificationService.NotificationUsersResult
        
        ''' <summary>
        ''' This is the one operation that takes no SecurityClass. Its whole reply is a single
        ''' Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/INotificationService/ServiceActivation", ReplyAction:="http://tempuri.org/INotificationService/ServiceActivationResponse")>  _
        Function ServiceActivation() As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://tempuri.org/INotificationService/ServiceActivation", ReplyAction:="http://tempuri.org/INotificationService/ServiceActivationResponse")>  _
        Function BeginServiceActivation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the Boolean reply. Like the other End methods, it throws any fault or
        ''' communication error from the call.
        ''' </summary>
        Function EndServiceActivation(ByVal result As System.IAsyncResult) As Boolean
    End Interface
End Namespace
