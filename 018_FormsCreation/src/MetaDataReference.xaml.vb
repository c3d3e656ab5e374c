' Builds one editable metadata row inside a shared StackPanel, bound to a single MDItem that also
' sits in a shared item collection. In instance mode the row shows a free text box. Otherwise it
' offers a dataset combo, filled from the DataTable-typed items, and a column combo. The link is
' kept in the item's first Values entry as "dataset:column". The constructor and the dataset
' handler read that link back, the column handler writes it, and SetValue uses it to pull a cell
' from a data row.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class MetaDataReference
    Implements INotifyPropertyChanged
    Private _myItem As MDItem
    Public Property MyItem As MDItem
        Get
            Return _myItem
        End Get
        Set(ByVal value As MDItem)
            ' Assigning Nothing fails on the next line. DataContext makes the item the binding
            ' source for the row's XAML bindings.
            _myItem = value
            _myItem.Active = True
            DataContext = _myItem
            RaisePropertyChanged("MyItem")
        End Set
    End Property

    Public Sub New(stackPanel As StackPanel, items As ObservableCollection(Of MDItem), isInstance As Boolean, myItem As MDItem)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _stackpanel = stackPanel
        _items = items
        ' MyItem is assigned before any selection is made, so the selection handlers that run
        ' during construction can read it.
        Me.MyItem = myItem
       if isInstance = True Then
           CboDataset.Visibility = Visibility.Collapsed
           CboColumn.Visibility = Visibility.Collapsed
           lblMetaData.Visibility = Visibility.Collapsed
           lblColumnName.Visibility = Visibility.Collapsed
       Else
           TxtValue.Visibility = Visibility.Collapsed
            ' Only DataTable-typed items become dataset choices. With none, the dataset combo
            ' stays empty and no column list can be built.
            For Each metaDataItem As MDItem In items
                If metaDataItem.Type = MetaDataDataType.DataTable Then
                    _databaseItems.add(metaDataItem)
                End If
            Next
            CboDataset.ItemsSource = _databaseItems
            CboDataset.DisplayMemberPath = "Description"
        End If
        If isInstance = False
            ' For a stored link such as "Orders:Total", the text before the first colon, "Orders",
            ' is matched against dataset descriptions. Selecting the first match raises
            ' SelectionChanged on the combo, so the column list can be filled.
            If myItem.Values IsNot Nothing AndAlso myItem.Values.Count > 0 AndAlso Not String.IsNullOrEmpty(myItem.Values.First)
                Dim tmpStr As String = myItem.Values.First
                If tmpStr.Split(":").Length > 0
                    Dim tmpDs As String = tmpStr.Split(":").First
                    For Each ds As MDItem in _databaseItems
                        If ds.Description = tmpDs
                            CboDataset.SelectedItem = ds
                            exit For
                        End If
                    Next
                End If
            End If
        End If
       If Not String.IsNullOrEmpty(myItem.Value)
           TxtValue.Text = myItem.Value
       End If
    End Sub
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles RemoveMeButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(128, 0, 0))
    End Sub
    Private _stackpanel As StackPanel
    Private _items As ObservableCollection(Of MDItem)
    Private _databaseItems = New ObservableCollection(Of MDItem)
    Private Sub RemoveMeButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RemoveMeButton.MouseLeftButtonUp
        ' Removing the row from both the panel and the shared collection keeps the two in step.
        _stackpanel.Children.Remove(Me)
        _items.Remove(MyItem)
    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Sub CboDataset_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If CboDataset.SelectedItem Is Nothing
            Return 
        End If
        Dim selectedItem As MDItem = CboDataset.SelectedItem
        ' The column list comes from a sibling MetaDataTable in the same panel whose item
        ' description equals the chosen dataset. Only its currently selected data table is used,
        ' and only headers with ColumnVisible set. If no such sibling or selected table exists,
        ' the column combo keeps its previous list.
        For Each item As Object In _stackpanel.Children
            If TypeOf item Is MetaDataTable
               If CType(item,MetaDataTable).MyItem.Description = selectedItem.Description
                   Dim itemInStackPanel As MetaDataTable = item
                   If itemInStackPanel.cboDataTable.SelectedItem IsNot Nothing
                       Dim dataTableHeaderClass As DataTableDetailsClass = itemInStackPanel.cboDataTable.SelectedItem
                       Dim columnHeaderClasses = dataTableHeaderClass.DataTableHeaders.Where(function(x) x.ColumnVisible)
                       CboColumn.ItemsSource = columnHeaderClasses
                       CboColumn.DisplayMemberPath = "ColumnHeader"
                       If MyItem.Values IsNot Nothing AndAlso MyItem.Values.Count > 0 AndAlso Not String.IsNullOrEmpty(MyItem.Values.First)
                           Dim tmpStr As String = MyItem.Values.First
                           ' The column is taken after the last colon, while the dataset was taken
                           ' before the first, so "A:B:C" yields dataset "A" and column "C". A
                           ' stored name not among the visible headers leaves the column
                           ' unselected.
                           If tmpStr.Split(":").Length > 1
                               Dim columnName As String = tmpStr.Split(":").Last
                               Dim columnHeader = columnHeaderClasses.FirstOrDefault(function (x) x.ColumnHeader = columnName)
                               If columnHeader IsNot Nothing
                                   CboColumn.SelectedItem = columnHeader
                               End If
                           End If
                       End If
                   End If
               End If
            End If
        Next
    End Sub

    Public Sub SetValue(row As DataRow, item As MDItem)
        If MyItem.Values IsNot Nothing AndAlso MyItem.Values.Count > 0 AndAlso Not String.IsNullOrEmpty(MyItem.Values.First)
            Dim tmpStr As String = MyItem.Values.First
            ' A link without a colon leaves the value and text box untouched.
            If tmpStr.Split(":").Length > 1
                Dim tmpDS As String = tmpStr.Split(":").First
                Dim tmpCm As String = tmpStr.Split(":").Last
                ' Only the row of the matching dataset is applied. A missing column name throws;
                ' a DBNull cell gives an empty value.
                If item.Description = tmpDS
                    MyItem.Value = If(IsDBNull(row.Item(tmpCm)), "", CStr(row.Item(tmpCm)))
                    TxtValue.Text = If(IsDBNull(row.Item(tmpCm)), "", CStr(row.Item(tmpCm)))
                End If
            End If
        End If
    End Sub

    Private Sub CboColumn_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If CboColumn.SelectedItem Is Nothing
            Return
        End If
        Dim selectedColumn As ColumnHeaderClass = CboColumn.SelectedItem
        Dim tmpDs As MDItem = CboDataset.SelectedItem
        If MyItem.Values Is Nothing
            MyItem.Values = New ObservableCollection(Of String)
        End If
        If MyItem.Values.Count = 0
            ' Only the first entry is written, and it is created if the list is empty. For dataset
            ' "Orders" and column "Total", both Values(0) and Value become "Orders:Total", so
            ' reloading and SetValue find the same link.
            MyItem.Values.Add(
                $"{tmpDs.Description}:{selectedColumn.ColumnHeader}")
        Else
            MyItem.Values.Item(0) = $"{tmpDs.Description}:{selectedColumn.ColumnHeader}"
        End If
        MyItem.Value =$"{tmpDs.Description}:{selectedColumn.ColumnHeader}"
    End Sub
End Class
