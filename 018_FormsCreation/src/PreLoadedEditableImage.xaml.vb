' Presents a form item that shows a preloaded image, fetches it from the forms manager service and
' opens it in an image editor. The constructor reads "tooltip" and "default_value" from the JSON,
' and a positive image id swaps the select button for a download button. Clicking download sets
' the busy indicator and calls DownloadImage, which starts an async request. GotMedia handles the
' completion: it writes the bytes to a new PNG under Documents\Formation\Images, shows that file
' and swaps the buttons back. Editing re-encodes the shown image for the editor and saves an
' accepted result the same way.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Telerik.Windows.Controls
Imports System.Windows.Media.Imaging
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq

Public Class PreLoadedEditableImage

#Region "Properties"

    ''' <summary>
    ''' Holds the current image: ImageUrl is the local file last saved, and a positive OnlineId
    ''' makes DownloadImage ask for a company logo instead of the preloaded image.
    ''' </summary>
    Public Property MyImageSelected As New ImageList
    Public Property mySecurity As Boolean
    Public Property Required As Boolean
    Public Property FormId As Integer
    Public Property MyImageId As Integer

    ''' <summary>
    ''' One client per item; WithEvents lets GotMedia handle its DownloadMediaCompleted event.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance

#End Region


#Region "New"

    Public Sub New(label As String, security As Boolean, required As Boolean, formid As Integer, myJson As String)

        ' This call is required by the designer.
        InitializeComponent()

        Dim jSonResponse = JObject.Parse(myJson)

        If jSonResponse.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label

            MyToolTip.txtToolTip.Text = jSonResponse.First.First("tooltip")
        End If

        ' Val reads the leading number of default_value and gives 0 when there is none, so "42"
        ' gives 42 while "" or "abc" gives 0 and keeps the download button hidden.
        Me.MyImageId = Val(jSonResponse.First.First("default_value").ToString)

        If Me.MyImageId > 0 Then
            BtnDownload.Visibility = Visibility.Visible
            SelectImageButton.Visibility = Visibility.Collapsed
        End If

        Me.mySecurity = security
        Me.Required = required

        Me.FormId = formid

        Me.TxtTitle.Text = label
        Me.IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\PreImage.png"))

    End Sub

    ''' <summary>
    ''' Only loads the XAML, so FormId and MyImageId stay 0 and the tooltip stays hidden.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

#End Region

    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        ' The indicator is cleared in GotMedia once the call completes, whatever the outcome.
        BusyIndicator.IsBusy = True
        DownloadImage()
    End Sub

    Public Sub DownloadImage()
        Dim details As New MediaDetails
        details.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
        details.UserID = Globals.UserId
        details.CompanyID = Globals.CompanyId

        ' For example, OnlineId 7 requests CompanyLogo at location 7 with no form id, while
        ' OnlineId 0 with MyImageId 42 requests PreloadImage 42 scoped to FormId.
        If MyImageSelected.OnlineId > 0 Then
            details.LocationID = MyImageSelected.OnlineId
            details.MediaType = MediaTypeMedia.CompanyLogo
        Else
            details.LocationID = Me.MyImageId
            details.MediaType = MediaTypeMedia.PreloadImage
            details.FrmStrucID = Me.FormId
        End If

        ' Returns at once; the result arrives in GotMedia.
        newFormsManagementService.DownloadMediaAsync(details)

    End Sub

    Private Sub GotMedia(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted

        BusyIndicator.IsBusy = False

        ' Saving needs no transport error, a result object and the service's own Success flag.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            Dim filepath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

            If Not System.IO.Directory.Exists(filepath) Then
                System.IO.Directory.CreateDirectory(filepath)
            End If

            ' A fresh GUID name per save means earlier files are never overwritten; each download
            ' or edit adds a file.
            Dim fileName As String = filepath & Guid.NewGuid.ToString & ".png"

            File.WriteAllBytes(fileName, e.Result.Media.Data)

            MyImageSelected.ImageUrl = fileName
            MyImage.Source = New BitmapImage(New Uri(MyImageSelected.ImageUrl))

            ' The reverse of the constructor's swap, so the image can now be edited.
            BtnDownload.Visibility = Visibility.Collapsed
            SelectImageButton.Visibility = Visibility.Visible


        Else

            ' A result came back but failed: each errorText is followed by CRLF, so errors "A" and
            ' "B" give "A\r\nB\r\n".
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current + (term.errorText + vbCrLf))
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbCrLf & errorMessage, "Media Download", MessageBoxButton.OK)
            Else
                ' Reached on a transport error or a missing result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If

        End If

    End Sub


#Region "Item Positions Start, Move"

    Public Property StartHeight As Integer

    Public Property StartPoint As Point

    ''' <summary>
    ''' Records the pointer position relative to the parent and puts this item in the parent's Tag
    ''' until mouse-up clears it; the cast throws if Parent is not a StackPanel.
    ''' </summary>
    Private Sub GridSplitter_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Me.StartPoint = Mouse.GetPosition(Me.Parent)
        CType(Me.Parent, StackPanel).Tag = Me
    End Sub

    Private Sub GridSplitter_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CType(Me.Parent, StackPanel).Tag = Nothing
    End Sub


    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SelectImageButton.MouseEnter
        ' Lighter blue while hovered; MouseLeave restores the base blue.
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SelectImageButton.MouseLeave
        DirectCast(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub SelectImageButton_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SelectImageButton.PreviewMouseLeftButtonUp
        Try
            ' The whole flow is inside Try, so any failure while encoding, editing or saving ends
            ' in a message box instead of an unhandled exception.
            Dim editorWindow As New Window With {
                    .Width = 800,
                    .Height = 650,
                        .WindowStartupLocation = WindowStartupLocation.CenterScreen,
                    .BorderThickness = New Thickness(0),
                    .Title = "Image Editor"
                                      }

            Dim myPage As New NewImageEditor()

            editorWindow.Content = myPage

            ' The shown image is PNG-encoded in memory and the stream rewound to 0 so RadBitmap
            ' reads it from the start.
            If MyImage.Source IsNot Nothing Then
                Dim stream As New MemoryStream()
                Dim encoder = New PngBitmapEncoder()
                encoder.Frames.Add(BitmapFrame.Create(DirectCast(MyImage.Source, BitmapSource)))
                encoder.Save(stream)
                stream.Position = 0
                myPage.ImageEditorUi.Image = New RadBitmap(stream)

            End If
            ' ShowDialog returns a nullable Boolean; only True saves, while False or Nothing
            ' leaves the current image as it was.
            If editorWindow.ShowDialog() = True Then

                Dim filepath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"

                If Not System.IO.Directory.Exists(filepath) Then
                    System.IO.Directory.CreateDirectory(filepath)
                End If

                Dim fileName As String = filepath & Guid.NewGuid.ToString & ".png"
                Dim stream As New MemoryStream()
                Dim encoder = New PngBitmapEncoder()
                ' The editor's current bitmap is encoded, so the changes made in the window are
                ' what gets written.
                encoder.Frames.Add(BitmapFrame.Create(myPage.ImageEditorUi.ImageEditor.Image.Bitmap))
                encoder.Save(stream)
                File.WriteAllBytes(fileName, stream.ToArray())

                MyImageSelected.ImageUrl = fileName
                MyImage.Source = New BitmapImage(New Uri(MyImageSelected.ImageUrl))

            End If

        Catch ex As Exception
            MessageBox.Show("Unfortunately, there was a problem editing the image " & vbCrLf & ex.Message, "Image Editor", MessageBoxButton.OK)

        End Try

    End Sub

#End Region

End Class
