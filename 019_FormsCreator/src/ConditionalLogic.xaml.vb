' A WPF user control for setting up conditional logic on one form element. It covers visibility
' conditions edited in a modal tree dialog, counter conditions, an item-and-choice pick, and a
' "based on" item that builds value editors. The user's picks are kept in the Selected*
' properties, and Reassign pushes them back into the combo boxes by matching Id and MyType,
' holding DontChange so existing value editors survive. TopGroupCondition is the root condition
' group; it is lent to each dialog and returned to ConditionScrollViewer afterwards. Toggling
' HasVisibilityLogic raises UnCheckHideControl or EnableHideControl for the host.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports FormsManagerServiceConnector

Public Class ConditionalLogic
    Inherits UserControl
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' The constructor hands this same instance to TopGroupCondition, so items added to it are seen
    ''' there too; the property setter only raises notification and does not pass a new instance on.
    ''' </summary>
    Private _myConditionalLogicSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem) = New ObservableCollection(Of ConditionalLogicSelectionItem)
    Private _myConditionalSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem) = New ObservableCollection(Of ConditionalLogicSelectionItem)
    ''' <summary>
    ''' These Include* properties are pass-throughs to the checkbox visibility, so they have no
    ''' storage of their own and raise no change notification.
    ''' </summary>
    Public Property IncludeSelection As Visibility
        Get
            Return HasSelectionLogic.Visibility
        End Get
        Set
            HasSelectionLogic.Visibility = Value
        End Set
    End Property
    Public Property IncludeVisiblity As Visibility
        Get
            Return HasVisibilityLogic.Visibility
        End Get
        Set
            HasVisibilityLogic.Visibility = Value
        End Set
    End Property
    Public Property IncludeCounter As Visibility
        Get
            Return HasCounterLogic.Visibility
        End Get
        Set
            HasCounterLogic.Visibility = Value
        End Set
    End Property
    ''' <summary>
    ''' Read when the visibility dialog opens and while walking conditions, to collapse the compare
    ''' controls.
    ''' </summary>
    Private Property _isConfigurableGrid As Boolean
    Public Property IsConfigurableGrid As Boolean
        Get
            Return _isConfigurableGrid
        End Get
        Set(value As Boolean)
            _isConfigurableGrid = value
        End Set
    End Property
    Public Property MyConditionalLogicSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalLogicSelectionItems
        End Get
        Set
            _myConditionalLogicSelectionItems = Value
            RaisePropertyChanged("MyConditionalLogicSelectionItems")
        End Set
    End Property

    Public Property MyConditionalSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalSelectionItems
        End Get
        Set
            _myConditionalSelectionItems = Value
            RaisePropertyChanged("MyConditionalSelectionItems")
        End Set
    End Property
    ''' <summary>
    ''' Set from ItemsBox; Reassign matches it by Id and MyType rather than by reference, so it can
    ''' be reapplied to a reloaded list holding new instances.
    ''' </summary>
    Public Property SelectedConditionalLogicSelectionItem As ConditionalLogicSelectionItem

    ''' <summary>
    ''' Holds the text content of the chosen ResultBox entry; Reassign matches on this string.
    ''' </summary>
    Public Property SelectedCondition As String

    ''' <summary>
    ''' Set only while DontChange is False, so Reassign's own selection of the same item does not
    ''' overwrite it.
    ''' </summary>
    Public Property SelectedSelectionItem As ConditionalLogicSelectionItem

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because it creates the named elements used below; the
    ''' root group hides its remove border because it is the top of the tree.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        TopGroupCondition.RemoveBorder.Visibility = Visibility.Collapsed
        TopGroupCondition.MyConditionalLogicSelectionItems = MyConditionalLogicSelectionItems
        AddHandler HasVisibilityLogic.Checked, AddressOf HasVisibilityLogic_OnChecked
        AddHandler HasVisibilityLogic.Unchecked, AddressOf HasVisibilityLogic_OnUnChecked
    End Sub
    ''' <summary>
    ''' Rebuilds ResultBox with one entry per string in SelectionList, e.g. a list of "Yes" and "No"
    ''' gives two entries. A null selection leaves ResultBox and the stored item untouched.
    ''' </summary>
    Private Sub ItemsBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ItemsBox.SelectionChanged
        If ItemsBox.SelectedItem IsNot Nothing Then
            SelectedConditionalLogicSelectionItem = ItemsBox.SelectedItem
            ResultBox.Items.Clear()
            For Each n In SelectedConditionalLogicSelectionItem.SelectionList
                ResultBox.Items.Add(New ComboBoxItem With {.Content = n})
            Next
        End If
    End Sub

    ''' <summary>
    ''' Order matters: selecting in ItemsBox first fires its handler, which fills ResultBox, so the
    ''' following search can find the stored condition text.
    ''' </summary>
    Public Sub Reassign()
        If SelectedConditionalLogicSelectionItem IsNot Nothing Then
            For Each m In MyConditionalLogicSelectionItems
                ' The loop does not stop at a match, so if several items share Id and MyType the
                ' last one ends up selected.
                If m.Id.Equals(SelectedConditionalLogicSelectionItem.Id) AndAlso m.MyType.Equals(SelectedConditionalLogicSelectionItem.MyType) Then ItemsBox.SelectedItem = m
            Next
        End If
        If Not String.IsNullOrEmpty(SelectedCondition) Then
            For Each m In ResultBox.Items
                ' The item content is compared with the stored string, so an exact text match is
                ' needed.
                If m.Content.Equals(SelectedCondition) Then ResultBox.SelectedItem = m
            Next
        End If
        TopGroupCondition.Reassign()
        Dim readd = True
        ' DontChange stops BasedOnComboBox_SelectionChanged from clearing and rebuilding the value
        ' editors while the stored item is reselected.
        DontChange = True
        If SelectedSelectionItem IsNot Nothing Then
            For Each m In MyConditionalLogicSelectionItems
                If m.Id.Equals(SelectedSelectionItem.Id) AndAlso m.MyType.Equals(SelectedSelectionItem.MyType) Then
                    BasedOnComboBox.SelectedItem = m
                    readd = False
                End If
            Next
        End If
        DontChange = False
        ' Without a matching item, the current editors would belong to an item no longer offered,
        ' so they are removed.
        If readd Then ChangeValueStackPanel.Children.Clear()
    End Sub

    ''' <summary>
    ''' Clearing the selection keeps the previous SelectedCondition string.
    ''' </summary>
    Private Sub ResultBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ResultBox.SelectionChanged
        If ResultBox.SelectedItem IsNot Nothing Then
            SelectedCondition = ResultBox.SelectedItem.Content
        End If
    End Sub
    ''' <summary>
    ''' Public flag; while True, changes in BasedOnComboBox are ignored entirely.
    ''' </summary>
    Public DontChange As Boolean
    ''' <summary>
    ''' Builds value editors for the chosen item. Choice types get one selection editor per option,
    ''' labelled with it; for example, a Radio item with three options gives three editors. Text
    ''' types get one text editor, and numeric, currency, number-summary and counter types get one
    ''' numeric editor. Other types leave the panel empty.
    ''' </summary>
    Private Sub BasedOnComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles BasedOnComboBox.SelectionChanged
        If Not DontChange Then
            SelectedSelectionItem = BasedOnComboBox.SelectedItem
            ChangeValueStackPanel.Children.Clear()
            ' The panel was already cleared, so clearing the selection leaves no editors.
            If SelectedSelectionItem Is Nothing Then Exit Sub
            Select Case SelectedSelectionItem.MyType
                Case ConditionalLogicSelectionItem.Type.Selection, ConditionalLogicSelectionItem.Type.Radio, ConditionalLogicSelectionItem.Type.Check, ConditionalLogicSelectionItem.Type.MultiSelect
                    For Each m In SelectedSelectionItem.SelectionList
                        Dim tmp = New SelectionLogic With {.MyType = SelectionLogic.SelectionType.Selection}
                        tmp.NumericStackPanel.Visibility = Visibility.Collapsed
                        tmp.TextStackPanel.Visibility = Visibility.Collapsed
                        tmp.SelectionStackPanel.Visibility = Visibility.Visible
                        tmp.ObjectNameTextBlock.Text = m
                        ChangeValueStackPanel.Children.Add(tmp)
                    Next
                Case ConditionalLogicSelectionItem.Type.TextSummary, ConditionalLogicSelectionItem.Type.Text
                    Dim tmp = New SelectionLogic With {.MyType = SelectionLogic.SelectionType.Text}
                    tmp.NumericStackPanel.Visibility = Visibility.Collapsed
                    tmp.TextStackPanel.Visibility = Visibility.Visible
                    tmp.SelectionStackPanel.Visibility = Visibility.Collapsed
                    ChangeValueStackPanel.Children.Add(tmp)
                Case ConditionalLogicSelectionItem.Type.Currency, ConditionalLogicSelectionItem.Type.Numeric, ConditionalLogicSelectionItem.Type.NumberSummary
                    Dim tmp = New SelectionLogic With {.MyType = SelectionLogic.SelectionType.Numeric}
                    tmp.NumericStackPanel.Visibility = Visibility.Visible
                    tmp.TextStackPanel.Visibility = Visibility.Collapsed
                    tmp.SelectionStackPanel.Visibility = Visibility.Collapsed
                    ChangeValueStackPanel.Children.Add(tmp)
                Case ConditionalLogicSelectionItem.Type.Counter
                    Dim tmp = New SelectionLogic With {.MyType = SelectionLogic.SelectionType.Numeric}
                    tmp.NumericStackPanel.Visibility = Visibility.Visible
                    tmp.TextStackPanel.Visibility = Visibility.Collapsed
                    tmp.SelectionStackPanel.Visibility = Visibility.Collapsed
                    ChangeValueStackPanel.Children.Add(tmp)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Opens the visibility editor as a modal tool window. TopGroupCondition is lent to the editor
    ''' and tagged on the root tree node, and ShowDialog blocks until the window closes.
    ''' </summary>
    Private Sub EditConditionsBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles EditConditionsBorder.MouseLeftButtonUp
        Dim tmpWindow = New Window With {.Width = 850, .Height = 600, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .WindowStyle = WindowStyle.ToolWindow, .Title = "Visibility Conditional Logic"}
        ' TopGroupCondition must be detached here before it can be placed in the editor's
        ' ContentControl, since an element can have only one parent.
        ConditionScrollViewer.Content = Nothing
        Dim tmp = New ConditionalLogicEditor()
        tmp.UserTreeView.Items.Add(New Telerik.Windows.Controls.RadTreeViewItem With {.Tag = TopGroupCondition, .Header = "Conditions", .DefaultImageSrc = New Uri("/Formation;component/Images/UserManagement/group.png", UriKind.Relative), .Cursor = Cursors.Hand})
        TopGroupCondition.MainTreeView = tmp.UserTreeView
        If IsConfigurableGrid Then TopGroupCondition.CompareShown = Visibility.Collapsed
        tmp.ContentControl.Content = TopGroupCondition
        tmpWindow.Content = tmp
        TopGroupCondition.Visibility = Visibility.Visible
        tmpWindow.ShowDialog()
        ' After the dialog closes, each condition's ActivateIfHidden is copied from its tree
        ' node's check state; any exception during the walk is swallowed and the control is still
        ' restored.
        Try
            Dim hits = 0
            For Each condition In TopGroupCondition.ConditionStackPanel.Children
                CheckTreeViewItems(TopGroupCondition.MainTreeView.Items, condition)
            Next
        Catch ex As Exception

        End Try

        ' The condition group is detached from the editor before it goes back into the scroll
        ' viewer, and it is collapsed there again.
        tmp.ContentControl.Content = Nothing
        TopGroupCondition.Visibility = Visibility.Collapsed
        ConditionScrollViewer.Content = TopGroupCondition
    End Sub

    ''' <summary>
    ''' Same lend-and-restore sequence as the visibility dialog, but it does not apply
    ''' IsConfigurableGrid and does not copy check states back.
    ''' </summary>
    Private Sub EditCounterConditionsBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles EditCounterConditionsBorder.MouseLeftButtonUp
        Dim tmpWindow = New Window With {.Width = 850, .Height = 600, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .WindowStyle = WindowStyle.ToolWindow, .Title = "Counter Conditional Logic"}
        ConditionScrollViewer.Content = Nothing
        Dim tmp = New ConditionalLogicEditor()
        tmp.UserTreeView.Items.Add(New Telerik.Windows.Controls.RadTreeViewItem With {.Tag = TopGroupCondition, .Header = "Conditions", .DefaultImageSrc = New Uri("/Formation;component/Images/UserManagement/group.png", UriKind.Relative), .Cursor = Cursors.Hand})
        TopGroupCondition.MainTreeView = tmp.UserTreeView
        tmp.ContentControl.Content = TopGroupCondition
        tmpWindow.Content = tmp
        TopGroupCondition.Visibility = Visibility.Visible
        tmpWindow.ShowDialog()
        tmp.ContentControl.Content = Nothing
        TopGroupCondition.Visibility = Visibility.Collapsed
        ConditionScrollViewer.Content = TopGroupCondition
    End Sub

    ''' <summary>
    ''' Recursive walk. Groups recurse into their child conditions, then every tree level is
    ''' searched depth-first for the node whose Tag equals the condition. Only single and compare
    ''' conditions take a value; a matching group node sets nothing.
    ''' </summary>
    Private Sub CheckTreeViewItems(items As ItemCollection, condition As Object)
        If TypeOf condition Is GroupCondition Then
            If IsConfigurableGrid Then CType(condition, GroupCondition).AddCompareButton.Visibility = Visibility.Collapsed
            For Each child In CType(condition, GroupCondition).ConditionStackPanel.Children
                CheckTreeViewItems(items, child)
            Next
        End If
        For Each node As Telerik.Windows.Controls.RadTreeViewItem In items
            If node.Items.Count > 0 Then CheckTreeViewItems(node.Items, condition)
            If node.Tag.Equals(condition) Then
                If TypeOf condition Is SingleCondition Then
                    ' Any check state other than the zero value turns ActivateIfHidden on.
                    CType(condition, SingleCondition).ActivateIfHidden = node.CheckState <> 0
                    Exit For
                ElseIf TypeOf condition Is CompareCondition Then
                    CType(condition, CompareCondition).ActivateIfHidden = node.CheckState <> 0
                    Exit For
                End If
            End If
        Next
    End Sub



    ''' <summary>
    ''' Checking HasVisibilityLogic raises this event, and unchecking it raises EnableHideControl.
    ''' </summary>
    Public Event UnCheckHideControl As EventHandler(Of EventArgs)
    Protected Sub OnUncheckControl()
        RaiseEvent UnCheckHideControl(Me, New EventArgs())
    End Sub

    Private Sub HasVisibilityLogic_OnChecked(sender As Object, e As RoutedEventArgs)
        OnUncheckControl()
    End Sub
    Public Event EnableHideControl As EventHandler(Of EventArgs)
    Protected Sub OnEnableHideControl()
        RaiseEvent EnableHideControl(Me, New EventArgs())
    End Sub

    Private Sub HasVisibilityLogic_OnUnChecked(sender As Object, e As RoutedEventArgs)
        OnEnableHideControl()
    End Sub
End Class
