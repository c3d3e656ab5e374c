Option Strict On
Option Explicit On



Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    Implements FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService
    
End Class
