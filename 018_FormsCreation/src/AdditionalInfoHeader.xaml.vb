Imports System.Windows.Controls
''' <summary>
''' Column header row for instance id and filled form id; the constructor only stores its arguments.
''' </summary>
Public Class AdditionalInfoHeader

    Private WithEvents _formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    Private _instanceDetails As InstanceDetails
    Private _formId As Integer

    Public Sub New(instanceDetails As InstanceDetails, formId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _instanceDetails = instanceDetails
        _formId = formId
    End Sub


End Class
