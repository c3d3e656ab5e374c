' Dialog content that takes a region code and asks the company management service to delete it;
' both buttons cast Parent to Window, so it works only as a Window's Content.
Imports System.Windows
Imports System.Windows.Input
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc

Public Class DeleteRegion
    Dim WithEvents newCompanyService As CompanyManagementClient

    Sub New()
        newCompanyService = CompanyManagementServiceInstance.GetNewInstance
        InitializeComponent()
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        If RegionCodeTextBox.Text <> "" Then
            Dim contractorcode As String = RegionCodeTextBox.Text
            newCompanyService.DeleteRegion(contractorcode)
            CType(Parent, Window).Close()
        Else
            MessageBox.Show("Please enter a region contractor", "Delete Region", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        ' Setting DialogResult on a window shown with ShowDialog closes it, so cancelling also
        ' raises Closing in the hosting window.
        CType(Parent, Window).DialogResult = False
    End Sub
End Class
