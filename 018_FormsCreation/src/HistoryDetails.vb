''' <summary>
''' One saved version of a filled form in the history grids: the stored form data and the user who
''' saved it.
''' </summary>
Public Class HistoryDetails
    Public Property FilledFormData As FormsManagerServiceConnector.FormsManagerSvc.FilledFormData
    Public Property User As UserManagementServiceConnector.UserManagementSvc.UserResult

    Public ReadOnly Property SavedOn As Date
        Get
            Return FilledFormData.CreatedOn
        End Get
    End Property

    Public ReadOnly Property SavedBy As String
        Get
            Return User.FirstName + " " + User.LastName
        End Get
    End Property
End Class
