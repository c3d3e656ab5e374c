' A WPF user control that keeps up to 25 photos for one form field. The user can add photos from
' disk, draw on a new blank white canvas, edit the shown photo in a maximised editor window, step
' through photos, delete them, or download photos known only by an online id from the forms
' manager service. Two observable collections are kept in step by position: ImagesList holds
' full-size file paths and ImageList holds 40-pixel-wide thumbnail elements, and _index marks the
' photo shown in MyImage. Downloads run one at a time, with DownloadImage and GotMedia calling
' each other until every entry has a local file. Every file this control saves gets a new GUID
' name under the user's documents folder.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Media.Imaging

Public Class NewImageControl : Implements INotifyPropertyChanged

    ''' <summary>
    ''' WithEvents lets GotMedia handle this client's DownloadMediaCompleted event, so each download
    ''' request sent from DownloadImage resumes there.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()
    Public Property mySecurity As Boolean
    Public Property Required As Boolean
    ''' <summary>
    ''' Each entry's ImageUrl is a local full-size file path. An entry with no path yet still needs
    ''' its photo fetched by its OnlineId, which DownloadImage looks for.
    ''' </summary>
    Private _ImagesList As New ObservableCollection(Of ImageList)
    Public Property ImagesList() As ObservableCollection(Of ImageList)
        Get
            Return _ImagesList
        End Get

        Set(ByVal value As ObservableCollection(Of ImageList))
            _ImagesList = value
            RaisePropertyChanged("ImagesList")
        End Set
    End Property
    ''' <summary>
    ''' Thumbnail elements are expected at the same positions as their ImagesList entries, because
    ''' the add, delete and selection code reuse one index for both lists.
    ''' </summary>
    Private _imageList As New ObservableCollection(Of Image)
    Public Property ImageList() As ObservableCollection(Of Image)
        Get
            Return _imageList
        End Get

        Set(ByVal value As ObservableCollection(Of Image))
            _imageList = value
            RaisePropertyChanged("ImageList")
        End Set
    End Property
    ''' <summary>
    ''' This is the entry whose download is in flight. Only one request runs at a time, so a single
    ''' field is enough for GotMedia to know where to store the file path.
    ''' </summary>
    Private _currentImage As ImageList
    ''' <summary>
    ''' This is the position of the shown photo in both lists, and -1 means none is selected. Add,
    ''' delete, next, previous and selection all keep it within range.
    ''' </summary>
    Private _index As Integer = -1
    ''' <summary>
    ''' The constructor reads an optional tooltip from jSon, stores the flags and title, and records
    ''' the starting height for the splitter code. Text that is not valid JSON makes Parse throw, so
    ''' the control is not built.
    ''' </summary>
    Public Sub New(label As String, security As Boolean, required As Boolean, jSon As String)
        InitializeComponent()

        Dim parsedJson As Newtonsoft.Json.Linq.JToken = Newtonsoft.Json.Linq.JToken.Parse(jSon)
        ' The tooltip is read two levels down. For example, {"field":{"tooltip":"Front view"}}
        ' gives the property "field", then its object value, then "Front view". If the key is
        ' absent, the tooltip stays hidden.
        If parsedJson.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CStr(parsedJson.First.First("tooltip"))
        End If

        mySecurity = security
        Me.Required = required

        TxtTitle.Text = label
        StartHeight = CInt(Me.Height)

        ' CreateDirectory also creates the parent Images folder. That lets the later thumbnail
        ' saves in BtnAdd_Click, DownloadImage and GotMedia write without checking the folder
        ' first.
        Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\Thumbnails\"
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Photo.png"))

    End Sub
    ''' <summary>
    ''' The chosen file is shown and stored by its original path, not copied. Only its thumbnail is
    ''' written under the documents folder. The busy indicator is cleared whether the dialog is
    ''' confirmed or cancelled.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnAdd.MouseLeftButtonUp
        If ImagesList.Count = 25 Then
            System.Windows.Forms.MessageBox.Show("There is a maximum of 25 photos that can be added.", "Photos", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Return
        End If

        BusyIndicator.IsBusy = True
        Dim dlg = New System.Windows.Forms.OpenFileDialog() With {.Title = "Select a picture", .Filter = "All supported graphics|*.jpg;*.jpeg;*.png|JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|Portable Network Graphic (*.png)|*.png"}
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            MyImage.Source = New BitmapImage(New Uri(dlg.FileName))
            ImagesList.Add(New ImageList() With {.ImageUrl = dlg.FileName})

            Dim thumbPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\Thumbnails\"
            Dim thumbName As String = thumbPath & Guid.NewGuid().ToString + ".png"

            Dim Img As System.Drawing.Image
            Img = System.Drawing.Image.FromFile(dlg.FileName)
            ' The width is fixed at 40 and the height keeps the aspect ratio. For example, an
            ' 800x600 photo gives CInt(40*600/800) = 30, so the thumbnail is 40x30.
            Dim thumb As System.Drawing.Image = Img.GetThumbnailImage(40, CInt((40 * Img.Height) / Img.Width), Nothing, Nothing)
            thumb.Save(thumbName)

            ImageList.Add(New Image() With {.Source = New BitmapImage(New Uri(thumbName)), .Cursor = Cursors.Hand})
            ' The newly added photo becomes the current one, matching what MyImage now shows.
            _index = ImagesList.Count - 1
        End If

        BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' The list box's selected index can be used directly in ImagesList because each thumbnail sits
    ''' at the same position as its entry. Any exception while loading is swallowed, and the shown
    ''' image stays as it was.
    ''' </summary>
    Private Sub RadListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Try
            If CType(sender, Telerik.Windows.Controls.RadListBox).SelectedItem IsNot Nothing Then
                _index = CType(sender, Telerik.Windows.Controls.RadListBox).SelectedIndex
                MyImage.Source = New BitmapImage(New Uri(ImagesList(_index).ImageUrl))
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The photo at _index is removed from both lists, and the view moves to the previous photo.
    ''' For example, with three photos, deleting index 2 shows index 1. Deleting index 0 leaves
    ''' _index at -1, so the new first photo is shown if one remains. If none remain, the view is
    ''' cleared.
    ''' </summary>
    Private Sub BtnDelete_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnDelete.MouseLeftButtonUp
        If ImagesList.Count > 0 And _index > -1 Then
            ImagesList.RemoveAt(_index)
            ImageList.RemoveAt(_index)
            _index -= 1
            If _index > -1 Then
                MyImage.Source = New BitmapImage(New Uri(ImagesList(_index).ImageUrl))
            ElseIf ImagesList.Count > 0 Then
                _index = 0
                MyImage.Source = New BitmapImage(New Uri(ImagesList(0).ImageUrl))
            Else
                MyImage.Source = Nothing
            End If

        End If
    End Sub

    ''' <summary>
    ''' The index wraps forwards. With three photos, index 2 becomes 3, which is past the last index
    ''' of 2, so it goes back to 0. With no photos, nothing is loaded.
    ''' </summary>
    Private Sub BtnNext_OnClick(sender As Object, e As MouseButtonEventArgs) Handles BtnNext.MouseLeftButtonUp
        _index += 1
        If _index > ImagesList.Count - 1 Then
            _index = 0
        End If
        If ImagesList.Count > 0 Then MyImage.Source = New BitmapImage(New Uri(ImagesList(_index).ImageUrl))
    End Sub

    ''' <summary>
    ''' The index wraps backwards. From index 0 it goes to -1 and then to the last photo. With no
    ''' photos it stays -1, and the guard below skips loading.
    ''' </summary>
    Private Sub BtnPrev_OnClick(sender As Object, e As MouseButtonEventArgs) Handles BtnPrev.MouseLeftButtonUp
        _index -= 1
        If _index < 0 Then
            _index = ImagesList.Count - 1
        End If
        If _index > -1 AndAlso ImagesList.Count > 0 Then MyImage.Source = New BitmapImage(New Uri(ImagesList(_index).ImageUrl))
    End Sub

    ''' <summary>
    ''' The shown photo opens in a maximised editor window. Only a confirmed dialog writes the
    ''' edited bitmap to a new PNG file and points the current entry at it. The original file is
    ''' left untouched.
    ''' </summary>
    Private Sub BtnRotate_OnClick(sender As Object, e As MouseButtonEventArgs) Handles BtnRotate.MouseLeftButtonUp
        If MyImage.Source Is Nothing Then
            Exit Sub
        End If

        Dim ImageEditorWin As New Window With {.WindowState = WindowState.Maximized, .BorderThickness = New Thickness(0),
            .Title = "Image Editor"}
        Dim ImageEd As New NewImageEditor
        ImageEditorWin.Content = ImageEd

        ' The shown image is re-encoded as PNG into a stream, rewound to its start, because
        ' RadBitmap is built from a stream. If loading fails, the editor opens without the image.
        Dim vImage As ImageSource = MyImage.Source
        If vImage IsNot Nothing Then
            Dim ms = New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(vImage))
            encoder.Save(ms)
            ms.Position = 0
            Try
                ImageEd.ImageEditorUi.Image = New RadBitmap(ms)
            Catch ex As Exception
            End Try
        End If


        ' ShowDialog returns a nullable Boolean. In VB, comparing Nothing to True yields Nothing,
        ' which If treats as false, so only an explicit True saves the edit.
        Dim vResult As Boolean? = ImageEditorWin.ShowDialog
        If vResult = True Then

            Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
            If Not System.IO.Directory.Exists(path) Then
                System.IO.Directory.CreateDirectory(path)
            End If
            Dim fname As String = path & Guid.NewGuid().ToString + ".png"

            Dim ms As New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            ' The frame comes from the editor's current bitmap, so every change made in the editor
            ' is in the saved file.
            encoder.Frames.Add(BitmapFrame.Create(ImageEd.ImageEditorUi.ImageEditor.Image.Bitmap))
            encoder.Save(ms)

            File.WriteAllBytes(fname, ms.ToArray())
            ImagesList(_index).ImageUrl = fname

            MyImage.Source = New BitmapImage(New Uri(ImagesList(_index).ImageUrl))
        End If

    End Sub
    ''' <summary>
    ''' These hover colours are shared by six buttons. Every sender must be a Border, or the cast
    ''' throws.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnDownload.MouseEnter, BtnAdd.MouseEnter, BtnDelete.MouseEnter, BtnNext.MouseEnter, BtnPrev.MouseEnter, BtnRotate.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles BtnDownload.MouseLeave, BtnAdd.MouseLeave, BtnDelete.MouseLeave, BtnNext.MouseLeave, BtnPrev.MouseLeave, BtnRotate.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub


    ''' <summary>
    ''' StartHeight is captured in the constructor. StartPoint records where the mouse was when the
    ''' splitter was pressed, in the parent's coordinates.
    ''' </summary>
    Public Property StartHeight As Integer
    Property StartPoint As Point

    ''' <summary>
    ''' While the splitter is held, the parent StackPanel's Tag points at this control. The parent
    ''' must be a StackPanel, or the cast throws.
    ''' </summary>
    Private Sub GridSplitter_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        StartPoint = Mouse.GetPosition(Me.Parent)
        CType(Me.Parent, StackPanel).Tag = Me
    End Sub
    Private Sub GridSplitter_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        CType(Me.Parent, StackPanel).Tag = Nothing
    End Sub

    ''' <summary>
    ''' The busy indicator is raised here. DownloadImage clears it once nothing is left to fetch,
    ''' and GotMedia clears it when a response arrives.
    ''' </summary>
    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        BusyIndicator.IsBusy = True
        DownloadImage()
    End Sub

    ''' <summary>
    ''' Each call handles the first entry with no path, then returns. A cached file is reused at
    ''' once with a recursive call, while a fresh download exits and is resumed by GotMedia. Once
    ''' the download button is collapsed, the method returns immediately, so finished downloads are
    ''' not repeated.
    ''' </summary>
    Sub DownloadImage()
        If BtnDownload.Visibility = Visibility.Collapsed Then Return
        For Each vImage As ImageList In ImagesList
            If String.IsNullOrEmpty(vImage.ImageUrl) Then
                BusyIndicator.IsBusy = True
                Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
                Dim fname As String
                If System.IO.Directory.Exists(path) Then
                    ' A cached file is looked up by online id. For example, an OnlineId of 57 is
                    ' found as 57.png in the Images folder.
                    fname = path & CStr(vImage.OnlineId) & ".png"
                    If System.IO.File.Exists(fname) Then
                        vImage.ImageUrl = fname
                        ' It gets its thumbnail as a downloaded one does in GotMedia, so the
                        ' thumbnails stay in step with ImagesList.
                        Try
                            Dim thumbName As String = path & "Thumbnails\" & Guid.NewGuid().ToString + ".png"
                            Dim Img As System.Drawing.Image = System.Drawing.Image.FromFile(fname)
                            Img.GetThumbnailImage(40, CInt((40 * Img.Height) / Img.Width), Nothing, Nothing).Save(thumbName)
                            ImageList.Add(New Image() With {.Source = New BitmapImage(New Uri(thumbName)), .Cursor = Cursors.Hand})
                        Catch ex As Exception
                        End Try
                        _currentImage = vImage
                        ' This entry now has a path, so the recursive call skips it and moves on
                        ' to the next one. Recursion grows one level for each cached file found in
                        ' a row.
                        DownloadImage()
                        Exit Sub
                    End If
                End If

                ' GotMedia reads this field to know which entry the response belongs to.
                _currentImage = vImage

                Dim downloadRequest As New MediaDetails
                downloadRequest.LocationID = vImage.OnlineId
                downloadRequest.MediaType = MediaTypeMedia.Photo
                downloadRequest.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                downloadRequest.UserID = Globals.UserId
                downloadRequest.CompanyID = Globals.CompanyId

                ' The method exits right after sending one request, so requests never overlap and
                ' _currentImage stays valid until the response arrives.
                newFormsManagementService.DownloadMediaAsync(downloadRequest)
                Exit Sub
            End If
        Next

        ' Execution reaches here only when every entry has a path. The download button then gives
        ' way to the editing buttons.
        BtnDownload.Visibility = Visibility.Collapsed
        BtnAdd.Visibility = Visibility.Visible
        BtnNext.Visibility = Visibility.Visible
        BtnPrev.Visibility = Visibility.Visible
        BtnRotate.Visibility = Visibility.Visible
        BtnDelete.Visibility = Visibility.Visible

        BusyIndicator.IsBusy = False

        ' The first photo is shown and made current, so next, previous and delete start from index
        ' 0.
        If ImagesList.Count > 0 AndAlso Not String.IsNullOrEmpty(ImagesList.First.ImageUrl) Then
            _index = 0
            MyImage.Source = New BitmapImage(New Uri(ImagesList.First.ImageUrl))
        End If

    End Sub

    ''' <summary>
    ''' A download counts as successful only if there is no transport error, a result exists, its
    ''' Success flag is set and the media data is not empty. The bytes are written unchanged to a
    ''' new GUID-named file.
    ''' </summary>
    Private Sub GotMedia(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        ' The indicator is cleared here, and DownloadImage raises it again if another entry still
        ' needs fetching.
        BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success AndAlso e.Result.Media.Data.Length > 0 Then

            Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
            If Not System.IO.Directory.Exists(path) Then
                System.IO.Directory.CreateDirectory(path)
            End If
            Dim fname As String = path & Guid.NewGuid().ToString + ".png"
            System.IO.File.WriteAllBytes(fname, e.Result.Media.Data)

            _currentImage.ImageUrl = fname

            ' If the thumbnail cannot be made, the exception is swallowed and the download chain
            ' still continues.
            Try
                Dim thumbPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\Thumbnails\"
                Dim thumbName As String = thumbPath & Guid.NewGuid().ToString + ".png"

                Dim Img As System.Drawing.Image
                Img = System.Drawing.Image.FromFile(fname)
                Dim thumb As System.Drawing.Image = Img.GetThumbnailImage(40, CInt((40 * Img.Height) / Img.Width), Nothing, Nothing)
                thumb.Save(thumbName)

                ImageList.Add(New Image() With {.Source = New BitmapImage(New Uri(thumbName)), .Cursor = Cursors.Hand})
            Catch ex As Exception

            End Try


            ' This call continues with the next entry that has no path, or switches to editing
            ' mode if none is left.
            DownloadImage()

        Else
            ' Media that is present but has no data means the photo is not yet on the service. The
            ' chain stops here and the download button stays visible, so the user can try again.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Media IsNot Nothing AndAlso e.Result.Media.Data Is Nothing Then
                MessageBox.Show("The photo(s) is/are currently unavailable, please try again later." & vbNewLine & "This maybe due to the photo's having not been uploaded from the device yet.",
                                "Photos", MessageBoxButton.OK, MessageBoxImage.Information)
            Else

                ' The editing buttons appear only if some thumbnails were already loaded, so any
                ' photos fetched before the failure can still be used.
                If ImageList.Count > 0 Then
                    BtnDownload.Visibility = Visibility.Collapsed
                    BtnAdd.Visibility = Visibility.Visible
                    BtnNext.Visibility = Visibility.Visible
                    BtnPrev.Visibility = Visibility.Visible
                    BtnRotate.Visibility = Visibility.Visible
                    BtnDelete.Visibility = Visibility.Visible

                End If

                If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                    ' Each error text is followed by a newline. For example, the errors "A" and
                    ' "B" give "A", newline, "B", newline.
                    Dim ErrorsOutput As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbNewLine)
                    MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbNewLine & ErrorsOutput, "Media Download",
                                    MessageBoxButton.OK)

                Else

                    MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download",
                                    MessageBoxButton.OK)
                End If

           End If
        End If

    End Sub

    ''' <summary>
    ''' A 1200x700 white PNG is saved and added as a new entry before the editor opens. Confirming
    ''' the editor saves the drawing as a second file and repoints that entry to it.
    ''' </summary>
    Private Sub BtnNew_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnNew.MouseLeftButtonUp

        If ImagesList.Count = 25 Then
            System.Windows.Forms.MessageBox.Show("There is a maximum of 25 photos that can be added.", "Photos", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Return
        End If


        Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If
        Dim fname As String = path & Guid.NewGuid().ToString + ".png"

        Using bitmap As New System.Drawing.Bitmap(1200, 700)
            Dim graphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bitmap)

            ' Fill rectangle into Bitmap with white brush 
            graphics.FillRectangle(New System.Drawing.SolidBrush(System.Drawing.Color.White), New System.Drawing.Rectangle(0, 0, 1200, 700))

            bitmap.Save(fname)
        End Using

        BusyIndicator.IsBusy = True

        ' Open the Editor in a new Window
        Dim ImageEditorWin As New Window With {.WindowState = WindowState.Maximized, .BorderThickness = New Thickness(0),
           .Title = "Image Editor"}
        Dim ImageEd As New NewImageEditor
        ImageEditorWin.Content = ImageEd

        MyImage.Source = New BitmapImage(New Uri(fname))
        ' The entry is added before the dialog opens, so Last refers to it when the edit is saved
        ' below.
        ImagesList.Add(New ImageList() With {.ImageUrl = fname})

        Dim vImage As ImageSource = MyImage.Source
        If vImage IsNot Nothing Then
            Dim ms = New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(vImage))
            encoder.Save(ms)
            ms.Position = 0
            Try
                ImageEd.ImageEditorUi.Image = New RadBitmap(ms)
            Catch ex As Exception
            End Try
        End If


        Dim vResult As Boolean? = ImageEditorWin.ShowDialog
        If vResult = True Then

            Dim fname2 As String = path & Guid.NewGuid().ToString + ".png"

            Dim ms As New MemoryStream()
            Dim encoder = New PngBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(ImageEd.ImageEditorUi.ImageEditor.Image.Bitmap))
            encoder.Save(ms)

            File.WriteAllBytes(fname2, ms.ToArray())
            ' Last is used instead of _index because the new entry was appended and _index has not
            ' yet been moved to it.
            ImagesList.Last.ImageUrl = fname2

            MyImage.Source = New BitmapImage(New Uri(ImagesList.Last.ImageUrl))

            Dim thumbPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\Thumbnails\"
            Dim thumbName As String = thumbPath & Guid.NewGuid().ToString + ".png"

            Dim Img As System.Drawing.Image
            Img = System.Drawing.Image.FromFile(fname2)
            Dim thumb As System.Drawing.Image = Img.GetThumbnailImage(40, CInt((40 * Img.Height) / Img.Width), Nothing, Nothing)
            thumb.Save(thumbName)

            ImageList.Add(New Image() With {.Source = New BitmapImage(New Uri(thumbName)), .Cursor = Cursors.Hand})
            ' A thumbnail is made only for a confirmed drawing, and the drawing then becomes the
            ' current photo.
            _index = ImagesList.Count - 1

            BusyIndicator.IsBusy = False
        Else
            BusyIndicator.IsBusy = False
        End If

    End Sub
    ''' <summary>
    ''' This is raised only when a collection property is given a new collection. Adding to or
    ''' removing from a collection is reported by the ObservableCollection itself.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
