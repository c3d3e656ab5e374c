' One search result row that opens its filled form for editing. The constructor only keeps the ids
' and the shared Main, MyInstances and AdvancedSearch references. Clicking EditButton marks Main
' busy and requests the form data. The completion handler then either shows a new MainView with a
' breadcrumb or shows a message box, and it clears the busy flag on both paths.
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input

Public Class SearchFormListItem
    Private _main As Main
    Private _myInstances As MyInstances
    Public FilledFormId As Integer
    Public FormStrucId As Integer
    Private _instanceId As Integer
    Private _advancedSearch As AdvancedSearch

    ''' <summary>
    ''' Each row owns its client, so every row handles only the replies to its own requests.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()


    Public Sub New(main As Main, myInstances As MyInstances, filledFormId As Integer, formStrucId As Integer, instanceId As Integer, advancedSearch As AdvancedSearch)

        ' This call is required by the designer.
        InitializeComponent()
        _main = main
        Me.FilledFormId = filledFormId
        Me.FormStrucId = formStrucId
        _instanceId = instanceId
        ' Add any initialization after the InitializeComponent() call.
        _myInstances = myInstances
        _advancedSearch = advancedSearch
    End Sub

    Private Sub EditButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles EditButton.MouseLeftButtonUp
        ' The busy flag stays on until GotFormData runs.
        _main.BusyIndicator.IsBusy = True
        Dim newFormManager = New FormManagerClass

        newFormManager.ACTIVE = True

        newFormManager.CreatedOn = Now()
        newFormManager.CompanyId = Globals.CompanyId

        newFormManager.UserID = Globals.UserId

        newFormManager.FormDetails = New ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)

        ' The request holds exactly one form, made from this row's filled-form id and structure
        ' id.
        newFormManager.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass() With {
                                   .ACTIVE = True,
                                   .FilledFormID = FilledFormId,
                                    .FormID = FormStrucId
                               })
        newFormManager.InstanceDetails = New Instance()
        newFormManager.InstanceDetails.InstanceID = _instanceId
        newFormManager.Security = FormsManagerServiceConnector.Globals.SecurityData

        ' The reply arrives through ViewFormsDataCompleted in GotFormData.
        newFormsManagerService.ViewFormsDataAsync(newFormManager)

    End Sub

    Private Sub GotFormData(sender As Object, e As ViewFormsDataCompletedEventArgs) Handles newFormsManagerService.ViewFormsDataCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then

            ' The new view replaces the main content. It gets the same shared references and
            ' instance id that this row was built with.
            Dim mv = New MainView(_main, _myInstances, e.Result, _advancedSearch, _instanceId)
            _main.MainContentControl.Content = mv
            ' The breadcrumb is labeled with the name of the first filled form in the reply.
            Globals.AddBreadCrumb(e.Result.FilledForm.FormData(0).FilledFormName, mv, _main.BreadCrumbStackPanel, False)
        Else
            If e.Error Is Nothing Then
                MessageBox.Show("The form data is currently unavailable", "Edit Form", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly" & vbNewLine & e.Error.ToString(), "Edit Form",
                    MessageBoxButton.OK)
            End If

        End If
        ' This runs after both the success and the failure branches, so the busy indicator is
        ' always cleared.
        _main.BusyIndicator.IsBusy = False
    End Sub

End Class
