' A WPF property panel for a lookup dropdown that binds a label text box two-way to MyLabel, fills
' MyItems from a chosen CSV file, and switches which editors are usable depending on whether the
' panel edits defaults or a language version. Each CSV row becomes a LookupDropdownItem. Those
' items, like the panel's own MyLabel and MyItems setters, raise PropertyChanged so that bound
' views refresh. Conditional-logic handlers enable or clear the show-by-default box, and
' unchecking IncludeIfNotVisible shows a warning unless Globals.formIsLoading is set.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media


Public Class LoopupDropdownProperties
    Inherits UserControl
    Implements INotifyPropertyChanged

    Private _myLabel As String
    ''' <summary>
    ''' The collection is created up front so CSV import can add to it at once. Assigning a new
    ''' collection through MyItems raises a change for MyItems so bindings move to the new instance.
    ''' </summary>
    Private _myItems As New ObservableCollection(Of LookupDropdownItem)

    Public Property MyLabel() As String

        Get
            Return _myLabel
        End Get
        Set(ByVal value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set

    End Property
    Public Property MyItems() As ObservableCollection(Of LookupDropdownItem)

        Get
            Return _myItems
        End Get
        Set(ByVal value As ObservableCollection(Of LookupDropdownItem))
            _myItems = value
            RaisePropertyChanged("MyItems")
        End Set

    End Property
    ''' <summary>
    ''' Disabling the whole control also disables every child editor, because IsEnabled is inherited
    ''' down the WPF element tree.
    ''' </summary>
    Public Sub SetAsDefault()
        Me.IsEnabled = False
    End Sub
    ''' <summary>
    ''' Re-enables the panel but keeps the security, required, tooltip and conditional-logic editors
    ''' off. Other children of the panel stay enabled.
    ''' </summary>
    Public Sub SetAsLanguage()
        Me.IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False

    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The binding's source is Me, and it uses the PropertyChanged trigger, so each keystroke
        ' updates MyLabel rather than waiting for the text box to lose focus.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' The hover handlers swap the Border's background between a lighter hover blue and the base
    ''' blue. If sender is not a Border, CType throws.
    ''' </summary>
    Private Sub SelectCsvButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SelectCsvButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub SelectCsvButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SelectCsvButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
    Private Sub SelectCsvButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SelectCsvButton.MouseLeftButtonUp
        Dim openFileDialog As Microsoft.Win32.OpenFileDialog
        openFileDialog = New Microsoft.Win32.OpenFileDialog
        openFileDialog.Title = "Select the CSV File"
        openFileDialog.Filter = "CSV |*.csv"
        If openFileDialog.ShowDialog() = True Then
            ' Columns 0 to 3 fill SelectName, Type1, Type2 and Type3, and any further columns are
            ' ignored. For example, the row "Red,a,b" gives SelectName "Red", Type1 "a" and Type2
            ' "b", and leaves Type3 as Nothing. Items are appended, so importing twice keeps the
            ' earlier rows.
            Using MyReader As New FileIO.TextFieldParser(openFileDialog.FileName)
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                While MyReader.EndOfData = False
                    Dim currentRow As String()
                    Try
                        ' A row the parser cannot read raises MalformedLineException. The
                        ' exception is caught with no action, so that row adds no item and the
                        ' loop goes on.
                        currentRow = MyReader.ReadFields()
                        Dim lookupDropdownItem As New LookupDropdownItem
                        ' The length checks let short rows through without indexing past the end
                        ' of the array.
                        If currentRow.Length > 0 Then
                            lookupDropdownItem.SelectName = currentRow(0)
                        End If
                        If currentRow.Length > 1 Then
                            lookupDropdownItem.Type1 = currentRow(1)
                        End If
                        If currentRow.Length > 2 Then
                            lookupDropdownItem.Type2 = currentRow(2)
                        End If
                        If currentRow.Length > 3 Then
                            lookupDropdownItem.Type3 = currentRow(3)
                        End If
                        MyItems.Add(lookupDropdownItem)
                    Catch ex As FileIO.MalformedLineException

                    End Try
                End While
            End Using
        End If
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Callers pass the property name as a literal string, so renaming a property means updating
    ''' that string as well.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' When conditional logic hides the control, ShowByDefault is unchecked and locked.
    ''' </summary>
    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsChecked = False
        ShowByDefaultCheckBox.IsEnabled = False
    End Sub

    ''' <summary>
    ''' This re-enables ShowByDefault but does not restore its earlier check state.
    ''' </summary>
    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)
        ShowByDefaultCheckBox.IsEnabled = True
    End Sub

    Public Sub IncludeIfNotVisible_Unchecked(Sender As Object, e As RoutedEventArgs) Handles IncludeIfNotVisible.Unchecked
        ' The warning is suppressed while Globals.formIsLoading is True, so restoring a saved form
        ' does not show it.
        If Globals.formIsLoading = False Then
            MessageBox.Show("This action will result in errors if this control follows a multiply or divide operator.", "Warning", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub


End Class

''' <summary>
''' Row model for one dropdown entry. Each setter raises PropertyChanged under its own name, even
''' when the value is unchanged.
''' </summary>
Public Class LookupDropdownItem
    Implements INotifyPropertyChanged

    Private _selectName As String
    Private _type1 As String
    Private _type2 As String
    Private _type3 As String

    Public Property SelectName() As String

        Get
            Return _selectName
        End Get
        Set(ByVal value As String)
            _selectName = value
            RaisePropertyChanged("SelectName")
        End Set

    End Property
    Public Property Type1() As String

        Get
            Return _type1
        End Get
        Set(ByVal value As String)
            _type1 = value
            RaisePropertyChanged("Type1")
        End Set

    End Property
    Public Property Type2() As String

        Get
            Return _type2
        End Get
        Set(ByVal value As String)
            _type2 = value
            RaisePropertyChanged("Type2")
        End Set

    End Property
    Public Property Type3() As String

        Get
            Return _type3
        End Get
        Set(ByVal value As String)
            _type3 = value
            RaisePropertyChanged("Type3")
        End Set

    End Property
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))

    End Sub

End Class
