' Copies a set of selected instances into new ones through the forms manager service, one instance
' at a time, inside a dialog. The constructor builds one InstanceLine per selected item, the Save
' button counts the checked lines, and CheckForInstance starts the first one. Each instance then
' runs an asynchronous chain: a metadata request, optionally a filled-form list and per-form data,
' then a save whose success handler calls CheckForInstance again for the next checked line. Every
' callback works on the line held in _currInstance, so only one chain runs at a time. Any failure
' shows a toast and ends the chain.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class CopyInstances
    ''' <summary>
    ''' Number of lines started so far across every Save click; it is the X in the "Instance X of Y"
    ''' progress text.
    ''' </summary>
    Private _currInstanceCount As Integer = 0
    ''' <summary>
    ''' The Y in the progress text: lines already started plus the checked lines counted on the
    ''' latest Save click.
    ''' </summary>
    Private _totalBeingProcessed As Integer = 0
    ''' <summary>
    ''' The line whose requests are in flight; every completion handler reads it, so it must not
    ''' change until that line's save completes.
    ''' </summary>
    Private _currInstance As InstanceLine
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind the service's completion events to
    ''' GotMetadata, GotFormList and SavedInstance.
    ''' </summary>
    Public WithEvents FormsManagerService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    Private _progressMessage As String


    ''' <summary>
    ''' Each item in selectedItems must be an InstanceDetails, or the For Each cast throws.
    ''' </summary>
    Public Sub New(selectedItems As ObjectModel.ObservableCollection(Of Object))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim x As Integer = 0

        selectedItems = New ObjectModel.ObservableCollection(Of Object)(selectedItems.Reverse)

        For Each myInstance As InstanceDetails In selectedItems
            x += 1
            Dim myLine As New InstanceLine(myInstance, x)
            PnlInstances.Children.Add(myLine)
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the name box on every line with the single name typed at the top of the dialog.
    ''' </summary>
    Private Sub CmdCopyName_Click(sender As Object, e As RoutedEventArgs) Handles CmdCopyName.Click

        For Each myline As InstanceLine In PnlInstances.Children
            myline.TxtInstanceName.Text = TxtInstanceName.Text
        Next
    End Sub

    ''' <summary>
    ''' These hover handlers are wired to SaveButton through Handles, whatever their names say.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Closes the host window with DialogResult True, the same value set when a run finishes. This
    ''' only works if the control's direct parent is a Window.
    ''' </summary>
    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        CType(Me.Parent, Windows.Window).DialogResult = True
    End Sub

    ''' <summary>
    ''' On the first click the count of started lines is 0, so every checked line is counted. After
    ''' a failed chain, a new click adds the started count to the checked lines found from that
    ''' index onward.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        _totalBeingProcessed = _currInstanceCount
        For x As Integer = _currInstanceCount To PnlInstances.Children.Count - 1
            _currInstance = PnlInstances.Children(x)
            If _currInstance.CbkInclude.IsChecked Then
                _totalBeingProcessed += 1
            End If
        Next
        ' Only the first instance is started here; later ones are started from SavedInstance.
        CheckForInstance()
    End Sub

    Private Sub CheckForInstance()
        For x As Integer = 0 To PnlInstances.Children.Count - 1
            _currInstance = PnlInstances.Children(x)
            If _currInstance.CbkInclude.IsChecked Then
                ' Unchecking the line is what marks it as taken, so the next call moves past it.
                _currInstance.CbkInclude.IsChecked = False
                _currInstanceCount += 1
                'Save new instance
                BusyIndicator.IsBusy = True
                BusyIndicator.BusyContent = "Instance " & _currInstanceCount.ToString & " of " & _totalBeingProcessed & ": Processing MetaData"
                _progressMessage &= "Instance " & _currInstanceCount.ToString & " of " & _totalBeingProcessed & ": Receiving MetaData" & vbCrLf
                _progressMessage &= vbTab & ": Receiving MetaData" & vbCrLf

                Dim myInstance As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
                myInstance.ACTIVE = True
                myInstance.CompanyId = Globals.CompanyId
                myInstance.UserID = Globals.UserCredentials.UserID
                myInstance.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
                myInstance.InstanceDetails.InstanceID = _currInstance.InstanceDetails.Instance.InstanceID
                myInstance.InstanceDetails.Status = _currInstance.InstanceDetails.Instance.Status
                myInstance.InstanceDetails.Name = _currInstance.InstanceDetails.Instance.Name
                myInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
                ' The reply arrives in GotMetadata; Exit For makes sure only one request is in
                ' flight.
                FormsManagerService.ViewMetadataAsync(myInstance)
                Exit For
            ElseIf x = PnlInstances.Children.Count - 1 Then
                CType(Me.Parent, Windows.Window).DialogResult = True
            End If

        Next
    End Sub

    ''' <summary>
    ''' On success it loads the returned filled forms into the current line, then either fetches the
    ''' form list or saves straight away, depending on ChkSelectAllFilled. On any failure it hides
    ''' the busy indicator and shows the same generic toast, and no later line is started.
    ''' </summary>
    Private Sub GotMetadata(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.ViewMetadataCompletedEventArgs) Handles FormsManagerService.ViewMetadataCompleted
        'Save 
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _progressMessage &= vbTab & ": Received MetaData" & vbCrLf
            ' ProcessInstance has to run before the save, since SaveInstance sends the line's
            ' NewInstance.
            _currInstance.ProcessInstance(e.Result.FilledForms)
            If ChkSelectAllFilled.IsChecked Then
                ProcessInstanceForms()
            Else
                SaveInstance()
            End If
        Else
            ' Hide progress
            BusyIndicator.IsBusy = False
            If e.Error Is Nothing Then
                If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                    Dim ErrorText As String = e.Result.Errors.Aggregate("", Function(current As String, term As FormsManagerServiceConnector.FormsManagerSvc.Errors) current + term.errorText + vbCrLf)
                    Global.Themes.ToastMessage.ShowErrorToast("Service Error", "The service is unavailable at this time, please try again shortly")
                Else
                    Global.Themes.ToastMessage.ShowErrorToast("Service Error", "The service is unavailable at this time, please try again shortly")
                End If
            Else
                Global.Themes.ToastMessage.ShowErrorToast("Service Error", "The service is unavailable at this time, please try again shortly")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sends the current line's NewInstance with fresh security data; SavedInstance handles the
    ''' reply.
    ''' </summary>
    Private Sub SaveInstance()
        BusyIndicator.BusyContent = "Instance " & _currInstanceCount.ToString & " of " & _totalBeingProcessed.ToString & ": Saving Instance"
        _progressMessage &= vbTab & ": Saving Instance" & vbCrLf
        _currInstance.NewInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
        FormsManagerService.SaveAsync(_currInstance.NewInstance)
    End Sub

    ''' <summary>
    ''' The busy indicator is hidden first, but on success CheckForInstance shows it again for the
    ''' next line, or closes the dialog.
    ''' </summary>
    Private Sub SavedInstance(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.SaveCompletedEventArgs) Handles FormsManagerService.SaveCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _progressMessage &= vbTab & ": Saved Instance" & vbCrLf
            ' This sleep runs on the thread that raised the event, blocking it for half a second
            ' before the next line starts.
            System.Threading.Thread.Sleep(500)
            CheckForInstance()
        Else
            If e.Error Is Nothing Then
                If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                    Dim ErrorText As String = e.Result.Errors.Aggregate("", Function(current As String, term As FormsManagerServiceConnector.FormsManagerSvc.Errors) current + term.errorText + vbCrLf)
                    ' Unlike the other failure toasts, this one includes the error texts returned
                    ' by the service, one per line.
                    Global.Themes.ToastMessage.ShowErrorToast("Form Creation", "There was a problem saving the details" & vbCrLf & ErrorText)
                Else
                    Global.Themes.ToastMessage.ShowErrorToast("Form Creation", "The service is unavailable at this time, please try again shortly")
                End If
            Else
                Global.Themes.ToastMessage.ShowErrorToast("Form Creation", "The service is unavailable at this time, please try again shortly")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks for the current instance's filled forms, sending only the instance ID and a UserID of
    ''' 0; GotFormList handles the reply.
    ''' </summary>
    Private Sub ProcessInstanceForms()
        BusyIndicator.BusyContent = "Instance " & _currInstanceCount.ToString & " of " & _totalBeingProcessed & ": Processing Forms"
        _progressMessage &= vbTab & ": Receiving Form Listings" & vbCrLf
        Dim myInstance As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
        myInstance.ACTIVE = True
        myInstance.CompanyId = Globals.CompanyId
        myInstance.UserID = 0
        myInstance.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
        myInstance.InstanceDetails.InstanceID = _currInstance.InstanceDetails.Instance.InstanceID
        myInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
        FormsManagerService.ListFilledFormsByInstanceIDAsync(myInstance)
    End Sub

    ''' <summary>
    ''' With form data it either fetches each form's data, when CboSelectAllData or
    ''' CboSelectSelected is checked, or adds the bare form list, then saves.
    ''' </summary>
    Private Sub GotFormList(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.ListFilledFormsByInstanceIDCompletedEventArgs) Handles FormsManagerService.ListFilledFormsByInstanceIDCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.FormData IsNot Nothing Then
            _progressMessage &= vbTab & ": Received Form Listings" & vbCrLf

            _currInstance.MyForms = e.Result.FormData
            If CboSelectAllData.IsChecked OrElse CboSelectSelected.IsChecked Then
                ProcessInstanceFormData()
            Else
                _progressMessage &= vbTab & ": Adding Forms to New Instance" & vbCrLf
                'Process Form List
                _currInstance.ProcessFormList()
                _progressMessage &= vbTab & ": Completed Processing Forms" & vbCrLf
                SaveInstance()
            End If
        Else
            ' A successful reply with no form data still saves the instance. The block below then
            ' does nothing, because Success is true.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.FormData Is Nothing Then
                SaveInstance()
            End If
            ' Reached for an error, a missing result, or an unsuccessful result; each path hides
            ' the busy indicator and shows a toast, ending the chain.
            If e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                If Not e.Result.Success Then
                    BusyIndicator.IsBusy = False
                    Dim ErrorText As String = e.Result.Errors.Aggregate("", Function(current As String, term As FormsManagerServiceConnector.FormsManagerSvc.Errors) current + term.errorText + vbCrLf)
                    Global.Themes.ToastMessage.ShowErrorToast("Service Error", "There was a problem retrieving the forms" & vbCrLf & ErrorText)
                End If
            Else
                BusyIndicator.IsBusy = False
                Global.Themes.ToastMessage.ShowErrorToast("Service Error", "The service is unavailable at this time, please try again shortly")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles one form at a time: each form gets a request carrying a single FormClass with its
    ''' filled-form and structure IDs, and the data it returns is merged into the current line. The
    ''' save runs only after every form is done.
    ''' </summary>
    Private Sub ProcessInstanceFormData()
        _progressMessage &= vbTab & ": Adding Forms to New Instance" & vbCrLf
        Dim counter As Integer = 1
        For Each myForm As FormsManagerServiceConnector.FormsManagerSvc.FilledFormData In _currInstance.MyForms

            Dim newForm As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
            newForm.ACTIVE = True
            newForm.CreatedOn = Now
            newForm.CompanyId = Globals.CompanyId
            newForm.UserID = Globals.UserId
            newForm.FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
            newForm.InstanceDetails = New FormsManagerServiceConnector.FormsManagerSvc.Instance
            newForm.InstanceDetails.InstanceID = _currInstance.InstanceDetails.Instance.InstanceID
            newForm.Security = FormsManagerServiceConnector.Globals.SecurityData

            Dim myManagerClass As New FormsManagerServiceConnector.FormsManagerSvc.FormClass

            myManagerClass.ACTIVE = True
            myManagerClass.FilledFormID = myForm.FilledFormID
            myManagerClass.FormID = myForm.FormStrucId
            newForm.FormDetails.Add(myManagerClass)
            _progressMessage &= vbTab & vbTab & ": Receiving Form Data to Form " & counter.ToString & " of " & _currInstance.MyForms.Count.ToString & vbCrLf
            ' This is a blocking call, unlike the Async calls elsewhere, so the loop waits for
            ' each form's data before moving on.
            Dim returnValue As FormsManagerServiceConnector.FormsManagerSvc.FormsReturn = FormsManagerService.ViewFormsData(newForm)
            _progressMessage &= vbTab & vbTab & ": Adding Form Data to Form " & counter.ToString & " of " & _currInstance.MyForms.Count.ToString & vbCrLf
            ' The last argument tells the line whether all data was requested (CboSelectAllData)
            ' rather than only selected data.
            _currInstance.ProcessFormListWithData(returnValue, myForm, CboSelectAllData.IsChecked.Value)
            _progressMessage &= vbTab & vbTab & ": Added Form Data to Form " & counter.ToString & " of " & _currInstance.MyForms.Count.ToString & vbCrLf
            counter += 1
        Next
        SaveInstance()
    End Sub


End Class
