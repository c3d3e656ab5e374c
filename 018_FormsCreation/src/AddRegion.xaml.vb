Imports System.Windows
Imports System.Windows.Input
Imports CompanyManagementServiceConnector
Imports CompanyManagementServiceConnector.CompanyManagementSvc

''' <summary>
''' Dialog content for adding one region (code and name); it expects to be hosted as the Content of
''' a Window, like DeleteRegion.
''' </summary>
Public Class AddRegion
    Dim WithEvents newCompanyService As CompanyManagementClient

    Sub New()
        newCompanyService = CompanyManagementServiceInstance.GetNewInstance
        InitializeComponent()
    End Sub

    Private Sub SaveButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseDown
        If RegionCodeTextBox.Text <> "" Then
            newCompanyService.SaveRegion(New RegionClass With {.Code = RegionCodeTextBox.Text, .Name = RegionNameTextBox.Text})
            CType(Parent, Window).Close()
        Else
            MessageBox.Show("Please enter a region code", "Add Region", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
    End Sub

    Private Sub CancelButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseDown
        CType(Parent, Window).DialogResult = False
    End Sub
End Class
