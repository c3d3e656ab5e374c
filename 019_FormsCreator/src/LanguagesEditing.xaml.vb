' A dialog that loads the company's languages from the company management service, lets the user
' add, select and delete them in a list, and sends the whole set back on save. The constructor
' starts the asynchronous list call, and GotLanguages stores the returned collection and has
' ListLanguages rebuild the list view from it. Selecting an item sets CurrLanguage, which raises
' PropertyChanged so anything bound to it refreshes. Saving marks every language active, puts the
' collection on the shared Globals.CompanyCredentials and calls the save method, and
' SavedLanguages closes the parent window with a true result on success.
Imports CompanyManagementServiceConnector.CompanyManagementSvc
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media

Public Class LanguagesEditing
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Holds the same collection object the service returned, so adds and deletes made here are
    ''' exactly what Save later sends.
    ''' </summary>
    Private Property CompanyLanguages As ObjectModel.ObservableCollection(Of LanguageDetail)

    Private _currLanguage As LanguageDetail

    Public Property CurrLanguage As LanguageDetail
        Get
            Return _currLanguage
        End Get
        Set(value As LanguageDetail)
            _currLanguage = value
            RaisePropertyChanged("CurrLanguage")
        End Set
    End Property


    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below receive the two completion events; the
    ''' field is created before the constructor body runs.
    ''' </summary>
    Private WithEvents newCompanyService As CompanyManagementServiceConnector.CompanyManagementSvc.CompanyManagementClient = CompanyManagementServiceConnector.CompanyManagementServiceInstance.GetNewInstance()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' The busy indicator stays on until GotLanguages runs on ListlanguagesCompleted and turns
        ' it off.
        BusyIndicator.IsBusy = True
        newCompanyService.ListlanguagesAsync(Globals.CompanyCredentials)

    End Sub


    Private Sub CancelButton_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles CancelButton.MouseUp
        ' The control must be the direct child of a Window shown as a dialog, since DialogResult
        ' is set on that parent to close it.
        DirectCast(DirectCast(Me, FrameworkElement).Parent, Window).DialogResult = False
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseEnter
        ' Hover feedback only: Cancel turns light gray on enter and returns to gray on leave.
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles CancelButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        ' Save gets a lighter blue on hover and its base blue back on leave.
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
#Region "List languages "
    Private Sub GotLanguages(sender As Object, e As ListlanguagesCompletedEventArgs) Handles newCompanyService.ListlanguagesCompleted
        BusyIndicator.IsBusy = False
        ' A transport error shows the exception, and a returned failure shows the service's own
        ' error texts.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' Add, Delete and Save work on this collection, so they need a successful load to have
            ' set it; Add and Save do nothing until then.
            CompanyLanguages = e.Result.CompanyDetails.Languages
            ListLanguages()

        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "Listing Languages", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Dim errorList As ObjectModel.ObservableCollection(Of Errors) = e.Result.Errors

            ' The error texts are joined with a newline after each, so errors "A" and "B" give
            ' "A", newline, "B", newline.
            MessageBox.Show(errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine), "Listing Languages", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    Private Sub ListLanguages()
        ' The list is cleared and rebuilt in full after every load, add or delete, so items always
        ' follow the collection's order.
        MainListView.Items.Clear()
        For Each _lang As LanguageDetail In CompanyLanguages
            Dim newitem = New Telerik.Windows.Controls.RadListBoxItem()
            newitem.Tag = _lang
            newitem.Cursor = Cursors.Hand

            Dim txt As TextBlock = New TextBlock()
            ' The text is bound to the language's LanguageName rather than copied, with the
            ' language itself as the binding's source.
            txt.SetBinding(TextBlock.TextProperty, New Binding("LanguageName"))
            txt.DataContext = _lang

            newitem.Content = txt
            MainListView.Items.Add(newitem)

        Next
        ' Selecting the first item fires SelectionChanged, which sets CurrLanguage; an empty list
        ' gets no selection, so CurrLanguage is cleared here instead.
        If MainListView.Items.Count > 0 Then
            MainListView.SelectedItem = MainListView.Items(0)
        Else
            CurrLanguage = Nothing
        End If
    End Sub
#End Region

#Region "Reference add or remove language"
    Private Sub AddLanguage_Click(sender As Object, e As RoutedEventArgs) Handles AddLanguage.Click

        If CompanyLanguages Is Nothing Then Return
        Dim newLanguage As New LanguageDetail() With {.LanguageName = "New Language"}
        CompanyLanguages.Add(newLanguage)
        ListLanguages()
        ' Add appends, so the new language is the last item; with three languages already loaded,
        ' index 3 is selected.
        MainListView.SelectedIndex = MainListView.Items.Count - 1
    End Sub

    Private Sub MainListView_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles MainListView.SelectionChanged
        ' Clearing the list raises a change with no selection, which is ignored so CurrLanguage
        ' keeps its value until ListLanguages sets it.
        If MainListView.SelectedItem IsNot Nothing Then
            CurrLanguage = DirectCast(DirectCast(MainListView.SelectedItem, Telerik.Windows.Controls.RadListBoxItem).Tag, LanguageDetail)
        End If
    End Sub


    Private Sub DeleteLanguage_Click(sender As Object, e As RoutedEventArgs) Handles DeleteLanguage.Click
        If MainListView.SelectedItem IsNot Nothing Then
            Dim _lang As LanguageDetail = DirectCast(DirectCast(MainListView.SelectedItem, Telerik.Windows.Controls.RadListBoxItem).Tag, LanguageDetail)
            If MessageBox.Show("Do you want to Delete the Language " & _lang.LanguageName & "?", "Delete Language", MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes Then
                ' After removal the list is rebuilt, and the selection moves to the first
                ' remaining item.
                CompanyLanguages.Remove(_lang)
                ListLanguages()
            End If
        End If
    End Sub
#End Region

#Region "Save Language"
    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        If CompanyLanguages Is Nothing Then Return
        BusyIndicator.IsBusy = True
        For Each ln As LanguageDetail In CompanyLanguages

            ' Every language in the collection is sent as active.
            ln.Active = True
        Next

        ' Globals.CompanyCredentials is shared state, and from here its Languages refers to this
        ' dialog's collection.
        Globals.CompanyCredentials.Languages = CompanyLanguages

        newCompanyService.CompanylanguagesAsync(Globals.CompanyCredentials)


    End Sub

    Private Sub SavedLanguages(sender As Object, e As CompanylanguagesCompletedEventArgs) Handles newCompanyService.CompanylanguagesCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' The dialog closes only when the save succeeded; on failure it stays open so the user
            ' can retry.
            DirectCast(DirectCast(Me, FrameworkElement).Parent, Window).DialogResult = True

            Themes.ToastMessage.ShowToast("Saving Languages", "Saved Successfully")

        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.ToString, "Saving Languages", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Dim errorList As ObjectModel.ObservableCollection(Of Errors) = e.Result.Errors

            MessageBox.Show(errorList.Aggregate("", Function(current, term) current & term.ErrorText & vbNewLine), "Saving Languages", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub
#End Region

#Region "Property Changed Support"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed must match the property's name exactly, as CurrLanguage's setter does.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
End Class
