Imports ThemeManagerServiceConnector
Imports Telerik.Windows.Controls
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Json
Imports Themes
Imports System.ComponentModel


''' <summary>
''' Edits a list of theme colours. The list arrives as JSON, and the user picks an entry in
''' MyColourBox. The name box and the Telerik colour editor write straight into that selected
''' ThemeColour object, so the MyColours collection itself is what the save button uploads. On a
''' successful save the view returns to the ThemeControl it was opened from.
''' </summary>
Public Class ColourControl
    Implements INotifyPropertyChanged

#Region "Private Properties"


    ''' <summary>
    ''' Declared WithEvents so that SavedColours can handle the completion event of the asynchronous
    ''' upload started by the save button.
    ''' </summary>
    Private WithEvents newThemeService As ThemeManagerSvc.ThemeServiceClient = ThemeManagerServiceInstance.GetNewInstance()
    Private _currentColor As ThemeManagerSvc.ThemeColour
    ''' <summary>
    ''' Starts as an empty collection so the list box still has a source when no JSON is passed in.
    ''' </summary>
    Private _myColours As New ObjectModel.ObservableCollection(Of ThemeManagerSvc.ThemeColour)
    Private _main As Main
    Private _companyId As Integer
    Private _themeControl As ThemeControl
    Private _userName As String
#End Region

    Public Property CurrentColor As ThemeManagerSvc.ThemeColour
        Get
            Return _currentColor
        End Get
        Set(value As ThemeManagerSvc.ThemeColour)
            _currentColor = value
            RaisePropertyChanged("CurrentColor")
        End Set
    End Property

    Public Property MyColours As ObjectModel.ObservableCollection(Of ThemeManagerSvc.ThemeColour)
        Get
            Return _myColours
        End Get
        Set(value As ObjectModel.ObservableCollection(Of ThemeManagerSvc.ThemeColour))
            _myColours = value
            RaisePropertyChanged("MyColours")
        End Set
    End Property

    ''' <summary>
    ''' main and themeControl are kept for navigating back after cancel or save; companyId and
    ''' myUserName go into the security details sent with the upload.
    ''' </summary>
    Public Sub New(ByVal main As Main, ByVal themeControl As ThemeControl, ByVal myColoursJson As String, ByVal companyId As Integer, ByVal myUserName As String)

        ' This call is required by the designer.
        InitializeComponent()

        _companyId = companyId
        _main = main
        _themeControl = themeControl
        _userName = myUserName

        ' When myColoursJson is Nothing, the empty default collection stays in place.
        If myColoursJson Is Nothing = False Then

            ' Deserialising straight into an ObservableCollection means colours added later by the
            ' new-colour button appear in the list box without rebinding.
            Dim Serialiser As New DataContractJsonSerializer(GetType(ObjectModel.ObservableCollection(Of ThemeManagerSvc.ThemeColour)))
            Dim stream As New MemoryStream(Encoding.UTF8.GetBytes(myColoursJson))
            Me.MyColours = CType(Serialiser.ReadObject(stream), ObjectModel.ObservableCollection(Of ThemeManagerSvc.ThemeColour))
        End If


        ' Binding happens after deserialisation because MyColours may have been replaced by a new
        ' collection; binding earlier would leave the box showing the old empty one.
        Me.MyColourBox.ItemsSource = Me.MyColours
        Me.MyColourBox.DisplayMemberPath = "Name"
    End Sub

#Region "Colour Selection"
    Private Sub ColorEditor_SelectedColorChanged(sender As Object, e As Telerik.Windows.Controls.ColorEditor.ColorChangeEventArgs) Handles ColorEditor.SelectedColorChanged
        ' The preview border is updated before the null check, so it follows the editor even when
        ' no list entry is selected.
        Me.ColourSelectionBorder.Background = New SolidColorBrush(Me.ColorEditor.SelectedColor)
        If Me.CurrentColor Is Nothing Then
            Return
        End If
        ' Only R, G and B are copied; the alpha channel of the editor's colour is not stored on
        ' the ThemeColour.
        Me.CurrentColor.red = Me.ColorEditor.SelectedColor.R
        Me.CurrentColor.green = Me.ColorEditor.SelectedColor.G
        Me.CurrentColor.blue = Me.ColorEditor.SelectedColor.B
    End Sub

    Private Sub ColorEditor_SelectedColorChanging(sender As Object, e As Telerik.Windows.Controls.ColorEditor.ColorChangeEventArgs) Handles ColorEditor.SelectedColorChanging
        Me.ColourSelectionBorder.Background = New SolidColorBrush(Me.ColorEditor.SelectedColor)
    End Sub

    Private Sub MyColourBox_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles MyColourBox.SelectionChanged
        ' CurrentColor is set first so that the handlers triggered by the next two lines write
        ' into the newly selected item. Setting Text raises MyEditColourBox_TextChanged, which
        ' writes the same name back; in the other order it would rename the previously selected
        ' colour.
        Me.CurrentColor = Me.MyColourBox.SelectedItem
        Me.ColorEditor.SelectedColor = Color.FromRgb(CType(Me.MyColourBox.SelectedItem, ThemeManagerSvc.ThemeColour).red, CType(Me.MyColourBox.SelectedItem, ThemeManagerSvc.ThemeColour).green, CType(Me.MyColourBox.SelectedItem, ThemeManagerSvc.ThemeColour).blue)
        Me.MyEditColourBox.Text = CType(Me.MyColourBox.SelectedItem, ThemeManagerSvc.ThemeColour).Name
    End Sub

    Private Sub MyEditColourBox_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles MyEditColourBox.TextChanged
        If Me.CurrentColor Is Nothing Then
            Return
        End If
        Me.CurrentColor.Name = Me.MyEditColourBox.Text
    End Sub

    ''' <summary>
    ''' This hover handler is shared by the new and save buttons; sender is cast to Border, so only
    ''' Border elements can be wired to it.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles NewColourBorder.MouseEnter, SaveUerButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles NewColourBorder.MouseLeave, SaveUerButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        ' Confirming swaps the main content back to the ThemeControl and drops the last breadcrumb
        ' without contacting the service; declining leaves the user here with the edits still in
        ' memory.
        Dim result As MsgBoxResult = MsgBox("Do you want to exit without saving the user's details", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "User Details")
        If result = MsgBoxResult.Yes Then
            _main.MainContentControl.Content = _themeControl
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)

        End If
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub


#End Region

#Region "Property Changed"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised by the property setters so bindings on CurrentColor and MyColours refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region


    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp
        ' The busy indicator stays on until SavedColours clears it when the upload completes.
        If _main Is Nothing = False Then
            _main.BusyIndicator.IsBusy = True
        End If

        Dim mySecurity As New ThemeManagerSvc.SecurityDetails
        mySecurity.Encryption = "YOUR_ENCRYPTION_KEY"
        mySecurity.TransactionID = "YOUR_TRANSACTION_ID"
        mySecurity.CompanyID = _companyId
        mySecurity.Username = _userName
        mySecurity.Password = ""

        ' Sends the whole collection, including unchanged and newly added entries; the call
        ' returns at once and the outcome arrives in SavedColours.
        newThemeService.UploadThemeColoursAsync(mySecurity, MyColours)

    End Sub

    ''' <summary>
    ''' Runs whether or not the upload failed, which is why the busy indicator is cleared before the
    ''' result is checked.
    ''' </summary>
    Private Sub SavedColours(sender As Object, e As ThemeManagerSvc.UploadThemeColoursCompletedEventArgs) Handles newThemeService.UploadThemeColoursCompleted

        If _main Is Nothing = False Then
            _main.BusyIndicator.IsBusy = False
        End If

        ' Success needs all three: no error, a result object, and its Success flag. Anything else,
        ' including a Nothing result, shows the error box and leaves the user on this control with
        ' the edits intact.
        If e.Error Is Nothing = True AndAlso e.Result Is Nothing = False AndAlso e.Result.Success = True Then
            ToastMessage.ShowToast("Theme Management", "Colours saved successfully")

            _main.MainContentControl.Content = _themeControl
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
            _themeControl.Refresh()
        Else
            MessageBox.Show("There has been a problem saving the colours", "Theme Management", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

    End Sub


    Private Sub NewColourBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles NewColourBorder.MouseLeftButtonUp
        ' Only the name is set on a new colour; its RGB values keep the type's defaults until the
        ' editor changes them.
        Dim newColour As New ThemeManagerSvc.ThemeColour
        newColour.Name = "My New Colour"
        Me.MyColours.Add(newColour)

        ' Selecting the new item fires MyColourBox_SelectionChanged, which loads it into the
        ' editor and the name box; ScrollIntoView brings the appended entry into view.
        Me.MyColourBox.SelectedItem = newColour
        Me.MyColourBox.ScrollIntoView(newColour)

    End Sub


End Class
