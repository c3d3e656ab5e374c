' Runs the application's main window. It shows a modal logon, then shapes the ribbon from the
' signed-in user's and company's rights, keeps a clock current, and hosts one module view at a
' time. Each open command builds a module object (company, user, form design, filled forms, theme
' or settings), adds it to OpenObjects and calls PopulateTree. PopulateTree rebuilds the left-hand
' list, selects the newest entry and hands it to SetMenu, which shows it in MainContentControl and
' reveals only the ribbon tab matching its type. The ribbon handlers cast
' MainContentControl.Content back to that type and forward the command, while Check…Buttons
' handlers, subscribed to each module's CheckButtons event, enable or disable commands by the type
' of object passed to them.
Imports Telerik.Windows.Controls
Imports UserManagementServiceConnector
Imports CompanyManagementServiceConnector
Imports FormsManagerServiceConnector
Imports Telerik.Windows.Controls.RibbonView
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Telerik.Windows
Imports System.Windows
Imports System.Globalization

Class MainWindow

    ''' <summary>
    ''' Every module view opened and not yet removed, in opening order. PopulateTree rebuilds the
    ''' list panel from it, so an add or remove here only shows after that call. Opening the same
    ''' module twice adds two independent entries.
    ''' </summary>
    Private Property OpenObjects As New ObservableCollection(Of Object)

    ''' <summary>
    ''' One menu shared by every list entry. Its single Remove item acts on _currItem, the entry the
    ''' mouse last entered, rather than on an entry passed to the handler.
    ''' </summary>
    Private WithEvents _mainTreeContextMenu As New RadContextMenu
    ''' <summary>
    ''' Windows Forms timer that refreshes TimeBlock. It is started in Logon and keeps running
    ''' across logouts.
    ''' </summary>
    Private WithEvents _ticker As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Sign-in happens inside the constructor, so Logon, which reads the Globals credentials, only
    ''' runs after the dialog has returned True.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        VersionBlock.Text = My.Settings.Version & " " & My.Settings.Revision
        Dim logonWindow As New Logon
        ' The window is built before sign-in. It is configured only if the logon dialog returns
        ' True; otherwise it is closed and the program ends.
        If logonWindow.ShowDialog Then
            Me.Logon()
        Else
            Me.Close()
            ' Close alone may leave the application running, depending on its shutdown mode and
            ' other windows; Shutdown ends it outright.
            Application.Current.Shutdown()
        End If
    End Sub

    ''' <summary>
    ''' Applies the signed-in session to the window: account-type, package and integration switches,
    ''' then the tab reset, the tree context menu, Permissions and the clock. It runs at startup and
    ''' again after each logout, so each switch sets both the shown and the hidden state instead of
    ''' relying on the markup defaults.
    ''' </summary>
    Private Sub Logon()
        ' Logout collapses the window, so it is made visible again here.
        Me.Visibility = System.Windows.Visibility.Visible
        'Show Company Button if Tier 3 lower
        If Globals.UserCredentials.AccessDetails.AccountType > 2 Then
            ' Account types above 2, for example 3, lose the company group; 1 and 2 keep it. The
            ' same threshold is used in CmdFoCompany_Click and CheckCompanyButtons.
            CompanyManagementGroup.Visibility = Visibility.Collapsed
        Else
            CompanyManagementGroup.Visibility = Visibility.Visible
        End If
        ' Package 0 collapses the form and theme creation commands; any other value shows them.
        If Globals.CompanyCredentials.Account.Package = 0 Then
            CmdFoFormCreation.Visibility = Visibility.Collapsed
            CmdFoThemeCreation.Visibility = Visibility.Collapsed
        Else
            CmdFoFormCreation.Visibility = Visibility.Visible
            CmdFoThemeCreation.Visibility = Visibility.Visible
        End If
        ' Any exception while reading Integrated is swallowed, leaving CmdCreatorIntegration at
        ' the visibility it already had.
        Try
            'Show Integration Tab if enabled 
            If Globals.CompanyCredentials.Integrated > 0 Then
                CmdCreatorIntegration.Visibility = Visibility.Visible
            Else
                CmdCreatorIntegration.Visibility = Visibility.Collapsed
            End If
        Catch ex As Exception

        End Try
        ' Starts on the Formation tab with every module tab hidden, since no module view is open
        ' yet. SetMenu repeats this reset each time a view is chosen.
        TabFormation.IsSelected = True
        TabCalendar.Visibility = Visibility.Collapsed
        TabCompanyManagement.Visibility = Visibility.Collapsed
        TabFormCreation.Visibility = Visibility.Collapsed
        TabFormCreator.Visibility = Visibility.Collapsed
        TabFormManagement.Visibility = Visibility.Collapsed
        TabUserManagement.Visibility = Visibility.Collapsed
        TabThemeManager.Visibility = Visibility.Collapsed
        ' Cleared first because Logon runs again after every logout; without it each sign-in would
        ' add another Remove item to the shared menu.
        _mainTreeContextMenu.Items.Clear()
        Dim remove As New RadMenuItem
        remove.Header = "Remove"
        AddHandler remove.Click, AddressOf DeleteTreeItem
        _mainTreeContextMenu.Items.Add(remove)


        ' Runs after the package check and sets CmdFoFormCreation and CmdFoThemeCreation again
        ' from user permissions. Moving it would change which of the two checks decides those
        ' buttons.
        Permissions()
        'Setting time and date in quick access toolbar  
        DayBlock.Text = Now.DayOfWeek.ToString.Substring(0, 3)
        DateBlock.Text = Now.Day.ToString & " " & CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(Now.Month).Substring(0, 3)
        ' Only the minutes are padded. 9 h 5 min shows as "9:05", and 14 h 30 min shows as
        ' "14:30".
        Dim minutes As String
        If Now.TimeOfDay.Minutes < 10 Then
            minutes = "0" & Now.TimeOfDay.Minutes.ToString
        Else
            minutes = Now.TimeOfDay.Minutes.ToString
        End If
        TimeBlock.Text = Now.TimeOfDay.Hours.ToString & ":" & minutes
        ' Set Interval to 20 seconds.
        _ticker.Interval = 20000
        ' Enable the timer.
        _ticker.Start()
    End Sub

    ''' <summary>
    ''' Repeats the clock formatting from Logon on each tick. Because ticks come every 20 seconds,
    ''' the shown minute can change up to 20 seconds after the real one. The timer raises Tick on
    ''' the thread that started it, the window's UI thread, so the TextBlock is set directly.
    ''' </summary>
    Private Sub OnTimedEvent(source As Object, e As EventArgs) Handles _ticker.Tick
        Dim minutes As String
        If Now.TimeOfDay.Minutes < 10 Then
            minutes = "0" & Now.TimeOfDay.Minutes.ToString
        Else
            minutes = Now.TimeOfDay.Minutes.ToString
        End If
        TimeBlock.Text = Now.TimeOfDay.Hours.ToString & ":" & minutes
    End Sub
#Region "Menu"

    ''' <summary>
    ''' Maps each permission flag to the visibility of its ribbon commands. Every flag sets both the
    ''' true and the false state, so a later sign-in does not inherit the previous user's layout.
    ''' </summary>
    Private Sub Permissions()
        If Globals.UserCredentials.Permissions.CanViewCompany = False Then
            CmdFoCompany.Visibility = Visibility.Collapsed
        Else
            CmdFoCompany.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanImportCsv = False Then
            GrpImport.Visibility = Visibility.Collapsed
        Else
            GrpImport.Visibility = Visibility.Visible
        End If
        ' One flag controls five commands, including the opener for user management and the group
        ' management group.
        If Globals.UserCredentials.Permissions.CanViewuser() Then
            CmdUserNew.Visibility = Visibility.Visible
            CmdUseEdit.Visibility = Visibility.Visible
            CmdUserDelete.Visibility = Visibility.Visible
            GroupManagemenGroup.Visibility = Visibility.Visible
            CmdFoUser.Visibility = Visibility.Visible
        Else
            CmdUserNew.Visibility = Visibility.Collapsed
            CmdUseEdit.Visibility = Visibility.Collapsed
            CmdUserDelete.Visibility = Visibility.Collapsed
            GroupManagemenGroup.Visibility = Visibility.Collapsed
            CmdFoUser.Visibility = Visibility.Collapsed
        End If
        If Globals.UserCredentials.Permissions.CanViewForms = False Then
            CmdFoFormCreation.Visibility = Visibility.Collapsed
        Else
            CmdFoFormCreation.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanViewFilledForms = False Then
            CmdFoForms.Visibility = Visibility.Collapsed
        Else
            CmdFoForms.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanViewTheme = False Then
            CmdFoThemeCreation.Visibility = Visibility.Collapsed
        Else
            CmdFoThemeCreation.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanViewSystem = False Then
            CmdForSettings.Visibility = Visibility.Collapsed
        Else
            CmdForSettings.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanDesignStatus = False Then
            CmdCreationCustomStatus.Visibility = Visibility.Collapsed
        Else
            CmdCreationCustomStatus.Visibility = Visibility.Visible
        End If
        ' The dataset command is disabled as well as collapsed; here the two are always set
        ' together.
        If Globals.UserCredentials.Permissions.CanViewDataset = False Then
            CmdForDataset.Visibility = Visibility.Collapsed
            CmdForDataset.IsEnabled = False
        Else
            CmdForDataset.Visibility = Visibility.Visible
            CmdForDataset.IsEnabled = True
        End If
        ' Needs both the user's permission and the company's CanCustomiseTables, and VB Or
        ' evaluates both sides. For example, permission True with CanCustomiseTables False still
        ' collapses the command. Its enabled state is set separately in CheckCreatorButtons.
        If Globals.UserCredentials.Permissions.CanCreateSQLtable = False Or Globals.CompanyCredentials.CanCustomiseTables = False Then
            CmdCreatorDbStructure.Visibility = Visibility.Collapsed
        Else
            CmdCreatorDbStructure.Visibility = Visibility.Visible
        End If
        If Globals.UserCredentials.Permissions.CanViewNotificationTemplates = True Then
            CmdNotificationTemplates.Visibility = Visibility.Visible
        Else
            CmdNotificationTemplates.Visibility = Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Greys the header text of the selected tab (RGB 118, 118, 118) and makes every other header
    ''' black. Each tab header must be a TextBlock, or the CType cast throws.
    ''' </summary>
    Private Sub MainRadRibbonView_SelectionChanged(sender As Object, e As RadSelectionChangedEventArgs) Handles MainRadRibbonView.SelectionChanged
        For Each tab As RadRibbonTab In MainRadRibbonView.Items
            If tab Is MainRadRibbonView.SelectedItem Then
                CType(tab.Header, TextBlock).Foreground = New SolidColorBrush(Color.FromRgb(118, 118, 118))
            Else
                CType(tab.Header, TextBlock).Foreground = New SolidColorBrush(Colors.Black)
            End If
        Next
    End Sub
#End Region

#Region "Folder Tree"

    ''' <summary>
    ''' Rebuilds the whole list from OpenObjects rather than updating it. For each item it binds the
    ''' entry's text to the item's MyName through the DataContext, picks an icon by type, and
    ''' attaches the shared context menu and the mouse and DeleteMe handlers. The last entry, the
    ''' most recently opened, is then selected and shown through SetMenu. With nothing open, the
    ''' content is cleared and SetMenu(Nothing) hides every module tab.
    ''' </summary>
    Private Sub PopulateTree()
        TreeStackPanel.Children.Clear()

        For Each item In OpenObjects
            Dim treeEntry As New TreeItem With {.Tag = item}
            ' The binding path is resolved against the DataContext set next, so every item type
            ' placed in OpenObjects needs a MyName property for its entry to show text.
            treeEntry.TextBlock.SetBinding(TextBlock.TextProperty, New Binding("MyName"))
            treeEntry.DataContext = item
            treeEntry.SetSelected(False)
            ' An item whose type matches none of these checks keeps the entry's default icon.
            If TypeOf item Is CompanyManagement.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/CompanyIcon.png", UriKind.Relative))
            If TypeOf item Is FormsCreator.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/FormCreatorIcon.png", UriKind.Relative))
            If TypeOf item Is FormsCreation.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/FormCreationIcon.png", UriKind.Relative))
            If TypeOf item Is ThemeManager.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/ThemeIcon.png", UriKind.Relative))
            If TypeOf item Is UserManagement.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/UserIcon.png", UriKind.Relative))
            If TypeOf item Is FormationSettings.Main Then treeEntry.IconImage.Source = New BitmapImage(New System.Uri("/Formation;component/Images/SettingsIcon.png", UriKind.Relative))
            RadContextMenu.SetContextMenu(treeEntry, _mainTreeContextMenu)
            AddHandler treeEntry.MouseEnter, AddressOf ItemMouseEnter
            AddHandler treeEntry.MouseDown, AddressOf ItemClick
            AddHandler treeEntry.DeleteMe, AddressOf DeleteTree
            TreeStackPanel.Children.Add(treeEntry)
        Next
        ' With three open items, for example, the third is selected and shown after every rebuild,
        ' even if the first was selected before.
        If TreeStackPanel.Children.Count > 0 Then
            DirectCast(TreeStackPanel.Children(TreeStackPanel.Children.Count - 1), TreeItem).SetSelected(True)
            MainContentControl.Content = DirectCast(TreeStackPanel.Children(TreeStackPanel.Children.Count - 1), TreeItem).Tag
            SetMenu(DirectCast(TreeStackPanel.Children(TreeStackPanel.Children.Count - 1), TreeItem))
        Else
            MainContentControl.Content = Nothing
            SetMenu(Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Item last hovered in the list, set by ItemMouseEnter. Both removal paths read it to decide
    ''' which object leaves OpenObjects.
    ''' </summary>
    Private _currItem As Object
    ''' <summary>
    ''' Handler for the context menu's Remove item. It removes _currItem without asking and rebuilds
    ''' the list, so the last remaining entry becomes current. Removing an object that is not in the
    ''' collection leaves it unchanged.
    ''' </summary>
    Private Sub DeleteTreeItem(sender As Object, e As RadRoutedEventArgs)
        OpenObjects.Remove(_currItem)
        PopulateTree()
    End Sub
    ''' <summary>
    ''' Handler for an entry's DeleteMe event. It asks with a Windows Forms OK/Cancel box showing
    ''' the entry's text, and only on OK removes _currItem and rebuilds the list.
    ''' </summary>
    Private Sub DeleteTree(tree As TreeItem)
        If System.Windows.Forms.MessageBox.Show("Remove " & tree.TextBlock.Text & "?", "Remove Item", System.Windows.Forms.MessageBoxButtons.OKCancel,
            System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then
            OpenObjects.Remove(_currItem)
            PopulateTree()
        End If
    End Sub

    ''' <summary>
    ''' sender is late-bound here; its Tag is the module object stored by PopulateTree.
    ''' </summary>
    Private Sub ItemMouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        _currItem = sender.Tag
    End Sub

    ''' <summary>
    ''' Only a left press moves the selection highlight. Any button, including the right-click that
    ''' opens the context menu, still runs SetMenu and so switches the shown view.
    ''' </summary>
    Private Sub ItemClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        If e.LeftButton = Input.MouseButtonState.Pressed Then
            For Each obj As Object In TreeStackPanel.Children
                ' Clears every other entry's highlight so that only the clicked entry shows as
                ' selected.
                If obj Is sender Then DirectCast(obj, TreeItem).SetSelected(True) Else DirectCast(obj, TreeItem).SetSelected(False)
            Next
        End If
        SetMenu(sender)
    End Sub

    ''' <summary>
    ''' Resets the ribbon to the Formation tab with every module tab hidden. When an entry is given,
    ''' it shows the entry's Tag in the content area and reveals and selects only the tab for that
    ''' object's type. Nothing passed leaves just the reset. The ribbon commands in each tab assume
    ''' the content has the matching type, which this method guarantees while the tab is visible.
    ''' </summary>
    Private Sub SetMenu(sender As Object)
        Me.TabFormation.IsSelected = True
        Me.TabCalendar.Visibility = Visibility.Collapsed
        Me.TabCompanyManagement.Visibility = Visibility.Collapsed
        Me.TabFormCreation.Visibility = Visibility.Collapsed
        Me.TabFormCreator.Visibility = Visibility.Collapsed
        Me.TabFormManagement.Visibility = Visibility.Collapsed
        Me.TabUserManagement.Visibility = Visibility.Collapsed
        Me.TabThemeManager.Visibility = Visibility.Collapsed
        Me.TabSettings.Visibility = Visibility.Collapsed
        If sender IsNot Nothing Then
            ' sender is late-bound and must expose Tag, as TreeItem does.
            Me.MainContentControl.Content = sender.Tag
            If TypeOf sender.Tag Is UserManagement.Main Then
                Me.TabUserManagement.Visibility = Visibility.Visible
                Me.TabUserManagement.IsSelected = True
                ' Called every time the view becomes current, not only when it is first opened.
                CType(sender.Tag, UserManagement.Main).RaiseCheckButtons()

            ElseIf TypeOf sender.Tag Is CompanyManagement.Main Then
                Me.TabCompanyManagement.Visibility = Visibility.Visible
                Me.TabCompanyManagement.IsSelected = True
                CType(sender.Tag, CompanyManagement.Main).RaiseCheckButtons()
            ElseIf TypeOf sender.Tag Is FormsCreator.Main Then
                Me.TabFormCreator.Visibility = Visibility.Visible
                Me.TabFormCreator.IsSelected = True
                CType(sender.Tag, FormsCreator.Main).RaiseCheckButtons()
                ' The creator view keeps its own forms/drafts mode. The ribbon's two button sets
                ' are swapped to match it, which is the same swap CmdCreatorDrafts_Click and
                ' CmdCreatorForms_Click make.
                If CType(sender.Tag, FormsCreator.Main).GetShowingDrafts Then
                    CmdCreatorNewForms.Visibility = Visibility.Collapsed
                    CmdCreatorDraftForms.Visibility = Visibility.Visible
                Else
                    CmdCreatorNewForms.Visibility = Visibility.Visible
                    CmdCreatorDraftForms.Visibility = Visibility.Collapsed
                End If
            ElseIf TypeOf sender.Tag Is FormsCreation.Main Then

                Me.TabFormCreation.Visibility = Visibility.Visible
                Me.TabFormCreation.IsSelected = True
                CType(sender.Tag, FormsCreation.Main).RaiseCheckButtons()
            ElseIf TypeOf sender.Tag Is ThemeManager.Main Then
                Me.TabThemeManager.Visibility = Visibility.Visible
                Me.TabThemeManager.IsSelected = True
            ElseIf TypeOf sender.tag Is FormationSettings.Main Then
                Me.TabSettings.Visibility = Visibility.Visible
                Me.TabSettings.IsSelected = True
                CType(sender.Tag, FormationSettings.Main).RaiseCheckButtons()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a new company management view for the signed-in company, account type and user. For
    ''' account types above 2, My Company is disabled first; CheckCompanyButtons only re-enables it
    ''' for types up to 2.
    ''' </summary>
    Private Sub CmdFoCompany_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoCompany.Click
        If Globals.UserCredentials.AccessDetails.AccountType > 2 Then
            CmdCompanyMy.IsEnabled = False
        End If
        Dim company As New CompanyManagement.Main(Globals.CompanyCredentials, Globals.UserCredentials.AccessDetails.AccountType, Globals.UserCredentials.UserID)
        ' Subscribed before PopulateTree, so the handler is in place when SetMenu calls
        ' RaiseCheckButtons on this new, last entry.
        AddHandler company.CheckButtons, AddressOf CheckCompanyButtons
        OpenObjects.Add(company)
        PopulateTree()
    End Sub
    Private Sub CmdFoUser_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoUser.Click
        ' Passes the company prefix and the CanCustomiseTables flag along with the user
        ' credentials.
        Dim userM As New UserManagement.Main(Globals.UserCredentials, Globals.CompanyCredentials.Prefix, Globals.CompanyCredentials.CanCustomiseTables)
        AddHandler userM.CheckButtons, AddressOf CheckUserButtons
        OpenObjects.Add(userM)
        PopulateTree()
    End Sub

    Private Sub CmdFoFormCreation_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoFormCreation.Click
        ' Form design view; its CheckButtons events go to CheckCreatorButtons.
        Dim formCreator As New FormsCreator.Main(Globals.UserCredentials)
        AddHandler formCreator.CheckButtons, AddressOf CheckCreatorButtons
        OpenObjects.Add(formCreator)
        PopulateTree()
    End Sub

    Private Sub CmdFoForms_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoForms.Click
        ' Filled-forms view, which is also given the department groups held in Globals; its events
        ' go to CheckFilledFormsButtons.
        Dim formcreation As New FormsCreation.Main(Globals.UserCredentials, Globals.CompanyCredentials, Globals.MyDepartmentGroups)
        AddHandler formcreation.CheckButtons, AddressOf CheckFilledFormsButtons
        OpenObjects.Add(formcreation)
        PopulateTree()
    End Sub
    Private Sub CmdFoThemeCreation_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoThemeCreation.Click
        ' Theme view for the signed-in user's own company; EditCompanyTheme opens one for any
        ' company id. No CheckButtons handler is attached.
        OpenObjects.Add(New ThemeManager.Main(Globals.CompanyCredentials.CompanyID, Globals.UserCredentials.UserID, Globals.UserCredentials.AccessDetails.UserName))
        PopulateTree()
    End Sub

    Private Sub CmdFoPassword_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoPassword.Click
        ' Modal dialog only; nothing is added to the list.
        Dim pword As New ChangePassword
        pword.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles CmdForSettings despite its method name, and opens a new settings view.
    ''' </summary>
    Private Sub CmdFoPreferences_Click(sender As Object, e As RoutedEventArgs) Handles CmdForSettings.Click
        Dim settings As New FormationSettings.Main(Globals.UserCredentials)
        OpenObjects.Add(settings)
        PopulateTree()
    End Sub
    ''' <summary>
    ''' On Yes, drops every open view, hides the window and runs a fresh logon. A successful logon
    ''' re-runs Logon, which applies whatever credentials Globals now holds to the ribbon;
    ''' cancelling closes the window.
    ''' </summary>
    Private Sub CmdFoLogout_Click(sender As Object, e As RoutedEventArgs) Handles CmdFoLogout.Click

        If MsgBox("Do you want to close all items and logout?", vbQuestion + vbYesNo, "Logout") = vbYes Then
            ' The panel is cleared directly as well as OpenObjects, because clearing the
            ' collection does not touch the panel until PopulateTree runs.
            TreeStackPanel.Children.Clear()
            OpenObjects.Clear()
            MainContentControl.Content = Nothing
            Me.Visibility = Visibility.Collapsed
            Dim logonWindow As New Logon
            If logonWindow.ShowDialog Then
                Me.Logon()
            Else
                Me.Close()
            End If
        End If

    End Sub
#End Region


#Region "Company Management"
    ''' <summary>
    ''' Public entry point that opens a theme view for any company id. The list text comes from
    ''' MyName, so company "North" gives "Theme Manager (North)". Unlike most openers it attaches no
    ''' CheckButtons handler.
    ''' </summary>
    Public Sub EditCompanyTheme(companyId As Integer, companyName As String)
        Dim theme As New ThemeManager.Main(companyId, Globals.UserCredentials.UserID, Globals.UserCredentials.AccessDetails.UserName)
        theme.MyName = "Theme Manager (" & companyName & ")"
        OpenObjects.Add(theme)
        PopulateTree()
    End Sub
    ''' <summary>
    ''' Receives the object a company view reports. Only a MyCompanies object enables edit, delete
    ''' and refresh, and My Company additionally needs account type 2 or lower. Anything else,
    ''' including Nothing, disables all four. CmdCompanyNew is not touched, so it stays usable
    ''' whenever the tab is shown.
    ''' </summary>
    Private Sub CheckCompanyButtons(item As Object)
        If TypeOf item Is CompanyManagement.MyCompanies Then
            CmdCompanyEdit.IsEnabled = True
            CmdCompanyDelete.IsEnabled = True
            CmdCompanyRefresh.IsEnabled = True
            If Globals.UserCredentials.AccessDetails.AccountType <= 2 Then
                CmdCompanyMy.IsEnabled = True
            End If

        Else
            CmdCompanyEdit.IsEnabled = False
            CmdCompanyDelete.IsEnabled = False
            CmdCompanyRefresh.IsEnabled = False
            CmdCompanyMy.IsEnabled = False
        End If
    End Sub
    Private Sub CmdCompanyNew_Click(sender As Object, e As RoutedEventArgs) Handles CmdCompanyNew.Click
        ' Like every command in this region, it casts the shown content to CompanyManagement.Main.
        ' CType throws if another view is current, so the command relies on SetMenu showing this
        ' tab only for company views.
        Dim company As CompanyManagement.Main = CType(MainContentControl.Content, CompanyManagement.Main)
        company.NewCompany()
    End Sub

    Private Sub CmdCompanyEdit_Click(sender As Object, e As RoutedEventArgs) Handles CmdCompanyEdit.Click
        Dim company As CompanyManagement.Main = CType(MainContentControl.Content, CompanyManagement.Main)
        company.EditCompany()
    End Sub

    Private Sub CmdCompanyDelete_Click(sender As Object, e As RoutedEventArgs) Handles CmdCompanyDelete.Click
        Dim company As CompanyManagement.Main = CType(MainContentControl.Content, CompanyManagement.Main)
        company.DeleteCompany()
    End Sub

    Private Sub CmdCompanyRefresh_Click(sender As Object, e As RoutedEventArgs) Handles CmdCompanyRefresh.Click
        Dim company As CompanyManagement.Main = CType(MainContentControl.Content, CompanyManagement.Main)
        company.Refresh()
    End Sub

    Private Sub CmdCompanyMy_Click(sender As Object, e As RoutedEventArgs) Handles CmdCompanyMy.Click
        Dim company As CompanyManagement.Main = CType(MainContentControl.Content, CompanyManagement.Main)
        company.MyCompany()
    End Sub
#End Region

#Region "USER_MANAGEMENT"

    ''' <summary>
    ''' Only a MyUsers object enables the eight per-user commands; any other value disables them.
    ''' The new-user and bulk-user commands are left alone and stay usable whenever the tab is
    ''' shown.
    ''' </summary>
    Private Sub CheckUserButtons(obj As Object)
        If TypeOf obj Is UserManagement.MyUsers Then
            CmdUseEdit.IsEnabled = True
            CmdUserDelete.IsEnabled = True
            CmdUserRefresh.IsEnabled = True
            CmdUserUnlock.IsEnabled = True
            CmdUserGrpPermissions.IsEnabled = True
            CmdUserPasswordReset.IsEnabled = True
            CmdUserDetails.IsEnabled = True
            CmdUserLogons.IsEnabled = True
        Else
            CmdUseEdit.IsEnabled = False
            CmdUserDelete.IsEnabled = False
            CmdUserRefresh.IsEnabled = False
            CmdUserUnlock.IsEnabled = False
            CmdUserPasswordReset.IsEnabled = False
            CmdUserGrpPermissions.IsEnabled = False
            CmdUserDetails.IsEnabled = False
            CmdUserLogons.IsEnabled = False
        End If
    End Sub

    Private Sub CmdUserNew_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserNew.Click
        ' Every user command casts the content to UserManagement.Main and relies on SetMenu
        ' showing this tab only for user views.
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.NewUser()
    End Sub

    Private Sub CmdUseEdit_Click(sender As Object, e As RoutedEventArgs) Handles CmdUseEdit.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.EditUser()
    End Sub

    Private Sub CmdUserDelete_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserDelete.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.DeleteUser()
    End Sub
    Private Sub CmdBulkUser_Click(sender As Object, e As RoutedEventArgs) Handles CmdBulkUser.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.BulkUsers()
    End Sub
    Private Sub CmdUserRefresh_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserRefresh.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.Refresh()
    End Sub

    Private Sub CmdUserUnlock_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserUnlock.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.UnlockUser()
    End Sub

    Private Sub CmdUserPasswordReset_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserPasswordReset.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        ' A result of 0 ends the handler without a dialog. Any other value is passed to
        ' ChangeUserPassword, which is shown modally.
        Dim selectedUser = users.ChangeUserPassWord()
        If selectedUser = 0 Then Return
        Dim pChange As New ChangeUserPassword(selectedUser)
        pChange.ShowDialog()
    End Sub

    Private Sub CmdUserGrpPermisssions_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserGrpPermissions.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.GroupPermissions()
    End Sub

    Private Sub CmdUserDetails_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserDetails.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.UsersDetails()
    End Sub

    Private Sub CmdUserLogons_Click(sender As Object, e As RoutedEventArgs) Handles CmdUserLogons.Click
        Dim users As UserManagement.Main = CType(MainContentControl.Content, UserManagement.Main)
        users.UserLogins()
    End Sub

#End Region

#Region "Forms_Creator"
    ''' <summary>
    ''' CmdCreatorNewCreate is enabled first and switched off again only for a Mapping object.
    ''' AllForms enables everything, including the draft commands. Mapping disables the form
    ''' commands but leaves the draft commands and CmdCreatorDbStructure as they were, and anything
    ''' else disables all commands except create. Language visibility follows the permission in
    ''' every case, separately from its enabled state.
    ''' </summary>
    Private Sub CheckCreatorButtons(obj As Object)
        CmdCreatorNewCreate.IsEnabled = True
        If TypeOf obj Is FormsCreator.AllForms Then
            CmdCreatorNewEdit.IsEnabled = True
            CmdCreatorNewSaveAs.IsEnabled = True
            CmdCreatorNewDelete.IsEnabled = True
            CmdCreatorRefresh.IsEnabled = True
            CmdCreatorUserAssign.IsEnabled = True
            CmdCreatorCompanyAssign.IsEnabled = True
            CmdCreatorOnlineAssign.IsEnabled = True
            CmdCreatorIntegration.IsEnabled = True
            CmdCreatorOutputDesign.IsEnabled = True
            CmdCreatorEmailAlert.IsEnabled = True
            CmdCreatorHistory.IsEnabled = True
            CmdCreatorLanguages.IsEnabled = True
            CmdCreatorMapping.IsEnabled = True
            CmdCreatorStatusUpdate.IsEnabled = True
            CmdForEmail.IsEnabled = True
            'Draft functions
            CmdCreatorDraftEdit.IsEnabled = True
            CmdCreatorDraftDelete.IsEnabled = True
            CmdCreatorRefreshDraft.IsEnabled = True
            ' Enabled here, while Permissions decides whether it is visible at all.
            CmdCreatorDbStructure.IsEnabled = True
            CmdCreatorExportSettings.IsEnabled = True
        ElseIf TypeOf obj Is DBIntegration.Mapping Then
            CmdCreatorNewCreate.IsEnabled = False
            CmdCreatorNewEdit.IsEnabled = False
            CmdCreatorNewSaveAs.IsEnabled = False
            CmdCreatorNewDelete.IsEnabled = False
            CmdCreatorRefresh.IsEnabled = False
            CmdCreatorUserAssign.IsEnabled = False
            CmdCreatorCompanyAssign.IsEnabled = False
            CmdCreatorOnlineAssign.IsEnabled = False
            CmdCreatorIntegration.IsEnabled = False
            CmdCreatorOutputDesign.IsEnabled = False
            CmdCreatorEmailAlert.IsEnabled = False
            CmdCreatorHistory.IsEnabled = False
            CmdCreatorLanguages.IsEnabled = False
            CmdCreatorMapping.IsEnabled = False
            CmdCreatorStatusUpdate.IsEnabled = False
            CmdForEmail.IsEnabled = False
            CmdCreatorExportSettings.IsEnabled = False
        Else
            CmdCreatorNewEdit.IsEnabled = False
            CmdCreatorNewSaveAs.IsEnabled = False
            CmdCreatorNewDelete.IsEnabled = False
            CmdCreatorRefresh.IsEnabled = False
            CmdCreatorUserAssign.IsEnabled = False
            CmdCreatorCompanyAssign.IsEnabled = False
            CmdCreatorOnlineAssign.IsEnabled = False
            CmdCreatorIntegration.IsEnabled = False
            CmdCreatorOutputDesign.IsEnabled = False
            CmdCreatorEmailAlert.IsEnabled = False
            CmdCreatorHistory.IsEnabled = False
            CmdCreatorLanguages.IsEnabled = False
            CmdCreatorMapping.IsEnabled = False
            CmdCreatorStatusUpdate.IsEnabled = False
            CmdForEmail.IsEnabled = False
            'Draft functions
            CmdCreatorDraftEdit.IsEnabled = False
            CmdCreatorDraftDelete.IsEnabled = False
            CmdCreatorRefreshDraft.IsEnabled = False
            CmdCreatorDbStructure.IsEnabled = False
            CmdCreatorExportSettings.IsEnabled = False
        End If
        If Globals.UserCredentials.Permissions.CanViewlanguage = True Then
            CmdCreatorLanguages.Visibility = Visibility.Visible
        Else
            CmdCreatorLanguages.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub CmdCreatorNewCreate_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorNewCreate.Click
        ' Every creator command casts the content to FormsCreator.Main. CType throws for any other
        ' view, so these commands depend on SetMenu showing the creator tab only for form design
        ' views.
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.NewForm()
    End Sub
    Private Sub CmdCreatorNewCreateTemplate_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorNewCreateTemplate.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.NewTemplate()
    End Sub
    Private Sub CmdCreatorNewEdit_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorNewEdit.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.EditForm()
    End Sub

    Private Sub CmdCreatorNewSaveAs_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorNewSaveAs.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.CopyForm()
    End Sub

    Private Sub CmdCreatorNewDelete_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorNewDelete.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.DeleteForm()
    End Sub

    Private Sub CmdCreatorRefresh_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorRefresh.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.Refresh()
    End Sub

    Private Sub CmdCreatorUserAssign_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorUserAssign.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.AssignForms()
    End Sub

    Private Sub CmdCreatorDepartmentAssign_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorDepartmentAssign.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.AssignDepartments()
    End Sub

    Private Sub CmdCreatorCompanyAssign_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorCompanyAssign.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.CopytoCompany()
    End Sub

    Private Sub CmdCreatorOnlineAssign_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorOnlineAssign.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.OnlineAssign()
    End Sub
    ''' <summary>
    ''' Visibility for this command is set in Logon from Integrated, and its enabled state in
    ''' CheckCreatorButtons.
    ''' </summary>
    Private Sub CmdCreatorIntegration_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorIntegration.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.IntegrateeAssign()
    End Sub
    Private Sub CmdCreatorOutputDesign_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorOutputDesign.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.DocumentDesign()
    End Sub
    Private Sub CmdCreatorEmailAlert_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorEmailAlert.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.EmailAlerts()
    End Sub
    Private Sub CmdCreatorLanguages_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorLanguages.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.EditLanguages()
    End Sub
    ''' <summary>
    ''' Mapping needs Integrated of 1 or more. Otherwise the integration page opens in the default
    ''' browser and a toast says the feature is not enabled.
    ''' </summary>
    Private Sub CmdMapping_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorMapping.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
            creatorMain.MapForm()
        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")

        End If
    End Sub
    Private Sub CmdCreatorStatusUpdate_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorStatusUpdate.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.ManageFormStatus()
    End Sub

    Private Sub CmdForEmail_Click(sender As Object, e As RoutedEventArgs) Handles CmdForEmail.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.EmailDesign()
    End Sub


    Private Sub CmdCreatorHistory_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorHistory.Click
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.ViewHistory()
    End Sub
    'Draft functions
    Private Sub CmdCreatorDrafts_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorDrafts.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        CmdCreatorNewForms.Visibility = Visibility.Collapsed
        CmdCreatorDraftForms.Visibility = Visibility.Visible
        formcreator.GetDrafts()
    End Sub
    ''' <summary>
    ''' Drafts open through the same EditForm call as published forms.
    ''' </summary>
    Private Sub CmdCreatorDraftEdit_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorDraftEdit.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        formcreator.EditForm()
    End Sub
    Private Sub CmdCreatorDraftDelete_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorDraftDelete.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        formcreator.DeleteDraft()
    End Sub
    Private Sub CmdCreatorRefreshDraft_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorRefreshDraft.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        formcreator.GetDrafts()
    End Sub
    ''' <summary>
    ''' Reverse of CmdCreatorDrafts_Click: it shows the normal button set and reloads through
    ''' Refresh.
    ''' </summary>
    Private Sub CmdCreatorForms_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorForms.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        CmdCreatorNewForms.Visibility = Visibility.Visible
        CmdCreatorDraftForms.Visibility = Visibility.Collapsed
        formcreator.Refresh()
    End Sub
    Private Sub CmdCreatorDbStructure_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorDbStructure.Click
        Dim formcreator As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        formcreator.SaveAsDbTable()
    End Sub
#End Region

#Region "Forms_Creation"
    ''' <summary>
    ''' A MyInstances object enables seven commands; anything else disables them. Permission flags
    ''' then set visibility. The delete permission is applied last and also disables
    ''' CmdDeleteInstance, so without it the command stays off even when MyInstances enabled it
    ''' above.
    ''' </summary>
    Private Sub CheckFilledFormsButtons(obj As Object)
        If TypeOf obj Is FormsCreation.MyInstances Then
            CmdCreationRefresh.IsEnabled = True
            CmdAssignToUser.IsEnabled = True
            CmdAssignInstanceFormsToUser.IsEnabled = True
            Me.CmdCreationCustomStatus.IsEnabled = True
            Me.CmdCreationCopy.IsEnabled = True
            Me.CmdCreationCurrency.IsEnabled = True
            Me.CmdDeleteInstance.IsEnabled = True
        Else
            CmdCreationRefresh.IsEnabled = False
            CmdAssignToUser.IsEnabled = False
            CmdAssignInstanceFormsToUser.IsEnabled = False
            Me.CmdCreationCustomStatus.IsEnabled = False
            Me.CmdCreationCopy.IsEnabled = False
            Me.CmdCreationCurrency.IsEnabled = False
            Me.CmdDeleteInstance.IsEnabled = False
        End If
        If Globals.UserCredentials.Permissions.CanCreateFormset = True Then
            Me.CmdCreationNew.Visibility = Visibility.Visible
        Else
            Me.CmdCreationNew.Visibility = Visibility.Collapsed
        End If
        If Globals.UserCredentials.Permissions.CanCopyInstance = True Then
            Me.CmdCreationCopy.Visibility = Visibility.Visible
        Else
            Me.CmdCreationCopy.Visibility = Visibility.Collapsed
        End If
        If Globals.UserCredentials.Permissions.CanDeleteInstance = True Then
            Me.CmdDeleteInstance.Visibility = Visibility.Visible
        Else
            Me.CmdDeleteInstance.IsEnabled = False
            Me.CmdDeleteInstance.Visibility = Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen status into the shared Globals company record, so every later read of
    ''' DefaultStatus in this session sees it.
    ''' </summary>
    Private Sub UpdateStatus(StatusID As Integer)
        Globals.CompanyCredentials.DefaultStatus = StatusID
    End Sub
    Private Sub CmdCreationNew_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreationNew.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.NewInstance()
    End Sub

    Private Sub CmdCreationRefresh_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreationRefresh.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.Refresh()
    End Sub
    ''' <summary>
    ''' RemoveHandler before AddHandler keeps exactly one subscription however often the button is
    ''' pressed. Without it each click would add another, and UpdateStatus would run that many times
    ''' per event. Removing a handler that is not attached has no effect.
    ''' </summary>
    Public Sub CmdCustomStatus_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreationCustomStatus.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        RemoveHandler formcreation.UpdateStatus, AddressOf UpdateStatus
        AddHandler formcreation.UpdateStatus, AddressOf UpdateStatus
        formcreation.CustomStatus()
    End Sub

    Private Sub CmdCreationCopy_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreationCopy.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.CopyInstance()
    End Sub

    Private Sub CmdCreationCurrency_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreationCurrency.Click
        ' Does not use the current view. It hosts a new CurrencyExchange control in a fixed-size
        ' 600 by 550 modal window centred on screen.
        Dim cryEx As New FormsCreation.CurrencyExchange
        Dim currencyWindow As New Window With {.Title = "Currency Exchange", .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Width = 600, .Height = 550}
        currencyWindow.Content = cryEx
        If currencyWindow.ShowDialog Then

        End If
    End Sub

    Private Sub CmdDeleteInstance_Click(sender As Object, e As RoutedEventArgs) Handles CmdDeleteInstance.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.DeleteInstance()
    End Sub

    Private Sub CmdAssignToUser_Click(sender As Object, e As RoutedEventArgs) Handles CmdAssignToUser.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.AssignInstance()
    End Sub

    Private Sub CmdAssignInstanceFormsToUser_Click(sender As Object, e As RoutedEventArgs) Handles CmdAssignInstanceFormsToUser.Click
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.AssignInstanceForms()
    End Sub

    Private Sub CmdImportStreetWorks_Click(sender As Object, e As RoutedEventArgs) Handles CmdImportStreetWorks.Click
        ' Calls OpenCsvImport on the filled-forms view. The group holding this command is shown
        ' only with CanImportCsv.
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.OpenCsvImport()
    End Sub

#End Region

#Region "Theme_Manager"

    Private Sub CmdThemeManage_Click(sender As Object, e As RoutedEventArgs) Handles CmdThemeManage.Click
        ' Theme commands cast the content to ThemeManager.Main and rely on SetMenu showing this
        ' tab only for theme views.
        Dim theme As ThemeManager.Main = CType(MainContentControl.Content, ThemeManager.Main)
        theme.EditTheme()
    End Sub
    Private Sub CmdThemeImages_Click(sender As Object, e As RoutedEventArgs) Handles CmdThemeImages.Click
        Dim theme As ThemeManager.Main = CType(MainContentControl.Content, ThemeManager.Main)
        theme.EditImages()
    End Sub

    Private Sub CmdThemeColours_Click(sender As Object, e As RoutedEventArgs) Handles CmdThemeColours.Click
        Dim theme As ThemeManager.Main = CType(MainContentControl.Content, ThemeManager.Main)
        theme.EditColours()
    End Sub

#End Region

#Region "Settings"


    ''' <summary>
    ''' The dataset view needs Integrated of 1 or more. It passes the current settings view and a
    ''' new settings view built from the same credentials to OpenDataset, then reveals
    ''' cmdDatasetsGroup. The integration-settings, datasets and submissions commands collapse that
    ''' group again.
    ''' </summary>
    Private Sub CmdForDataset_Click(sender As Object, e As RoutedEventArgs) Handles CmdForDataset.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)

            settingsMain.OpenDataset(Globals.UserCredentials, settingsMain, New FormationSettings.Main(Globals.UserCredentials))
            cmdDatasetsGroup.Visibility = Visibility.Visible

        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If
    End Sub

    Private Sub CmdForUserGuide_Click(sender As Object, e As RoutedEventArgs) Handles CmdForUserGuide.Click
        Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        documentsetting.OpenUserGuide()
    End Sub

    ''' <summary>
    ''' Collapses the dataset command group before switching views, so its commands are offered only
    ''' after CmdForDataset_Click.
    ''' </summary>
    Private Sub cmdDBIntegrationSettings_Click(sender As Object, e As RoutedEventArgs) Handles cmdDBIntegrationSettings.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            cmdDatasetsGroup.Visibility = Visibility.Collapsed
            Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
            documentsetting.OpenDBIntegrationSettings()
        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If
    End Sub

    Private Sub cmdDBDatasets_Click(sender As Object, e As RoutedEventArgs) Handles cmdDBDatasets.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            cmdDatasetsGroup.Visibility = Visibility.Collapsed
            Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
            documentsetting.OpenDBIntegrationDatasets()
        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If
    End Sub

    Private Sub cmdDBSubmissions_Click(sender As Object, e As RoutedEventArgs) Handles cmdDBSubmissions.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            cmdDatasetsGroup.Visibility = Visibility.Collapsed
            Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
            documentsetting.OpenDBIntegrationSubmissions(Globals.CompanyCredentials.CompanyID, Globals.UserCredentials.UserID)
        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If
    End Sub

    Private Sub cmdNewDataset_Click(sender As Object, e As RoutedEventArgs) Handles cmdNewDataset.Click
        ' The dataset commands in cmdDatasetsGroup, like every settings command, cast the content
        ' to FormationSettings.Main and rely on the settings tab being shown only for settings
        ' views.
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.NewDataSet()
    End Sub

    Private Sub cmdNewDataTable_Click(sender As Object, e As RoutedEventArgs) Handles cmdNewDataTable.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.newDataTable()
    End Sub
    Private Sub cmdDeleteSelectedData_Click(sender As Object, e As RoutedEventArgs) Handles cmdDeleteSelectedData.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.DeleteSelectedData()
    End Sub

    Private Sub cmdDatasetAssign_Click(sender As Object, e As RoutedEventArgs) Handles cmdDatasetAssign.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.Assign()
    End Sub

    Private Sub CmdDatasetDepartmentAssign_Click(sender As Object, e As RoutedEventArgs) Handles CmdDatasetDepartmentAssign.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.AssignToGroups()
    End Sub

    Private Sub cmdImportDataSetFromFile_Click(sender As Object, e As RoutedEventArgs) Handles cmdImportDataSetFromFile.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.ImportDatabaseFromFile()
    End Sub

    Private Sub cmdImportDataSetFromDatabase_Click(sender As Object, e As RoutedEventArgs) Handles cmdImportDataSetFromDatabase.Click
        Dim settingsMain As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        settingsMain.ImportDatabaseFromDB()
    End Sub

    Private Sub CmdCreatorExportSettings_Click(sender As Object, e As RoutedEventArgs) Handles CmdCreatorExportSettings.Click
        ' Sits among the settings commands but drives the form design view; its enabled state
        ' comes from CheckCreatorButtons.
        Dim creatorMain As FormsCreator.Main = CType(MainContentControl.Content, FormsCreator.Main)
        creatorMain.DocumentExportSetting()
    End Sub

    Private Sub CmdForDocumentSettings_Click(sender As Object, e As RoutedEventArgs) Handles CmdForDocumentSettings.Click
        ' Passes the signed-in company's id, so the export settings shown are this company's.
        If Globals.CompanyCredentials.Integrated >= 1 Then
            Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
            documentsetting.OpenDefaultExportDocumentSettings(Globals.CompanyCredentials.CompanyID)

        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If

    End Sub

    Private Sub CmdForDocumentSubmissions_Click(sender As Object, e As RoutedEventArgs) Handles CmdForDocumentSubmissions.Click
        If Globals.CompanyCredentials.Integrated >= 1 Then
            Dim documentsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
            documentsetting.OpenCompanyDocumentExports(Globals.CompanyCredentials.CompanyID)

        Else
            Process.Start("https://www.forms-product.example/features/integration")
            Themes.ToastMessage.ShowToast("This Feature is not enabled on your account", "Please contact Melnemex if you wish to know more Information.")
        End If

    End Sub

    Private Sub CmdForEmailRecords_Click(sender As Object, e As RoutedEventArgs) Handles CmdForEmailRecords.Click
        ' Not gated by Integrated, unlike the document and integration commands around it.
        Dim formationsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        formationsetting.OpenEmailSubmissions()

    End Sub

    Private Sub CmdNotificationTemplates_Click(sender As Object, e As RoutedEventArgs) Handles CmdNotificationTemplates.Click
        ' Permissions decides this command's visibility from CanViewNotificationTemplates; both
        ' ids come from the user credentials.
        Dim formationsetting As FormationSettings.Main = CType(MainContentControl.Content, FormationSettings.Main)
        formationsetting.OpenNotificationTemplates(Globals.UserCredentials.UserID, Globals.UserCredentials.CompanyID)
    End Sub
#End Region

    ''' <summary>
    ''' Unlike the other ribbon handlers it has no Handles clause, so it runs only where it is
    ''' subscribed by name. Like them, it needs a FormsCreation.Main view as the current content.
    ''' </summary>
    Private Sub CmdViewNotifications_OnClick(sender As Object, e As RoutedEventArgs)
        Dim formcreation As FormsCreation.Main = CType(MainContentControl.Content, FormsCreation.Main)
        formcreation.ShowNotifications()
    End Sub
End Class
