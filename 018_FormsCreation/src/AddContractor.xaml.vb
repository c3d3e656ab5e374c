Imports System.Windows
Imports System.Windows.Input
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc

''' <summary>
''' Dialog content for adding one contractor (code and name); it expects to be hosted as the Content of
''' a Window, like DeleteContractor.
''' </summary>
Public Class AddContractor
    Dim WithEvents newCompanyService As CompanyManagementClient

    Sub New()
        newCompanyService = CompanyManagementServiceInstance.GetNewInstance
        InitializeComponent()
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        If ContractorCodeTextBox.Text <> "" Then
            newCompanyService.SaveContractor(New ContractorClass With {.Code = ContractorCodeTextBox.Text, .Name = ContractorNameTextBox.Text})
            CType(Parent, Window).Close()
        Else
            MessageBox.Show("Please enter a contractor code", "Add Contractor", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        CType(Parent, Window).DialogResult = False
    End Sub
End Class
