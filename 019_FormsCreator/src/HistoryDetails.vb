' Holds a form structure alongside a user record, and derives a display name from that user.
Imports CompanyManagementServiceConnector.CompaniesBaseSvc

Public Class HistoryDetails

    Public ReadOnly Property UsersName As String
        Get
            If User IsNot Nothing Then
                Return User.FirstName & " " & User.LastName
            Else
                ' With no user set, the name is a single space rather than Nothing, so callers
                ' always get a string.
                Return " "
            End If
        End Get
    End Property
    Public Property FormStrucure As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass

    Public Property User As UserManagementServiceConnector.UserManagementSvc.UserResult
End Class
