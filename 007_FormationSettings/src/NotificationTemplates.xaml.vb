' Loads the company's active forms, then its notification templates, shows one
' NotificationTemplateLine per template, and sends every line back in one save request. The
' constructor starts the form request, and GotForms starts the template request only after the
' form list has been built, because each line is given that list. The list and save requests share
' one completion handler, and the _saving flag decides whether a completion is treated as the load
' or as a save.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports NotificationsServiceConnector.NotificationService
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports UserManagementServiceConnector
Imports Themes

Public Class NotificationTemplates

    ''' <summary>
    ''' Both clients are declared WithEvents so their completed events reach the Handles methods
    ''' below.
    ''' </summary>
    Private WithEvents newCreatorNewService As FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    Private WithEvents newNotificationService As NotificationServiceClient = NotificationsServiceConnector.NotificationServiceInstance.GetNewInstance()

    Private ReadOnly _userId As Integer
    Private ReadOnly _companyId As Integer
    Private _formId As Integer
    Private _fieldId As String
    ''' <summary>
    ''' Stays False until the first template response is handled and is then set True for good, so
    ''' every later completion is reported as a save.
    ''' </summary>
    Private _saving As Boolean

    Public Sub New(userId As Integer, companyId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._userId = userId
        Me._companyId = companyId
        ' Only the form request starts here; templates are requested from GotForms once forms have
        ' arrived.
        Me.GetFormDesigns()

    End Sub

    Private Sub GetFormDesigns()

        Dim FormStruct As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
        FormStruct.CompanyID = Me._companyId
        FormStruct.UserID = Me._userId
        FormStruct.Active = True
        FormStruct.Security = FormsCreatorServiceConnector.Globals.SecurityData
        Me.newCreatorNewService.ListGroupsAndAssignedFormsAsync(FormStruct)

    End Sub

    Private Sub GotForms(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted

        ' Cleared on every response, then set again below while the template request is in
        ' progress.
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ' _Forms is the backing field of the Forms auto property; each assigned form becomes
            ' an id and name pair.
            _Forms = e.Result.CompanyForm.Select(Function(form) New FormsDetails With {.FormId = form.Forms.FormID, .FormName = form.Forms.FormName}).ToList()
            ' The placeholder with id 0 sits at index 0, so SelectedIndex 0 in a line's form combo
            ' means no form has been chosen, as checked when saving.
            _Forms.Insert(0, New FormsDetails With {.FormId = 0, .FormName = "Please Select..."})

            BusyIndicator.IsBusy = True

            ' A list request carries only the company id and an empty Details collection.
            Dim template As New NotificationTemplateRequest
            template.ActionType = TemplateTypeMethod.ListNotificationTemplates
            template.CompanyID = Me._companyId
            template.Details = New ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)
            newNotificationService.NotificationTemplatesMethodsAsync(template, NotificationsServiceConnector.Globals.SecurityData)

        Else
            ' The service answered but failed: each error text is followed by a line break, so
            ' errors "A" and "B" give "A", break, "B", break. Templates are not requested on any
            ' failure, so no lines are built.
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errors = e.Result.Errors
                Dim errorOutput = errors.Aggregate("", Function(current, term) current & term.ErrorText & vbCrLf)
                ToastMessage.ShowErrorToast("Notification Settings", "There was a problem retrieving the form details" & vbCrLf & errorOutput)
            Else
                ToastMessage.ShowErrorToast("Notification Settings", "The service is unavailable at this time, please try again shortly")
            End If
        End If

    End Sub

    Property Forms As List(Of FormsDetails)

    Public Class FormsDetails
        Public Property FormId As Integer
        Public Property FormName As String
    End Class

    Public Class FormItems
        Public Property ItemId As String
        Public Property Name As String
    End Class

    Private Sub GetNotificaitonTemplatesComplete(sender As Object, e As NotificationsServiceConnector.NotificationService.NotificationTemplatesMethodsCompletedEventArgs) Handles newNotificationService.NotificationTemplatesMethodsCompleted

        BusyIndicator.IsBusy = False

        If Not _saving Then

            If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
                ' Ordering by title makes the lines appear alphabetically.
                Dim list = e.Result.NotificationDetails.OrderBy(Function(b) b.NotificationTitle).ToList

                For Each notification In list
                    ' Each line gets this window, the shared form list, the company id and its
                    ' template.
                    Dim newLine = New NotificationTemplateLine(Me, _Forms, Me._companyId, notification)
                    LineStackPanel.Children.Add(newLine)
                Next
            ElseIf e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                ToastMessage.ShowErrorToast("Notification Templates", "There was a problem retrieving the notification templates")
            Else
                ToastMessage.ShowErrorToast("Notification Templates", "The service is unavailable at this time, please try again shortly")
            End If

            ' Set whatever the load outcome, so the next completion is read as a save result.
            _saving = True
        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
                ToastMessage.ShowToast("Notification Templates", "Saved Successfully")
            ElseIf e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                ToastMessage.ShowErrorToast("Notification Templates", "There was a problem saving the notification templates")
            Else
                ToastMessage.ShowErrorToast("Notification Templates", "The service is unavailable at this time, please try again shortly")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Casts the sender to Border, so both buttons must be Border elements.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnSave.MouseEnter, BtnNew.MouseEnter
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnSave.MouseLeave, BtnNew.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnNew_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnNew.MouseLeftButtonUp

        ' Nothing marks a new, blank template; it is appended below the existing lines.
        Dim newLine = New NotificationTemplateLine(Me, _Forms, Me._companyId, Nothing)
        LineStackPanel.Children.Add(newLine)

    End Sub

    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp

        Dim request = New NotificationTemplateRequest
        request.ActionType = TemplateTypeMethod.SavetNotificationTemplates
        request.CompanyID = Me._companyId
        request.Details = New ObjectModel.ObservableCollection(Of ListNotificationTemplateRequest)

        ' Every panel child is cast to NotificationTemplateLine. Checks and writes happen per
        ' line, so if the third line fails, the first two have already had their Notification
        ' updated but nothing is sent.
        For Each child As NotificationTemplateLine In LineStackPanel.Children

            If String.IsNullOrEmpty(child.TxtName.Text) Then
                MessageBox.Show("Please enter a 'Name' for each template")
                Return
            ElseIf child.ComboBoxUploadTrigger.SelectedItem Is Nothing Then
                MessageBox.Show(String.Format("Please enter a 'Type' for template '{0}'", child.TxtName.Text))
                Return
            ElseIf String.IsNullOrEmpty(child.TxtDefaultText.Text) Then
                MessageBox.Show(String.Format("Please enter 'Default Text' for template '{0}'", child.TxtName.Text))
                Return
            ElseIf child.ComboBoxUploadTrigger.SelectedIndex.Equals(3) Then ' Form Trigger
                If child.ComboFormDesigns.SelectedIndex = 0 Then
                    MessageBox.Show(String.Format("Please select a 'Form Design' and 'Form Field' for template '{0}'", child.TxtName.Text))
                    Return
                ElseIf child.ComboFormFields.SelectedIndex = 0 Then
                    MessageBox.Show(String.Format("Please select a 'Form Field' for template '{0}'", child.TxtName.Text))
                    Return
                End If
            End If

            child.Notification.NotificationTitle = child.TxtName.Text
            child.Notification.Active = True
            ' The type is stored as the combo index, so the combo order must match
            ' TemplateTypeNotificationTemplates. The check at index 3 and the Form comparison
            ' below cover the same case only if Form equals 3.
            child.Notification.NotificationType = child.ComboBoxUploadTrigger.SelectedIndex
            child.Notification.NotificationText = child.TxtDefaultText.Text
            ' Resetting these first means a template switched away from the form type carries no
            ' leftover form link.
            child.Notification.FormStructID = 0
            child.Notification.FormField = ""

            If child.Notification.NotificationType = TemplateTypeNotificationTemplates.Form Then
                ' The selected items are the FormsDetails and FormItems objects bound to the
                ' combos.
                child.Notification.FormStructID = DirectCast(child.ComboFormDesigns.SelectedItem, FormsDetails).FormId
                child.Notification.FormField = DirectCast(child.ComboFormFields.SelectedItem, FormItems).ItemId
            End If

            request.Details.Add(child.Notification)

        Next

        ' Sent even when there are no lines. It is reported as a save only if the load response
        ' has already set _saving.
        newNotificationService.NotificationTemplatesMethodsAsync(request, NotificationsServiceConnector.Globals.SecurityData)

    End Sub

End Class
