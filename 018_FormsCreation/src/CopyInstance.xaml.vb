' Builds a dialog that copies an existing instance into a new one, together with chosen forms. The
' constructor clones the source metadata (person, building, company or item list) into a fresh
' FormManagerClass, shows it in an editor, and asynchronously requests the source instance's
' filled forms. GotFormList adds one CopyFormLine per returned form to FormsStackPanel. On save,
' each ticked line becomes a FormClass on the new instance, optionally carrying data fetched from
' the service, and the whole instance is sent with SaveAsync. Both service replies arrive through
' completion events on the single formsManagerService client, and SavedInstance closes the window
' on success.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports Themes


Public Class CopyInstance
    ''' <summary>
    ''' Source instance passed in by the caller; its InstanceDetails is replaced at the end of the
    ''' constructor, so the caller's object changes too.
    ''' </summary>
    Private _currInstance As FormManagerClass
    ''' <summary>
    ''' Supplies the source InstanceID used both to list its filled forms and to fetch their data on
    ''' save.
    ''' </summary>
    Private _instanceDetails As InstanceDetails
    ''' <summary>
    ''' The copy being built; filled in by the constructor and completed by
    ''' SaveButton_MouseLeftButtonUp just before SaveAsync.
    ''' </summary>
    Private _newInstance As New FormManagerClass
    ''' <summary>
    ''' Declared WithEvents so GotFormList and SavedInstance receive this client's completion
    ''' events.
    ''' </summary>
    WithEvents formsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()

    Public Sub New(ByVal currInstance As FormManagerClass, ByVal instanceDetails As InstanceDetails)
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _currInstance = currInstance
        _instanceDetails = instanceDetails
        ' All metadata holders are created up front, so only the one matching MetaDataType
        ' receives data, but none of them is Nothing when the instance is sent.
        _newInstance.Building = New MDProperty
        _newInstance.person = New MDPerson
        _newInstance.Company = New MDCompany
        _newInstance.Item = New ObjectModel.ObservableCollection(Of MDItem)
        _newInstance.CompanyId = Globals.CompanyId
        _newInstance.UserID = Globals.UserId
        _newInstance.ACTIVE = True
        ' Name starts empty and is taken from InstanceNameTextBox at save time; the textbox is
        ' prefilled with the source name, so an unedited copy keeps that name.
        _newInstance.InstanceDetails = New Instance With {.Active = True, .Name = "", .Status = Globals.DefaultInstanceStatusID}
        _newInstance.MetaDataType = _currInstance.MetaDataType
        InstanceNameTextBox.Text = _currInstance.InstanceDetails.Name
        ' Each branch builds the matching editor with no existing instance, collapses its
        ' FunctionRow to zero height, copies the source fields one by one into the new holder and
        ' hands that same holder object to the editor. A MetaDataType matching no case leaves
        ' MetaContent empty.
        Select Case _newInstance.MetaDataType
            Case MetaDataTypes.Person
                Dim newContent As New Person(Nothing, Globals.DefaultInstanceStatusID)
                newContent.FunctionRow.Height = New GridLength(0)
                _newInstance.person.Email = _currInstance.person.Email
                _newInstance.person.Active = _currInstance.person.Active
                _newInstance.person.EmployeeNo = _currInstance.person.EmployeeNo
                _newInstance.person.FirstName = _currInstance.person.FirstName
                _newInstance.person.LastName = _currInstance.person.LastName
                _newInstance.person.Telephone = _currInstance.person.Telephone
                newContent.MyPerson = _newInstance.person
                MetaContent.Content = newContent
            Case MetaDataTypes.Building
                Dim newContent As New PropertyM(Nothing, Globals.DefaultInstanceStatusID)
                newContent.FunctionRow.Height = New GridLength(0)
                _newInstance.Building.Email = _currInstance.Building.Email
                _newInstance.Building.Active = _currInstance.Building.Active
                _newInstance.Building.AddressLine1 = _currInstance.Building.AddressLine1
                _newInstance.Building.AddressLine2 = _currInstance.Building.AddressLine2
                _newInstance.Building.AddressLine3 = _currInstance.Building.AddressLine3
                _newInstance.Building.City = _currInstance.Building.City
                _newInstance.Building.Name = _currInstance.Building.Name
                _newInstance.Building.Postcode = _currInstance.Building.Postcode
                _newInstance.Building.Telephone = _currInstance.Building.Telephone
                _newInstance.Building.UPRN = _currInstance.Building.UPRN
                newContent.MyProperty = _newInstance.Building
                MetaContent.Content = newContent
            Case MetaDataTypes.Company
                Dim newContent As New Company(Nothing, Globals.DefaultInstanceStatusID)
                newContent.FunctionRow.Height = New GridLength(0)
                _newInstance.Company.City = _currInstance.Company.City
                _newInstance.Company.Active = _currInstance.Company.Active
                _newInstance.Company.AddressLine1 = _currInstance.Company.AddressLine1
                _newInstance.Company.AddressLine2 = _currInstance.Company.AddressLine2
                _newInstance.Company.AddressLine3 = _currInstance.Company.AddressLine3
                _newInstance.Company.Email = _currInstance.Company.Email
                _newInstance.Company.Name = _currInstance.Company.Name
                _newInstance.Company.Postcode = _currInstance.Company.Postcode
                _newInstance.Company.RegNo = _currInstance.Company.RegNo
                _newInstance.Company.Telephone = _currInstance.Company.Telephone
                _newInstance.Company.City = _currInstance.Company.City
                newContent.MyCompany = _newInstance.Company
                MetaContent.Content = newContent
            Case MetaDataTypes.Item
                Dim newContent As New Item(Nothing, False, Globals.DefaultInstanceStatusID)
                newContent.FunctionRow.Height = New GridLength(0)
                ' Each source item is recreated rather than shared, so the copy's list holds its
                ' own MDItem objects.
                For Each MDItem As MDItem In _currInstance.Item
                    Dim newItem As New MDItem With {
                        .Value = MDItem.Value,
                        .Active = MDItem.Active,
                        .Description = MDItem.Description,
                        .TemplateId = MDItem.TemplateId,
                        .Type = MDItem.Type
                    }
                    If newItem.Type = MetaDataDataType._DropDown Then
                        newItem.Values = New ObjectModel.ObservableCollection(Of String)
                        ' Copies values from index 0 to Count - 2, which is all but the last; with
                        ' four values, indices 0, 1 and 2 are copied. A list with one or no values
                        ' gives an empty collection, and Values must not be Nothing for a
                        ' drop-down item.
                        For i = 0 To MDItem.Values.Count - 2
                            newItem.Values.Add(MDItem.Values.Item(i))
                        Next
                    End If
                    _newInstance.Item.Add(newItem)
                Next
                newContent.MyItem = _newInstance.Item
                MetaContent.Content = newContent
        End Select
        ' Rebuilds the source InstanceDetails from _instanceDetails.Instance with Active forced
        ' True; this runs after the copy, so it does not affect _newInstance.
        _currInstance.InstanceDetails = New Instance With {
            .Active = True,
            .InstanceID = _instanceDetails.Instance.InstanceID,
            .Name = _instanceDetails.Instance.Name,
            .Status = _instanceDetails.Instance.Status
        }
        ' Asks for the source instance's filled forms; the reply arrives in GotFormList. UserID is
        ' sent as 0 here, whereas the save request carries Globals.UserId.
        formsManagerService.ListFilledFormsByInstanceIDAsync(New FormManagerClass With {
            .ACTIVE = True,
            .CompanyId = Globals.CompanyId,
            .UserID = 0,
            .InstanceDetails = New Instance With {
                            .InstanceID = _instanceDetails.Instance.InstanceID
                            },
            .Security = FormsManagerServiceConnector.Globals.SecurityData
        })
        ' The indicator stays on until GotFormList clears it.
        BusyIndicator.IsBusy = True
    End Sub

    Private Sub GotFormList(sender As Object, e As ListFilledFormsByInstanceIDCompletedEventArgs) Handles formsManagerService.ListFilledFormsByInstanceIDCompleted
        ' Cleared first so the indicator also goes away on failure. On any failure no lines are
        ' listed and an error message is shown.
        BusyIndicator.IsBusy = False
        Dim listOf As List(Of FilledFormData)
        If e.Error Is Nothing AndAlso Not IsNothing(e.Result) Then
            If e.Result.Success = True Then
                If Not IsNothing(e.Result.FormData) Then
                    ' Lines are added in ascending FilledFormID order; a successful result with a
                    ' null FormData list leaves the panel empty and shows no message.
                    listOf = e.Result.FormData.OrderBy(Function(b) b.FilledFormID).ToList
                    For Each fd As FilledFormData In listOf
                        ' An unnamed filled form falls back to its form name, and that text
                        ' prefills the line's description, which becomes the copy's FilledFormName
                        ' on save.
                        If String.IsNullOrEmpty(fd.FilledFormName) Then
                            fd.FilledFormName = fd.FormName
                        End If
                        Dim newCopy As New CopyFormLine With {.FormData = fd}
                        newCopy.DescriptionTextBox.Text = fd.FilledFormName
                        FormsStackPanel.Children.Add(newCopy)
                    Next
                End If
            Else
                ToastMessage.ShowErrorToast("Form List", "There was a problem loading the forms for this instance")
            End If
        Else
            ToastMessage.ShowErrorToast("Form List", "The service is unavailable at this time, please try again shortly")
        End If
    End Sub
    ''' <summary>
    ''' Hover highlight for the Save border; the sender must be a Border or the cast throws, and the
    ''' leave handler restores the base blue.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Same hover pattern for Cancel: light grey on enter, grey on leave.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Windows.Media.Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub CancelButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp
        ' The control must sit directly in a Window; setting DialogResult closes a window shown
        ' with ShowDialog and returns False to the caller.
        CType(Me.Parent, Windows.Window).DialogResult = False
    End Sub

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Nothing is built or sent unless the user answers Yes.
        Dim result As MessageBoxResult = MessageBox.Show("Click 'Yes' to copy the instance details selected", "Save as New Instance", MessageBoxButton.YesNo, MessageBoxImage.Question)
        If (result = MessageBoxResult.Yes) Then
            _newInstance.InstanceDetails.Name = InstanceNameTextBox.Text
            _newInstance.Method = FormMethodForm.Insert
            ' FormDetails is replaced on each attempt, so a repeated click does not keep forms
            ' added by an earlier attempt.
            _newInstance.FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
            _newInstance.Status = Globals.DefaultInstanceStatusID
            ' Every child of FormsStackPanel is cast to CopyFormLine; only lines with CopyCheckBox
            ' ticked become forms, using the form structure ID, the edited description and the
            ' source status.
            For Each line As CopyFormLine In FormsStackPanel.Children
                If line.CopyCheckBox.IsChecked = True Then
                    Dim formD As New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                        .ACTIVE = True,
                        .FormID = line.FormData.FormStrucId,
                        .FilledFormName = line.DescriptionTextBox.Text,
                        .Status = line.FormData.Status
                    }
                    ' With CopyDataCheckBox ticked, the source filled form is fetched by a
                    ' blocking ViewFormsData call on the UI thread, keyed by FilledFormID,
                    ' FormStrucId and the source InstanceID.
                    If line.CopyDataCheckBox.IsChecked = True Then
                        Dim fm As New FormManagerClass With {
                            .ACTIVE = True,
                            .CreatedOn = Now,
                            .CompanyId = Globals.CompanyId,
                            .UserID = Globals.UserId,
                            .FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass) From {
                                New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {
                                    .ACTIVE = True,
                                    .FilledFormID = line.FormData.FilledFormID,
                                    .FormID = line.FormData.FormStrucId
                                }
                            },
                            .InstanceDetails = New Instance,
                            .Security = FormsManagerServiceConnector.Globals.SecurityData
                        }
                        fm.InstanceDetails.InstanceID = _instanceDetails.Instance.InstanceID
                        Dim formD2 As FormsReturn = formsManagerService.ViewFormsData(fm)
                        ' If either part comes back Nothing, the form is still added but without
                        ' filled data; otherwise the first FormData entry is read, so at least one
                        ' entry is expected.
                        If (Not IsNothing(formD2.FilledForm) AndAlso Not IsNothing(formD2.FormStructure)) Then
                            ' For these two structure IDs only the keys 21, 23 and 26 that exist
                            ' in the parsed JSON are carried over, each as a string; any other
                            ' structure copies the whole filled data text. JObject.Parse throws if
                            ' the stored text is not valid JSON.
                            If (line.FormData.FormStrucId.Equals(1801) Or line.FormData.FormStrucId.Equals(1805)) Then
                                Dim carriedData As New JObject
                                Dim mydata As JObject = JObject.Parse(formD2.FilledForm.FormData(0).FormFilledData)
                                If Not IsNothing(mydata("21")) Then
                                    carriedData.Add("21", mydata("21").ToString)
                                End If

                                If Not IsNothing(mydata("23")) Then
                                    carriedData.Add("23", mydata("23").ToString)
                                End If
                                If Not IsNothing(mydata("26")) Then
                                    carriedData.Add("26", mydata("26").ToString)
                                End If
                                formD.FilledFormData = carriedData.ToString
                            Else
                                formD.FilledFormData = formD2.FilledForm.FormData(0).FormFilledData
                            End If

                        End If

                    End If
                    ' Ticked lines are added whether or not their data was copied.
                    _newInstance.FormDetails.Add(formD)
                End If
            Next
            _newInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
            ' The outcome is handled in SavedInstance.
            formsManagerService.SaveAsync(_newInstance)
        End If
    End Sub
    Private Sub SavedInstance(sender As Object, e As SaveCompletedEventArgs) Handles formsManagerService.SaveCompleted
        Me.BusyIndicator.IsBusy = False
        ' A service error or null result shows the unavailable message; a result with Success
        ' False shows the heading followed by each errorText on its own line.
        If (e.Error Is Nothing AndAlso Not IsNothing(e.Result)) Then
            If e.Result.Success Then
                ToastMessage.ShowToast("Instance Creation", "Instance copied successfully")
                ' Closing with DialogResult True tells the caller the copy was saved; as with
                ' Cancel, the parent must be a Window.
                CType(Me.Parent, Windows.Window).DialogResult = True
            Else
                Dim savErr As ObjectModel.ObservableCollection(Of Errors) = e.Result.Errors
                Dim errorLines As String = ""
                For Each s As Errors In savErr
                    errorLines = errorLines + s.errorText + vbCrLf
                Next
                ToastMessage.ShowErrorToast("Form Creation", "There was a problem saving the details" + vbCrLf + errorLines)
            End If
        Else
            ToastMessage.ShowErrorToast("Form Creation", "The service is unavailable at this time, please try again shortly")
        End If
    End Sub


End Class
