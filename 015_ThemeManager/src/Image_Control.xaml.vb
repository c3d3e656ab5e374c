Imports System.IO
Imports ThemeManagerServiceConnector
Imports Themes

''' <summary>
''' The theme's images: a picture file is picked, previewed and uploaded for the company's theme
''' through the theme service's UploadImageForTheme.
''' </summary>
Public Class Image_Control

    ''' <summary>
    ''' Each control gets its own client, and WithEvents is what lets UploadedImage attach to the
    ''' client's completion event through a Handles clause.
    ''' </summary>
    Private WithEvents newThemeService As ThemeManagerSvc.ThemeServiceClient = ThemeManagerServiceInstance.GetNewInstance()
    Private _main As Main
    Private _themeControl As ThemeControl
    Private _companyId As Integer
    Private _theme As ThemeObject
    Private _userName As String
    ''' <summary>
    ''' Holds the bytes of the picked file and stays Nothing until the user confirms a file in the
    ''' dialog; the save handler refuses to upload while it is Nothing, and picking again replaces
    ''' it.
    ''' </summary>
    Private _imageData As Byte()

    Public Sub New(ByVal main As Main, ByVal themeControl As ThemeControl, ByVal companyId As Integer, ByVal theme As ThemeObject, ByVal myUserName As String)

        ' This call is required by the designer.
        InitializeComponent()

        _main = main
        _themeControl = themeControl
        _companyId = companyId
        _theme = theme
        _userName = myUserName
        ' The combo box lists the values of the service's ImageType enum and starts on the first
        ' one, so SelectedItem already holds a type if the user saves without touching it.
        ImageTypeComboBox.ItemsSource = [Enum].GetValues(GetType(ThemeManagerSvc.ImageType))
        ImageTypeComboBox.SelectedIndex = 0
    End Sub

    Private Sub SelectImageBorder_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SelectImageBorder.MouseLeftButtonUp
        Dim dialog As New Microsoft.Win32.OpenFileDialog()
        dialog.Title = "Select an image"
        dialog.Filter = "All supported graphics|*.jpg;*.jpeg;*.png|" & "JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|Portable Network Graphic (*.png)|*.png"
        ' Only a confirmed choice loads anything; cancelling the dialog leaves the earlier bytes,
        ' preview and name in place.
        If dialog.ShowDialog = True Then
            _imageData = File.ReadAllBytes(dialog.FileName)
            ImagePreview.Source = New BitmapImage(New Uri(dialog.FileName))
            ' Only the file name is kept, so C:\pics\logo.png becomes logo.png; this text is what
            ' the upload sends as ImageName and what the success toast shows.
            ImageNameBox.Text = Path.GetFileName(dialog.FileName)
        End If
    End Sub

    Private Sub SaveUerButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveUerButton.MouseLeftButtonUp
        If _imageData Is Nothing Then
            MessageBox.Show("Please select an image first", "Theme Management", MessageBoxButton.OK, MessageBoxImage.Information)
            Return
        End If

        ' The indicator stays on until UploadedImage clears it, because the call below returns
        ' before the service answers.
        _main.BusyIndicator.IsBusy = True
        Dim _svcsecurity As New ThemeManagerSvc.SecurityDetails With
            {
                .Encryption = "ENCRYPTION_KEY_PLACEHOLDER",
                .TransactionID = "TRANSACTION_ID_PLACEHOLDER",
                .CompanyID = _companyId,
                .Username = _userName,
                .Password = ""
            }
        ' The name is read from the text box at send time, so an edit to the box after picking
        ' changes the name that is uploaded.
        Dim request As New ThemeManagerSvc.UploadImageRequest With {.ImageName = ImageNameBox.Text, .ImageData = _imageData, .ImageType = CType(ImageTypeComboBox.SelectedItem, ThemeManagerSvc.ImageType)}
        newThemeService.UploadImageForThemeAsync(_svcsecurity, request)
    End Sub

    Private Sub UploadedImage(sender As Object, e As ThemeManagerSvc.UploadImageForThemeCompletedEventArgs) Handles newThemeService.UploadImageForThemeCompleted
        _main.BusyIndicator.IsBusy = False
        ' Success needs all three: no transport error, a result at all, and its Success flag; any
        ' other outcome keeps this control open with the image still loaded, so pressing save
        ' again retries.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ToastMessage.ShowToast("Theme Management", "Image " & ImageNameBox.Text & " uploaded successfully")
            _main.MainContentControl.Content = _themeControl
            ' Dropping the last separator-and-button pair removes this control's crumb, which
            ' matches the return to the theme control on the line above.
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        Else
            MessageBox.Show("There has been a problem uploading the image", "Theme Management", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    ''' <summary>
    ''' MouseDown fires for any mouse button, unlike the save button, which reacts only to a
    ''' left-button release.
    ''' </summary>
    Private Sub CancelUerButton_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles CancelUerButton.MouseDown
        If MsgBox("Do you want to exit without uploading the image", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Theme Images") = MsgBoxResult.Yes Then
            _main.MainContentControl.Content = _themeControl
            RemoveBreadCrumb(_main.BreadCrumbStackPanel)
        End If
    End Sub

    ''' <summary>
    ''' These shared hover handlers cast the sender to Border, so every element listed in Handles
    ''' must be a Border or the cast throws.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SelectImageBorder.MouseEnter, SaveUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SelectImageBorder.MouseLeave, SaveUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelUerButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

End Class
