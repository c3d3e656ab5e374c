' A WPF row control that edits one notification template: a title, a trigger, default text and,
' for one trigger, a form design and one of its text fields. The constructor binds the form
' designs and, when given an existing request, copies it into the controls. Picking a design
' starts an asynchronous forms-service call, and its completion handler parses the returned JSON
' into the field list. _field holds the saved field id across that round trip until the handler
' reselects it and clears it.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports NotificationsServiceConnector.NotificationService

Public Class NotificationTemplateLine

    ''' <summary>
    ''' The owning templates view; its LineStackPanel holds this row, and deleting removes the row
    ''' from it.
    ''' </summary>
    Private _templates As NotificationTemplates

    Public Property Forms As ObjectModel.ObservableCollection(Of NotificationTemplates.FormsDetails)

    ''' <summary>
    ''' Never Nothing once the constructor finishes: an empty request is created when none is
    ''' passed, and only a passed request is loaded into the controls.
    ''' </summary>
    Public Notification As ListNotificationTemplateRequest

    ''' <summary>
    ''' Each row has its own client, and WithEvents routes its completion events to
    ''' GotFormFunctionsComplete.
    ''' </summary>
    Private WithEvents newFormsService _
        As FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceInstance.GetNewInstance()

    ''' <summary>
    ''' The saved field id waiting to be selected when the field list for the matching form arrives.
    ''' </summary>
    Private _field As String

    Private _companyId As Integer

    Public Sub New(templates As NotificationTemplates, forms As List(Of NotificationTemplates.FormsDetails), companyId As Integer,
                   Optional notification As ListNotificationTemplateRequest = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        _templates = templates

        _companyId = companyId

        Me.Notification = notification

        ' The ObservableCollection constructor copies the list, and ComboFormDesigns binds to the
        ' original list rather than to this collection.
        Me.Forms = New ObjectModel.ObservableCollection(Of NotificationTemplates.FormsDetails)(forms)

        ComboFormDesigns.ItemsSource = forms
        ComboFormDesigns.DisplayMemberPath = "FormName"
        ComboFormDesigns.SelectedIndex = 0

        If Me.Notification Is Nothing Then
            Me.Notification = New ListNotificationTemplateRequest()
        Else
            LoadData()
        End If

    End Sub

    Private Sub LoadData()
        TxtName.Text = Notification.NotificationTitle
        ' The enum value is used directly as the combo index, so the trigger items must be listed
        ' in the same order as NotificationType values.
        ComboBoxUploadTrigger.SelectedIndex = CInt(Notification.NotificationType)

        TxtDefaultText.Text = Notification.NotificationText
        If Notification.FormStructID > 0 Then

            For Each item As NotificationTemplates.FormsDetails In ComboFormDesigns.Items
                If item.FormId.Equals(Notification.FormStructID) Then

                    ' _field is set before SelectedItem changes, so it is already in place when
                    ' the field list for this form comes back.
                    _field = Notification.FormField
                    ComboFormDesigns.SelectedItem = item

                End If
            Next

        End If

    End Sub

    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeleteButton.MouseEnter
        ' Lighter red while the pointer is over the delete border; MouseLeave restores dark red.
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeleteButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles _
        DeleteButton.MouseLeftButtonUp
        If MessageBox.Show(String.Format("Delete {0}?", TxtName.Text), "Remove Template", MessageBoxButton.YesNo,
                           MessageBoxImage.Question) = MessageBoxResult.Yes Then
            ' Removing the row from the panel is the whole delete; no service call is made here.
            _templates.LineStackPanel.Children.Remove(Me)
        End If
    End Sub

    Private Sub ComboBoxUploadTrigger_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        ' Only trigger index 3 enables the form pickers, and the field picker also needs a design
        ' past the first entry.
        If ComboBoxUploadTrigger.SelectedIndex.Equals(3) Then

            ComboFormDesigns.IsEnabled = True

            If ComboFormDesigns.SelectedIndex > 0 Then ComboFormFields.IsEnabled = True
        Else

            ComboFormDesigns.IsEnabled = False
            ComboFormFields.IsEnabled = False
        End If

    End Sub

    Private Sub ComboFormDesigns_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        If ComboFormDesigns.SelectedItem Is Nothing Then
            Return
        End If

        Dim item As NotificationTemplates.FormsDetails = DirectCast(ComboFormDesigns.SelectedItem,
                                                                    NotificationTemplates.FormsDetails)

        ' Asks the service for the structure of the single chosen form design.
        Dim newform As New FormsCreatorSvc.FormStructureClass
        newform.Method = FormsCreatorSvc.FormMethodForm.FormDesignList_Specific
        newform.ParentFormID = 0
        newform.Security = FormsCreatorServiceConnector.Globals.SecurityData
        newform.FormID = item.FormId

        BusyIndicator.IsBusy = True

        newform.Active = True
        newform.CompanyID = _companyId

        ' The FormId is passed as user state so the completion handler can drop a response for a
        ' design that is no longer selected.
        newFormsService.FormsFunctionsAsync(newform, item.FormId)

    End Sub

    Private Sub ComboFormFields_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
    End Sub

    Private Sub CheckFormDesign()

    End Sub

    Private Sub GotFormFunctionsComplete(sender As Object, e As FormsFunctionsCompletedEventArgs) _
        Handles newFormsService.FormsFunctionsCompleted
        ' Cleared before the staleness check so the indicator never stays on when a result is
        ' dropped.
        BusyIndicator.IsBusy = False
        ' A result for a form that is no longer selected is ignored.
        Dim selectedForm As NotificationTemplates.FormsDetails = TryCast(ComboFormDesigns.SelectedItem,
                                                                         NotificationTemplates.FormsDetails)
        If selectedForm Is Nothing OrElse Not selectedForm.FormId.Equals(e.UserState) Then
            Return
        End If
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            Dim formData As String = e.Result.Forms.FormData

            ' Empty form data leaves the previous field list in place.
            If String.IsNullOrEmpty(formData) Then
                Return
            End If

            Dim formJson As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(formData)
            Dim fields As List(Of NotificationTemplates.FormItems) = New List(Of NotificationTemplates.FormItems)
            ' The placeholder at index 0 has ItemId "0", so SelectedIndex 0 means no field is
            ' chosen.
            fields.Add(New NotificationTemplates.FormItems() With {.Name = "Please Select...", .ItemId = CStr(0)})

            ' Build list of form fields that match Form Item Classes\FieldType (Must be a text field)
            fields.AddRange(From item As Newtonsoft.Json.Linq.JProperty In formJson("form_fields").Children() _
                Where item.First("type").ToString.Equals("input") OrElse item.First("type").ToString.Equals(
                    "textarea") _
                Select New NotificationTemplates.FormItems With {.ItemId = item.Name, .Name = CType(item.First("label"), String)})

            ComboFormFields.ItemsSource = fields
            ComboFormFields.DisplayMemberPath = "Name"
            ComboFormFields.SelectedIndex = 0
            ' Setting ItemsSource does not follow the trigger, so the enabled state is worked out
            ' again here.
            ComboFormFields.IsEnabled = ComboBoxUploadTrigger.SelectedIndex.Equals(3)

            If Not String.IsNullOrEmpty(_field) Then
                ' The loop does not stop at a match, so if ids repeat, the last match wins.
                For Each item As NotificationTemplates.FormItems In ComboFormFields.Items
                    If item.ItemId.Equals(_field) Then
                        ComboFormFields.SelectedItem = item
                    End If
                Next
            End If

            ' Cleared so that later design changes by the user do not reselect the saved field.
            _field = ""

        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' The service replied but did not succeed, so each ErrorText is joined, one per
                ' line.
                Dim errors As String =
                        e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + vbCrLf)
                MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errors, "Form Selection",
                                                          MessageBoxButton.OK)
            Else
                ' Reached when the call itself failed or returned no result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly",
                                "Form Selection", MessageBoxButton.OK)
            End If
        End If

    End Sub

End Class
