''' <summary>
''' One saved version of a filled form in the history grids: the stored form data and the user who
''' saved it.
''' </summary>
Public Class HistoryDetails
    Public Property FilledFormData As FormsManagerServiceConnector.FormsManagerSvc.FilledFormData
    Public Property User As UserManagementServiceConnector.UserManagementSvc.UserResult
End Class
