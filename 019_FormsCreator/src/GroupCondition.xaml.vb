' A user control for one group of conditional-logic rules that can nest inside another group of
' the same type. Its buttons add condition rows, comparison rows or child groups to
' ConditionStackPanel, and each addition also adds a node to a shared RadTreeView under the node
' whose Tag is this control. Tree nodes are matched to controls by their Tag, and FindTreeItem
' searches them recursively. Children raise RemoveMe, and the parent handles it with RemoveItem,
' which deletes both the panel entry and the tree node. MainTreeView must be assigned, and this
' group's own node must already exist, before any child is added.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Public Class GroupCondition
    Inherits UserControl
    Implements INotifyPropertyChanged
    Private Shadows property _compareShown As Visibility
    Public Property CompareShown As Visibility
        Get
            Return _compareShown
        End Get
        Set(ByVal value As Visibility)
            _compareShown = value
            RaisePropertyChanged("CompareShown")
        End Set
    End Property

    Public Sub New()
        MyBase.New
        Me.InitializeComponent()
        ' Setting SelectedIndex from its default raises SelectionChanged, which enables the three
        ' add buttons.
        CompareShown = Visibility.Visible
        OperatorComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The same collection instance is handed to every child and grandchild, so the whole tree of
    ''' groups works from one shared set of selection items.
    ''' </summary>
    Private _myConditionalLogicSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem) = New ObservableCollection(Of ConditionalLogicSelectionItem)

    Public Property MyConditionalLogicSelectionItems As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalLogicSelectionItems
        End Get
        Set(value As ObservableCollection(Of ConditionalLogicSelectionItem))
            _myConditionalLogicSelectionItems = value
            RaisePropertyChanged("MyConditionalLogicSelectionItems")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Drives alternating shading. A group that is not NotWhite gives each new child group a light
    ''' gray background and marks that child NotWhite, so the child's own subgroups stay unshaded.
    ''' </summary>
    Public Property NotWhite As Boolean
    Private Sub AddConditionButton_Click(sender As Object, e As RoutedEventArgs) Handles AddConditionButton.Click
        Dim control As New SingleCondition
        AddHandler control.RemoveMe, AddressOf RemoveItem
        control.MyConditionalLogicSelectionItems = MyConditionalLogicSelectionItems
        ConditionStackPanel.Children.Add(control)
        Dim Name As String
        ' Rows in a subgroup carry the group's suffix. For example, SubName "SubGroup 2-1" with
        ' Conditions = 0 gives "Condition 2-1 - 1", while an empty SubName gives "Condition 1".
        If String.IsNullOrEmpty(SubName) Then
            Name = "Condition " & (Me.Conditions + 1).ToString
        Else
            Name = "Condition " & SubName.Replace("SubGroup ", "") & " - " & (Me.Conditions + 1).ToString
        End If
        control.RowNameTextBlock.Text = Name
        AddTreeItem(control, False, Name, False)
        ' Condition and comparison rows share this counter. RemoveItem never decrements it, so
        ' numbers are not reused after a deletion.
        Conditions += 1
    End Sub

    Private Sub AddCompareButton_Click(sender As Object, e As RoutedEventArgs) Handles AddCompareButton.Click
        Dim control As New CompareCondition
        AddHandler control.RemoveMe, AddressOf RemoveItem
        control.MyConditionalLogicSelectionItems = MyConditionalLogicSelectionItems
        ConditionStackPanel.Children.Add(control)
        Dim Name As String
        If String.IsNullOrEmpty(SubName) Then
            Name = "Comparison " & (Me.Conditions + 1).ToString
        Else
            Name = "Comparison " & SubName.Replace("SubGroup ", "") & " - " & (Me.Conditions + 1).ToString
        End If
        control.RowNameTextBlock.Text = Name
        AddTreeItem(control, False, Name, False)
        Conditions += 1
    End Sub

    Private Sub AddConditionGroupButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles AddConditionGroupButton.Click
        Dim control As New GroupCondition
        AddHandler control.RemoveMe, AddressOf RemoveItem
        If Not NotWhite Then
            control.Background = New Windows.Media.SolidColorBrush(Windows.Media.Colors.LightGray)
            control.NotWhite = True
        End If
        Dim Name As String
        ' A top-level group names its children "SubGroup 1", "SubGroup 2" and so on. A nested
        ' group appends to its own name, giving names such as "SubGroup 1-1". The addition binds
        ' before &, so SubGroups + 1 is computed first.
        If MyParent Is Nothing Then
            Name = "SubGroup " & SubGroups + 1
        Else
            Name = Me.SubName & "-" & SubGroups + 1
        End If
        control.SubName = Name
        ' The child is still empty, so assigning its tree adds no nodes yet. The child's own node
        ' is added at the AddTreeItem call below, after MyParent is set.
        control.MainTreeView = MainTreeView
        control.MyConditionalLogicSelectionItems = MyConditionalLogicSelectionItems
        control.MyParent = Me

        ConditionStackPanel.Children.Add(control)
        AddTreeItem(control, True, Name, False)
        SubGroups += 1
    End Sub

    Private Sub AddTreeItem(ByVal item As Object, isGroup As Boolean, name As String, checkedValue As Boolean)
        ' Finds the node tagged with this group. The new node becomes its child, so the tree
        ' mirrors the nesting of the panels.
        Dim Items As ItemCollection = CType(FindTreeItem(Me, MainTreeView), ItemsControl).Items
        Dim temp As New RadTreeViewItem With
            {
                .Tag = item,
                .Header = name,
                .DefaultImageSrc =If (isGroup,New Uri("/Formation;component/Images/UserManagement/group.png", UriKind.Relative) ,new Uri("/Formation;component/Images/UserManagement/EditForm.png", UriKind.Relative) ),
                .Cursor = Windows.Input.Cursors.Hand,
                .IsChecked = checkedValue
            }
        Items.Add(temp)
        MainTreeView.ExpandAll()
    End Sub

    ''' <summary>
    ''' Handles RemoveMe from every child this group creates. It removes the control from the panel
    ''' and then removes its node, together with that node's descendants, from the tree.
    ''' </summary>
    Public Sub RemoveItem(ByVal item As Object)
        ConditionStackPanel.Children.Remove(item)
        RemoveTreeObject(item)
    End Sub

    Public Event RemoveMe(item As Object)
    Public Property MyParent As GroupCondition
    Public Property SubGroups As Integer
    Public Property Conditions As Integer

    Public Property SubName As String = ""
    Private Sub RemoveBorder_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles RemoveBorder.MouseLeftButtonUp
        ' The parent removes this group through RemoveItem. RemoveBorder only appears when
        ' MyParent is set, so a top-level group cannot remove itself this way.
        RaiseEvent RemoveMe(Me)
    End Sub

    Private _mainTreeView As RadTreeView

    Public Property MainTreeView As RadTreeView
        Get
            Return _mainTreeView
        End Get
        Set(value As RadTreeView)
            ' Rebuilds the tree nodes for children that already exist. Rows keep their displayed
            ' names and their ActivateIfHidden check state, while subgroups are renamed by their
            ' position among groups only (ctr). The assignment then recurses into each subgroup,
            ' so a single assignment fills the whole subtree.
            _mainTreeView = value
            Dim ctr As Integer = 0
            For Each item As Object In ConditionStackPanel.Children
                If TypeOf (item) Is SingleCondition Then
                    Dim radItem As SingleCondition = CType(item, SingleCondition)
                    AddTreeItem(item, False, radItem.RowNameTextBlock.Text, radItem.ActivateIfHidden)
                End If
                If TypeOf (item) Is CompareCondition Then
                    Dim radItem As CompareCondition = CType(item, CompareCondition)
                    AddTreeItem(item, False, radItem.RowNameTextBlock.Text, radItem.ActivateIfHidden)
                End If

                If TypeOf (item) Is GroupCondition Then
                    Dim Name As String
                    If MyParent Is Nothing Then
                        Name = "SubGroup " & ctr + 1
                    Else
                        Name = Me.SubName & "-" & ctr + 1
                    End If
                    CType(item, GroupCondition).SubName = Name
                    AddTreeItem(item, True, Name, False)
                    CType(item, GroupCondition).MainTreeView = value
                    ctr += 1
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' The node is detached from whichever container holds it: a parent node or, at the top level,
    ''' the tree itself.
    ''' </summary>
    Private Sub RemoveTreeObject(ByVal item As Object)
        Dim treeItem As RadTreeViewItem = FindTreeItem(item, MainTreeView)
        If Not treeItem Is Nothing Then
            If treeItem.ParentItem IsNot Nothing Then
                CType(treeItem.ParentItem, ItemsControl).Items.Remove(treeItem)
            End If
            If treeItem.ParentTreeView IsNot Nothing Then
                CType(treeItem.ParentTreeView, ItemsControl).Items.Remove(treeItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first search over treeItem, which may be the RadTreeView or a RadTreeViewItem. It
    ''' returns the first node whose Tag equals item, or Nothing if no node matches.
    ''' </summary>
    Private Function FindTreeItem(ByVal item As Object, ByVal treeItem As Object) As RadTreeViewItem
        Dim children As ItemCollection
        If TypeOf (treeItem) Is RadTreeView Then
            children = CType(treeItem, RadTreeView).Items
        Else

            children = CType(treeItem, RadTreeViewItem).Items
        End If

        For Each child As Object In children
            If CType(child, RadTreeViewItem).Tag.Equals(item) Then
                Return CType(child, RadTreeViewItem)
            ElseIf CType(child, RadTreeViewItem).HasItems Then
                Dim CurrentSearch As RadTreeViewItem = FindTreeItem(item, child)
                If Not CurrentSearch Is Nothing Then
                    Return CurrentSearch
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards Reassign to every child. Any child that is neither a condition nor a comparison is
    ''' treated as a nested group and handled recursively.
    ''' </summary>
    Public Sub Reassign()
        For Each item As Object In ConditionStackPanel.Children
            If TypeOf (item) Is SingleCondition Then
                CType(item, SingleCondition).Reassign()
            ElseIf TypeOf (item) Is CompareCondition Then
                CType(item, CompareCondition).Reassign()
            Else
                CType(item, GroupCondition).Reassign()
            End If
        Next
    End Sub

    Private Sub GroupCondition_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        If Me.MyParent IsNot Nothing Then RemoveBorder.Visibility = Visibility.Visible
    End Sub

    Private Sub GroupCondition_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
        RemoveBorder.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' The add buttons are enabled as soon as any operator is selected.
    ''' </summary>
    Private Sub OperatorComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles OperatorComboBox.SelectionChanged

        AddConditionButton.IsEnabled = True
        AddConditionGroupButton.IsEnabled = True
        AddCompareButton.IsEnabled = True
    End Sub
End Class
