' Lists document submissions from the upload service, shows the files of whichever submission is
' picked, and sends a chosen submission on request. Each service call gets a proxy from
' DocumentGenerationServiceInstance, attaches one completion handler and starts an async request.
' The handler then fills a bound collection or shows an error toast, and clears the busy indicator
' that the caller set. Both grids hold SubMissionStatus wrappers: the list wraps SubmissionItem
' records, the file grid wraps DataFile records, and the wrapper derives its status text from
' whichever one is set. A send always ends with Refresh, so the list is reloaded after the
' attempt.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DocumentUploadConnector.DocUploadSvc
Imports DocumentUploadConnector
Imports Telerik.Windows.Controls
Imports System.Collections.ObjectModel
Imports Themes

Public Class SubmissionsScreen
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' GotSubmissions clears and refills this same instance rather than replacing it, so bound
    ''' views see item-level changes; the setter only notifies when the whole collection is swapped.
    ''' </summary>
    Private _submissionItems As New ObservableCollection(Of SubMissionStatus)
    Public Property SubmissionItems As ObservableCollection(Of SubMissionStatus)
        Get
            Return _submissionItems
        End Get
        Set(value As ObservableCollection(Of SubMissionStatus))
            _submissionItems = value
            RaisePropertyChanged("SubmissionItems")
        End Set
    End Property

    ''' <summary>
    ''' Filled by GotSubmissionsData with the files of the selected submission; Refresh does not
    ''' touch it, so it keeps the last loaded file list.
    ''' </summary>
    Private _submittedItems As New ObservableCollection(Of SubMissionStatus)
    Public Property SubmittedItems As ObservableCollection(Of SubMissionStatus)
        Get
            Return _submittedItems
        End Get
        Set(value As ObservableCollection(Of SubMissionStatus))
            _submittedItems = value
            RaisePropertyChanged("SubmittedItems")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub New(companyId As Integer)
        InitializeComponent()
        ' The same pair of shared hover handlers is attached to each of the three buttons before
        ' the first load.
        AddHandler BtnRefresh.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler BtnRefresh.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
        AddHandler BtnSelectAll.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler BtnSelectAll.MouseLeave, AddressOf Functions.BlueButton_MouseLeave
        AddHandler BtnSubmitSelected.MouseEnter, AddressOf Functions.BlueButton_MouseEnter
        AddHandler BtnSubmitSelected.MouseLeave, AddressOf Functions.BlueButton_MouseLeave

        ' Loads the list at construction, so the screen opens with data once the service answers.
        Refresh()
    End Sub

    Private Sub Refresh()
        BusyIndicator.IsBusy = True
        ' The completion handler is attached to the proxy obtained here, and GotSubmissions clears
        ' the busy flag set just above.
        Dim proxy = DocumentGenerationServiceInstance.GetNewInstance
        AddHandler proxy.GetSubmissionsCompleted, AddressOf GotSubmissions
        proxy.GetSubmissionsAsync(Globals.SecurityData)
    End Sub

    ''' <summary>
    ''' Handles three outcomes: transport error, service failure (its details, or a fallback text
    ''' when details are empty), or success. e.Result is read only when e.Error is Nothing, because
    ''' a generated proxy throws on Result after a failed call. The busy flag is cleared on every
    ''' path.
    ''' </summary>
    Private Sub GotSubmissions(sender As Object, e As GetSubmissionsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                SubmissionItems.Clear()
                For Each item In e.Result.SubmissionItems
                    ' Only SubmissionItem is set, so Status reads the submission's own status
                    ' code.
                    Dim subStatus As New SubMissionStatus() With {.SubmissionItem = item}
                    SubmissionItems.Add(subStatus)
                Next
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Get Submissions", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowErrorToast("Get Submissions", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Get Submissions", e.Error.Message)
        End If
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' A null selection, such as while the list is cleared, skips everything. Otherwise the form
    ''' name and details show at once, and the file list is requested by SubmissionID.
    ''' </summary>
    Private Sub GrdSubmissionList_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles GrdSubmissionList.SelectionChanged
        If Not GrdSubmissionList.SelectedItem Is Nothing Then
            BusyIndicator.IsBusy = True
            Dim selected As SubmissionItem = CType(GrdSubmissionList.SelectedItem, SubMissionStatus).SubmissionItem
            TxtSelectedForm.Content = selected.FormName
            TxtDetails.Text = selected.Details
            ' Clears the text left from a file of the previously selected submission.
            txtFileDetails.Text = ""

            Dim proxy = DocumentGenerationServiceInstance.GetNewInstance
            AddHandler proxy.GetSubmissionDataCompleted, AddressOf GotSubmissionsData
            proxy.GetSubmissionDataAsync(selected.SubmissionID, Globals.SecurityData)
        End If
    End Sub

    Private Sub GotSubmissionsData(sender As Object, e As GetSubmissionDataCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                SubmittedItems.Clear()
                For Each item In e.Result.FileList
                    ' Only DataFile is set here, so Status reports the file's code rather than a
                    ' submission's.
                    Dim subStatus As New SubMissionStatus() With {.DataFile = item}
                    SubmittedItems.Add(subStatus)
                Next
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Get Submission Data", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowErrorToast("Get Submission Data", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Get Submission Data", e.Error.Message)
        End If
        BusyIndicator.IsBusy = False
    End Sub


    ''' <summary>
    ''' Wired to both button-down and button-up; whether an event counts as a click is decided by
    ''' Functions.isClicked.
    ''' </summary>
    Private Sub BtnRefresh_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnRefresh.MouseLeftButtonUp, BtnRefresh.MouseLeftButtonDown
        If Functions.isClicked(sender, e) Then
            Refresh()
        End If
    End Sub

    Private Sub BtnSelectAll_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSelectAll.MouseLeftButtonUp, BtnSelectAll.MouseLeftButtonDown
        If Functions.isClicked(sender, e) Then
            GrdSubmissionList.SelectAll()
        End If
    End Sub

    Private Sub BtnSubmitSelected_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSubmitSelected.MouseLeftButtonUp, BtnSubmitSelected.MouseLeftButtonDown
        ' Sends only GrdSubmissionList.SelectedItem, a single row, even after Select All has
        ' selected several.
        If Functions.isClicked(sender, e) AndAlso GrdSubmissionList.SelectedItem IsNot Nothing Then
            BusyIndicator.IsBusy = True
            Dim selected As SubmissionItem = CType(GrdSubmissionList.SelectedItem, SubMissionStatus).SubmissionItem
            Dim proxy = DocumentGenerationServiceInstance.GetNewInstance
            AddHandler proxy.SendSubmissionCompleted, AddressOf SentSubmission
            proxy.SendSubmissionAsync(selected.SubmissionID, Globals.SecurityData)
        End If
    End Sub
    ''' <summary>
    ''' Refresh runs after every outcome and sets the busy flag again, so the indicator stays on
    ''' until the reloaded list arrives.
    ''' </summary>
    Private Sub SentSubmission(sender As Object, e As SendSubmissionCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ToastMessage.ShowToast("Send Submission Data", "Sent")
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Send Submission Data", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowErrorToast("Send Submission Data", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Send Submission Data", e.Error.Message)
        End If
        BusyIndicator.IsBusy = False
        Refresh()
    End Sub

    Private Sub GrdSubmissionItems_SelectionChanged(sender As Object, e As SelectionChangeEventArgs) Handles GrdSubmissionItems.SelectionChanged
        If Not GrdSubmissionItems.SelectedItem Is Nothing Then
            ' The file grid holds wrappers whose DataFile is set, so the cast yields that file and
            ' its details fill the lower text box.
            Dim selectedFile As DataFile = CType(GrdSubmissionItems.SelectedItem, SubMissionStatus).DataFile
            txtFileDetails.Text = selectedFile.Details
        End If
    End Sub
End Class


Public Class SubMissionStatus
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' DataFile takes precedence and SubmissionItem is read only when DataFile is Nothing. For
    ''' example, a DataFile with Status 2 yields "Pending", and a code of 3 or -1 yields "Status
    ''' Error". Status raises no change event of its own, so bindings read it when the item is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property Status As String
        Get
            Dim _status As Int32
            If DataFile Is Nothing Then
                _status = SubmissionItem.Status
            Else
                _status = DataFile.Status
            End If
            Select Case _status
                Case 0
                    Return "Not submitted"
                Case 1
                    Return "Submitted"
                Case 2
                    Return "Pending"
                Case Else
                    Return "Status Error"
            End Select
        End Get
    End Property

    Private _submissionItem As SubmissionItem
    Public Property SubmissionItem As SubmissionItem
        Get
            Return _submissionItem
        End Get
        Set(value As SubmissionItem)
            _submissionItem = value
            RaisePropertyChanged("SubmissionItem")
        End Set
    End Property

    Private _dataFile As DataFile
    Public Property DataFile As DataFile
        Get
            Return _dataFile
        End Get
        Set(value As DataFile)
            _dataFile = value
            RaisePropertyChanged("DataFile")
        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised by the setters with the property name, so bound views refresh SubmissionItem or
    ''' DataFile but not Status.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
