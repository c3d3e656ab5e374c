' Stand-in for Telerik UI for WPF: RadTreeView and RadTreeViewItem on the WPF TreeView, with option (check box)
' elements, a settable SelectedItem, SelectedItems, ExpandAll and dragging of items.
Imports System.Windows.Automation
Imports Telerik.Windows

Namespace Telerik.Windows.Controls

    Public Enum OptionListType
        None
        CheckList
        OptionList
    End Enum

    Public Class RadTreeView
        Inherits TreeView

        Public Shared ReadOnly CheckedEvent As RoutedEvent = RadTreeViewItem.CheckedEvent
        Public Shared ReadOnly UncheckedEvent As RoutedEvent = RadTreeViewItem.UncheckedEvent
        Public Shared ReadOnly ItemDoubleClickEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("ItemDoubleClick", RoutingStrategy.Bubble, GetType(RadRoutedEventHandler), GetType(RadTreeView))

        ''' <summary>
        ''' Of these options the stub reads only IsOptionElementsEnabled, IsOptionElementsVisible,
        ''' CheckBoxesVisibility and IsDragDropEnabled; the rest are stored and change nothing,
        ''' whereas Telerik's tree acts on them, for instance drawing connecting lines for
        ''' IsLineEnabled.
        ''' </summary>
        Public Shared ReadOnly IsOptionElementsEnabledProperty As DependencyProperty = Register("IsOptionElementsEnabled", GetType(Boolean), False)
        Public Shared ReadOnly IsOptionElementsVisibleProperty As DependencyProperty = Register("IsOptionElementsVisible", GetType(Boolean), True)
        ''' <summary>
        ''' In Telerik, OptionList gives the items radio buttons; this stub never reads the value
        ''' and only ever shows check boxes.
        ''' </summary>
        Public Shared ReadOnly ItemsOptionListTypeProperty As DependencyProperty = Register("ItemsOptionListType", GetType(OptionListType), OptionListType.CheckList)
        Public Shared ReadOnly CheckBoxesVisibilityProperty As DependencyProperty = Register("CheckBoxesVisibility", GetType(Visibility), Visibility.Collapsed)
        ''' <summary>
        ''' Tri-state mode is only stored here, so checking an item never changes its parent or its
        ''' children, unlike Telerik, where IsTriStateMode carries check states up and down the
        ''' tree.
        ''' </summary>
        Public Shared ReadOnly IsTriStateModeProperty As DependencyProperty = Register("IsTriStateMode", GetType(Boolean), False)
        Public Shared ReadOnly IsDragDropEnabledProperty As DependencyProperty =
            DependencyProperty.Register("IsDragDropEnabled", GetType(Boolean), GetType(RadTreeView), New PropertyMetadata(False, AddressOf OnDragDropEnabledChanged))
        Public Shared ReadOnly AllowDragAndDropProperty As DependencyProperty = Register("AllowDragAndDrop", GetType(Boolean), False)
        Public Shared ReadOnly IsDragTooltipEnabledProperty As DependencyProperty = Register("IsDragTooltipEnabled", GetType(Boolean), True)
        Public Shared ReadOnly IsLineEnabledProperty As DependencyProperty = Register("IsLineEnabled", GetType(Boolean), False)
        Public Shared ReadOnly IsEditableProperty As DependencyProperty = Register("IsEditable", GetType(Boolean), False)
        Public Shared ReadOnly CanUserEditItemsProperty As DependencyProperty = Register("CanUserEditItems", GetType(Boolean), False)
        Public Shared ReadOnly CanUserReorderNodesProperty As DependencyProperty = Register("CanUserReorderNodes", GetType(Boolean), False)
        Public Shared ReadOnly CanUserSelectProperty As DependencyProperty = Register("CanUserSelect", GetType(Boolean), True)

        Private Shared Function Register(name As String, type As Type, defaultValue As Object) As DependencyProperty
            Return DependencyProperty.Register(name, type, GetType(RadTreeView), New PropertyMetadata(defaultValue))
        End Function

        Public Sub New()
            SelectedItems = New ObservableCollection(Of Object)
        End Sub

        Public Custom Event Checked As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](CheckedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](CheckedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        Public Custom Event Unchecked As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](UncheckedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](UncheckedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        Public Custom Event ItemDoubleClick As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](ItemDoubleClickEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](ItemDoubleClickEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        Public Event SelectionChanged As SelectionChangedEventHandler

        ''' <summary>The selected item (kept with the WPF tree's single selection).</summary>
        Public ReadOnly Property SelectedItems As ObservableCollection(Of Object)

        ''' <summary>Setting it selects the item: a RadTreeViewItem directly, a data item through its container.</summary>
        Public Shadows Property SelectedItem As Object
            Get
                Return MyBase.SelectedItem
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    Dim current = FindContainer(Me, MyBase.SelectedItem)
                    If current IsNot Nothing Then current.IsSelected = False
                    Return
                End If
                ' Only containers that already exist are searched, so this setter does nothing for
                ' a data item under a parent that was never expanded; Telerik's tree selects data
                ' items whether or not their containers exist.
                Dim container = FindContainer(Me, value)
                If container IsNot Nothing Then container.IsSelected = True
            End Set
        End Property

        Public Property IsOptionElementsEnabled As Boolean
            Get
                Return CBool(GetValue(IsOptionElementsEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOptionElementsEnabledProperty, value)
            End Set
        End Property

        Public Property IsOptionElementsVisible As Boolean
            Get
                Return CBool(GetValue(IsOptionElementsVisibleProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOptionElementsVisibleProperty, value)
            End Set
        End Property

        Public Property ItemsOptionListType As OptionListType
            Get
                Return CType(GetValue(ItemsOptionListTypeProperty), OptionListType)
            End Get
            Set(value As OptionListType)
                SetValue(ItemsOptionListTypeProperty, value)
            End Set
        End Property

        Public Property CheckBoxesVisibility As Visibility
            Get
                Return CType(GetValue(CheckBoxesVisibilityProperty), Visibility)
            End Get
            Set(value As Visibility)
                SetValue(CheckBoxesVisibilityProperty, value)
            End Set
        End Property

        Public Property IsTriStateMode As Boolean
            Get
                Return CBool(GetValue(IsTriStateModeProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsTriStateModeProperty, value)
            End Set
        End Property

        Public Property IsDragDropEnabled As Boolean
            Get
                Return CBool(GetValue(IsDragDropEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsDragDropEnabledProperty, value)
            End Set
        End Property

        Public Property AllowDragAndDrop As Boolean
            Get
                Return CBool(GetValue(AllowDragAndDropProperty))
            End Get
            Set(value As Boolean)
                SetValue(AllowDragAndDropProperty, value)
            End Set
        End Property

        Public Property IsDragTooltipEnabled As Boolean
            Get
                Return CBool(GetValue(IsDragTooltipEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsDragTooltipEnabledProperty, value)
            End Set
        End Property

        Public Property IsLineEnabled As Boolean
            Get
                Return CBool(GetValue(IsLineEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsLineEnabledProperty, value)
            End Set
        End Property

        Public Property IsEditable As Boolean
            Get
                Return CBool(GetValue(IsEditableProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsEditableProperty, value)
            End Set
        End Property

        Public Property CanUserEditItems As Boolean
            Get
                Return CBool(GetValue(CanUserEditItemsProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserEditItemsProperty, value)
            End Set
        End Property

        Public Property CanUserReorderNodes As Boolean
            Get
                Return CBool(GetValue(CanUserReorderNodesProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserReorderNodesProperty, value)
            End Set
        End Property

        Public Property CanUserSelect As Boolean
            Get
                Return CBool(GetValue(CanUserSelectProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserSelectProperty, value)
            End Set
        End Property

        ''' <summary>True when the items carry check boxes.</summary>
        Friend ReadOnly Property ShowsCheckBoxes As Boolean
            Get
                Return ((IsOptionElementsEnabled OrElse ReadLocalValue(IsOptionElementsVisibleProperty) IsNot DependencyProperty.UnsetValue) AndAlso IsOptionElementsVisible) OrElse CheckBoxesVisibility = Visibility.Visible
            End Get
        End Property

        ''' <summary>Expands every item, generating the containers of data-bound items level by level.</summary>
        Public Sub ExpandAll()
            ExpandChildren(Me)
        End Sub

        Private Shared Sub ExpandChildren(owner As ItemsControl)
            For Each container In Containers(owner)
                container.IsExpanded = True
                container.ApplyTemplate()
                container.UpdateLayout()
                ExpandChildren(container)
            Next
        End Sub

        Private Shared Function Containers(owner As ItemsControl) As List(Of TreeViewItem)
            Dim result As New List(Of TreeViewItem)
            For i = 0 To owner.Items.Count - 1
                Dim container = TryCast(owner.ItemContainerGenerator.ContainerFromIndex(i), TreeViewItem)
                If container Is Nothing Then container = TryCast(owner.Items(i), TreeViewItem)
                If container IsNot Nothing Then result.Add(container)
            Next
            Return result
        End Function

        Friend Shared Function FindContainer(owner As ItemsControl, item As Object) As TreeViewItem
            Dim direct = TryCast(item, TreeViewItem)
            If direct IsNot Nothing Then Return direct
            For Each container In Containers(owner)
                If Equals(owner.ItemContainerGenerator.ItemFromContainer(container), item) Then Return container
                Dim found = FindContainer(container, item)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Private _dragStart As Point?

        ''' <summary>A tree that drags its items also takes drops.</summary>
        Private Shared Sub OnDragDropEnabledChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, UIElement).AllowDrop = CBool(e.NewValue)
        End Sub

        Protected Overrides Sub OnPreviewMouseLeftButtonDown(e As MouseButtonEventArgs)
            MyBase.OnPreviewMouseLeftButtonDown(e)
            _dragStart = If(IsDragDropEnabled, CType(e.GetPosition(Me), Point?), Nothing)
        End Sub

        ''' <summary>With IsDragDropEnabled, moving the pressed mouse beyond the drag distance drags the selected item.</summary>
        Protected Overrides Sub OnPreviewMouseMove(e As MouseEventArgs)
            MyBase.OnPreviewMouseMove(e)
            If Not _dragStart.HasValue OrElse e.LeftButton <> MouseButtonState.Pressed OrElse SelectedItem Is Nothing Then Return
            Dim delta = e.GetPosition(Me) - _dragStart.Value
            If Math.Abs(delta.X) < SystemParameters.MinimumHorizontalDragDistance AndAlso
               Math.Abs(delta.Y) < SystemParameters.MinimumVerticalDragDistance Then Return
            _dragStart = Nothing
            ' The drag uses plain WPF DragDrop, with the one selected item as data and no drag
            ' tool tip. AllowDragAndDrop and IsDragTooltipEnabled are never read, and the drop is
            ' left to the receiving code, unlike Telerik's tree, which moves dropped items itself.
            System.Windows.DragDrop.DoDragDrop(Me, New DataObject(SelectedItem), DragDropEffects.Move)
        End Sub

        Protected Overrides Sub OnSelectedItemChanged(e As RoutedPropertyChangedEventArgs(Of Object))
            MyBase.OnSelectedItemChanged(e)
            ' SelectedItems is rebuilt from the single WPF selection, so it never holds more than
            ' one item, unlike Telerik's tree, which can hold several when its SelectionMode
            ' allows multiple selection.
            Dim removed As New List(Of Object)(SelectedItems)
            SelectedItems.Clear()
            If e.NewValue IsNot Nothing Then SelectedItems.Add(e.NewValue)
            Dim added As New List(Of Object)(SelectedItems)
            RaiseEvent SelectionChanged(Me, New RadSelectionChangedEventArgs(Primitives.Selector.SelectionChangedEvent, removed, added))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadTreeViewItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is TreeViewItem
        End Function
    End Class

    Public Class RadTreeViewItem
        Inherits TreeViewItem

        Public Shared ReadOnly CheckedEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("Checked", RoutingStrategy.Bubble, GetType(RadRoutedEventHandler), GetType(RadTreeViewItem))
        Public Shared ReadOnly UncheckedEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("Unchecked", RoutingStrategy.Bubble, GetType(RadRoutedEventHandler), GetType(RadTreeViewItem))

        Public Shared ReadOnly CheckStateProperty As DependencyProperty =
            DependencyProperty.Register("CheckState", GetType(ToggleState), GetType(RadTreeViewItem),
                                        New FrameworkPropertyMetadata(ToggleState.Off, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnCheckStateChanged))
        Public Shared ReadOnly IsCheckedProperty As DependencyProperty =
            DependencyProperty.Register("IsChecked", GetType(Boolean?), GetType(RadTreeViewItem),
                                        New FrameworkPropertyMetadata(CType(False, Boolean?), FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnIsCheckedChanged))
        Public Shared ReadOnly DefaultImageSrcProperty As DependencyProperty =
            DependencyProperty.Register("DefaultImageSrc", GetType(Object), GetType(RadTreeViewItem), New PropertyMetadata(Nothing, AddressOf OnLookChanged))
        Public Shared ReadOnly IsDropAllowedProperty As DependencyProperty =
            DependencyProperty.Register("IsDropAllowed", GetType(Boolean), GetType(RadTreeViewItem), New PropertyMetadata(True))

        Private _syncing As Boolean

        Public Sub New()
            AddHandler Loaded, Sub() ApplyLook()
        End Sub

        Public Custom Event Checked As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](CheckedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](CheckedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        Public Custom Event Unchecked As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](UncheckedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](UncheckedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        Public Property CheckState As ToggleState
            Get
                Return CType(GetValue(CheckStateProperty), ToggleState)
            End Get
            Set(value As ToggleState)
                SetValue(CheckStateProperty, value)
            End Set
        End Property

        ''' <summary>True for On, False for Off, Nothing for Indeterminate; always agrees with CheckState.</summary>
        Public Property IsChecked As Boolean?
            Get
                Return CType(GetValue(IsCheckedProperty), Boolean?)
            End Get
            Set(value As Boolean?)
                SetValue(IsCheckedProperty, value)
            End Set
        End Property

        ''' <summary>Image shown before the header (a Uri, a path or an ImageSource).</summary>
        Public Property DefaultImageSrc As Object
            Get
                Return GetValue(DefaultImageSrcProperty)
            End Get
            Set(value As Object)
                SetValue(DefaultImageSrcProperty, value)
            End Set
        End Property

        Public Property IsDropAllowed As Boolean
            Get
                Return CBool(GetValue(IsDropAllowedProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsDropAllowedProperty, value)
            End Set
        End Property

        ''' <summary>The data item this container shows; an item added directly is its own item.</summary>
        Public ReadOnly Property Item As Object
            Get
                Return ItemContainerGeneratorItem(Me)
            End Get
        End Property

        ''' <summary>The item this one sits in, or Nothing at the root.</summary>
        Public ReadOnly Property ParentItem As RadTreeViewItem
            Get
                Return TryCast(ItemsControl.ItemsControlFromItemContainer(Me), RadTreeViewItem)
            End Get
        End Property

        Public ReadOnly Property ParentTreeView As RadTreeView
            Get
                Dim owner = ItemsControl.ItemsControlFromItemContainer(Me)
                While owner IsNot Nothing AndAlso Not TypeOf owner Is RadTreeView
                    owner = ItemsControl.ItemsControlFromItemContainer(owner)
                End While
                Return TryCast(owner, RadTreeView)
            End Get
        End Property

        ''' <summary>A drop is possible when this item accepts drops and is none of the dragged items nor inside one of them.</summary>
        Public Function IsDropPossible(draggedItems As IEnumerable) As Boolean
            If Not IsDropAllowed Then Return False
            If draggedItems Is Nothing Then Return True
            For Each dragged In draggedItems
                Dim item As ItemsControl = Me
                While item IsNot Nothing
                    If item Is dragged OrElse (TypeOf item Is TreeViewItem AndAlso Equals(ItemContainerGeneratorItem(item), dragged)) Then Return False
                    item = ItemsControl.ItemsControlFromItemContainer(item)
                End While
            Next
            Return True
        End Function

        Private Shared Function ItemContainerGeneratorItem(container As ItemsControl) As Object
            Dim owner = ItemsControl.ItemsControlFromItemContainer(container)
            Return If(owner Is Nothing, container, owner.ItemContainerGenerator.ItemFromContainer(container))
        End Function

        Private Shared Sub OnCheckStateChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim item = DirectCast(d, RadTreeViewItem)
            Dim state = CType(e.NewValue, ToggleState)
            If Not item._syncing Then
                item._syncing = True
                item.IsChecked = If(state = ToggleState.Indeterminate, CType(Nothing, Boolean?), state = ToggleState.On)
                item._syncing = False
            End If
            If state = ToggleState.On Then item.RaiseEvent(New RadRoutedEventArgs(CheckedEvent, item))
            If state = ToggleState.Off Then item.RaiseEvent(New RadRoutedEventArgs(UncheckedEvent, item))
        End Sub

        Private Shared Sub OnIsCheckedChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim item = DirectCast(d, RadTreeViewItem)
            If item._syncing Then Return
            Dim value = CType(e.NewValue, Boolean?)
            item._syncing = True
            item.CheckState = If(Not value.HasValue, ToggleState.Indeterminate, If(value.Value, ToggleState.On, ToggleState.Off))
            item._syncing = False
        End Sub

        Private Shared Sub OnLookChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadTreeViewItem).ApplyLook()
        End Sub

        ''' <summary>Puts a check box (when the tree shows them) and the default image before the header.</summary>
        Private Sub ApplyLook()
            ' A header template set by the caller suppresses both the check box and the image. The
            ' look is built only on Loaded and when DefaultImageSrc changes, so check boxes turned
            ' on in the tree after its items load stay hidden. Telerik's items draw the check box
            ' in their own control template, whatever HeaderTemplate holds.
            If HeaderTemplate IsNot Nothing AndAlso Not ReferenceEquals(HeaderTemplate, _lookTemplate) Then Return
            Dim tree = ParentTreeView
            Dim showCheck = tree IsNot Nothing AndAlso tree.ShowsCheckBoxes
            If Not showCheck AndAlso DefaultImageSrc Is Nothing Then Return
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            If showCheck Then
                Dim check As New FrameworkElementFactory(GetType(CheckBox))
                check.SetValue(CheckBox.VerticalAlignmentProperty, VerticalAlignment.Center)
                check.SetValue(CheckBox.MarginProperty, New Thickness(0, 0, 4, 0))
                check.SetBinding(CheckBox.IsCheckedProperty, New Binding("IsChecked") With {
                    .RelativeSource = New RelativeSource(RelativeSourceMode.FindAncestor, GetType(RadTreeViewItem), 1), .Mode = BindingMode.TwoWay})
                panel.AppendChild(check)
            End If
            If DefaultImageSrc IsNot Nothing Then
                Dim icon As New FrameworkElementFactory(GetType(Image))
                icon.SetValue(Image.WidthProperty, 16.0)
                icon.SetValue(Image.HeightProperty, 16.0)
                icon.SetValue(Image.MarginProperty, New Thickness(0, 0, 4, 0))
                icon.SetBinding(Image.SourceProperty, New Binding("DefaultImageSrc") With {
                    .RelativeSource = New RelativeSource(RelativeSourceMode.FindAncestor, GetType(RadTreeViewItem), 1)})
                panel.AppendChild(icon)
            End If
            Dim header As New FrameworkElementFactory(GetType(ContentPresenter))
            header.SetBinding(ContentPresenter.ContentProperty, New Binding())
            panel.AppendChild(header)
            _lookTemplate = New DataTemplate() With {.VisualTree = panel}
            HeaderTemplate = _lookTemplate
        End Sub

        Private _lookTemplate As DataTemplate

        Protected Overrides Sub OnMouseDoubleClick(e As MouseButtonEventArgs)
            MyBase.OnMouseDoubleClick(e)
            ' Every item on the way up sees the double click; only the innermost (selected) one reports it.
            If IsSelected Then Me.RaiseEvent(New RadRoutedEventArgs(RadTreeView.ItemDoubleClickEvent, Me))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadTreeViewItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is TreeViewItem
        End Function
    End Class

End Namespace
