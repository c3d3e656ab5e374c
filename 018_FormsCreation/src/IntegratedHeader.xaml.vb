' Lets the user send an integrated form back for re-integration through the forms manager service.
' The send button checks the stored status, then starts an asynchronous reset request. The
' completion handler marks the matching entry in the shared integrated list as queued, raises
' RefreshIntegrated and calls RaiseIt on the instance details.
Imports System.Windows.Controls
Imports Themes
Public Class IntegratedHeader
#Region "Declarations"

    ''' <summary>
    ''' A client per header, held WithEvents so its ResetIntegrationFlagCompleted event reaches
    ''' IntegrationReset.
    ''' </summary>
    Private WithEvents _formsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()

    Private _integrationID As Integer
    Private _status As Integer
    Private _instanceDetails As InstanceDetails

#End Region

    Public Sub New(IntegrationID As Integer, status As Integer, instanceDetails As InstanceDetails)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _integrationID = IntegrationID
        _instanceDetails = instanceDetails
        _status = status
    End Sub

    Public Event RefreshIntegrated()

    Private Sub IntegrationReset(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.ResetIntegrationFlagCompletedEventArgs) Handles _formsManagerService.ResetIntegrationFlagCompleted


        ' Result is read only when Error is Nothing, since AndAlso short-circuits.
        If e.Error Is Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Form queued for integration", "Form has been added to queue for re-integration")
            ' SingleOrDefault gives Nothing when no entry matches and throws if the ID appears
            ' more than once.
            Dim oIntegrated = Globals.IntegratedList.Where(Function(item) item.Integration.IntegrationID.Equals(_integrationID)).SingleOrDefault()
            If oIntegrated IsNot Nothing Then
                oIntegrated.Integration.Status = Global.Utilities.Common.Enums.IntegrationStatus.Queued
            End If
            RaiseEvent RefreshIntegrated()
            _instanceDetails.RaiseIt()
        Else
            ToastMessage.ShowErrorToast("Failed adding to queue", "Failed adding form back to integration queue")
        End If
    End Sub

    Private Sub SendButton_Click(sender As Object, e As Windows.RoutedEventArgs) Handles SendButton.Click
        ' A status of zero or less counts as already queued and sends no request.
        If _status > 0 Then
            Dim _integrationData As New FormsManagerServiceConnector.FormsManagerSvc.IntegrationClass() With {.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData, .IntegrationID = _integrationID, .CompanyID = Globals.CompanyId}
            _formsManagerService.ResetIntegrationFlagAsync(_integrationData)
        Else
            ToastMessage.ShowErrorToast("Already queued", "Form already queued for re-integration")
        End If
    End Sub

End Class
