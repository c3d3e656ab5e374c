' Stand-in for Telerik UI for WPF: RadGridView on the WPF DataGrid. It takes a DataTable (or any list) as ItemsSource
' and gives back what it was given, keeps a typed column list and SelectedItems, and reports selection, deleting and
' cell edits with the argument types the Formation handlers take.
Imports System.Collections.Specialized
Imports System.Data
Imports System.Windows.Threading
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Data

Namespace Telerik.Windows.Controls

    Public Class RadGridView
        Inherits DataGrid

        Public Shared Shadows ReadOnly ItemsSourceProperty As DependencyProperty =
            DependencyProperty.Register("ItemsSource", GetType(Object), GetType(RadGridView), New PropertyMetadata(Nothing, AddressOf OnItemsSourceChanged))

        ''' <summary>
        ''' ShowGroupPanel, CanUserFilter, IsFilteringAllowed, CanUserGroupColumns,
        ''' ShowColumnFooters and ColumnFooterStyles are only stored in this stub, because
        ''' OnLookChanged acts on none of them. So no group panel, filtering UI or column footers
        ''' ever appear, unlike Telerik's RadGridView, which shows those features.
        ''' </summary>
        Public Shared ReadOnly ShowGroupPanelProperty As DependencyProperty = Register("ShowGroupPanel", GetType(Boolean), True)
        Public Shared ReadOnly RowIndicatorVisibilityProperty As DependencyProperty = Register("RowIndicatorVisibility", GetType(Visibility), Visibility.Visible)
        Public Shared ReadOnly ShowColumnHeadersProperty As DependencyProperty = Register("ShowColumnHeaders", GetType(Boolean), True)
        Public Shared ReadOnly ShowColumnFootersProperty As DependencyProperty = Register("ShowColumnFooters", GetType(Boolean), False)
        Public Shared ReadOnly CanUserFilterProperty As DependencyProperty = Register("CanUserFilter", GetType(Boolean), True)
        Public Shared ReadOnly IsFilteringAllowedProperty As DependencyProperty = Register("IsFilteringAllowed", GetType(Boolean), True)
        Public Shared ReadOnly CanUserSelectProperty As DependencyProperty = Register("CanUserSelect", GetType(Boolean), True)
        Public Shared ReadOnly CanUserGroupColumnsProperty As DependencyProperty = Register("CanUserGroupColumns", GetType(Boolean), True)
        Public Shared ReadOnly CanUserFreezeColumnsProperty As DependencyProperty = Register("CanUserFreezeColumns", GetType(Boolean), True)
        Public Shared ReadOnly AutoDistributeColumnsProperty As DependencyProperty = Register("AutoDistributeColumns", GetType(Boolean), False)
        Public Shared ReadOnly AutoExpandGroupsProperty As DependencyProperty = Register("AutoExpandGroups", GetType(Boolean), False)
        Public Shared ReadOnly PreventAutoExpandProperty As DependencyProperty = Register("PreventAutoExpand", GetType(Boolean), False)
        Public Shared ReadOnly ActionOnLostFocusProperty As DependencyProperty = Register("ActionOnLostFocus", GetType(ActionOnLostFocus), ActionOnLostFocus.CommitEdit)
        Public Shared ReadOnly ColumnHeaderStylesProperty As DependencyProperty = Register("ColumnHeaderStyles", GetType(Style), Nothing)
        Public Shared ReadOnly ColumnFooterStylesProperty As DependencyProperty = Register("ColumnFooterStyles", GetType(Style), Nothing)
        Public Shared ReadOnly CellStylesProperty As DependencyProperty = Register("CellStyles", GetType(Style), Nothing)

        Private Shared Function Register(name As String, type As Type, defaultValue As Object) As DependencyProperty
            Return DependencyProperty.Register(name, type, GetType(RadGridView), New PropertyMetadata(defaultValue, AddressOf OnLookChanged))
        End Function

        Private ReadOnly _columns As New ObservableCollection(Of GridViewColumn)
        Private _syncing As Boolean

        Public Sub New()
            CanUserAddRows = False
            SelectedItems = New ObservableCollection(Of Object)
            FilterDescriptors = New FilterDescriptorCollection()
            AddHandler _columns.CollectionChanged, AddressOf OwnColumnsChanged
            AddHandler MyBase.Columns.CollectionChanged, AddressOf GridColumnsChanged
            AddHandler SelectedItems.CollectionChanged, AddressOf OwnSelectionChanged
        End Sub

        Public Shadows Event SelectionChanged As SelectionChangeEventHandler
        Public Event Deleting As EventHandler(Of GridViewDeletingEventArgs)
        Public Event CellEditEnded As EventHandler(Of GridViewCellEditEndedEventArgs)

        ''' <summary>What was set: a DataTable comes back as the DataTable, and the grid shows its default view.</summary>
        Public Shadows Property ItemsSource As Object
            Get
                Return GetValue(ItemsSourceProperty)
            End Get
            Set(value As Object)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Private Shared Sub OnItemsSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = DirectCast(d, RadGridView)
            Dim source = e.NewValue
            Dim listSource = TryCast(source, IListSource)
            If listSource IsNot Nothing Then
                DirectCast(grid, ItemsControl).ItemsSource = listSource.GetList()
            Else
                DirectCast(grid, ItemsControl).ItemsSource = TryCast(source, IEnumerable)
            End If
        End Sub

        ''' <summary>The columns, typed as grid view columns; kept the same as the DataGrid's own list.</summary>
        Public Shadows ReadOnly Property Columns As ObservableCollection(Of GridViewColumn)
            Get
                Return _columns
            End Get
        End Property

        ''' <summary>The selected rows; adding or removing here selects or unselects them.</summary>
        Public Shadows ReadOnly Property SelectedItems As ObservableCollection(Of Object)

        Public ReadOnly Property FilterDescriptors As FilterDescriptorCollection

        Public Shared Shadows ReadOnly HeadersVisibilityProperty As DependencyProperty =
            DependencyProperty.Register("HeadersVisibility", GetType(String), GetType(RadGridView), New PropertyMetadata("All", AddressOf OnHeadersVisibilityChanged))

        ''' <summary>Which headers show: "All", "None", "Row", and "Column" or "Header" for the column headers.</summary>
        Public Shadows Property HeadersVisibility As String
            Get
                Return CStr(GetValue(HeadersVisibilityProperty))
            End Get
            Set(value As String)
                SetValue(HeadersVisibilityProperty, value)
            End Set
        End Property

        Private Shared Sub OnHeadersVisibilityChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim value = If(CStr(e.NewValue), "All")
            Dim headers As DataGridHeadersVisibility
            If value.Equals("Header", StringComparison.OrdinalIgnoreCase) Then
                headers = DataGridHeadersVisibility.Column
            ElseIf Not [Enum].TryParse(value, True, headers) Then
                headers = DataGridHeadersVisibility.All
            End If
            DirectCast(d, DataGrid).HeadersVisibility = headers
        End Sub

        Public Property ShowGroupPanel As Boolean
            Get
                Return CBool(GetValue(ShowGroupPanelProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowGroupPanelProperty, value)
            End Set
        End Property

        Public Property RowIndicatorVisibility As Visibility
            Get
                Return CType(GetValue(RowIndicatorVisibilityProperty), Visibility)
            End Get
            Set(value As Visibility)
                SetValue(RowIndicatorVisibilityProperty, value)
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return CBool(GetValue(ShowColumnHeadersProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowColumnHeadersProperty, value)
            End Set
        End Property

        Public Property ShowColumnFooters As Boolean
            Get
                Return CBool(GetValue(ShowColumnFootersProperty))
            End Get
            Set(value As Boolean)
                SetValue(ShowColumnFootersProperty, value)
            End Set
        End Property

        Public Property CanUserFilter As Boolean
            Get
                Return CBool(GetValue(CanUserFilterProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserFilterProperty, value)
            End Set
        End Property

        Public Property IsFilteringAllowed As Boolean
            Get
                Return CBool(GetValue(IsFilteringAllowedProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsFilteringAllowedProperty, value)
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

        Public Property CanUserGroupColumns As Boolean
            Get
                Return CBool(GetValue(CanUserGroupColumnsProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserGroupColumnsProperty, value)
            End Set
        End Property

        Public Property CanUserFreezeColumns As Boolean
            Get
                Return CBool(GetValue(CanUserFreezeColumnsProperty))
            End Get
            Set(value As Boolean)
                SetValue(CanUserFreezeColumnsProperty, value)
            End Set
        End Property

        Public Property AutoDistributeColumns As Boolean
            Get
                Return CBool(GetValue(AutoDistributeColumnsProperty))
            End Get
            Set(value As Boolean)
                SetValue(AutoDistributeColumnsProperty, value)
            End Set
        End Property

        Public Property AutoExpandGroups As Boolean
            Get
                Return CBool(GetValue(AutoExpandGroupsProperty))
            End Get
            Set(value As Boolean)
                SetValue(AutoExpandGroupsProperty, value)
            End Set
        End Property

        Public Property PreventAutoExpand As Boolean
            Get
                Return CBool(GetValue(PreventAutoExpandProperty))
            End Get
            Set(value As Boolean)
                SetValue(PreventAutoExpandProperty, value)
            End Set
        End Property

        Public Property ActionOnLostFocus As ActionOnLostFocus
            Get
                Return CType(GetValue(ActionOnLostFocusProperty), ActionOnLostFocus)
            End Get
            Set(value As ActionOnLostFocus)
                SetValue(ActionOnLostFocusProperty, value)
            End Set
        End Property

        Public Property ColumnHeaderStyles As Style
            Get
                Return CType(GetValue(ColumnHeaderStylesProperty), Style)
            End Get
            Set(value As Style)
                SetValue(ColumnHeaderStylesProperty, value)
            End Set
        End Property

        Public Property ColumnFooterStyles As Style
            Get
                Return CType(GetValue(ColumnFooterStylesProperty), Style)
            End Get
            Set(value As Style)
                SetValue(ColumnFooterStylesProperty, value)
            End Set
        End Property

        Public Property CellStyles As Style
            Get
                Return CType(GetValue(CellStylesProperty), Style)
            End Get
            Set(value As Style)
                SetValue(CellStylesProperty, value)
            End Set
        End Property

        Public Property AlternateRowBackground As Brush
            Get
                Return AlternatingRowBackground
            End Get
            Set(value As Brush)
                AlternatingRowBackground = value
                If AlternationCount < 2 Then AlternationCount = 2
            End Set
        End Property

        ''' <summary>Applies the look properties that the DataGrid can show: headers, row header, column widths.</summary>
        Private Shared Sub OnLookChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = DirectCast(d, RadGridView)
            If e.Property Is ShowColumnHeadersProperty OrElse e.Property Is RowIndicatorVisibilityProperty Then
                Dim headers = DataGridHeadersVisibility.None
                If grid.ShowColumnHeaders Then headers = headers Or DataGridHeadersVisibility.Column
                If grid.RowIndicatorVisibility = Visibility.Visible Then headers = headers Or DataGridHeadersVisibility.Row
                DirectCast(grid, DataGrid).HeadersVisibility = headers
            End If
            If e.Property Is AutoDistributeColumnsProperty AndAlso CBool(e.NewValue) Then grid.ColumnWidth = New DataGridLength(1, DataGridLengthUnitType.Star)
            If e.Property Is ColumnHeaderStylesProperty AndAlso e.NewValue IsNot Nothing Then grid.ColumnHeaderStyle = CopyStyle(CType(e.NewValue, Style), GetType(Primitives.DataGridColumnHeader))
            If e.Property Is CellStylesProperty AndAlso e.NewValue IsNot Nothing Then grid.CellStyle = CopyStyle(CType(e.NewValue, Style), GetType(DataGridCell))
        End Sub

        ''' <summary>The same setters on a style for the DataGrid part that stands for the Telerik cell type.</summary>
        Private Shared Function CopyStyle(source As Style, targetType As Type) As Style
            Dim copy As New Style(targetType)
            For Each setter In source.Setters.OfType(Of Setter)()
                copy.Setters.Add(New Setter(setter.Property, setter.Value))
            Next
            Return copy
        End Function

        ''' <summary>Selects every row.</summary>
        Public Shadows Sub SelectAll()
            MyBase.SelectAll()
        End Sub

        Private Sub OwnColumnsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If _syncing Then Return
            _syncing = True
            MyBase.Columns.Clear()
            For Each column In _columns
                MyBase.Columns.Add(column)
            Next
            _syncing = False
        End Sub

        Private Sub GridColumnsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If _syncing Then Return
            _syncing = True
            _columns.Clear()
            For Each column In MyBase.Columns.OfType(Of GridViewColumn)()
                _columns.Add(column)
            Next
            _syncing = False
        End Sub

        ''' <summary>Generated columns are grid view columns too, so code walking Columns finds them.</summary>
        Protected Overrides Sub OnAutoGeneratingColumn(e As DataGridAutoGeneratingColumnEventArgs)
            MyBase.OnAutoGeneratingColumn(e)
            Dim bound = TryCast(e.Column, DataGridBoundColumn)
            If e.Cancel OrElse bound Is Nothing OrElse TypeOf e.Column Is GridViewColumn Then Return
            e.Column = New GridViewDataColumn With {.Header = e.Column.Header, .DataMemberBinding = bound.Binding, .UniqueName = e.PropertyName,
                                                     .IsReadOnly = e.Column.IsReadOnly, .SortMemberPath = e.Column.SortMemberPath}
        End Sub

        Private _selecting As Boolean

        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            _selecting = True
            SelectedItems.Clear()
            For Each item In MyBase.SelectedItems
                SelectedItems.Add(item)
            Next
            _selecting = False
            MyBase.OnSelectionChanged(e)
            RaiseEvent SelectionChanged(Me, New SelectionChangeEventArgs(e.RoutedEvent, e.RemovedItems, e.AddedItems))
        End Sub

        Private Sub OwnSelectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If _selecting Then Return
            If SelectionMode = DataGridSelectionMode.Single Then
                MyBase.SelectedItem = SelectedItems.LastOrDefault()
                Return
            End If
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each item In e.NewItems
                        MyBase.SelectedItems.Add(item)
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each item In e.OldItems
                        MyBase.SelectedItems.Remove(item)
                    Next
                Case Else
                    MyBase.SelectedItems.Clear()
                    For Each item In SelectedItems
                        MyBase.SelectedItems.Add(item)
                    Next
            End Select
        End Sub

        ''' <summary>Asks the Deleting handlers first; a cancelled delete leaves the rows alone.</summary>
        Protected Overrides Sub OnExecutedDelete(e As ExecutedRoutedEventArgs)
            ' The Deleting arguments here carry only Cancel and not the rows about to be deleted,
            ' unlike Telerik's GridViewDeletingEventArgs, which lists them in Items.
            Dim args As New GridViewDeletingEventArgs()
            RaiseEvent Deleting(Me, args)
            If args.Cancel Then
                e.Handled = True
                Return
            End If
            MyBase.OnExecutedDelete(e)
        End Sub

        Protected Overrides Sub OnCanExecuteDelete(e As CanExecuteRoutedEventArgs)
            MyBase.OnCanExecuteDelete(e)
            ' The handlers decide: a grid with a Deleting handler lets the Delete key reach it.
            If Not e.CanExecute AndAlso DeletingEvent IsNot Nothing AndAlso SelectedItems.Count > 0 Then
                e.CanExecute = True
                e.Handled = True
            End If
        End Sub

        ''' <summary>Reports a committed cell edit once the value has reached the row.</summary>
        Protected Overrides Sub OnCellEditEnding(e As DataGridCellEditEndingEventArgs)
            MyBase.OnCellEditEnding(e)
            If e.Cancel OrElse e.EditAction <> DataGridEditAction.Commit Then Return
            ' The CellEditEnded arguments here are empty, unlike Telerik's
            ' GridViewCellEditEndedEventArgs, which give the edited cell, its old and new values
            ' and the edit action. Handlers can read none of these from this stub and must look at
            ' the row item itself.
            Dim args As New GridViewCellEditEndedEventArgs()
            Dispatcher.BeginInvoke(DispatcherPriority.Background, New Action(Sub() RaiseEvent CellEditEnded(Me, args)))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New GridViewRow()
        End Function
    End Class

    Public Enum ActionOnLostFocus
        CommitEdit
        CancelEdit
        None
    End Enum

    Public Class GridViewDeletingEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class GridViewCellEditEndedEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Telerik.Windows.Controls.GridView

    Public Class GridViewRow
        Inherits DataGridRow
    End Class

    Public Class GridViewCell
        Inherits DataGridCell
    End Class

    Public Class GridViewHeaderCell
        Inherits Primitives.DataGridColumnHeader
    End Class

    ''' <summary>The DataGrid shows no footers; the type is here for styles that name it.</summary>
    Public Class GridViewFooterCell
        Inherits ContentControl
    End Class

    ''' <summary>A selected cell: its row item and column.</summary>
    Public Class GridViewCellInfo

        Public Sub New(item As Object, column As DataGridColumn)
            Me.Item = item
            Me.Column = column
        End Sub

        Public ReadOnly Property Item As Object
        Public ReadOnly Property Column As DataGridColumn

        Public Shared Widening Operator CType(info As DataGridCellInfo) As GridViewCellInfo
            Return New GridViewCellInfo(info.Item, info.Column)
        End Operator
    End Class

End Namespace
