' Edits the label and image of a preloaded-image form element, and moves that image to and from
' the forms manager service. The label text box is bound two-way to MyLabel, which raises
' PropertyChanged on every set. The select button opens a modal Telerik image editor seeded with
' the current image. Accepting the edit shows the save button. Saving encodes the image as PNG and
' uploads it asynchronously. Downloading requests the media stored under MyImageId. Both use one
' service client, whose completion handlers clear the busy indicator and report the outcome.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Media.Imaging

Public Class EditPreLoadedImageProperties
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' One client serves both uploads and downloads; WithEvents lets the Handles clauses on
    ''' Uploaded and GotMedia receive its completion events.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance
    Private _myLabel As String
    Public Property MyLabel As String
        Get
            Return _myLabel
        End Get
        Set(ByVal value As String)
            _myLabel = value
            RaisePropertyChanged("MyLabel")
        End Set
    End Property
    Public Property MyImageId As Integer
    Public Property FormId As Integer
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The binding's source is the control itself, and the PropertyChanged trigger pushes each
        ' keystroke into MyLabel instead of waiting for the text box to lose focus.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})

    End Sub
    Public Event PropertyChanged(obj As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property GetImageNameUnique As String
    Public Property GetExtension As String
    ''' <summary>
    ''' Disabling the control itself also disables every child element, so the whole panel becomes
    ''' read-only.
    ''' </summary>
    Public Sub SetAsDefault()
        IsEnabled = False
    End Sub
    ''' <summary>
    ''' In language mode only the label stays editable, while security, required, tooltip,
    ''' conditional logic and image selection are locked.
    ''' </summary>
    Public Sub SetAsLanguage()
        IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        SelectImageButton.IsEnabled = False
    End Sub
    Private Sub EditImage_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SelectImageButton.MouseLeftButtonUp

        Dim MyWindow As Window = New Window With {.Width = 800, .Height = 650, .WindowStartupLocation = WindowStartupLocation.CenterScreen}
        MyWindow.BorderThickness = New Thickness(0)
        MyWindow.Title = "Image Editor"
        ' The image editor window of Forms Creation (018); its editor element is reached by name.
        Dim MyEditor As FormsCreation.NewImageEditor = New FormsCreation.NewImageEditor()
        Dim editorUi As Telerik.Windows.Controls.RadImageEditorUI = CType(MyEditor.FindName("ImageEditorUi"), Telerik.Windows.Controls.RadImageEditorUI)
        MyWindow.Content = MyEditor

        ' The current image is re-encoded to PNG in memory and rewound to position 0 so RadBitmap
        ' reads it from the first byte.
        If IsNothing(EditImage.Source) = False Then
            Dim ms As New MemoryStream
            Dim encoder As New PngBitmapEncoder()

            encoder.Frames.Add(BitmapFrame.Create(EditImage.Source))
            encoder.Save(ms)
            ms.Position = 0
            editorUi.Image = New RadBitmap(ms)
        End If
        Try
            ' ShowDialog returns a nullable Boolean, and only True applies the edit; False or
            ' Nothing leaves the displayed image unchanged.
            Dim win = MyWindow.ShowDialog()
            If win = True Then
                EditImage.Source = editorUi.ImageEditor.Image.Bitmap
                ' The displayed image now differs from the stored one, so saving is offered and
                ' downloading is hidden.
                SaveImageButton.Visibility = Visibility.Visible
                BtnDownload.Visibility = Visibility.Hidden
            End If
        Catch ex As Exception
            ' Errors from the dialog or from reading the edited bitmap are reported to the user
            ' instead of propagating.
            MessageBox.Show("The image could not be edited" & vbCrLf & ex.Message, "Image Editor", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub SaveImageButton_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SaveImageButton.PreviewMouseLeftButtonUp
        Dim ms As New MemoryStream
        Dim encoder As New PngBitmapEncoder()

        encoder.Frames.Add(BitmapFrame.Create(EditImage.Source))
        encoder.Save(ms)
        Dim bt = ms.ToArray
        ' The upload is always sent as PNG, whatever format the image had. LocationID carries the
        ' current MyImageId, and the service's reply replaces it in Uploaded.
        Dim newMediaDetail = New MediaDetails() With {
                .Active = True,
                .CompanyID = Globals.CompanyId,
                .Data = bt,
                .FileExtension = "png",
                .UserID = Globals.UserId,
                .LocationID = MyImageId,
                .MediaType = MediaTypeMedia.PreloadImage,
                .FrmStrucID = _FormId,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                                    }
        ' The busy indicator stays on until the UpLoadMediaCompleted handler runs.
        BusyIndicator.IsBusy = True
        newFormsManagerService.UpLoadMediaAsync(newMediaDetail)
    End Sub
    Private Sub Uploaded(ByVal sender As Object, ByVal e As UpLoadMediaCompletedEventArgs) Handles newFormsManagerService.UpLoadMediaCompleted
        BusyIndicator.IsBusy = False
        ' There are three outcomes: the call succeeded, the service answered with errors, or the
        ' call failed or returned no result.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
            MessageBox.Show("Image saved successfully", "Formation Image Save", MessageBoxButton.OK, MessageBoxImage.Information)
            ' Keeping the returned LocationID means later saves and downloads refer to the media
            ' the service just stored.
            MyImageId = e.Result.Media.LocationID
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors = e.Result.Errors
                ' Each errorText is joined with a trailing CRLF; for example, errors "A" and "B"
                ' give "A", CRLF, "B", CRLF.
                Dim err = errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show("Error saving the document" & vbCrLf & err, "Document", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Document", MessageBoxButton.OK)
            End If
        End If
    End Sub
    Private Sub Submit_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveImageButton.MouseEnter, SelectImageButton.MouseEnter, BtnDownload.MouseEnter
        ' Shared hover handler for the three border buttons, which assumes each sender is a Border
        ' and lightens its background.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub Submit_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveImageButton.MouseLeave, SelectImageButton.MouseLeave, BtnDownload.MouseLeave
        ' Restores the normal button colour when the pointer leaves.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        ' A download identifies the media only by MyImageId and the preload-image type, together
        ' with user, company and security details.
        Dim newMediaDetail = New MediaDetails() With {
            .LocationID = MyImageId,
            .MediaType = MediaTypeMedia.PreloadImage,
            .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
            .UserID = Globals.UserId,
            .CompanyID = Globals.CompanyId
            }
        BusyIndicator.IsBusy = True
        newFormsManagerService.DownloadMediaAsync(newMediaDetail)
    End Sub
    Private Sub GotMedia(ByVal sender As Object, ByVal e As DownloadMediaCompletedEventArgs) Handles newFormsManagerService.DownloadMediaCompleted
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then
            Dim stream = New MemoryStream(e.Result.Media.Data)
            Dim bmp As New BitmapImage()
            bmp.BeginInit()
            ' OnLoad caching decodes the whole stream during EndInit, so the bitmap no longer
            ' depends on the MemoryStream afterwards.
            bmp.CreateOptions = BitmapCreateOptions.PreservePixelFormat
            bmp.CacheOption = BitmapCacheOption.OnLoad
            bmp.UriSource = Nothing
            bmp.StreamSource = stream
            bmp.EndInit()
            EditImage.Source = bmp
            ' Once the stored image is shown, the download button is hidden.
            BtnDownload.Visibility = Visibility.Hidden
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errors = e.Result.Errors
                Dim err = errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbCrLf & err, "Media Download", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)

    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)

    End Sub
End Class
