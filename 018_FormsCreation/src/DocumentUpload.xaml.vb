Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq

''' <summary>
''' A WPF form field that lets the user attach a local file or fetch a stored document from the
''' forms service. The constructor sets the title and reads an optional tooltip from the field's
''' JSON. Clicking the download button shows the busy indicator and sends an asynchronous download
''' request built from the selected item's OnlineId and FormId. When the completion event fires, the
''' bytes are written to a file with a random name under the user's Documents folder, and the
''' download button is swapped for the file picker. MyImageSelected holds the current path and
''' extension, which picking, downloading and opening all read or write.
''' </summary>
Public Class DocumentUpload
    Inherits UserControl
#Region "Properties"

    Property MyImageSelected As New ImageList
    Public Property mySecurity As Boolean
    Public Property Required As Boolean
    Public Property FormId As Integer
    Public Property MyImageId As Integer
    ''' <summary>
    ''' WithEvents is what routes DownloadMediaCompleted to GotMedia; each control creates its own
    ''' client when it is constructed.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()


#End Region
    Public Sub New(label As String, security As Boolean, isRequired As Boolean, formIdentifier As Integer, ByVal jSon As String)

        ' This call is required by the designer.
        InitializeComponent()
        Me.mySecurity = security
        Me.Required = isRequired
        Me.FormId = formIdentifier
        Dim _jsonData = JToken.Parse(jSon)
        ' The tooltip is read from the first child of the first property. For example,
        ' {"field":{"tooltip":"Help"}} yields "Help"; if that key is absent, the tooltip stays
        ' hidden.
        If _jsonData.First.First!tooltip IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CStr(_jsonData.First.First!tooltip)
        End If
        TxtTitle.Text = label
        ' The icon path is relative to the application's start folder, so the Images folder must
        ' sit beside the executable.
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\FileUpload.png"))

    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        'Download image
        BusyIndicator.IsBusy = True
        DownloadImage()
    End Sub

    Public Sub DownloadImage()
        Dim download = New MediaDetails
        download.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        download.UserID = UserId
        download.CompanyID = CompanyId
        ' LocationID comes from OnlineId, so MyImageSelected must already hold the stored item's
        ' id before DownloadImage is called.
        download.LocationID = MyImageSelected.OnlineId
        download.MediaType = MediaTypeMedia.Document
        download.FrmStrucID = FormId

        ' This returns at once; the result arrives later through DownloadMediaCompleted.
        newFormsManagementService.DownloadMediaAsync(download)

    End Sub
    Private Sub GotMedia(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        BusyIndicator.IsBusy = False
        ' Success needs no transport error, a non-null result and its Success flag; every other
        ' case falls to the message branches.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Dim folderPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Documents\"
            If Not Directory.Exists(folderPath) Then
                Directory.CreateDirectory(folderPath)
            End If
            ' The GUID makes each download a new file, so earlier copies are never overwritten;
            ' the service's extension is filtered by ToFileNameExtension before being appended.
            Dim FilePath As String = folderPath & Guid.NewGuid().ToString() & ToFileNameExtension(e.Result.Media.FileExtension)
            ' Write As file
            File.WriteAllBytes(FilePath, e.Result.Media.Data)

            MyImageSelected.ImageUrl = FilePath
            UrlTextBlock.Text = "Open Document"
            MyImageSelected.Ext = e.Result.Media.FileExtension
            ' After a download the picker replaces the download button, so the user can then swap
            ' in a different file.
            BtnDownload.Visibility = Visibility.Collapsed
            SelectImageButton.Visibility = Visibility.Visible

        Else


            ' A result without an error means the service itself reported the failure, so its
            ' error list is shown; otherwise the call failed outright.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' An exception was thrown in the service - the exception does not have to be
                ' passed to the client. Load and parse the validation result
                Dim errorMessage = e.Result.Errors.Aggregate("", Function(current, term) current & (term.errorText & vbNewLine))
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbNewLine & errorMessage, "Media Download", MessageBoxButton.OK)

            Else

                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)

            End If


        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string for Nothing and otherwise drops every character that
    ''' Path.GetInvalidFileNameChars lists, so "p/df" becomes "pdf".
    ''' </summary>
    Private Shared Function ToFileNameExtension(extension As String) As String
        If extension Is Nothing Then
            Return String.Empty
        End If
        Dim invalidChars = Path.GetInvalidFileNameChars()
        Return New String(extension.Where(Function(c) Not invalidChars.Contains(c)).ToArray())
    End Function

    Private Sub SelectImageButton_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SelectImageButton.PreviewMouseLeftButtonUp
        Dim ofd As New System.Windows.Forms.OpenFileDialog With {.Title = "Select a file", .Filter = "All files|*.*"}
        Try
            If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                MyImageSelected.ImageUrl = ofd.FileName
                ' The extension is stored without its dot, so "report.docx" gives "docx" and a
                ' name without an extension gives an empty string.
                Dim extension = Path.GetExtension(ofd.SafeFileName).TrimStart("."c)
                MyImageSelected.Ext = extension
                UrlTextBlock.Text = ofd.SafeFileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Formation Document", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub UrlTextBlock_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles UrlTextBlock.MouseLeftButtonUp
        Try
            If MyImageSelected.ImageUrl IsNot Nothing Then
                ' Process.Start opens the path with the shell's associated program, whether it is
                ' a picked file or a downloaded copy.
                Process.Start(MyImageSelected.ImageUrl)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Formation Document", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SelectImageButton.MouseEnter
        ' The sender is cast to Border, so SelectImageButton must be a Border for both hover
        ' handlers to work.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SelectImageButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

End Class
