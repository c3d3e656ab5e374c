Imports System.Windows.Controls
Imports GUILayer

Public Class UserGroups
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        For Each CompanyDepartment As UserManagementServiceConnector.UserManagementSvc.CompanyDepartmentResult In Globals.CompanyDepartments
            ' One item per department, filled only once, when the control is constructed.
            Dim RadItem As New Telerik.Windows.Controls.RadListBoxItem
            ' Tag keeps the full department result; the checkbox shows just its name.
            RadItem.Tag = CompanyDepartment
            Dim tempCheckbox As New Controls.CheckBox
            tempCheckbox.Content = CompanyDepartment.DepartmentName
            RadItem.Content = tempCheckbox
            ListUserGroups.Items.Add(RadItem)
        Next

    End Sub

End Class
