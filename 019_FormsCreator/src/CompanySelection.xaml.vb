' A user control that holds the chosen company record in a settable property.
Imports System.Windows
Imports System.Windows.Controls
Imports CompanyManagementServiceConnector

Partial Public Class CompanySelection
    Inherits UserControl
#Region "Properties"
    Public Property Company As CompanyManagementSvc.CompanyClass
#End Region
End Class
