' Dialog content that takes a contractor code and asks the company management service to delete
' it; it must be a Window's Content, since both buttons cast Parent to Window.
Imports System.Windows
Imports System.Windows.Input
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc

Public Class DeleteContractor
    Dim WithEvents newCompanyService As CompanyManagementClient

    Sub New()
        newCompanyService = CompanyManagementServiceInstance.GetNewInstance
        InitializeComponent()
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        ' Only an empty box is rejected, and the window closes only after the delete call returns.
        If ContractorCodeTextBox.Text <> "" Then
            Dim contractorcode As String = ContractorCodeTextBox.Text
            newCompanyService.DeleteContractor(contractorcode)
            CType(Parent, Window).Close()
        Else
            MessageBox.Show("Please enter a code contractor", "Delete Contractor", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        CType(Parent, Window).DialogResult = False
    End Sub
End Class
