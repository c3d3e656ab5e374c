' Shows the saved versions of a form in two side-by-side panes, lets the user open sub-forms
' inside a displayed version, and sends a chosen version back to the service as a restore. The
' constructor requests the version list. GotHistory adds the reply to one of three collections,
' chosen by CurrentHistoryLocation, and then asks for the user list. GetUsers attaches the
' matching user to each version and binds the grids. Picking a version builds a read-only
' MainWindow from its JSON and shows it in that pane; picking a SubFormControl inside that window
' sets the location to left or right and repeats the history request for the sub-form's id. The
' left and right MainWindow lists work as navigation stacks whose last entry is the one shown, and
' the four restore handlers send a stamped copy of a version whose outcome SavedForm reports.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Newtonsoft.Json.Linq
Imports FormsCreator.FormBuilder

''' <summary>
''' The two service clients are held WithEvents, so their completion events are routed to the
''' Handles methods below for as long as these fields hold them.
''' </summary>
Public Class FormHistory
    Private _formStructureClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
    Private _userCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass
    Private _main As Main
    Private _allForms As AllForms
    ''' <summary>
    ''' Versions of the form the view was opened for. Both top grids bind this same collection, so
    ''' each pane can pick any version for comparison.
    ''' </summary>
    Public Property History As New ObservableCollection(Of HistoryDetails)
    ''' <summary>
    ''' Versions of the sub-form last picked in the left pane. LeftSubForm clears it before each
    ''' sub-form request, so versions of an earlier sub-form don't stay in the list.
    ''' </summary>
    Public Property leftSubFormHistory As New ObservableCollection(Of HistoryDetails)
    Public Property rightSubFormHistory As New ObservableCollection(Of HistoryDetails)
    ''' <summary>
    ''' Last user list received. Each version's creator is found by matching UserID to CreatedBy.
    ''' When a request fails it is set to an empty list rather than left as Nothing, so the lookup
    ''' can still run.
    ''' </summary>
    Private _users As ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult)
    ''' <summary>
    ''' Navigation stack for the left pane. The first entry is the top-level version picked in
    ''' FormHistoryGridViewLeft, and later entries are sub-form versions opened from it. The last
    ''' entry is always the one placed in ContentControlLeft.
    ''' </summary>
    Private leftSubForms As New List(Of MainWindow)
    Private rightSubForms As New List(Of MainWindow)
    Private SubFormContent As MainWindow
    ''' <summary>
    ''' One reader is shared by every pane to rebuild a version's controls from its FormData JSON.
    ''' </summary>
    Private _readJSON As New FormDesignReadJSON
    Private WithEvents newFormCreatorService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient
    Private WithEvents newUserService As UserManagementServiceConnector.UserManagementSvc.UserClient
    ''' <summary>
    ''' Tells GotHistory and GetUsers which collection and grid a history reply belongs to. It is
    ''' set before each ShowHistoryAsync call and read when the replies arrive, so those handlers
    ''' use whatever value the most recent request set.
    ''' </summary>
    Private CurrentHistoryLocation As HistoryLocation

    ''' <summary>
    ''' main is the form's own history; left and right are sub-form histories for each pane.
    ''' </summary>
    Private Enum HistoryLocation
        main
        left
        right
    End Enum

    ''' <summary>
    ''' The parent Main and the AllForms view are kept so the close button can put AllForms back
    ''' into Main's content area and the busy indicator can be driven from here.
    ''' </summary>
    Public Sub New(formStructureClass As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass, userCredentials As UserManagementServiceConnector.UserManagementSvc.UserClass, main As Main, allForms As AllForms)
        newFormCreatorService = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
        newUserService = UserManagementServiceConnector.UserManagementServiceInstance.GetNewInstance()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _formStructureClass = formStructureClass
        _userCredentials = userCredentials
        _main = main
        _allForms = allForms


        ' The history request carries only the caller's security details, the form id, the active
        ' flag and the company. The reply arrives through ShowHistoryCompleted.
        Dim newForm As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
        newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
        newForm.Security.UserName = _userCredentials.AccessDetails.UserName
        newForm.Security.Password = _userCredentials.AccessDetails.Password
        newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
        newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
        ' The id comes from the constructor argument, not from any selected row.
        newForm.FormID = formStructureClass.FormID
        newForm.Active = True
        newForm.CompanyID = Globals.CompanyId

        ' The indicator stays on until GetUsers runs, or until GotHistory finds an error or no
        ' versions.
        _main.BusyIndicator.IsBusy = True
        ' Set before the call so the reply is added to History and bound to the top grids.
        Me.CurrentHistoryLocation = HistoryLocation.main
        newFormCreatorService.ShowHistoryAsync(newForm)


    End Sub

    ''' <summary>
    ''' Handles every ShowHistory reply, both for the form itself and for sub-forms. A reply with no
    ''' error and at least one entry is appended to the collection chosen by CurrentHistoryLocation,
    ''' and the user list is then requested. An error, a null result or an empty list ends the load
    ''' here with a message, and the grids are not rebound.
    ''' </summary>
    Private Sub GotHistory(sender As Object, e As FormsCreatorServiceConnector.FormsCreatorSvc.ShowHistoryCompletedEventArgs) Handles newFormCreatorService.ShowHistoryCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Count > 0 Then
            Dim historyObject As ObservableCollection(Of HistoryDetails)
            Select Case CurrentHistoryLocation
                Case HistoryLocation.left
                    historyObject = Me.leftSubFormHistory
                Case HistoryLocation.right
                    historyObject = Me.rightSubFormHistory
                Case Else
                    historyObject = Me.History
            End Select

            ' Each returned entry becomes one row, keeping only its Forms structure. History
            ' itself is never cleared, so its rows are only ever appended; the two sub-form
            ' collections are cleared by LeftSubForm and RightSubForm before their requests.
            For Each item As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass In e.Result
                historyObject.Add(New HistoryDetails With {.FormStrucure = item.Forms})
            Next
            ' The busy indicator stays on across this second call and is cleared in GetUsers. The
            ' grids are bound only there, so the versions added above appear once the user list
            ' request returns.
            newUserService.ListUsersAsync(_userCredentials)
        Else
            ' No second request follows on this path, so the indicator has to be cleared here.
            _main.BusyIndicator.IsBusy = False

            ' An error message includes the service's own text; a successful but empty reply gets
            ' the no-history message instead.
            If e.Error IsNot Nothing Then
                MessageBox.Show("There has been a problem with retrieving the history" & vbNewLine & e.Error.Message, "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            Else
                MessageBox.Show("There is no history for this form", "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Second half of each history load. It clears the busy indicator and keeps the user list, or
    ''' an empty one on failure. It then sets User on each version whose CreatedBy equals a UserID
    ''' and binds the grid that matches CurrentHistoryLocation.
    ''' </summary>
    Private Sub GetUsers(ByVal sender As Object, ByVal e As UserManagementServiceConnector.UserManagementSvc.ListUsersCompletedEventArgs) Handles newUserService.ListUsersCompleted
        _main.BusyIndicator.IsBusy = False

        ' Exceptions from the lookup or the binding are shown with their own message under the
        ' Users caption. In that case the grid for this location is not rebound.
        Try
            ' An error or missing user list is reported, and the versions are still bound.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Me._users = e.Result
            Else
                ' If an earlier reply succeeded, its list is kept, so lookups still find those
                ' users.
                If Me._users Is Nothing Then Me._users = New ObservableCollection(Of UserManagementServiceConnector.UserManagementSvc.UserResult)
                MessageBox.Show("There has been a problem with retrieving the users", "Users", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
                Dim historyObject As ObservableCollection(Of HistoryDetails)
                Select Case CurrentHistoryLocation
                    Case HistoryLocation.left
                        historyObject = Me.leftSubFormHistory
                    Case HistoryLocation.right
                        historyObject = Me.rightSubFormHistory
                    Case Else
                        historyObject = Me.History
                End Select
                For Each histItem In historyObject
                    ' SingleOrDefault throws if two users share a UserID, which sends control to
                    ' the Catch below. A version with no matching user keeps whatever User it
                    ' already had.
                    Dim user = _users.SingleOrDefault(Function(b) b.UserID.Equals(histItem.FormStrucure.CreatedBy))
                    If user IsNot Nothing Then
                        histItem.User = user
                    End If
                Next
                ' Only the grid for the current location is touched, so the other pane's grids
                ' keep their contents.
                Select Case CurrentHistoryLocation
                    Case HistoryLocation.left
                        ' Setting ItemsSource to Nothing first makes the grid take the collection
                        ' afresh rather than keep its previous binding state.
                        SubHistoryGridViewLeft.ItemsSource = Nothing
                        SubHistoryGridViewLeft.ItemsSource = leftSubFormHistory
                        If leftSubFormHistory.Count > 0 Then
                            ' A sub-form with no versions never reaches this point, because
                            ' GotHistory stops on an empty reply. In that case the grid shows the
                            ' collection that LeftSubForm emptied.
                            SubHistoryGridViewLeft.Visibility = Windows.Visibility.Visible
                            LeftSubGridTitle.Visibility = Windows.Visibility.Visible
                        End If
                    Case HistoryLocation.right
                        SubHistoryGridViewRight.ItemsSource = Nothing
                        SubHistoryGridViewRight.ItemsSource = rightSubFormHistory
                        If rightSubFormHistory.Count > 0 Then
                            SubHistoryGridViewRight.Visibility = Windows.Visibility.Visible
                            RightSubGridTitle.Visibility = Windows.Visibility.Visible
                        End If
                    Case Else
                        ' Both top grids bind the one History collection.
                        FormHistoryGridViewLeft.ItemsSource = History
                        FormHistoryGridViewRight.ItemsSource = History
                End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Users", MessageBoxButton.OK, MessageBoxImage.Information)
        End Try


    End Sub

    ''' <summary>
    ''' Hover feedback shared by the close button and all four restore buttons. The sender must be a
    ''' Border, or the cast throws.
    ''' </summary>
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles LeftSelectedButton.MouseEnter, CloseButton.MouseEnter, RightSubSelectedButton.MouseEnter, LeftSubSelectedButton.MouseEnter, RightSelectedButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)

    End Sub

    ''' <summary>
    ''' Puts back the gray background when the pointer leaves any of the same five buttons.
    ''' </summary>
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles LeftSelectedButton.MouseLeave, CloseButton.MouseLeave, RightSubSelectedButton.MouseLeave, LeftSubSelectedButton.MouseLeave, RightSelectedButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Returns Main's content area to the AllForms view passed to the constructor.
    ''' </summary>
    Private Sub CloseButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles CloseButton.MouseLeftButtonUp
        _main.MainContentControl.Content = _allForms
        'Remove BreadCrumb of selected Form
        Globals.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
    End Sub

    ''' <summary>
    ''' Opens a top-level version in the left pane. It hides the left sub-form grid, title and back
    ''' button, resets the left stack to this one window and renders the version read-only. It only
    ''' runs when something is selected, so a cleared selection leaves the pane as it is.
    ''' </summary>
    Private Sub FormHistoryGridViewLeft_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles FormHistoryGridViewLeft.SelectionChanged
        If FormHistoryGridViewLeft.SelectedItem IsNot Nothing Then
            SubHistoryGridViewLeft.Visibility = Windows.Visibility.Collapsed
            LeftSubGridTitle.Visibility = Windows.Visibility.Collapsed
            SubLeftBackButton.Visibility = Windows.Visibility.Collapsed

            leftSubForms.Clear()
            Dim selectedItem As HistoryDetails = DirectCast(FormHistoryGridViewLeft.SelectedItem, HistoryDetails)
            ' Only the version's name and id vary between calls. The sub-form open handlers differ
            ' only in also passing the id as the fourth argument.
            leftSubForms.Add(New MainWindow(selectedItem.FormStrucure.FormName, selectedItem.FormStrucure.FormID, 0, 0, Nothing, Nothing, Nothing, Nothing, 0, Nothing, False, 0, Nothing, False, 0, False))
            ' The cancel, save, JSON, draft and publish buttons are hidden, so the shown version
            ' can't be saved or changed from here.
            leftSubForms(0).BtnCancel.Visibility = Windows.Visibility.Collapsed
            leftSubForms(0).BtnSaveForm.Visibility = Windows.Visibility.Collapsed
            leftSubForms(0).ThirdColumn.Width = New GridLength(0)
            leftSubForms(0).Row1.Height = New GridLength(0)
            leftSubForms(0).Row2.Height = New GridLength(1)
            leftSubForms(0).Row3.Height = New GridLength(2)
            leftSubForms(0).BtnSaveJson.Visibility = Windows.Visibility.Collapsed
            leftSubForms(0).BtnOpenJson.Visibility = Windows.Visibility.Collapsed
            leftSubForms(0).BtnSaveDraft.Visibility = Windows.Visibility.Collapsed
            leftSubForms(0).BtnPublish.Visibility = Windows.Visibility.Collapsed
            Try
                ' formIsLoading is raised around FillFormCreator and lowered on both the success
                ' and failure paths, so a parse or fill error doesn't leave the flag set for the
                ' rest of the program.
                Globals.formIsLoading = True
                Dim objForm = JObject.Parse(selectedItem.FormStrucure.FormData)
                ' Builds the controls described by the parsed JSON into the new window's
                ' ControlStackPanel.
                _readJSON.FillFormCreator(objForm, leftSubForms(0).ControlStackPanel, True, Nothing, False, False, 0, Nothing, False)
                Globals.formIsLoading = False
            Catch ex As Exception
                Globals.formIsLoading = False
                MessageBox.Show("There has been a problem with displaying this version" & vbNewLine & ex.Message, "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End Try
            ' The window is shown even when loading failed, holding whatever controls were added
            ' before the error.
            ContentControlLeft.Content = leftSubForms(0)
            ' Picking a control inside the shown version raises controlItemChanged, which
            ' LeftSubForm turns into a sub-form history request.
            AddHandler leftSubForms(0).controlItemChanged, AddressOf LeftSubForm
        End If
    End Sub

    ''' <summary>
    ''' Right-pane counterpart of the left handler, using rightSubForms, the right sub-form grid and
    ''' ContentControlRight.
    ''' </summary>
    Private Sub FormHistoryGridViewRight_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles FormHistoryGridViewRight.SelectionChanged
        If FormHistoryGridViewRight.SelectedItem IsNot Nothing Then
            SubHistoryGridViewRight.Visibility = Windows.Visibility.Collapsed
            RightSubGridTitle.Visibility = Windows.Visibility.Collapsed
            SubRightBackButton.Visibility = Windows.Visibility.Collapsed

            If rightSubForms.Count > 0 Then
                rightSubForms.Clear()
            End If
            Dim selectedItem As HistoryDetails = DirectCast(FormHistoryGridViewRight.SelectedItem, HistoryDetails)
            rightSubForms.Add(New MainWindow(selectedItem.FormStrucure.FormName, selectedItem.FormStrucure.FormID, 0, 0, Nothing, Nothing, Nothing, Nothing, 0, Nothing, False, 0, Nothing, False, 0, False))
            rightSubForms(0).BtnCancel.Visibility = Windows.Visibility.Collapsed
            rightSubForms(0).BtnSaveForm.Visibility = Windows.Visibility.Collapsed
            rightSubForms(0).ThirdColumn.Width = New GridLength(0)
            rightSubForms(0).Row1.Height = New GridLength(0)
            rightSubForms(0).Row2.Height = New GridLength(1)
            rightSubForms(0).Row3.Height = New GridLength(2)
            rightSubForms(0).BtnSaveJson.Visibility = Windows.Visibility.Collapsed
            rightSubForms(0).BtnOpenJson.Visibility = Windows.Visibility.Collapsed
            rightSubForms(0).BtnSaveDraft.Visibility = Windows.Visibility.Collapsed
            rightSubForms(0).BtnPublish.Visibility = Windows.Visibility.Collapsed
            Try
                Globals.formIsLoading = True
                Dim objForm = JObject.Parse(selectedItem.FormStrucure.FormData)
                _readJSON.FillFormCreator(objForm, rightSubForms(0).ControlStackPanel, True, Nothing, False, False, 0, Nothing, False)
                Globals.formIsLoading = False
            Catch ex As Exception
                Globals.formIsLoading = False
                MessageBox.Show("There has been a problem with displaying this version" & vbNewLine & ex.Message, "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End Try
            ContentControlRight.Content = rightSubForms(0)
            AddHandler rightSubForms(0).controlItemChanged, AddressOf RightSubForm
        End If
    End Sub

    ''' <summary>
    ''' Called when a control in a left-pane window is picked, and also by the left back button. If
    ''' the control is a SubFormControl, it clears the left sub-form versions, sets the location to
    ''' left and requests history for the sub-form's SubFid; the reply then runs through GotHistory
    ''' and GetUsers. Any other control hides the left sub-form grid and title, and a null item does
    ''' nothing.
    ''' </summary>
    Private Sub LeftSubForm(item As Telerik.Windows.Controls.RadListBoxItem)
        If item IsNot Nothing Then
            ' This is an exact type check, so a subclass of SubFormControl takes the else branch.
            ' item.Content must be a ContentControl with non-null Content, or the cast or GetType
            ' throws.
            If CType(item.Content, ContentControl).Content.GetType Is GetType(SubFormControl) Then
                Dim subFormControl As SubFormControl = CType(CType(item.Content, ContentControl).Content, SubFormControl)
                leftSubFormHistory.Clear()
                Me.CurrentHistoryLocation = HistoryLocation.left
                Dim newForm As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                ' FormID is sent as text, so SubFid is converted with ToString.
                newForm.FormID = subFormControl.SubFid.ToString
                newForm.Active = True
                newForm.CompanyID = Globals.CompanyId

                _main.BusyIndicator.IsBusy = True
                newFormCreatorService.ShowHistoryAsync(newForm)
            Else
                SubHistoryGridViewLeft.Visibility = Windows.Visibility.Collapsed
                LeftSubGridTitle.Visibility = Windows.Visibility.Collapsed
            End If
        End If

    End Sub

    ''' <summary>
    ''' Right-pane counterpart of LeftSubForm, filling rightSubFormHistory and showing the right
    ''' sub-form grid.
    ''' </summary>
    Private Sub RightSubForm(item As Telerik.Windows.Controls.RadListBoxItem)
        If item IsNot Nothing Then
            If CType(item.Content, ContentControl).Content.GetType Is GetType(SubFormControl) Then
                Dim subFormControl As SubFormControl = CType(CType(item.Content, ContentControl).Content, SubFormControl)
                rightSubFormHistory.Clear()
                Me.CurrentHistoryLocation = HistoryLocation.right
                Dim newForm As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                newForm.FormID = subFormControl.SubFid.ToString
                newForm.Active = True
                newForm.CompanyID = Globals.CompanyId

                _main.BusyIndicator.IsBusy = True
                newFormCreatorService.ShowHistoryAsync(newForm)
            Else
                SubHistoryGridViewRight.Visibility = Windows.Visibility.Collapsed
                RightSubGridTitle.Visibility = Windows.Visibility.Collapsed
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a sub-form version picked in the left sub-form grid on top of the left stack. If the
    ''' top window's MainFid equals the picked version's FormID, that window is removed before the
    ''' new one is added, so switching between versions replaces the top instead of stacking.
    ''' Example: with two windows on the stack, a match gives remove then add, which still leaves
    ''' two windows; no match leaves three.
    ''' </summary>
    Private Sub openSubFormLeft(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles SubHistoryGridViewLeft.SelectionChanged
        If SubHistoryGridViewLeft.SelectedItem IsNot Nothing Then
            ' The grid, title and back button stay visible because a sub-form window now sits
            ' above its parent.
            SubHistoryGridViewLeft.Visibility = Windows.Visibility.Visible
            LeftSubGridTitle.Visibility = Windows.Visibility.Visible
            SubLeftBackButton.Visibility = Windows.Visibility.Visible

            Dim selectedItem As HistoryDetails = DirectCast(SubHistoryGridViewLeft.SelectedItem, HistoryDetails)
            ' Last needs a non-empty stack, so this relies on a top-level version having been
            ' opened first in this pane.
            If leftSubForms.Last.MainFid.Equals(selectedItem.FormStrucure.FormID) Then
                leftSubForms.Remove(leftSubForms.Last)
            End If
            leftSubForms.Add(New MainWindow(selectedItem.FormStrucure.FormName, selectedItem.FormStrucure.FormID, 0, selectedItem.FormStrucure.FormID, Nothing, Nothing, Nothing, Nothing, 0, Nothing, False, 0, Nothing, False, 0, False))
            ' This is the index of the window just added; every following step configures that top
            ' window.
            Dim listCount As Integer = leftSubForms.Count - 1
            leftSubForms(listCount).BtnCancel.Visibility = Windows.Visibility.Collapsed
            leftSubForms(listCount).BtnSaveForm.Visibility = Windows.Visibility.Collapsed
            leftSubForms(listCount).ThirdColumn.Width = New GridLength(0)
            leftSubForms(listCount).Row1.Height = New GridLength(0)
            leftSubForms(listCount).Row2.Height = New GridLength(1)
            leftSubForms(listCount).Row3.Height = New GridLength(2)
            leftSubForms(listCount).BtnSaveJson.Visibility = Windows.Visibility.Collapsed
            leftSubForms(listCount).BtnOpenJson.Visibility = Windows.Visibility.Collapsed
            leftSubForms(listCount).BtnSaveDraft.Visibility = Windows.Visibility.Collapsed
            leftSubForms(listCount).BtnPublish.Visibility = Windows.Visibility.Collapsed
            Try
                Globals.formIsLoading = True
                Dim objForm = JObject.Parse(selectedItem.FormStrucure.FormData)
                _readJSON.FillFormCreator(objForm, leftSubForms(listCount).ControlStackPanel, True, Nothing, False, False, 0, Nothing, False)
                Globals.formIsLoading = False
            Catch ex As Exception
                Globals.formIsLoading = False
                MessageBox.Show("There has been a problem with displaying this version" & vbNewLine & ex.Message, "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End Try
            ContentControlLeft.Content = leftSubForms(listCount)
            ' Controls inside this sub-form version can start a further sub-form lookup, so
            ' nesting can go deeper than one level.
            AddHandler leftSubForms(listCount).controlItemChanged, AddressOf LeftSubForm

        End If

    End Sub

    ''' <summary>
    ''' Right-pane counterpart of openSubFormLeft, using rightSubForms and ContentControlRight.
    ''' </summary>
    Private Sub openSubFormRight(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles SubHistoryGridViewRight.SelectionChanged
        If SubHistoryGridViewRight.SelectedItem IsNot Nothing Then
            SubHistoryGridViewRight.Visibility = Windows.Visibility.Visible
            RightSubGridTitle.Visibility = Windows.Visibility.Visible
            SubRightBackButton.Visibility = Windows.Visibility.Visible

            Dim selectedItem As HistoryDetails = DirectCast(SubHistoryGridViewRight.SelectedItem, HistoryDetails)
            If rightSubForms.Last.MainFid.Equals(selectedItem.FormStrucure.FormID) Then
                rightSubForms.Remove(rightSubForms.Last)
            End If
            rightSubForms.Add(New MainWindow(selectedItem.FormStrucure.FormName, selectedItem.FormStrucure.FormID, 0, selectedItem.FormStrucure.FormID, Nothing, Nothing, Nothing, Nothing, 0, Nothing, False, 0, Nothing, False, 0, False))
            Dim listCount As Integer = rightSubForms.Count - 1
            rightSubForms(listCount).BtnCancel.Visibility = Windows.Visibility.Collapsed
            rightSubForms(listCount).BtnSaveForm.Visibility = Windows.Visibility.Collapsed
            rightSubForms(listCount).ThirdColumn.Width = New GridLength(0)
            rightSubForms(listCount).Row1.Height = New GridLength(0)
            rightSubForms(listCount).Row2.Height = New GridLength(1)
            rightSubForms(listCount).Row3.Height = New GridLength(2)
            rightSubForms(listCount).BtnSaveJson.Visibility = Windows.Visibility.Collapsed
            rightSubForms(listCount).BtnOpenJson.Visibility = Windows.Visibility.Collapsed
            rightSubForms(listCount).BtnSaveDraft.Visibility = Windows.Visibility.Collapsed
            rightSubForms(listCount).BtnPublish.Visibility = Windows.Visibility.Collapsed
            Try
                Globals.formIsLoading = True
                Dim objForm = JObject.Parse(selectedItem.FormStrucure.FormData)
                _readJSON.FillFormCreator(objForm, rightSubForms(listCount).ControlStackPanel, True, Nothing, False, False, 0, Nothing, False)
                Globals.formIsLoading = False
            Catch ex As Exception
                Globals.formIsLoading = False
                MessageBox.Show("There has been a problem with displaying this version" & vbNewLine & ex.Message, "Form History", MessageBoxButton.OK, MessageBoxImage.Information)
            End Try
            ContentControlRight.Content = rightSubForms(listCount)
            AddHandler rightSubForms(listCount).controlItemChanged, AddressOf RightSubForm
        End If
    End Sub

    ''' <summary>
    ''' Pops the top window off the left stack and shows the one beneath it. It hides the back
    ''' button once only the top-level window is left. It then re-runs LeftSubForm for the control
    ''' still selected in that window, so the sub-form grid matches it. Example: with three windows,
    ''' two remain and the button stays; with two, one remains and the button is hidden.
    ''' </summary>
    Private Sub subLeftBackButtonClick() Handles SubLeftBackButton.MouseLeftButtonUp
        leftSubForms.RemoveAt(leftSubForms.Count - 1)
        ContentControlLeft.Content = leftSubForms(leftSubForms.Count - 1)
        If leftSubForms.Count < 2 Then
            SubLeftBackButton.Visibility = Windows.Visibility.Collapsed
        End If
        ' SelectedItem must be a RadListBoxItem or Nothing for this cast. With Nothing,
        ' LeftSubForm returns at once and the grid keeps its contents.
        Dim item = CType(leftSubForms(leftSubForms.Count - 1).ControlStackPanel.SelectedItem, Telerik.Windows.Controls.RadListBoxItem)
        LeftSubForm(item)
    End Sub

    ''' <summary>
    ''' Pops and shows the previous right-pane window and hides the back button when one entry is
    ''' left. It does not request the sub-form history again, so the right sub-form grid keeps the
    ''' versions it last loaded.
    ''' </summary>
    Private Sub subRightBackButtonClick() Handles SubRightBackButton.MouseLeftButtonUp
        rightSubForms.RemoveAt(rightSubForms.Count - 1)
        ContentControlRight.Content = rightSubForms(rightSubForms.Count - 1)
        If rightSubForms.Count < 2 Then
            SubRightBackButton.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' Restores the version selected in the top-left grid after a yes/no prompt. The busy indicator
    ''' is set before the prompt and cleared on No. On Yes it stays on until SavedForm handles the
    ''' reply.
    ''' </summary>
    Private Sub LeftRestoreClicked() Handles LeftSelectedButton.MouseLeftButtonUp
        Dim historyItem As HistoryDetails = CType(Me.FormHistoryGridViewLeft.SelectedItem, HistoryDetails)
        If historyItem IsNot Nothing AndAlso historyItem.FormStrucure IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            ' With vbYesNo the answer can only be Yes or No, so any answer other than No goes
            ' ahead with the restore.
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to restore form saved on: " + historyItem.FormStrucure.CreatedOn, vbYesNo, "Confirm Restoration")
            If result = vbNo Then
                _main.BusyIndicator.IsBusy = False
            Else
                ' The copy gets new security details, the RESTORE method, the current user as
                ' creator, the current time as CreatedOn and the current company, while its other
                ' fields stay as in the saved version.
                Dim newForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CopyForm(historyItem.FormStrucure)
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                newForm.Active = True
                newForm.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.RESTORE
                newForm.CreatedBy = Globals.UserId
                newForm.CreatedOn = Now
                newForm.CompanyID = Globals.CompanyId

                ' The reply arrives in SavedForm.
                newFormCreatorService.FormsFunctionsAsync(newForm)
            End If
        Else
            ' With no selection, or a row without a structure, only a toast appears and the busy
            ' indicator is left as it is.
            Themes.ToastMessage.ShowErrorToast("No Form Selected", "Please select a form structure that you want to restore")
        End If
    End Sub

    ''' <summary>
    ''' Same restore flow for the version selected in the top-right grid.
    ''' </summary>
    Private Sub RightRestoreClicked() Handles RightSelectedButton.MouseLeftButtonUp
        Dim historyItem As HistoryDetails = CType(Me.FormHistoryGridViewRight.SelectedItem, HistoryDetails)
        If historyItem IsNot Nothing AndAlso historyItem.FormStrucure IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to restore form saved on: " + historyItem.FormStrucure.CreatedOn, vbYesNo, "Confirm Restoration")
            If result = vbNo Then
                _main.BusyIndicator.IsBusy = False
            Else
                Dim newForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CopyForm(historyItem.FormStrucure)
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                newForm.Active = True
                newForm.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.RESTORE
                newForm.CreatedBy = Globals.UserId
                newForm.CreatedOn = Now
                newForm.CompanyID = Globals.CompanyId

                newFormCreatorService.FormsFunctionsAsync(newForm)
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("No Form Selected", "Please select a form structure that you want to restore")
        End If
    End Sub

    ''' <summary>
    ''' Same restore flow for a version selected in the left sub-form grid, so a sub-form version
    ''' can be restored on its own.
    ''' </summary>
    Private Sub LeftSubRestoreClicked() Handles LeftSubSelectedButton.MouseLeftButtonUp
        Dim historyItem As HistoryDetails = CType(Me.SubHistoryGridViewLeft.SelectedItem, HistoryDetails)
        If historyItem IsNot Nothing AndAlso historyItem.FormStrucure IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to restore form saved on: " + historyItem.FormStrucure.CreatedOn, vbYesNo, "Confirm Restoration")
            If result = vbNo Then
                _main.BusyIndicator.IsBusy = False
            Else
                Dim newForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CopyForm(historyItem.FormStrucure)
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                newForm.Active = True
                newForm.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.RESTORE
                newForm.CreatedBy = Globals.UserId
                newForm.CreatedOn = Now
                newForm.CompanyID = Globals.CompanyId

                newFormCreatorService.FormsFunctionsAsync(newForm)
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("No Form Selected", "Please select a form structure that you want to restore")
        End If
    End Sub

    ''' <summary>
    ''' Same restore flow for a version selected in the right sub-form grid.
    ''' </summary>
    Private Sub RightSubRestoreClicked() Handles RightSubSelectedButton.MouseLeftButtonUp
        Dim historyItem As HistoryDetails = CType(Me.SubHistoryGridViewRight.SelectedItem, HistoryDetails)
        If historyItem IsNot Nothing AndAlso historyItem.FormStrucure IsNot Nothing Then
            _main.BusyIndicator.IsBusy = True
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to restore form saved on: " + historyItem.FormStrucure.CreatedOn, vbYesNo, "Confirm Restoration")
            If result = vbNo Then
                _main.BusyIndicator.IsBusy = False
            Else
                Dim newForm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass = CopyForm(historyItem.FormStrucure)
                newForm.Security = New FormsCreatorServiceConnector.FormsCreatorSvc.SecurityClass
                newForm.Security.UserName = _userCredentials.AccessDetails.UserName
                newForm.Security.Password = _userCredentials.AccessDetails.Password
                newForm.Security.Encryption = _userCredentials.UserSecurity.Encryption
                newForm.Security.Transaction = _userCredentials.UserSecurity.Transaction
                newForm.Active = True
                newForm.Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.RESTORE
                newForm.CreatedBy = Globals.UserId
                newForm.CreatedOn = Now
                newForm.CompanyID = Globals.CompanyId

                newFormCreatorService.FormsFunctionsAsync(newForm)
            End If
        Else
            Themes.ToastMessage.ShowErrorToast("No Form Selected", "Please select a form structure that you want to restore")
        End If
    End Sub

    ''' <summary>
    ''' Handles every FormsFunctions reply; in this view those requests come only from the four
    ''' restore handlers. It clears the busy indicator first and then shows one of three toasts.
    ''' </summary>
    Private Sub SavedForm(ByVal sender As Object, ByVal e As FormsCreatorServiceConnector.FormsCreatorSvc.FormsFunctionsCompletedEventArgs) Handles newFormCreatorService.FormsFunctionsCompleted
        _main.BusyIndicator.IsBusy = False
        ' A reply with no error, a result and no error entries counts as a successful restore;
        ' error entries are listed, and anything else is reported as the service being unavailable.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso (e.Result.Errors Is Nothing OrElse Not e.Result.Errors.Any()) Then
            Themes.ToastMessage.ShowToast("Form History", "Form was restored successfully.")
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Adds a newline after each error text. Example: errors "A" and "B" give "A",
                ' newline, "B", newline. Errors is not Nothing here, because the Nothing case
                ' already took the success branch.
                Dim errorText = e.Result.Errors.Aggregate("", Function(current, term) current + term.ErrorText + vbNewLine)
                Themes.ToastMessage.ShowErrorToast("Form History", "There was a problem saving the form details" & vbNewLine & errorText)
            Else
                Themes.ToastMessage.ShowErrorToast("Form History", "The service is unavailable at this time, please try again shortly")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The copy is a round trip through a JObject, so it carries what Json.NET serializes for this
    ''' type. The caller then overwrites Security and the other restore fields on the copy only.
    ''' </summary>
    Private Function CopyForm(form As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass) As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass
        ' A separate instance, so the version row shown in the grid keeps its own values.
        Return JObject.FromObject(form).ToObject(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass)()
    End Function


End Class
