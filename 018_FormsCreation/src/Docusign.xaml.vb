' Hosts a signature field: a title and optional tooltip read from JSON, an image preview, and
' buttons to edit, clear or download the signature. Editing opens the current image, or a blank
' placeholder, in a maximized dialog; on acceptance, the edited bitmap is saved as a PNG under
' Documents\Formation\Images. Downloading sends the stored online id to the forms service
' asynchronously, and GotMedia writes the returned bytes to the same folder. MyImage carries the
' shared state: ImageUrl holds the local file path and OnlineId holds the remote id.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Media.Imaging
Public Class Docusign


    Public Property MySecurity As Boolean
    Public Property Required As Boolean

    ''' <summary>
    ''' ImageUrl is empty until an image has been edited or downloaded, and DownloadImage relies on
    ''' that to decide whether a fetch is needed.
    ''' </summary>
    Public Property MyImage As ImageList = New ImageList()

    ''' <summary>
    ''' WithEvents lets GotMedia attach to this client's DownloadMediaCompleted event through
    ''' Handles.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()


    Public Sub New(ByVal label As String, ByVal security As Boolean, ByVal required As Boolean, jSon As String)

        ' This call is required by the designer.
        InitializeComponent()
        Dim ob = JToken.Parse(jSon)
        ' Reads the value of the first property in the JSON object, so {"x":{"tooltip":"Hi"}}
        ' shows "Hi" under the label header.
        If ob.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = ob.First.First("tooltip")
        End If
        Me.Required = required
        MySecurity = security

        TxtTitle.Text = label
        ' ActualHeight is 0 before layout has run, which is why the splitter handler reads it
        ' again while StartHeight is still zero.
        StartHeight = ActualHeight
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Sign.png"))
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button_Click_1(sender As Object, e As MouseButtonEventArgs) Handles CmdEdit.MouseLeftButtonUp
        Dim newWindow = New Window()
        newWindow.WindowState = WindowState.Maximized
        newWindow.BorderThickness = New Thickness(0)
        newWindow.Title = "Signiture"
        Dim newSignature = New NewSignature

        newWindow.Content = newSignature
        If ImgImage.Source IsNot Nothing Then


            ' Encodes the current preview to PNG in memory and rewinds the stream, so RadBitmap
            ' reads from the start.
            Dim stream = New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(ImgImage.Source))
            encoder.Save(stream)
            stream.Position = 0
            newSignature.ImageEditorUi.Image = New RadBitmap(stream)
        Else


            Dim stream = New MemoryStream()
            ' With no image yet, the placeholder also becomes the preview, so the editor always
            ' receives a bitmap.
            ImgImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Empty.png"))

            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(ImgImage.Source))
            encoder.Save(stream)
            stream.Position = 0
            newSignature.ImageEditorUi.Image = New RadBitmap(stream)
        End If
        ' ShowDialog returns a nullable Boolean, and only True means the edit was accepted; False
        ' or Nothing leaves the preview and MyImage unchanged.
        If newWindow.ShowDialog() = True Then

            Dim myPics As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

            If Not IO.Directory.Exists(myPics) Then
                IO.Directory.CreateDirectory(myPics)
            End If
            ' A new GUID name per save means earlier files are never overwritten; OnlineId is left
            ' as it was.
            Dim filenamex As String = myPics & Guid.NewGuid.ToString & ".png"
            Dim stream = New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(newSignature.ImageEditorUi.ImageEditor.Image.Bitmap))
            encoder.Save(stream)

            IO.File.WriteAllBytes(filenamex, stream.ToArray())


            ImgImage.Source = New BitmapImage(New Uri(filenamex))
            MyImage.ImageUrl = filenamex
        End If

    End Sub

    Private Sub CmdClear_Click(sender As Object, e As MouseButtonEventArgs) Handles CmdClear.MouseLeftButtonUp
        ImgImage.Source = Nothing
        MyImage.ImageUrl = Nothing
        ' Zeroing OnlineId together with ImageUrl drops both the local and the remote reference to
        ' the signature.
        MyImage.OnlineId = 0
    End Sub

    Public Property StartHeight As Integer
    Public Property StartPoint As Point


    Private Sub GridSplitter_MouseLeftButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        If StartHeight = 0 Then StartHeight = ActualHeight
        StartPoint = Mouse.GetPosition(Parent)
        ' Marks this control as the one being resized on the parent; the cast requires the parent
        ' to be a StackPanel.
        CType(Parent, StackPanel).Tag = Me
    End Sub

    Private Sub GridSplitter_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        CType(Parent, StackPanel).Tag = Nothing
    End Sub
    Private Sub LogonButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles CmdClear.MouseEnter, CmdEdit.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles CmdClear.MouseLeave, CmdEdit.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        BusyIndicator.IsBusy = True
        ' The busy indicator is cleared in GotMedia once the service answers.
        DownloadImage()
    End Sub

    Public Sub DownloadImage()

        ' A request goes out only when there is no local file yet and the download button is still
        ' showing.
        If String.IsNullOrEmpty(MyImage.ImageUrl) And BtnDownload.Visibility = Visibility.Visible Then
            Dim mediaDetails As MediaDetails = New MediaDetails()
            mediaDetails.LocationID = MyImage.OnlineId
            mediaDetails.MediaType = MediaTypeMedia.Unknown
            mediaDetails.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            mediaDetails.UserID = Globals.UserId
            mediaDetails.CompanyID = Globals.CompanyId
            ' Returns at once; the result arrives through DownloadMediaCompleted, which GotMedia
            ' handles.
            newFormsManagementService.DownloadMediaAsync(mediaDetails)
        Else

        End If


    End Sub


    Private Sub GotMedia(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted

        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Try


                Dim myPics As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

                If Not IO.Directory.Exists(myPics) Then
                    IO.Directory.CreateDirectory(myPics)
                End If
                Dim filenamex As String = myPics & Guid.NewGuid.ToString & ".png"

                IO.File.WriteAllBytes(filenamex, e.Result.Media.Data)
                ImgImage.Source = New BitmapImage(New Uri(filenamex))

                MyImage.ImageUrl = filenamex
                ' After a successful download, the download button is hidden and Clear and Edit
                ' are shown in its place.
                BtnDownload.Visibility = Visibility.Collapsed
                CmdClear.Visibility = Visibility.Visible
                CmdEdit.Visibility = Visibility.Visible
            Catch ex As Exception
                MessageBox.Show("Unfortunately, there was a problem downloading the media ", "Media Download", MessageBoxButton.OK)
            End Try
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then

                Dim errorList As ObservableCollection(Of Errors) = e.Result.Errors
                ' Joins each error text followed by CR LF, so errors "A" and "B" become
                ' "A\r\nB\r\n".
                Dim errorContent As String = errorList.Aggregate("",
                                                              Function(current, term)
                                                                  Return current & term.errorText & Chr(13) & Chr(10)
                                                              End Function)
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & Chr(13) & Chr(10) & errorContent, "Media Download", MessageBoxButton.OK)
            Else
                ' This branch is reached when the call itself failed or returned no result, as
                ' opposed to a service-reported failure.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If
        End If

    End Sub
End Class
