Imports System.ServiceModel


Partial Public Class FormsManagerServiceClient
    Inherits System.ServiceModel.ClientBase(Of FormsManagerServiceConnector.FormsManagerSvc.IFormsManagerService)
    
End Class
