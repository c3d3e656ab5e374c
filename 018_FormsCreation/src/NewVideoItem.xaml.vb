' Backs a video field on a form: the constructor sets the label and an optional tooltip from JSON,
' and the user either picks a local video file or downloads one through the forms manager service.
' Both routes load the file into the MediaElement paused and record its path in MyVideo.ImageUrl,
' which DownloadVideo checks to skip the download once a file is present. Play, pause and stop
' drive the MediaElement and a one-second DispatcherTimer whose ticks advance a shared count that
' is copied into the slider. The drag region keeps a start height and point and marks the parent
' StackPanel's Tag with this item while a splitter is pressed.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json.Linq

Public Class NewVideoItem
    Public Property Required As Boolean
    Private Timer As New System.Windows.Threading.DispatcherTimer
    Private count As Integer = 0
    Property MyVideo As ImageList = New ImageList

    Private WithEvents newFormsManagementService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance


    Public Sub New(ByVal label As String, ByVal isRequired As Boolean, ByVal jSon As String)
        InitializeComponent()
        Me.Required = isRequired
        Dim MyObject = JToken.Parse(jSon)
        ' The tooltip is read from the first child of the first child, so JSON such as
        ' {"video":{"tooltip":"Watch"}} yields "Watch"; JSON with no children leaves First as
        ' Nothing and this line throws.
        If Not IsNothing(MyObject.First.First.Item("tooltip")) Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = MyObject.First.First.Item("tooltip")
        End If

        Me.TxtTitle.Text = label
        ' Before layout this is usually 0, which is why the splitter handler fills StartHeight
        ' again when it is 0.
        StartHeight = Me.ActualHeight
        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Video.png"))
    End Sub

    ''' <summary>
    ''' Play only works once a source exists, and it always restarts the tick timer without
    ''' resetting count, so resuming after Pause carries on from the same slider value.
    ''' </summary>
    Private Sub btnPlay_Click(sender As Object, e As RoutedEventArgs) Handles BtnPlay.Click
        If Not MediaElement.Source Is Nothing Then
            MediaElement.Play()
            StartTimer(sender, e)
        End If
    End Sub

    Private Sub btnPause_Click(sender As Object, e As RoutedEventArgs) Handles BtnPause.Click
        If Not MediaElement.Source Is Nothing Then
            MediaElement.Pause()
            Timer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Stop rewinds the video, the slider and the tick count together so the next Play starts the
    ''' slider at 0.
    ''' </summary>
    Private Sub btnStop_Click(sender As Object, e As RoutedEventArgs) Handles BtnStop.Click
        If Not MediaElement.Source Is Nothing Then
            MediaElement.Stop()
            MediaElement.Position = TimeSpan.FromSeconds(0)
            VideoSlider.Value = 0
            Timer.Stop()
            count = 0
        End If
    End Sub

    ''' <summary>
    ''' The busy indicator stays on while the dialog is open and is cleared at the end, including
    ''' after a caught exception.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As MouseButtonEventArgs) Handles BtnSelect.MouseLeftButtonUp
        Me.BusyIndicator.IsBusy = True

        Try
            Dim openFileDialog1 As New System.Windows.Forms.OpenFileDialog

            openFileDialog1.Title = "Select a video"
            openFileDialog1.Filter = "AVI (*.avi)|*.avi|WMV (*.wmv)|*.wmv|MOV (*.mov)|*.mov|MP4 (*.mp4)|*.mp4|All files (*.*)|*.*"
            If openFileDialog1.ShowDialog = Forms.DialogResult.OK Then


                Dim info As New IO.FileInfo(openFileDialog1.FileName)
                ' Files over 18,000,000 bytes are refused, so a 20,000,000-byte file stops here;
                ' the busy flag is cleared first because Exit Sub skips the reset at the end.
                If info.Length > 18000000 Then

                    Windows.Forms.MessageBox.Show("This file is too large and cannot be uploaded.")
                    Me.BusyIndicator.IsBusy = False
                    Exit Sub
                End If

                Me.MediaElement.Source = New Uri(openFileDialog1.FileName, UriKind.Absolute)
                Me.MediaElement.Pause()
                Timer.Stop()
                ' The replacement timer has no Tick handler, so the slider does not move until
                ' Play calls StartTimer.
                Timer = New System.Windows.Threading.DispatcherTimer
                count = 0
                'reset image details
                MyVideo.ImageUrl = openFileDialog1.FileName
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.BusyIndicator.IsBusy = False

    End Sub
    Private Sub MediaElement_MediaEnded(sender As Object, e As RoutedEventArgs) Handles MediaElement.MediaEnded

        Timer.Stop()
        count = 0
    End Sub

    Private Sub MediaElement_MediaOpened(sender As Object, e As RoutedEventArgs) Handles MediaElement.MediaOpened
        ' The slider range is in whole seconds less one, so a 90.5-second clip gives a maximum of
        ' 89.5, matching the one-per-second tick count.
        If MediaElement.NaturalDuration.HasTimeSpan Then VideoSlider.Maximum = MediaElement.NaturalDuration.TimeSpan.TotalSeconds - 1


    End Sub

    ''' <summary>
    ''' Stopping and discarding the old timer before attaching a handler to a new one keeps repeated
    ''' Play clicks from stacking Tick handlers.
    ''' </summary>
    Public Sub StartTimer(ByVal o As Object, ByVal sender As RoutedEventArgs)
        Timer.Stop()
        Timer = New System.Windows.Threading.DispatcherTimer
        Timer.Interval = New TimeSpan
        Timer.Interval = TimeSpan.FromSeconds(1)
        AddHandler Timer.Tick, AddressOf Each_Tick
        Timer.Start()

    End Sub

    Public Sub Each_Tick(o As Object, sender As EventArgs)
        ' The slider follows elapsed ticks, not the real playback position, so it can drift from
        ' the video.
        count += 1
        VideoSlider.Value = count

    End Sub

    Private Sub DownloadVideo()

        ' A download is only requested when no file path is recorded yet; the result arrives
        ' asynchronously in GotMedia, which clears the busy indicator.
        If String.IsNullOrEmpty(MyVideo.ImageUrl) Then
            Me.BusyIndicator.IsBusy = True

            Dim MediaDetails As MediaDetails = New MediaDetails
            MediaDetails.LocationID = MyVideo.OnlineId
            MediaDetails.MediaType = MediaTypeMedia.File
            MediaDetails.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            MediaDetails.UserID = Globals.UserId
            MediaDetails.CompanyID = Globals.CompanyId

            newFormsManagementService.DownloadMediaAsync(MediaDetails)
        End If

    End Sub

    Private Sub GotMedia(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        Me.BusyIndicator.IsBusy = False

        ' Only a result with no transport error and Success set is saved to disk and loaded.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success = True Then


            Dim MyPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            MyPath = MyPath & "\Formation\Video\"
            If Not Directory.Exists(MyPath) Then Directory.CreateDirectory(MyPath)
            ' A new GUID plus the extension sent by the service, for example ".mp4", gives each
            ' download its own file name.
            Dim fileName As String = MyPath & Guid.NewGuid.ToString & e.Result.Media.FileExtension
            File.WriteAllBytes(fileName, e.Result.Media.Data)

            ' Once a video is loaded the download button is hidden and the select button and
            ' playback controls are shown.
            BtnDownload.Visibility = Visibility.Hidden
            BtnSelect.Visibility = Visibility.Visible
            ControlStackPanel.Visibility = Visibility.Visible
            MediaElement.Source = New Uri(fileName, UriKind.Absolute)
            MediaElement.Visibility = Visibility.Visible
            Me.MediaElement.Pause()
            Timer = New System.Windows.Threading.DispatcherTimer
            MyVideo.ImageUrl = fileName
        Else
            ' A reply that arrived but failed joins each errorText on its own line; a transport
            ' error or empty result gets the generic message instead.
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim ErrorList = e.Result.Errors
                Dim message As String = ErrorList.Aggregate(String.Empty, Function(current, term) current & term.errorText & vbNewLine)

                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbNewLine & message, "Media Download", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)

            End If
        End If
    End Sub

    Private Sub LogonButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles BtnSelect.MouseEnter, BtnDownload.MouseEnter
        ' The sender is cast to Border, so every control wired to these hover handlers must be a
        ' Border or the cast throws.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))


    End Sub


    Private Sub LogonButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles BtnSelect.MouseLeave, BtnDownload.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))

    End Sub

    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        DownloadVideo()

    End Sub


#Region "DragItem"
    Public Property StartHeight As Integer
    Public Property StartPoint As Point

    Private Sub GridSplitter_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        If StartHeight = 0 Then StartHeight = Me.ActualHeight
        StartPoint = Mouse.GetPosition(Me.Parent)
        ' The parent must be a StackPanel or the cast throws; its Tag holds this item while the
        ' splitter is pressed and is cleared on release.
        CType(Me.Parent, StackPanel).Tag = Me
    End Sub

    Private Sub GridSplitter_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        CType(Me.Parent, StackPanel).Tag = Nothing
    End Sub


#End Region

End Class
