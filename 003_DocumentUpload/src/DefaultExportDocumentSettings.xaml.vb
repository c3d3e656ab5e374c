' Loads, edits and saves the default upload settings for exported documents. The constructor
' starts an asynchronous enum request. When it completes, GotEnums fills the four combo boxes and
' only then requests the saved details. GotMainDetails selects the matching combo entries and
' shows the editor for the chosen upload method. The selection handlers write each choice back
' into UploadDetails, and Save sends that whole object to the same service. Three backup fields
' hold the detail object of each upload method, so switching to another method and back restores
' the earlier object instead of a blank one.
Imports System.ComponentModel
Imports System.Windows
Imports DocumentUploadConnector
Imports DocumentUploadConnector.DocUploadSvc
Imports Themes

Public Class DefaultExportDocumentSettings
    Implements INotifyPropertyChanged

    Private _companyId As Integer
    ''' <summary>
    ''' The three backups keep the last FTP, WCF and DocuWare detail objects used in this window.
    ''' SetUploadMethodConten puts one back into UploadDetails.UploadMethodDetails when the user
    ''' returns to that method.
    ''' </summary>
    Private _backUpFtpDetails As FTPClass
    Private _backUpWcfDetails As WCFClass
    Private _backUpDocuWareDetails As DocuWareClass
    ''' <summary>
    ''' Starts as a new instance rather than Nothing and is replaced as a whole once the saved
    ''' details arrive.
    ''' </summary>
    Private _uploadDetails As New UploadDetailsClass
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The setter raises PropertyChanged so that bindings refresh when GotMainDetails swaps in the
    ''' loaded object.
    ''' </summary>
    Public Property UploadDetails As UploadDetailsClass
        Get
            Return _uploadDetails
        End Get
        Set(value As UploadDetailsClass)
            _uploadDetails = value
            RaisePropertyChanged("UploadDetails")
        End Set
    End Property

    ''' <summary>
    ''' The company id is kept only to pass to each upload method editor that SetUploadMethodConten
    ''' creates.
    ''' </summary>
    Public Sub New(companyId As Integer)
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Button Events
        AddHandler BtnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler BtnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave
        AddHandler BtnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        _companyId = companyId

        ' The enum request must finish before the details request, because GotMainDetails looks
        ' for the saved values among the combo items. The details request is therefore started
        ' only from GotEnums.
        Dim documentSvc = DocumentGenerationServiceInstance.GetNewInstance()
        AddHandler documentSvc.GetEnumsCompleted, AddressOf GotEnums
        'This needs to be called regardless of everything else, this data is UI specific and is not client or user dependent
        documentSvc.GetEnumsAsync(Globals.SecurityData)
    End Sub

    ''' <summary>
    ''' On failure the busy indicator is cleared here, since the details request never starts. On
    ''' success it is left as it is for GotMainDetails to clear.
    ''' </summary>
    Private Sub GotEnums(sender As Object, e As GetEnumsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ComboBoxFileStructure.ItemsSource = e.Result.FileStructure_Types
                ComboBoxDocumentType.ItemsSource = e.Result.OutputDocument_Types
                ComboBoxFormDataType.ItemsSource = e.Result.FormData_Types
                ComboBoxUploadMethod.ItemsSource = e.Result.UploadMethod_Types

                Dim documentSvc = DocumentGenerationServiceInstance.GetNewInstance()
                AddHandler documentSvc.GetDetailsCompleted, AddressOf GotMainDetails
                'This needs to be called regardless of everything else, this data is UI specific and is not client or user dependent
                documentSvc.GetDetailsAsync(Globals.SecurityData)
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Get Enums", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowToast("Get Enums", "Unknown Error Occured")
                End If
                BusyIndicator.IsBusy = False
            End If
        Else
            ToastMessage.ShowErrorToast("Get Enums", e.Error.Message)
            BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub GotMainDetails(sender As Object, e As GetDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ' The combo loops below depend on the FileDetails and UploadMethod values of this
                ' new object.
                UploadDetails = e.Result.UploadDetails

                'Populate enums since data would have been gotten prior to this call
                For Each enumEntry As DataEnum In ComboBoxFileStructure.Items
                    If enumEntry.ValueID.Equals(UploadDetails.FileDetails.FileStructure.ValueID) Then
                        ComboBoxFileStructure.SelectedItem = enumEntry
                    End If
                Next

                For Each enumEntry As DataEnum In ComboBoxDocumentType.Items
                    If enumEntry.ValueID.Equals(UploadDetails.FileDetails.OutputDocumentType.ValueID) Then
                        ComboBoxDocumentType.SelectedItem = enumEntry
                    End If
                Next

                For Each enumEntry As DataEnum In ComboBoxFormDataType.Items
                    If enumEntry.ValueID.Equals(UploadDetails.FileDetails.FormDataType.ValueID) Then
                        ComboBoxFormDataType.SelectedItem = enumEntry
                    End If
                Next

                ' Selecting the item also fires ComboBoxUploadMethod_SelectionChanged, which calls
                ' SetUploadMethodConten as well.
                For Each enumEntry As DataEnum In ComboBoxUploadMethod.Items
                    If enumEntry.ValueID.Equals(UploadDetails.UploadMethod.ValueID) Then
                        ComboBoxUploadMethod.SelectedItem = enumEntry
                        SetUploadMethodConten()
                    End If
                Next
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Get Details", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowToast("Get Details", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Get Details", e.Error.Message)
        End If
        ' Cleared on every path, whether the load succeeded, was refused or raised an error.
        BusyIndicator.IsBusy = False
    End Sub

    Private Sub ComboBoxDocumentType_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxDocumentType.SelectionChanged
        If ComboBoxDocumentType.SelectedItem IsNot Nothing Then
            UploadDetails.FileDetails.OutputDocumentType = ComboBoxDocumentType.SelectedItem
        End If
    End Sub

    Private Sub ComboBoxFileStructure_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxFileStructure.SelectionChanged
        If ComboBoxFileStructure.SelectedItem IsNot Nothing Then
            UploadDetails.FileDetails.FileStructure = ComboBoxFileStructure.SelectedItem
        End If
    End Sub

    Private Sub ComboBoxFormDataType_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxFormDataType.SelectionChanged
        If ComboBoxFormDataType.SelectedItem IsNot Nothing Then
            UploadDetails.FileDetails.FormDataType = ComboBoxFormDataType.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' SetUploadMethodConten still runs when nothing is selected. In that case
    ''' UploadDetails.UploadMethod keeps its previous value.
    ''' </summary>
    Private Sub ComboBoxUploadMethod_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxUploadMethod.SelectionChanged
        If ComboBoxUploadMethod.SelectedItem IsNot Nothing Then
            UploadDetails.UploadMethod = ComboBoxUploadMethod.SelectedItem
        End If
        SetUploadMethodConten()
    End Sub

    ''' <summary>
    ''' Chooses the editor by the method's ValueName. Any name other than FTP, WCF or DocuWare
    ''' leaves the current editor in place. Example: details load with an FTPClass, so the FTP
    ''' backup becomes that object. The user switches to WCF. The current object is not a WCFClass
    ''' and the WCF backup is empty, so a new WCFClass replaces it and is kept. Switching back to
    ''' FTP finds a WCFClass, so the FTP backup is put back. Save sends only the object of the
    ''' selected method.
    ''' </summary>
    Private Sub SetUploadMethodConten()
        Select Case UploadDetails.UploadMethod.ValueName
            Case "FTP"
                Dim ftp As New MethodFTP(_companyId)
                ' A detail object of the right type is used as it is and recorded as the backup
                ' for this method.
                If UploadDetails.UploadMethodDetails IsNot Nothing AndAlso TypeOf UploadDetails.UploadMethodDetails Is FTPClass Then
                    ftp.FtpDetails = CType(UploadDetails.UploadMethodDetails, FTPClass)
                    _backUpFtpDetails = CType(UploadDetails.UploadMethodDetails, FTPClass)
                Else
                    ' A new object is created only the first time this method is chosen. Later
                    ' switches reuse the same instance.
                    If _backUpFtpDetails Is Nothing Then
                        UploadDetails.UploadMethodDetails = New FTPClass()
                        _backUpFtpDetails = UploadDetails.UploadMethodDetails
                    Else
                        UploadDetails.UploadMethodDetails = _backUpFtpDetails
                    End If
                    ftp.FtpDetails = CType(UploadDetails.UploadMethodDetails, FTPClass)
                End If
                ContentControlUploadMethod.Content = ftp
            Case "WCF"
                Dim wcf As New MethodWCF(_companyId)
                If UploadDetails.UploadMethodDetails IsNot Nothing AndAlso TypeOf UploadDetails.UploadMethodDetails Is WCFClass Then
                    wcf.WcfDetails = CType(UploadDetails.UploadMethodDetails, WCFClass)
                    _backUpWcfDetails = CType(UploadDetails.UploadMethodDetails, WCFClass)
                Else
                    If _backUpWcfDetails Is Nothing Then
                        UploadDetails.UploadMethodDetails = New WCFClass()
                        _backUpWcfDetails = UploadDetails.UploadMethodDetails
                    Else
                        UploadDetails.UploadMethodDetails = _backUpWcfDetails
                    End If
                    wcf.WcfDetails = CType(UploadDetails.UploadMethodDetails, WCFClass)
                End If
                ContentControlUploadMethod.Content = wcf
            Case "DocuWare"
                Dim docuWare As New MethodDocuWare(_companyId)
                If UploadDetails.UploadMethodDetails IsNot Nothing AndAlso TypeOf UploadDetails.UploadMethodDetails Is DocuWareClass Then
                    docuWare.DocuWareDetails = CType(UploadDetails.UploadMethodDetails, DocuWareClass)
                    _backUpDocuWareDetails = CType(UploadDetails.UploadMethodDetails, DocuWareClass)
                Else
                    If _backUpDocuWareDetails Is Nothing Then
                        UploadDetails.UploadMethodDetails = New DocuWareClass()
                        _backUpDocuWareDetails = UploadDetails.UploadMethodDetails
                    Else
                        UploadDetails.UploadMethodDetails = _backUpDocuWareDetails
                    End If
                    docuWare.DocuWareDetails = CType(UploadDetails.UploadMethodDetails, DocuWareClass)
                End If
                ContentControlUploadMethod.Content = docuWare
        End Select
    End Sub

    ''' <summary>
    ''' Handles both the button-down and button-up events. Themes.Functions.isClicked decides which
    ''' of them actually starts the save.
    ''' </summary>
    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp, BtnSave.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            Dim documentSvc = DocumentGenerationServiceInstance.GetNewInstance()
            AddHandler documentSvc.SetDetailsCompleted, AddressOf SaveMainDetails
            documentSvc.SetDetailsAsync(UploadDetails, Globals.SecurityData)
            ' The busy indicator is set after the request has started and is cleared in
            ' SaveMainDetails.
            BusyIndicator.IsBusy = True
        End If
    End Sub

    ''' <summary>
    ''' Reports the outcome in the same three ways as the load handlers: success, a refusal with or
    ''' without details, or an error.
    ''' </summary>
    Private Sub SaveMainDetails(sender As Object, e As SetDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ToastMessage.ShowToast("Export Document Settings", "Settings saved succesfully")
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    ToastMessage.ShowErrorToast("Save Details", e.Result.ResultDetails)
                Else
                    ToastMessage.ShowToast("Save Details", "Unknown Error Occured")
                End If
            End If
        Else
            ToastMessage.ShowErrorToast("Save Details", e.Error.Message)
        End If
        ' Cleared on every path so that the window does not stay busy after a failed save.
        BusyIndicator.IsBusy = False
    End Sub

End Class
