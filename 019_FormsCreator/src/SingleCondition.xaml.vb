' Code-behind for a WPF control that edits one condition row: the user picks a field in ItemsBox,
' and the field's type decides which operator items and which value editor are shown.
' SelectedConditionalLogicSelectionItem and SelectedCondition keep the chosen field and value
' apart from the controls. Reassign uses them to restore both selections once the field list is
' filled. Hovering shows RemoveBorder, and clicking it raises RemoveMe so the owning container can
' drop the row.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports DocumentUpload
Imports FormsCreator.ApplicationManagerCreatorForm
Imports Telerik.Windows.Controls

Public Class SingleCondition
    Implements INotifyPropertyChanged

    Private _myConditionalLogicSelectionItems As New ObservableCollection(Of ConditionalLogicSelectionItem)
    ''' <summary>
    ''' The setter raises PropertyChanged, so bindings pick up a whole new collection when it is
    ''' replaced.
    ''' </summary>
    Property MyConditionalLogicSelectionItems() As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalLogicSelectionItems
        End Get
        Set(value As ObservableCollection(Of ConditionalLogicSelectionItem))
            _myConditionalLogicSelectionItems = value
            RaisePropertyChanged("MyConditionalLogicSelectionItems")
        End Set
    End Property


    Private _myConditionalSelectionItems As New ObservableCollection(Of ConditionalLogicSelectionItem)
    Property MyConditionalSelectionItems() As ObservableCollection(Of ConditionalLogicSelectionItem)
        Get
            Return _myConditionalSelectionItems
        End Get
        Set(value As ObservableCollection(Of ConditionalLogicSelectionItem))
            _myConditionalSelectionItems = value
            RaisePropertyChanged("MyConditionalSelectionItems")
        End Set
    End Property

    ''' <summary>
    ''' Backed by the private auto property _activateIfHidden further down, and it notifies on every
    ''' set.
    ''' </summary>
    Property ActivateIfHidden() As Boolean
        Get
            Return _activateIfHidden
        End Get
        Set(ByVal value As Boolean)
            _activateIfHidden = value
            RaisePropertyChanged("ActivateIfHidden")
        End Set
    End Property


    ''' <summary>
    ''' These plain auto properties raise no change notification. Setting them does not move the UI;
    ''' only Reassign pushes them back into the controls.
    ''' </summary>
    Property SelectedConditionalLogicSelectionItem As ConditionalLogicSelectionItem
    Property SelectedCondition As String
    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Passes the control itself so the container knows which row to remove.
    ''' </summary>
    Event RemoveMe(ByVal item As Object)

    Private Sub RemoveBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveBorder.MouseLeftButtonUp
        RaiseEvent RemoveMe(Me)
    End Sub

    Private Sub ItemsBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ItemsBox.SelectionChanged
        If ItemsBox.SelectedItem IsNot Nothing Then

            ' Everything is collapsed first, so only the set matching the new type ends up
            ' visible. An empty selection returns before this point and leaves the current layout
            ' untouched.
            EqualsItem.Visibility = Visibility.Collapsed
            NotEqualsItem.Visibility = Visibility.Collapsed
            ContainsItem.Visibility = Visibility.Collapsed
            LessThanItem.Visibility = Visibility.Collapsed
            LessThanEqualTooItem.Visibility = Visibility.Collapsed
            MoreThanItem.Visibility = Visibility.Collapsed
            MoreThanEqualTooItem.Visibility = Visibility.Collapsed
            ResultBox.Visibility = Visibility.Collapsed
            ResultTextBox.Visibility = Visibility.Collapsed
            ResultNumericBox.Visibility = Visibility.Collapsed
            ResultCurrencyBox.Visibility = Visibility.Collapsed
            CounterBox.Visibility = Visibility.Collapsed

            If SelectedConditionalLogicSelectionItem IsNot Nothing Then
                ' The chosen operator is cleared only when the field type changes, because it may
                ' be hidden for the new type. For example, LessThan chosen on a Numeric field has
                ' no visible item once a Text field is picked.
                If Not SelectedConditionalLogicSelectionItem.MyType = DirectCast(ItemsBox.SelectedItem, ConditionalLogicSelectionItem).MyType Then OperatorBox.SelectedItem = Nothing
            End If

            SelectedConditionalLogicSelectionItem = DirectCast(ItemsBox.SelectedItem, ConditionalLogicSelectionItem)

            Select Case SelectedConditionalLogicSelectionItem.MyType
                Case ConditionalLogicSelectionItem.Type.Check, ConditionalLogicSelectionItem.Type.MultiSelect, ConditionalLogicSelectionItem.Type.Radio, ConditionalLogicSelectionItem.Type.Selection
                    EqualsItem.Visibility = Visibility.Visible
                    NotEqualsItem.Visibility = Visibility.Visible
                    ResultBox.Visibility = Visibility.Visible
                    ' Emptying ResultBox first stops options from the previous field piling up.
                    ' SelectedCondition survives, because ResultBox_SelectionChanged ignores the
                    ' empty selection this causes.
                    ResultBox.Items.Clear()

                    For Each Value As String In SelectedConditionalLogicSelectionItem.SelectionList
                        Dim myComboItem As New ComboBoxItem
                        myComboItem.Content = Value
                        ResultBox.Items.Add(myComboItem)
                    Next

                ' Text fields offer only Contains, with a free text value.
                Case ConditionalLogicSelectionItem.Type.Text, ConditionalLogicSelectionItem.Type.TextSummary
                    ContainsItem.Visibility = Visibility.Visible
                    ResultTextBox.Visibility = Visibility.Visible
                Case ConditionalLogicSelectionItem.Type.Currency, ConditionalLogicSelectionItem.Type.Numeric, ConditionalLogicSelectionItem.Type.NumberSummary
                    EqualsItem.Visibility = Visibility.Visible
                    NotEqualsItem.Visibility = Visibility.Visible
                    LessThanItem.Visibility = Visibility.Visible
                    LessThanEqualTooItem.Visibility = Visibility.Visible
                    MoreThanItem.Visibility = Visibility.Visible
                    MoreThanEqualTooItem.Visibility = Visibility.Visible

                    ' Numeric and NumberSummary use the numeric editor, and Currency gets the
                    ' currency editor.
                    If SelectedConditionalLogicSelectionItem.MyType = ConditionalLogicSelectionItem.Type.Numeric Or SelectedConditionalLogicSelectionItem.MyType = ConditionalLogicSelectionItem.Type.NumberSummary Then
                        ResultNumericBox.Visibility = Visibility.Visible
                    Else
                        ResultCurrencyBox.Visibility = Visibility.Visible
                    End If
                Case ConditionalLogicSelectionItem.Type.Counter
                    EqualsItem.Visibility = Visibility.Visible
                    NotEqualsItem.Visibility = Visibility.Visible
                    CounterBox.Visibility = Visibility.Visible
                    ' The counter editor starts from the value stored on the item.
                    txtCounter.Value = SelectedConditionalLogicSelectionItem.CounterValue
            End Select
        End If
    End Sub

    Private Property _activateIfHidden As Boolean

    Sub Reassign()
        ' An item matches only when both Id and MyType equal the stored field. The loop does not
        ' stop early, so the last match wins. Setting ItemsBox.SelectedItem fires
        ' ItemsBox_SelectionChanged, which rebuilds ResultBox before the value lookup below runs.
        If SelectedConditionalLogicSelectionItem IsNot Nothing Then
            For Each Item As ConditionalLogicSelectionItem In MyConditionalLogicSelectionItems
                If Item.Id.Equals(SelectedConditionalLogicSelectionItem.Id) Then
                    If Item.MyType.Equals(SelectedConditionalLogicSelectionItem.MyType) Then
                        ItemsBox.SelectedItem = Item
                    End If
                End If
            Next
        End If

        If Not String.IsNullOrEmpty(SelectedCondition) Then
            ' Items are late-bound as Object, so Content is resolved at run time against the
            ' ComboBoxItem entries built from SelectionList.
            For Each Item As Object In ResultBox.Items
                If Item.Content.Equals(SelectedCondition) Then
                    ResultBox.SelectedItem = Item
                End If
            Next
        End If
    End Sub

    Private Sub GroupCondition_MouseEnter(sender As Object, e As MouseEventArgs) Handles Me.MouseEnter
        ' The MouseLeave handler is empty, so the border stays visible after the first hover.
        RemoveBorder.Visibility = Visibility.Visible
    End Sub

    Private Sub GroupCondition_MouseLeave(sender As Object, e As MouseEventArgs) Handles Me.MouseLeave
    End Sub

    Private Sub ResultBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ResultBox.SelectionChanged
        ' A null selection, such as the one raised by ResultBox.Items.Clear, keeps the previous
        ' value so Reassign can still restore it.
        If ResultBox.SelectedItem IsNot Nothing Then
            SelectedCondition = ResultBox.SelectedItem.Content
        End If
    End Sub
End Class
