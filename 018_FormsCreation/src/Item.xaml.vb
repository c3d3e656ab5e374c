' Provides an editor for one form item: a vertical stack of typed metadata fields that the user
' builds by clicking type buttons or by loading a saved item template. The MDItem collection
' behind MyItem and the controls in ItemStackPanel are kept in step, so each field button adds one
' MDItem and one editor control bound to it. Template listing, deletion and saving all go through
' one forms-manager service client; each async call is answered in a Completed handler that clears
' the busy indicator and reports success or errors. Saving the item and adding forms are passed to
' the owning MyInstances object, and status changes are raised upward through
' InstanceStatusChanged.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports CompanyManagementServiceConnector
Imports FormsManagerServiceConnector
Imports Themes
Imports Themes.ToastMessage

Public Class Item
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One client serves every template call in this control; WithEvents lets the Completed
    ''' handlers below attach through Handles clauses, so replies arrive there rather than at the
    ''' call site.
    ''' </summary>
    Dim WithEvents newFormsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()
#Region "Properties"
    ''' <summary>
    ''' Seeded by the constructor and replaced by the Tag of the chosen status entry; only the
    ''' Status setter raises PropertyChanged.
    ''' </summary>
    Dim _status As Integer = 0
    ''' <summary>
    ''' Setting Status notifies bindings, while the constructor and StatusChanged write the field
    ''' directly and raise no notification.
    ''' </summary>
    Public Property Status As Integer
        Get
            Return _status
        End Get
        Set(value As Integer)
            _status = value
            RaisePropertyChanged("Status")
        End Set
    End Property

    Dim _currTemplate As FormsManagerSvc.ItemTemplateClass
    ''' <summary>
    ''' Backing list for the editor controls: each field control is handed both ItemStackPanel and
    ''' this same collection, so replacing the collection object leaves existing controls pointing
    ''' at the old one.
    ''' </summary>
    Dim _myItem As New ObservableCollection(Of FormsManagerSvc.MDItem)
    ''' <summary>
    ''' Stays False until the MyItem setter walks at least one item; it is then passed to every
    ''' MetaDataTable and MetaDataReference created afterwards.
    ''' </summary>
    Dim _isInstance As Boolean
    ''' <summary>
    ''' Owner that performs instance saving and form adding for this control.
    ''' </summary>
    Dim _myInstances As MyInstances
    ''' <summary>
    ''' Assigning a list builds one editor control per MDItem and appends it to the panel; the panel
    ''' is not cleared here, so existing children remain above the new ones.
    ''' </summary>
    Public Property MyItem As ObservableCollection(Of FormsManagerSvc.MDItem)
        Get
            Return _myItem
        End Get
        Set(value As ObservableCollection(Of FormsManagerSvc.MDItem))
            _myItem = value

            For Each mdi As FormsManagerSvc.MDItem In _myItem
                ' Any assigned list with one or more items marks the control as showing an
                ' instance; an empty list leaves the flag as it was.
                _isInstance = True
                Select Case mdi.Type
                    Case FormsManagerSvc.MetaDataDataType._DateTime
                        Dim dateTimeBox As New DateTimeType(ItemStackPanel, _myItem)
                        dateTimeBox.MyItem = mdi
                        ItemStackPanel.Children.Add(dateTimeBox)

                    Case FormsManagerSvc.MetaDataDataType._Date
                        Dim dateOnly As New DateType(ItemStackPanel, _myItem)
                        dateOnly.MyItem = mdi
                        ItemStackPanel.Children.Add(dateOnly)

                    Case FormsManagerSvc.MetaDataDataType._Numeric
                        Dim numericBox As New Numeric(ItemStackPanel, _myItem)
                        numericBox.MyItem = mdi
                        ItemStackPanel.Children.Add(numericBox)

                    Case FormsManagerSvc.MetaDataDataType._Text
                        Dim textControl As New Text(ItemStackPanel, _myItem)
                        textControl.MyItem = mdi
                        ItemStackPanel.Children.Add(textControl)

                    Case FormsManagerSvc.MetaDataDataType._DropDown
                        Dim dropDownBox As New DropDown(ItemStackPanel, _myItem)
                        dropDownBox.MyItem = mdi
                        ' Ensures the list exists so the placeholder entry below can always be
                        ' appended.
                        If dropDownBox.MyItem.Values Is Nothing Then
                            dropDownBox.MyItem.Values = New ObservableCollection(Of String)
                        End If
                        ' Lookup lists carry one "< Edit .. >" entry while on screen. Saving a
                        ' template removes the first such entry, if one is present.
                        dropDownBox.MyItem.Values.Add("< Edit .. >")

                        ItemStackPanel.Children.Add(dropDownBox)


                    ' GPS values use the plain text editor, the same as in the button handler and
                    ' template loading.
                    Case FormsManagerSvc.MetaDataDataType._Gps
                        Dim textControl As New Text(ItemStackPanel, _myItem)
                        textControl.MyItem = mdi
                        ItemStackPanel.Children.Add(textControl)

                    ' Table controls receive the MDItem through their constructor instead of
                    ' through a MyItem assignment.
                    Case FormsManagerSvc.MetaDataDataType.DataTable
                        Dim database As New MetaDataTable(ItemStackPanel, _myItem, _isInstance, mdi)
                        ItemStackPanel.Children.Add(database)
                    Case FormsManagerSvc.MetaDataDataType.DataTableReference
                        Dim databaseReference As New MetaDataReference(ItemStackPanel, _myItem, _isInstance, mdi)
                        databaseReference.MyItem = mdi
                        ItemStackPanel.Children.Add(databaseReference)

                End Select
            Next
            ' Raised only after all controls exist, so listeners see the finished list and panel.
            RaisePropertyChanged("MyItem")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Sets up status, template row visibility and button permissions; InitializeComponent must run
    ''' first because every named element used below is created by it.
    ''' </summary>
    Sub New(ByVal myInstances As MyInstances, showTemplates As Boolean, status As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _status = status
        _myInstances = myInstances
        ' The combo is filled and preselected from the passed status; if it then has a selection,
        ' its Tag replaces _status, e.g. passing 2 with an entry tagged 2 selected leaves _status
        ' at 2.
        Me.StatusSelect.PopulateInstanceStatusCombo(_status)

        ' Add any initialization after the InitializeComponent() call.
        If showTemplates = False Then
            ' Without templates the template row collapses to zero height and no template list is
            ' requested from the service.
            RowTemplate.Height = New GridLength(0)
            SaveTemplateButton.Visibility = Visibility.Collapsed
        Else
            RefreshTemplates()
        End If

        ' SelectedIndex -1 means nothing is selected, so the passed status is kept unchanged.
        If StatusSelect.StatusSelectionCombo.SelectedIndex > -1 Then
            Dim selectedItem As Telerik.Windows.Controls.RadComboBoxItem = StatusSelect.StatusSelectionCombo.SelectedItem
            _status = selectedItem.Tag
        End If

        ' The status selector stays visible but ignores clicks when the user lacks permission to
        ' change status.
        If UserCredentials.Permissions.CanViewStatus = False Then
            StatusSelect.IsHitTestVisible = False
        End If

        ' Disabled buttons are also greyed, because their Border background would otherwise look
        ' active.
        If UserCredentials.Permissions.CanSaveMetadata = False Then
            SaveButton.IsEnabled = False
            SaveButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            SaveButton.IsEnabled = True
        End If

        If UserCredentials.Permissions.CanAddFilledForms = False Then
            AddFormsButton.IsEnabled = False
            AddFormsButton.Background = New SolidColorBrush(Colors.LightGray)
        Else
            AddFormsButton.IsEnabled = True
        End If

    End Sub

#Region "Data base read"

    ''' <summary>
    ''' Requests active templates for the current company and user; the reply is handled in
    ''' GotMetaDataItems, not here.
    ''' </summary>
    Private Sub RefreshTemplates()

        Dim wcfClass As New FormsManagerSvc.ItemTemplateClass With
            {.Active = True, .CompanyID = Globals.CompanyId, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData, .UserID = Globals.UserId}

        newFormsManagerService.MetadataTemplateRecallAsync(wcfClass)

    End Sub

    ''' <summary>
    ''' Success needs three things at once: no transport error, a non-null result and the result's
    ''' Success flag; only then is the template list bound.
    ''' </summary>
    Private Sub GotMetaDataItems(sender As Object, e As FormsManagerSvc.MetadataTemplateRecallCompletedEventArgs) Handles newFormsManagerService.MetadataTemplateRecallCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            TemplateComboBox.ItemsSource = e.Result.Templates


            ' The combo shows each template's Name while SelectedItem remains the whole
            ' ItemTemplateClass object.
            TemplateComboBox.DisplayMemberPath = "Name"

        Else
            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                ' Server errors are joined with a line break after each, e.g. errors "A" and "B"
                ' become "A", newline, "B", newline.
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.errorText + vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem retrieving the template details " & vbCrLf & errors, "Template Details", MessageBoxButton.OK)
            Else
                ' Used when the call itself reported an exception, showing that exception's
                ' message.
                MessageBox.Show(e.Error.Message, "Media Upload", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saving the item's values is left entirely to the owning MyInstances object.
    ''' </summary>
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        _myInstances.SaveInstanceDetails()

    End Sub


    ''' <summary>
    ''' Does nothing without a selected template; after the user confirms, the delete request is
    ''' sent and its reply goes to DeletedTemplate.
    ''' </summary>
    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteTemplateButton.MouseLeftButtonUp


        If Not TemplateComboBox.SelectedItem Is Nothing Then
            Dim template As FormsManagerSvc.ItemTemplateClass = TemplateComboBox.SelectedItem
            ' Only OK proceeds; Cancel or closing the dialog leaves the template untouched and the
            ' busy indicator off.
            If MessageBox.Show($"Delete item template '{template.Name}'?", "Delete Item Template", MessageBoxButton.OKCancel, MessageBoxImage.Question).Equals(MessageBoxResult.OK) Then
                BusyIndicator.IsBusy = True
                newFormsManagerService.DeleteMetaItemTemplateAsync(template.templateId, FormsManagerServiceConnector.Globals.SecurityData)
            End If

        End If
    End Sub

    Private Sub DeletedTemplate(sender As Object, e As FormsManagerSvc.DeleteMetaItemTemplateCompletedEventArgs) Handles newFormsManagerService.DeleteMetaItemTemplateCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            ShowToast("Template Details Deletion", "Deleted item template successfully")
            ' Reloading replaces the combo's ItemsSource, so the deleted template disappears from
            ' the list.
            RefreshTemplates()

        Else
            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.errorText + vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem deleting the template" & vbCrLf & errors, "Template Details Deletion", MessageBoxButton.OK)
            Else
                MessageBox.Show(e.Error.Message, "Template Details Deletion", MessageBoxButton.OK)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every listed element is cast to Border, so each one must be a Border in the XAML or the cast
    ''' throws; enter and leave swap between the hover and resting backgrounds.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveTemplateButton.MouseEnter, SaveButton.MouseEnter, DatabaseButton.MouseEnter, DateTimeButton.MouseEnter, DateButton.MouseEnter,
                                                                                        LookUpButton.MouseEnter, TextButton.MouseEnter, NumericButton.MouseEnter, GpsButton.MouseEnter, AddFormsButton.MouseEnter

        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))

    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveTemplateButton.MouseLeave, SaveButton.MouseLeave, DatabaseButton.MouseLeave, DateTimeButton.MouseLeave, DateButton.MouseLeave,
                                                                                        LookUpButton.MouseLeave, TextButton.MouseLeave, NumericButton.MouseLeave, GpsButton.MouseLeave, AddFormsButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' The delete button uses its own pair of hover and resting colours.
    ''' </summary>
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeleteTemplateButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeleteTemplateButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub DateButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DateButton.MouseLeftButtonUp
        ' New date fields start at the current time in UTC; the MDItem is added to the list before
        ' its control is created, keeping list order equal to panel order.
        Dim dateOnly As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType._Date,
            .Value = Now.ToUniversalTime}
        _myItem.Add(dateOnly)
        ItemStackPanel.Children.Add(New DateType(ItemStackPanel, _myItem) With {.MyItem = dateOnly})
    End Sub


    ''' <summary>
    ''' Same pattern as the date button, using the date-and-time editor.
    ''' </summary>
    Private Sub DateTimeButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DateTimeButton.MouseLeftButtonUp
        Dim dateTimeItem As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType._DateTime,
            .Value = Now.ToUniversalTime}
        _myItem.Add(dateTimeItem)
        ItemStackPanel.Children.Add(New DateTimeType(ItemStackPanel, _myItem) With {.MyItem = dateTimeItem})

    End Sub

    ''' <summary>
    ''' Table fields start with an empty string value and take the current _isInstance flag.
    ''' </summary>
    Private Sub DatabaseButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DatabaseButton.MouseLeftButtonUp

        Dim database As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType.DataTable,
            .Value = ""}

        _myItem.Add(database)
        ItemStackPanel.Children.Add(New MetaDataTable(ItemStackPanel, _myItem, _isInstance, database))

    End Sub

    ''' <summary>
    ''' Reference fields follow the same pattern as table fields.
    ''' </summary>
    Private Sub DatabaseReferenceButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DatabaseReferenceButton.MouseLeftButtonUp

        Dim database As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType.DataTableReference,
            .Value = ""}

        _myItem.Add(database)
        ItemStackPanel.Children.Add(New MetaDataReference(ItemStackPanel, _myItem, _isInstance, database))

    End Sub


    Private Sub NumericButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles NumericButton.MouseLeftButtonUp
        ' The numeric default is stored as the string "0".
        Dim numericItem As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType._Numeric,
            .Value = "0"}
        _myItem.Add(numericItem)
        ItemStackPanel.Children.Add(New Numeric(ItemStackPanel, _myItem) With {.MyItem = numericItem})
    End Sub

    Private Sub TextButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles TextButton.MouseLeftButtonUp
        ' Text fields start with no Value set.
        Dim textItem As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType._Text}
        _myItem.Add(textItem)
        ItemStackPanel.Children.Add(New Text(ItemStackPanel, _myItem) With {.MyItem = textItem})

    End Sub

    Private Sub GpsButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles GpsButton.MouseLeftButtonUp
        ' GPS fields reuse the text editor and also start with no Value.
        Dim gps As New FormsManagerSvc.MDItem With
        {.Type = FormsManagerSvc.MetaDataDataType._Gps}
        _myItem.Add(gps)
        ItemStackPanel.Children.Add(New Text(ItemStackPanel, _myItem) With {.MyItem = gps})
    End Sub


    ''' <summary>
    ''' A new lookup starts with only the edit placeholder as its single entry.
    ''' </summary>
    Private Sub LookupButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles LookUpButton.MouseLeftButtonUp

        Dim lookup As New FormsManagerSvc.MDItem With
            {.Type = FormsManagerSvc.MetaDataDataType._DropDown}
        lookup.Values = New ObservableCollection(Of String)
        lookup.Values.Add("< Edit .. >")
        _myItem.Add(lookup)
        ItemStackPanel.Children.Add(New DropDown(ItemStackPanel, _myItem) With {.MyItem = lookup})

    End Sub


    ''' <summary>
    ''' Adding forms is delegated to the owner, like saving.
    ''' </summary>
    Private Sub AddFormsButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles AddFormsButton.MouseLeftButtonUp
        _myInstances.AddForms()
    End Sub

#End Region

#Region "Templates Functions"

    ''' <summary>
    ''' Replaces the current fields with those of the selected template; a cleared selection does
    ''' nothing, so the existing fields are kept.
    ''' </summary>
    Private Sub TemplateComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles TemplateComboBox.SelectionChanged
        If Not TemplateComboBox.SelectedItem Is Nothing Then
            _currTemplate = TemplateComboBox.SelectedItem

            ' The setter runs only when the list is Nothing, and then with an empty list, so it
            ' builds no controls; otherwise the same collection is cleared in place and controls
            ' keep their reference to it.
            If MyItem Is Nothing Then
                MyItem = New ObservableCollection(Of FormsManagerSvc.MDItem)
            Else
                MyItem.Clear()
            End If

            ' Old controls are removed so the panel holds only the template's fields.
            ItemStackPanel.Children.Clear()

            ' Each template detail becomes a fresh, active MDItem holding the detail's type, name,
            ' value and values.
            For Each rec As FormsManagerSvc.ItemTemplateDetails In _currTemplate.Detail
                Dim mdi As New FormsManagerSvc.MDItem
                mdi.Type = rec.Type
                mdi.Active = True
                mdi.Description = rec.TextName
                ' Values are copied string by string into a new collection, so the placeholder
                ' added for lookups goes into this copy and not into the template's own list.
                mdi.Values = New ObservableCollection(Of String)
                If Not rec.Values Is Nothing Then
                    For Each str As String In rec.Values
                        mdi.Values.Add(str)
                    Next
                End If

                mdi.Value = rec.Value

                Select Case rec.Type

                    Case FormsManagerSvc.MetaDataDataType._DateTime
                        Dim dateTimeBox As New DateTimeType(ItemStackPanel, _myItem)
                        dateTimeBox.MyItem = mdi
                        ItemStackPanel.Children.Add(dateTimeBox)

                    Case FormsManagerSvc.MetaDataDataType._Date
                        Dim dateOnly As New DateType(ItemStackPanel, _myItem)
                        dateOnly.MyItem = mdi
                        ItemStackPanel.Children.Add(dateOnly)

                    Case FormsManagerSvc.MetaDataDataType._Numeric
                        Dim numericBox As New Numeric(ItemStackPanel, _myItem)
                        numericBox.MyItem = mdi
                        ItemStackPanel.Children.Add(numericBox)

                    Case FormsManagerSvc.MetaDataDataType._Text
                        Dim textControl As New Text(ItemStackPanel, _myItem)
                        textControl.MyItem = mdi
                        ItemStackPanel.Children.Add(textControl)

                    Case FormsManagerSvc.MetaDataDataType._DropDown
                        Dim dropDownBox As New DropDown(ItemStackPanel, _myItem)
                        dropDownBox.MyItem = mdi
                        If mdi.Values Is Nothing Then
                            mdi.Values = New ObservableCollection(Of String)
                        End If
                        dropDownBox.MyItem.Values = mdi.Values
                        dropDownBox.MyItem.Values.Add("< Edit .. >")
                        ItemStackPanel.Children.Add(dropDownBox)

                    Case FormsManagerSvc.MetaDataDataType._Gps
                        Dim textControl As New Text(ItemStackPanel, _myItem)
                        textControl.MyItem = mdi
                        ItemStackPanel.Children.Add(textControl)

                    Case FormsManagerSvc.MetaDataDataType.DataTable
                        Dim database As New MetaDataTable(ItemStackPanel, _myItem, _isInstance, mdi)
                        ItemStackPanel.Children.Add(database)

                    Case FormsManagerSvc.MetaDataDataType.DataTableReference
                        Dim databaseReference As New MetaDataReference(ItemStackPanel, _myItem, _isInstance, mdi)
                        ItemStackPanel.Children.Add(databaseReference)

                End Select
                ' Adding through the getter uses the existing collection without running the
                ' setter, so no second set of controls is built; a detail whose type matches no
                ' case still adds an MDItem, but no control.
                MyItem.Add(mdi)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Passes the chosen row and item to every MetaDataReference control on the panel; controls of
    ''' other types are skipped.
    ''' </summary>
    Public Sub DatabaseRowSelected(row As DataRow, item As FormsManagerSvc.MDItem)
        For Each obj In ItemStackPanel.Children
            If TypeOf obj Is FormsCreation.MetaDataReference Then
                With CType(obj, FormsCreation.MetaDataReference)
                    .SetValue(row, item)
                End With
            End If
        Next
    End Sub


    ''' <summary>
    ''' Carries the newly chosen status value to whatever hosts this control.
    ''' </summary>
    Public Event InstanceStatusChanged(_status As Integer)

    ''' <summary>
    ''' Builds a template from the fields on screen and sends it to the service; the busy indicator
    ''' is set first and cleared on the empty-name path or in UploadedTemplate.
    ''' </summary>
    Private Sub SaveTemplateButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveTemplateButton.MouseLeftButtonUp
        BusyIndicator.IsBusy = True
        Dim wcfClass As New FormsManagerSvc.ItemTemplateClass With
            {.Active = True, .CompanyID = Globals.CompanyId, .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
             .UserID = Globals.UserId, .Detail = New ObservableCollection(Of FormsManagerSvc.ItemTemplateDetails)}

        ' InputBox returns an empty string when the user cancels, so cancelling ends up on the
        ' same path as entering no name.
        wcfClass.Name = InputBox("Please enter the desired name of the Template", "Template Name")
        If String.IsNullOrEmpty(wcfClass.Name) Then
            ToastMessage.ShowErrorToast("Template Saving", "No Template Name Selected")
            BusyIndicator.IsBusy = False
            Return
        End If

        ' Walking the panel children means the saved detail order is the on-screen order.
        For Each obj In ItemStackPanel.Children
            ' A detail is added for every child, so a child of an unlisted type still produces a
            ' detail with only Active set.
            Dim wcfDetail As New FormsManagerSvc.ItemTemplateDetails With
                {.Active = True}

            If TypeOf obj Is FormsCreation.DateTimeType Then
                wcfDetail.TextName = CType(obj, FormsCreation.DateTimeType).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.DateTimeType).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.DateTimeType).MyItem.Type

            ElseIf TypeOf obj Is FormsCreation.DateType Then
                wcfDetail.TextName = CType(obj, FormsCreation.DateType).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.DateType).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.DateType).MyItem.Type

            ElseIf TypeOf obj Is FormsCreation.Numeric Then
                wcfDetail.TextName = CType(obj, FormsCreation.Numeric).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.Numeric).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.Numeric).MyItem.Type

            ElseIf TypeOf obj Is FormsCreation.Text Then
                wcfDetail.TextName = CType(obj, FormsCreation.Text).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.Text).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.Text).MyItem.Type

            ElseIf TypeOf obj Is FormsCreation.DropDown Then
                wcfDetail.TextName = CType(obj, FormsCreation.DropDown).MyItem.Description
                CType(obj, FormsCreation.DropDown).MyItem.Values.Remove("< Edit .. >")
                If wcfDetail.Values Is Nothing Then
                    wcfDetail.Values = New ObservableCollection(Of String)
                End If
                ' Example: entries Red, Blue and the placeholder become saved values Red and Blue
                ' once the placeholder is removed.
                For Each str As String In CType(obj, FormsCreation.DropDown).MyItem.Values
                    wcfDetail.Values.Add(str)
                Next

                ' A missing value is set to an empty string first so the Equals test below cannot
                ' fail on Nothing.
                If CType(obj, FormsCreation.DropDown).MyItem.Value Is Nothing Then
                    CType(obj, FormsCreation.DropDown).MyItem.Value = ""
                End If

                ' A lookup still showing the placeholder is saved with an empty value instead of
                ' the placeholder text.
                If CType(obj, FormsCreation.DropDown).MyItem.Value.Equals("< Edit .. >") Then
                    CType(obj, FormsCreation.DropDown).MyItem.Value = ""
                End If
                wcfDetail.Value = CType(obj, FormsCreation.DropDown).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.DropDown).MyItem.Type
            ElseIf TypeOf obj Is FormsCreation.MetaDataTable Then
                wcfDetail.TextName = CType(obj, FormsCreation.MetaDataTable).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.MetaDataTable).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.MetaDataTable).MyItem.Type

            ElseIf TypeOf obj Is FormsCreation.MetaDataReference Then
                wcfDetail.TextName = CType(obj, FormsCreation.MetaDataReference).MyItem.Description
                wcfDetail.Value = CType(obj, FormsCreation.MetaDataReference).MyItem.Value
                wcfDetail.Type = CType(obj, FormsCreation.MetaDataReference).MyItem.Type
                ' Reference details are the only others that carry a Values list along with their
                ' value.
                wcfDetail.Values = CType(obj, FormsCreation.MetaDataReference).MyItem.Values


            End If
            wcfClass.Detail.Add(wcfDetail)
        Next

        ' The reply is handled in UploadedTemplate.
        newFormsManagerService.ItemTemplateFunctionsAsync(wcfClass)

    End Sub

    ''' <summary>
    ''' On success the template list is reloaded so the new template can be chosen, then a toast
    ''' confirms the save.
    ''' </summary>
    Private Sub UploadedTemplate(sender As Object, e As FormsManagerSvc.ItemTemplateFunctionsCompletedEventArgs) Handles newFormsManagerService.ItemTemplateFunctionsCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            RefreshTemplates()
            ShowToast("Template Saving", "Template Saved Successfully")

        Else
            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errors As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.errorText + vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem saving the template " & vbCrLf & errors, "Template Saving", MessageBoxButton.OK)
            Else
                MessageBox.Show(e.Error.Message, "Template Saving", MessageBoxButton.OK)
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Stores the chosen entry's Tag as the status and forwards it through InstanceStatusChanged;
    ''' the Status property is bypassed, so no PropertyChanged is raised here.
    ''' </summary>
    Private Sub StatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelect.SelectionChanged
        _status = item.Tag
        RaiseEvent InstanceStatusChanged(_status)
    End Sub

#Region "INotifyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Central raiser used by the Status and MyItem setters to notify bindings by property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
