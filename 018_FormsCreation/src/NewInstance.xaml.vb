' Builds and submits a new instance record: the constructor seeds an empty FormManagerClass and
' asks the forms creator service for groups, forms and group assignments, and the completion
' handler turns these into a tree of groups whose form leaves each carry a quantity spinner. A
' combo box swaps a person, company, property or item editor into a content control, bound to the
' matching sub-object of the pending instance. Saving walks the checked form nodes, expands each
' into one SelectedForm per unit of quantity, and lets the user name them in a modal dialog. It
' then sends the instance to the forms manager service, whose completion handler returns to the
' instances list. The busy indicator is raised in Refresh and cleared after the tree is built or
' when loading fails.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls
Imports Themes

Public Class NewInstance
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on GotEverything and SavedInstance bind to the
    ''' clients' completion events.
    ''' </summary>
    Dim WithEvents newCreatorNewService As FormsCreationServiceClient
    Dim WithEvents newFormsManagerService As FormsManagerServiceClient

    Sub New(main As Main, myInstances As MyInstances)

        newCreatorNewService = FormsCreatorServiceInstance.GetNewInstance
        newFormsManagerService = FormsManagerServiceInstance.GetNewInstance
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _main = main
        _myInstances = myInstances
        ' All four metadata sub-objects are created up front, so whichever editor the combo box
        ' loads gets a non-null object to bind to, and the others still go out with the instance.
        _newInstance.Building = New MDProperty
        _newInstance.person = New MDPerson
        _newInstance.Company = New MDCompany
        _newInstance.Item = New ObjectModel.ObservableCollection(Of MDItem)
        _newInstance.CompanyId = Globals.CompanyId
        _newInstance.UserID = Globals.UserId
        _newInstance.ACTIVE = True

        _newInstance.InstanceDetails = New Instance With {
            .Active = True,
            .Name = "",
            .Status = Globals.DefaultInstanceStatusID
        }

        ' Setting SelectedIndex raises SelectionChanged when the index changes, which loads the
        ' editor for the stored metadata type.
        MetaDataComboBox.SelectedIndex = _newInstance.MetaDataType

        ' Refresh reads _main, so it has to run after _main is assigned above.
        Refresh()

    End Sub

    ''' <summary>
    ''' Shows the busy indicator and starts the asynchronous load; the reply arrives in
    ''' GotEverything.
    ''' </summary>
    Sub Refresh()
        _main.BusyIndicator.IsBusy = True
        Dim s As New FormStructureClass With {
            .CompanyID = Globals.CompanyId,
            .Active = True,
            .UserID = Globals.UserId,
            .Security = FormsCreatorServiceConnector.Globals.SecurityData
        }
        newCreatorNewService.ListGroupsAndAssignedFormsAsync(s)
    End Sub

    ''' <summary>
    ''' Handles three outcomes: success stores the three lists and builds the tree, a service-side
    ''' failure lists the returned errors, and a transport error or null result shows a generic
    ''' message.
    ''' </summary>
    Private Sub GotEverything(sender As Object, e As ListGroupsAndAssignedFormsCompletedEventArgs) Handles newCreatorNewService.ListGroupsAndAssignedFormsCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            _groups = e.Result.ComapnyFormGroups.ToList()
            _forms = e.Result.CompanyForm.ToList()
            _assignedGroups = e.Result.AssignGroups_Forms.ToList()
            PopulateTreeView()
        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' Folds the errors into one string starting from empty: errors "A" and "B" give "A",
            ' line break, "B", line break.
            Dim errorMessage = e.Result.Errors.Aggregate("", Function(current, term) current & term.ErrorText & vbcrlf)
            MessageBox.Show("There was a problem retrieving the form details" & vbCrLf & errorMessage, "Form Creator", MessageBoxButton.OK)
        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creator", MessageBoxButton.OK)

        End If
        ' On every non-success path PopulateTreeView does not run, so the busy indicator is
        ' cleared here instead.
        If Not (e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success) Then
            _main.BusyIndicator.IsBusy = False
        End If

    End Sub

    Private _main As Main

    Public Property SelectedForms As New ObjectModel.ObservableCollection(Of SelectedForm)


    ''' <summary>
    ''' Builds a group node and, recursively, a child node for each group whose GroupParentID equals
    ''' this group's FromGrpId. The Tag keeps the group so FindTreeItem can match it later.
    ''' </summary>
    Private Function AddItemCheckForChildren(group As FormsCreatorSvc.FormGroupsResult) As RadTreeViewItem

        Dim treeViewItem As New RadTreeViewItem With {
            .Tag = group, .Header = group.GroupName,
            .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/group.png", UriKind.Relative),
            .Cursor = Cursors.Hand,
            .IsDropAllowed = True
        }
        ' For example, if groups 7 and 9 both have GroupParentID 5, the node for group 5 gets two
        ' children, each searched for its own children in turn.
        Dim searchParenttems = _groups.Where(Function(b) b.GroupParentID.Equals(group.FromGrpId)).ToList
        If searchParenttems.Count > 0 Then
            For Each groupResult In searchParenttems
                treeViewItem.Items.Add(AddItemCheckForChildren(groupResult))
            Next
        End If
        Return treeViewItem
    End Function

    Private Sub PopulateTreeView()
        MainTreeView.Items.Clear()
        If _groups IsNot Nothing Then
            ' Sorting by FromGrpId puts the root groups (GroupParentID 0) into the tree in id
            ' order.
            _groups = _groups.OrderBy(Function(b) b.FromGrpId).ToList()
            For Each group In _groups
                If group.GroupParentID = 0 Then
                    MainTreeView.Items.Add(AddItemCheckForChildren(group))
                End If
            Next
        End If

        If _forms IsNot Nothing Then
            For Each form In _forms
                ' Only entries with a non-null Forms and ParentFormID 0 are listed.
                If form.Forms IsNot Nothing AndAlso form.Forms.ParentFormID = 0 Then
                    Dim searchFormGroups = _assignedGroups.Where(Function(b) b.FormID.Equals(form.Forms.FormID)).ToList()
                    Dim headerStack As New StackPanel With {
                        .Orientation = Orientation.Horizontal
                    }

                    ' The spinner must stay the first child, because LookForSelectedForms reads
                    ' Children(0) as a RadNumericUpDown to get the number of copies (an integer
                    ' from 1 to 100).
                    headerStack.Children.Add(New RadNumericUpDown With {.Value = 1, .Minimum = 1, .Maximum = 100, .Width = 40, .Cursor = Cursors.Hand, .Name = "NumberSelector", .IsInteger = True})
                    StyleManager.SetTheme(headerStack.Children(0), New Windows8Theme)

                    headerStack.Children.Add(New TextBlock With {.Text = form.Forms.FormName, .VerticalAlignment = VerticalAlignment.Center, .Margin = New Thickness(5, 0, 0, 0)})
                    ' A form with no group assignment is placed at the tree root.
                    If searchFormGroups.Count = 0 Then
                        Dim formItem = New RadTreeViewItem With {
                            .Tag = form.Forms,
                            .Header = headerStack,
                            .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                            .Cursor = Cursors.Hand,
                            .AllowDrop = False
                        }
                        MainTreeView.Items.Add(formItem)
                    Else
                        ' A form assigned to several groups gets a separate node under each group.
                        ' Each node gets a fresh header from NewFormHeader, because a WPF element
                        ' can have only one visual parent.
                        For Each fgroup In searchFormGroups
                            Dim formItem = New RadTreeViewItem With {
                                .Tag = form.Forms,
                                .Header = NewFormHeader(form.Forms.FormName),
                                .DefaultImageSrc = New Uri("/Formation;component/Images/Creator/EditForm.png", UriKind.Relative),
                                .Cursor = Cursors.Hand,
                                .AllowDrop = False
                            }
                            Dim parent = FindTreeItem(fgroup.FromGrpId, MainTreeView)
                            ' If the assigned group is not in the tree, that placement is skipped.
                            If parent IsNot Nothing Then
                                parent.Items.Add(formItem)
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' On success, the busy indicator is cleared once the tree has been built.
        _main.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Builds the same spinner-then-name header as the root-level form nodes, keeping the spinner
    ''' at index 0 for LookForSelectedForms.
    ''' </summary>
    Private Function NewFormHeader(formName As String) As StackPanel
        Dim header As New StackPanel With {
            .Orientation = Orientation.Horizontal
        }
        header.Children.Add(New RadNumericUpDown With {.Value = 1, .Minimum = 1, .Maximum = 100, .Width = 40, .Cursor = Cursors.Hand, .Name = "NumberSelector", .IsInteger = True})
        StyleManager.SetTheme(header.Children(0), New Windows8Theme)
        header.Children.Add(New TextBlock With {.Text = formName, .VerticalAlignment = VerticalAlignment.Center, .Margin = New Thickness(5, 0, 0, 0)})
        Return header
    End Function

    ''' <summary>
    ''' Searches depth first for the group node with FromGrpId equal to parentId and returns the
    ''' first match in tree order, or Nothing. It takes the tree itself or any item as Object and
    ''' reads Items late-bound, and it only descends into group nodes.
    ''' </summary>
    Private Function FindTreeItem(parentId As Integer, treeItem As Object) As RadTreeViewItem
        For Each itm As RadTreeViewItem In treeItem.Items
            ' Find the object with the specified ID
            If TypeOf itm.Tag Is FormGroupsResult Then
                If DirectCast(itm.Tag, FormGroupsResult).FromGrpId = parentId Then
                    Return itm
                Else
                    ' Have a look further into the tree
                    If itm.Items.Count > 0 Then
                        Dim found As RadTreeViewItem = FindTreeItem(parentId, itm)
                        If found IsNot Nothing Then
                            Return found
                        End If
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps the index to an editor: 0 person, 1 company, 2 property, 3 item. Each editor's own save
    ''' and add-forms buttons are hidden because saving happens here, and its status changes flow
    ''' back through InstanceStatusChanged.
    ''' </summary>
    Private Sub MetaDataComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles MetaDataComboBox.SelectionChanged
        Select Case MetaDataComboBox.SelectedIndex
            Case 0
                Dim p As New Person(Nothing, Globals.DefaultInstanceStatusID)
                p.SaveButton.Visibility = Visibility.Collapsed
                p.AddFormsButton.Visibility = Visibility.Collapsed
                p.MyPerson = _newInstance.person
                MetaContentControl.Content = p
                AddHandler p.InstanceStatusChanged, AddressOf InstanceStatusChanged

            Case 2
                Dim m As New PropertyM(Nothing, Globals.DefaultInstanceStatusID)
                m.SaveButton.Visibility = Visibility.Collapsed
                m.AddFormsButton.Visibility = Visibility.Collapsed
                m.MyProperty = _newInstance.Building
                MetaContentControl.Content = m
                AddHandler m.InstanceStatusChanged, AddressOf InstanceStatusChanged

            Case 1
                Dim c As New Company(Nothing, Globals.DefaultInstanceStatusID)
                c.SaveButton.Visibility = Visibility.Collapsed
                c.AddFormsButton.Visibility = Visibility.Collapsed
                c.MyCompany = _newInstance.Company
                MetaContentControl.Content = c
                AddHandler c.InstanceStatusChanged, AddressOf InstanceStatusChanged

            Case 3
                Dim t As New Item(Nothing, True, Globals.DefaultInstanceStatusID)
                t.SaveButton.Visibility = Visibility.Collapsed
                t.AddFormsButton.Visibility = Visibility.Collapsed
                t.MyItem = _newInstance.Item
                MetaContentControl.Content = t
                AddHandler t.InstanceStatusChanged, AddressOf InstanceStatusChanged

        End Select

        ' Records the chosen type and resets the status to the default, so a status picked in a
        ' previously shown editor is not kept after switching.
        _newInstance.MetaDataType = MetaDataComboBox.SelectedIndex
        _newInstance.InstanceDetails.Status = Globals.DefaultInstanceStatusID
    End Sub

    ''' <summary>
    ''' Hover highlight for the save button; MouseLeave below restores its normal colour.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Asks for confirmation; on Yes it returns to the instances view and drops the last
    ''' breadcrumb, while No leaves everything as it is.
    ''' </summary>
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        Dim calc = MsgBox("Do you want to exit without saving the user's details", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "User Details")
        If calc = MsgBoxResult.Yes Then

            _main.MainContentControl.Content = _myInstances
            GLOBALS.RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    ''' <summary>
    ''' Collects the name, notes and checked forms, asks the user to name each copy, and then sends
    ''' the instance.
    ''' </summary>
    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp
        _newInstance.InstanceDetails.Name = InstanceNameTextBox.Text
        _newInstance.Method = FormsManagerSvc.FormMethodForm.Save
        _newInstance.FormDetails = New ObjectModel.ObservableCollection(Of FormsManagerServiceConnector.FormsManagerSvc.FormClass)
        ' Cleared before the walk so a second save attempt does not add the previous selection
        ' again.
        SelectedForms.Clear()
        LookForSelectedForms(MainTreeView)
        _newInstance.InstanceDetails.Notes = TxtNotes.Text

        Dim popup As New Window With {
            .Title = "Name Selected Forms",
            .ResizeMode = ResizeMode.NoResize,
            .WindowStartupLocation = WindowStartupLocation.CenterScreen,
            .Width = 420,
            .Height = 500
        }

        ' After the dialog closes, the loop at 273 reads the form names from SelectedForms.
        Dim nameForm As New FilledFormNames(SelectedForms)
        popup.Content = nameForm
        ' ShowDialog returns False when the window closes without a True DialogResult, and the
        ' instance is then not sent.
        If Not popup.ShowDialog() Then
            Exit Sub
        End If

        ' Adds one FormClass per named copy, carrying the template form id, the name entered for
        ' the copy, and the form's default status.
        For Each singleFormDetails In SelectedForms
            _newInstance.FormDetails.Add(New FormsManagerServiceConnector.FormsManagerSvc.FormClass With {.ACTIVE = True, .FormID = singleFormDetails.FilledFormId, .FilledFormName = singleFormDetails.FormName, .Status = singleFormDetails.FormStatus})
        Next

        ' Security data, ids and credentials are copied from the globals just before sending.
        _newInstance.Security = FormsManagerServiceConnector.Globals.SecurityData
        _newInstance.UserID = Globals.UserId
        _newInstance.CompanyId = Globals.CompanyId
        _newInstance.UserName = FormsManagerServiceConnector.Globals.SecurityData.UserName
        _newInstance.Password = FormsManagerServiceConnector.Globals.SecurityData.Password

        ' The reply is handled in SavedInstance.
        newFormsManagerService.SaveAsync(_newInstance)


    End Sub

    ''' <summary>
    ''' Recursively visits the tree. Each checked form node adds its id to _newAssignedForms and
    ''' adds one SelectedForm per spinner unit; other nodes are searched further when they have
    ''' children.
    ''' </summary>
    Private Sub LookForSelectedForms(treeItem As Object)

        For Each itm As RadTreeViewItem In treeItem.Items
            If TypeOf itm.Tag Is FormStructureClass Then
                ' CBool turns the check state into a Boolean, and a zero-valued state counts as
                ' unchecked.
                If CBool(itm.CheckState) Then
                    _newAssignedForms.Add(DirectCast(itm.Tag, FormStructureClass).FormID)
                    Dim nud = CType(CType(itm.Header, StackPanel).Children(0), RadNumericUpDown)
                    ' With the spinner at 3 the loop runs for i = 1, 2 and 3, adding three entries
                    ' with the same id and name for the user to rename separately.
                    For i As Double = 1 To nud.Value Step 1
                        SelectedForms.Add(New SelectedForm With {.FilledFormId = DirectCast(itm.Tag, FormStructureClass).FormID, .FormName = DirectCast(itm.Tag, FormStructureClass).FormName, .OriginalName = DirectCast(itm.Tag, FormStructureClass).FormName, .FormStatus = DirectCast(itm.Tag, FormStructureClass).DefaultStatus})
                    Next
                End If
            Else
                If itm.Items.Count > 0 Then
                    LookForSelectedForms(itm)
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' The busy indicator is cleared on every outcome. On success the instance list is reloaded and
    ''' shown; on failure the user stays here with the entries intact.
    ''' </summary>
    Private Sub SavedInstance(sender As Object, e As SaveCompletedEventArgs) Handles newFormsManagerService.SaveCompleted
        _main.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            ToastMessage.ShowToast("Instance Creation", "Instance created successfully")

            _myInstances.Refresh()

            _main.MainContentControl.Content = _myInstances
            GLOBALS.RemoveBreadCrumb(_main.BreadCrumbStackPanel)

        ElseIf e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim errorMessage = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
            MessageBox.Show("There was a problem saving the details" & vbCrLf & errorMessage, "Form Creation", MessageBoxButton.OK)

        Else
            MessageBox.Show("The service is unavailable at this time, please try again shortly", "Form Creation", MessageBoxButton.OK)

        End If
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged for the given property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Callback from the metadata editors; it overrides the default status set when the editor was
    ''' loaded.
    ''' </summary>
    Private Sub InstanceStatusChanged(_status As Integer)
        _newInstance.InstanceDetails.Status = _status
    End Sub

    Private _myInstances As MyInstances
    Private _forms As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass)
    Private _groups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.FormGroupsResult)
    Private _assignedGroups As New List(Of FormsCreatorServiceConnector.FormsCreatorSvc.AssignFormGroupsResult)
    ''' <summary>
    ''' The pending instance record, filled in by the constructor, the editors and the save handler
    ''' before it is sent.
    ''' </summary>
    Private _newInstance As New FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
    Private _newAssignedForms As New ObjectModel.ObservableCollection(Of Integer)
End Class
