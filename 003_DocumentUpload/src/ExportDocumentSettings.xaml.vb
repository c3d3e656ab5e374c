' Lets a user set how a form's exported documents are built and uploaded, then saves those
' settings through the document generation service. The constructor starts a chain of asynchronous
' calls where each completion handler starts the next one. First the enum lists fill the combo
' boxes, then the form's saved file details replace the blank FileDetails, then the company's
' active filled-form statuses fill the trigger list, and last the upload defaults arrive and the
' busy indicator clears. A failure at any step shows a toast, clears the busy indicator and ends
' the chain. Selection handlers write each choice back into FileDetails, which Save sends whole,
' and the use-default checkbox swaps most settings for a copy of the defaults and locks their
' controls.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports DocumentUploadConnector
Imports DocumentUploadConnector.DocUploadSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsManagerServiceConnector

Public Class ExportDocumentSettings
    Implements INotifyPropertyChanged

    Private _formStructureId As Int32
    Private _companyId As Int32
    ''' <summary>
    ''' The settings being edited. Every selection handler and Save work on whichever instance this
    ''' holds, and GotCustomDetails and CopyDefaults replace it whole.
    ''' </summary>
    Private _fileDetails As FileDetailsClass
    ''' <summary>
    ''' Upload defaults from GetDetails. This stays Nothing until GotMainDetails runs, so
    ''' CopyDefaults and the file structure handler check it before use.
    ''' </summary>
    Private _uploadDetails As UploadDetailsClass
    ''' <summary>
    ''' Set only when the default upload method is DocuWare and its details are of this type.
    ''' Otherwise Nothing is handed to the document selection dialog.
    ''' </summary>
    Private _docuWareClass As DocuWareClass
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' True while CopyDefaults rebuilds FileDetails, so a Checked event raised during that work
    ''' refreshes the controls without starting a second copy.
    ''' </summary>
    Private _changingFileDetails As Boolean

    ''' <summary>
    ''' Setting this raises PropertyChanged, so anything bound to FileDetails follows when the whole
    ''' object is swapped. Changes to its inner members raise nothing here.
    ''' </summary>
    Public Property FileDetails As FileDetailsClass
        Get
            Return _fileDetails
        End Get
        Set(value As FileDetailsClass)
            _fileDetails = value
            RaisePropertyChanged("FileDetails")
        End Set
    End Property

    Public Sub New(formStructureId As Int32, formName As String, companyId As Int32)
        InitializeComponent()
        _formStructureId = formStructureId
        LabelFormName.Content = formName
        _companyId = companyId

        ' First call of the load chain; GotEnums continues it.
        Dim serviceInstance = DocumentGenerationServiceInstance.GetNewInstance
        AddHandler serviceInstance.GetEnumsCompleted, AddressOf GotEnums
        serviceInstance.GetEnumsAsync(DocumentUploadConnector.Globals.SecurityData)

        ' A blank instance, so handlers and bindings have an object before the saved details
        ' arrive from the service.
        FileDetails = New FileDetailsClass

        AddHandler BtnSelectDocument.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSelectDocument.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler BtnSelectMedia.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSelectMedia.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler BtnSetupDocuware.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSetupDocuware.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler BtnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler BtnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave
        AddHandler BtnSave.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler BtnSave.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
    End Sub

    Private Sub BtnSetupDocuware_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSetupDocuware.MouseLeftButtonUp, BtnSetupDocuware.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
        End If
    End Sub

    ''' <summary>
    ''' Wired to both button down and button up, and the service call happens only when isClicked
    ''' returns True. The dialog stays open until SetCustomDetails reports success.
    ''' </summary>
    Private Sub BtnSave_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSave.MouseLeftButtonUp, BtnSave.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            Dim serviceInstance = DocumentGenerationServiceInstance.GetNewInstance
            AddHandler serviceInstance.SetCustomDetailsCompleted, AddressOf SetCustomDetails
            serviceInstance.SetCustomDetailsAsync(FileDetails, DocumentUploadConnector.Globals.SecurityData)
        End If
    End Sub

    Private Sub BtnCancel_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp, BtnCancel.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            Me.DialogResult = False
        End If
    End Sub

    Private Sub BtnSelectDocument_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSelectDocument.MouseLeftButtonUp, BtnSelectDocument.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            ' The dialog gets the current outputs and the DocuWare class, which is Nothing unless
            ' GotMainDetails found a DocuWare upload method.
            Dim dialog As New UploadSelection(UploadSelection.MyType.Outputs, FileDetails.DocumentOutputs, _formStructureId, _companyId, _docuWareClass)
            dialog.DocuWareDetails = FileDetails.DocuWare
            If dialog.ShowDialog = True Then
                ' The list is rebuilt from scratch, so entries not flagged in the dialog are
                ' dropped. Each flagged item has ValueDeleted reset before it is kept. Example: of
                ' three items two are flagged, so the collection holds two, both with ValueDeleted
                ' False.
                FileDetails.DocumentOutputs = New ObjectModel.ObservableCollection(Of DataEnum)
                For Each item As SelectionItem In dialog.ItemStackPanel.Children
                    If item.DataEnum.ValueDeleted Then
                        item.DataEnum.ValueDeleted = False
                        FileDetails.DocumentOutputs.Add(item.DataEnum)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub BtnSelectMedia_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs) Handles BtnSelectMedia.MouseLeftButtonUp, BtnSelectMedia.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            ' Same pattern as document selection, but no DocuWare details are passed.
            Dim dialog As New UploadSelection(UploadSelection.MyType.Media, FileDetails.MediaFiles, _formStructureId, _companyId, Nothing)
            If dialog.ShowDialog = True Then
                FileDetails.MediaFiles = New ObjectModel.ObservableCollection(Of DataEnum)
                For Each item As SelectionItem In dialog.ItemStackPanel.Children
                    If item.DataEnum.ValueDeleted Then
                        item.DataEnum.ValueDeleted = False
                        FileDetails.MediaFiles.Add(item.DataEnum)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub GotEnums(sender As Object, e As GetEnumsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ' The items must be in place before GotCustomDetails calls LoadFileDetails, which
                ' is why the details are requested only from here.
                ComboBoxFileStructure.ItemsSource = e.Result.FileStructure_Types
                ComboBoxDocumentType.ItemsSource = e.Result.OutputDocument_Types
                ComboBoxFormDataType.ItemsSource = e.Result.FormData_Types

                Dim serviceInstance = DocumentGenerationServiceInstance.GetNewInstance
                AddHandler serviceInstance.GetCustomDetailsCompleted, AddressOf GotCustomDetails
                serviceInstance.GetCustomDetailsAsync(_formStructureId, DocumentUploadConnector.Globals.SecurityData)
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    Themes.ToastMessage.ShowErrorToast("Get Enums", e.Result.ResultDetails)
                Else
                    Themes.ToastMessage.ShowToast("Get Enums", "Unknown Error Occured")
                End If
                BusyIndicator.IsBusy = False
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Get Enums", e.Error.Message)
            BusyIndicator.IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' In each combo box, selects the item whose ValueID equals the one stored in FileDetails. With
    ''' no match the current selection stays, and with several the last wins. Setting SelectedItem
    ''' raises the SelectionChanged handlers, which write the same item back into FileDetails.
    ''' </summary>
    Private Sub LoadFileDetails()
        For Each item As DataEnum In ComboBoxFileStructure.Items
            If item.ValueID.Equals(FileDetails.FileStructure.ValueID) Then
                ComboBoxFileStructure.SelectedItem = item
            End If
        Next
        For Each item As DataEnum In ComboBoxDocumentType.Items
            If item.ValueID.Equals(FileDetails.OutputDocumentType.ValueID) Then
                ComboBoxDocumentType.SelectedItem = item
            End If
        Next
        For Each item As DataEnum In ComboBoxFormDataType.Items
            If item.ValueID.Equals(FileDetails.FormDataType.ValueID) Then
                ComboBoxFormDataType.SelectedItem = item
            End If
        Next

    End Sub

    Private Sub GotCustomDetails(sender As Object, e As GetCustomDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                ' Replaces the blank instance from the constructor, and the property raises
                ' PropertyChanged.
                FileDetails = e.Result.FileDetails
                LoadFileDetails()

                Dim serviceInstance = FormsManagerServiceInstance.GetNewInstance
                ' The filter asks only for this company's active statuses.
                Dim status = New FilledFormStatus
                status.CompanyID = _companyId
                status.Active = True
                status.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData

                AddHandler serviceInstance.FilledFormStatusSelectCompleted, AddressOf GotStatuses
                serviceInstance.FilledFormStatusSelectAsync(status)
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    Themes.ToastMessage.ShowErrorToast("Get Form Details", e.Result.ResultDetails)
                Else
                    Themes.ToastMessage.ShowToast("Get Form Details", "Unknown Error Occured")
                End If
                BusyIndicator.IsBusy = False
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Get Form Details", e.Error.Message)
            BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub GotStatuses(sender As Object, e As FilledFormStatusSelectCompletedEventArgs)
        If e.Error Is Nothing Then
            ' Cleared first so a repeated call does not duplicate entries.
            ComboBoxUploadTrigger.Items.Clear()
            For Each ffStatus As FilledFormStatusResult In e.Result
                ' A status carrying errors shows its first error and is left out of the list,
                ' while the rest still load.
                If ffStatus.Errors.Count > 0 Then
                    Themes.ToastMessage.ShowErrorToast("Error In Gettings Status", ffStatus.Errors(0).errorText)
                Else
                    Dim statusItem As New RadComboBoxItem
                    ' Each item shows the status name on a block of its own colour, with black or
                    ' white text picked by ReturnStatusTextColour. The status details go in Tag
                    ' for the selection handler to read.
                    Dim backColourCode = Color.FromRgb(ffStatus.FilledFormStatusDetails.StatusColor.Red, ffStatus.FilledFormStatusDetails.StatusColor.Green, ffStatus.FilledFormStatusDetails.StatusColor.Blue)
                    Dim textColourCode = ReturnStatusTextColour(backColourCode)
                    Dim statusBorder As New Border With {.Background = New SolidColorBrush(backColourCode), .Margin = New Thickness(1)}
                    Dim statusText As New TextBlock With {.Text = ffStatus.FilledFormStatusDetails.StatusName, .Foreground = New SolidColorBrush(textColourCode), .HorizontalAlignment = HorizontalAlignment.Left, .Margin = New Thickness(5)}
                    statusBorder.Child = statusText
                    statusItem.Content = statusBorder
                    statusItem.Tag = ffStatus.FilledFormStatusDetails
                    ComboBoxUploadTrigger.Items.Add(statusItem)
                    ' Preselects the saved trigger; an ID not in the list leaves nothing selected.
                    If FileDetails.FormStatusTrigger.Equals(ffStatus.FilledFormStatusDetails.FrmFilledStatusID) Then
                        ComboBoxUploadTrigger.SelectedItem = statusItem
                    End If
                End If

            Next
            ' Requested whether or not single statuses failed, so the defaults load whenever the
            ' status call itself succeeds.
            Dim serviceInstance = DocumentGenerationServiceInstance.GetNewInstance
            AddHandler serviceInstance.GetDetailsCompleted, AddressOf GotMainDetails
            serviceInstance.GetDetailsAsync(DocumentUploadConnector.Globals.SecurityData)
        Else
            Themes.ToastMessage.ShowErrorToast("Get Statuses", e.Error.Message)
            BusyIndicator.IsBusy = False
        End If
    End Sub

    Private Sub GotMainDetails(sender As Object, e As GetDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If e.Result.Success Then
                _uploadDetails = e.Result.UploadDetails
                ' A form saved with "use default" takes the defaults now that they are here.
                If FileDetails.UseDefault Then ChkUseDefault_Checked(Nothing, Nothing)
                ' A DocuWare upload hides grid rows 8, 9, 10 and 12, forces the document to be
                ' included and locks that checkbox.
                If Not _uploadDetails.UploadMethod.ValueName Is Nothing Then
                    If _uploadDetails.UploadMethod.ValueName.Equals("DocuWare") Then
                        Row8.Height = New GridLength(0)
                        Row9.Height = New GridLength(0)
                        Row10.Height = New GridLength(0)
                        Row12.Height = New GridLength(0)
                        ChkIncludeDocument.IsChecked = True
                        ChkIncludeDocument.IsEnabled = False

                        If TypeOf e.Result.UploadDetails.UploadMethodDetails Is DocuWareClass Then
                            _docuWareClass = e.Result.UploadDetails.UploadMethodDetails
                        End If
                    End If
                End If
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    Themes.ToastMessage.ShowErrorToast("Get Details", e.Result.ResultDetails)
                Else
                    Themes.ToastMessage.ShowToast("Get Details", "Unknown Error Occured")
                End If
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Get Details", e.Error.Message)
        End If
        ' Reached on every path, so the busy indicator clears when this last step ends, whether it
        ' succeeded or not.
        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Weights red, green and blue by 299, 587 and 114 per thousand to get a brightness from 0 to
    ''' 255. Below 128 gives white text, otherwise black. Example: red (255,0,0) gives 76 and white,
    ''' yellow (255,255,0) gives about 226 and black, and grey (128,128,128) gives exactly 128 and
    ''' black.
    ''' </summary>
    Private Function ReturnStatusTextColour(Color As Color) As Color
        Dim luminance As Integer = ((Color.R * 299) + (Color.G * 587) + (Color.B * 114)) / 1000
        Dim brushColor As Color = New Color()
        If luminance < 128 Then
            brushColor = Colors.White
        Else
            brushColor = Colors.Black
        End If
        Return brushColor
    End Function

    ''' <summary>
    ''' Closes the window with DialogResult True only on success. Any failure shows a toast and
    ''' leaves the dialog open for another try.
    ''' </summary>
    Private Sub SetCustomDetails(sender As Object, e As SetCustomDetailsCompletedEventArgs)
        If e.Error Is Nothing Then
            If (e.Result.Success) Then
                Themes.ToastMessage.ShowToast("Form Export Details", "Form export details have been saved successfully")
                DialogResult = True
            Else
                If Not String.IsNullOrEmpty(e.Result.ResultDetails) Then
                    Themes.ToastMessage.ShowErrorToast("Save Form Details", e.Result.ResultDetails)
                Else
                    Themes.ToastMessage.ShowToast("Save Form Details", "Unknown Error Occured")
                End If
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("Save Form Details", e.Error.Message)
        End If
    End Sub

    Private Sub ComboBoxDocumentType_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxDocumentType.SelectionChanged
        If Not ComboBoxDocumentType.SelectedItem Is Nothing Then
            FileDetails.OutputDocumentType = ComboBoxDocumentType.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Picking a structure other than the defaults' structure clears UseDefault in FileDetails.
    ''' Before the defaults arrive, no comparison is made.
    ''' </summary>
    Private Sub ComboBoxFileStructure_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxFileStructure.SelectionChanged
        If Not ComboBoxFileStructure.SelectedItem Is Nothing Then
            FileDetails.FileStructure = ComboBoxFileStructure.SelectedItem
            If Not _uploadDetails Is Nothing Then
                If Not FileDetails.FileStructure.ValueID = _uploadDetails.FileDetails.FileStructure.ValueID Then
                    FileDetails.UseDefault = False
                End If
            End If
        End If
    End Sub

    Private Sub ComboBoxFormDataType_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxFormDataType.SelectionChanged
        If Not ComboBoxFormDataType.SelectedItem Is Nothing Then
            FileDetails.FormDataType = ComboBoxFormDataType.SelectedItem
        End If
    End Sub

    Private Sub ComboBoxUploadTrigger_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles ComboBoxUploadTrigger.SelectionChanged
        If Not ComboBoxUploadTrigger.SelectedItem Is Nothing Then
            ' Reads the status stored in Tag by GotStatuses and colours the combo box like the
            ' chosen item.
            Dim ffStatus = CType(CType(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem).Tag, FilledFormStatus)
            FileDetails.FormStatusTrigger = ffStatus.FrmFilledStatusID
            ComboBoxUploadTrigger.Background = CType(CType(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem).Content, Border).Background
        End If
    End Sub

    ''' <summary>
    ''' GotMainDetails also calls this directly, with Nothing arguments. The copy runs unless
    ''' CopyDefaults is already under way. The combos are then reloaded from the new FileDetails and
    ''' the controls the defaults govern are locked.
    ''' </summary>
    Private Sub ChkUseDefault_Checked(sender As Object, e As RoutedEventArgs) Handles ChkUseDefault.Checked
        If Not _changingFileDetails Then
            CopyDefaults()
        End If
        LoadFileDetails()
        ComboBoxFileStructure.IsEnabled = False
        TextBoxPrefix.IsEnabled = False
        TextBoxSuffix.IsEnabled = False
        ChkIncludeDocument.IsEnabled = False
        ComboBoxDocumentType.IsEnabled = False
        ChkIncludeData.IsEnabled = False
        ComboBoxFormDataType.IsEnabled = False
        ChkIncludeMedia.IsEnabled = False
        ComboBoxDocumentType.IsEnabled = False
    End Sub


    ''' <summary>
    ''' Makes an independent copy of the default file details by an XML serialize and deserialize
    ''' round trip, so later edits here do not change _uploadDetails. The form's own DocuWare
    ''' settings, document outputs, media files and both IDs are saved before the copy and put back
    ''' after. As a result only the shared settings come from the defaults, and a save still targets
    ''' this form.
    ''' </summary>
    Private Sub CopyDefaults()
        ' Until GotMainDetails brings the defaults there is nothing to copy; it copies them then.
        If _uploadDetails Is Nothing Then Exit Sub
        _changingFileDetails = True
        Dim serializer As New Xml.Serialization.XmlSerializer(_uploadDetails.FileDetails.GetType)
        Dim sWriter As New IO.StringWriter
        serializer.Serialize(sWriter, _uploadDetails.FileDetails)
        Dim DocuWare = FileDetails.DocuWare
        Dim DocumentOutputs = FileDetails.DocumentOutputs
        Dim MediaFiles = FileDetails.MediaFiles
        Dim FileDetailsId = FileDetails.FileDetailsID
        Dim FormStructureId = FileDetails.FormStructureID
        Dim sreader As New IO.StringReader(sWriter.ToString)
        FileDetails = serializer.Deserialize(sreader)
        FileDetails.DocuWare = DocuWare
        FileDetails.DocumentOutputs = DocumentOutputs
        FileDetails.MediaFiles = MediaFiles
        FileDetails.FileDetailsID = FileDetailsId
        FileDetails.FormStructureID = FormStructureId
        FileDetails.UseDefault = True
        _changingFileDetails = False
    End Sub

    ''' <summary>
    ''' Unlocks the controls but keeps the default values that were copied in; nothing earlier is
    ''' restored.
    ''' </summary>
    Private Sub ChkUseDefault_Unchecked(sender As Object, e As RoutedEventArgs) Handles ChkUseDefault.Unchecked
        ComboBoxFileStructure.IsEnabled = True
        TextBoxPrefix.IsEnabled = True
        TextBoxSuffix.IsEnabled = True
        ChkIncludeDocument.IsEnabled = True
        ComboBoxDocumentType.IsEnabled = True
        ChkIncludeData.IsEnabled = True
        ComboBoxFormDataType.IsEnabled = True
        ChkIncludeMedia.IsEnabled = True
        ComboBoxDocumentType.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Clearing SelectedItem fires the selection handler, which ignores Nothing. So the trigger is
    ''' set to 0 and the background reset to white here by hand.
    ''' </summary>
    Private Sub BtnClearStatus_OnClick(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ComboBoxUploadTrigger.SelectedItem = Nothing
        FileDetails.FormStatusTrigger = 0
        ComboBoxUploadTrigger.Background = New SolidColorBrush(Colors.White)
    End Sub
End Class
