' A WPF user control for an audio form field shows a label, an optional tooltip and an icon. It
' gets audio from an opened WAV or MP3 file, from a recording, or from the forms manager service.
' Each path ends with a local file path in MyAudio.ImageUrl, which is drawn as a waveform and
' passed to LoadSound. Playback goes through mediaPl, which reopens that path unless _wasPaused is
' set. Recording shares _capture, _waveFile and _flag across the record, data, stop and stopped
' handlers, so Stop must come before the file is finished and redrawn.
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports NAudio.Wave
Imports System.Windows.Media.Imaging

Public Class NewAudio

    Public Sub New(label As String, required As Boolean, jSon As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim jobject As JToken = JToken.Parse(jSon)

        ' The tooltip is read from the value of the JSON's first property, e.g.
        ' {"field":{"tooltip":"Say hello"}} shows "Say hello" under the label as its header.
        If jobject.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CStr(jobject.First.First("tooltip"))
        End If

        Me.TxtTitle.Text = label
        Me.Required = required

        ' The icon is loaded from an Images folder under the executable's startup path.
        Me.IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\Audio.png"))
    End Sub

    ''' <summary>
    ''' Creates a fresh WaveOut and clears the pause state. For an .mp3 path it writes a WAV beside
    ''' it and keeps that path for playback.
    ''' </summary>
    Public Sub LoadSound(fileName As String)
        _waveOutDevice = New WaveOut()
        _wasPaused = False
        ' The last three characters are replaced, so "C:\a\song.mp3" becomes "C:\a\song.wav"; the
        ' name is computed for every path but used only for MP3.
        Dim fileOutName As String = fileName.Substring(0, fileName.Length - 3) & "wav"
        If fileName.ToLower.EndsWith(".mp3") Then
            ConvertMp3toWav(fileName, fileOutName)
            fileName = fileOutName
        End If
        Me.MyAudio.ImageUrl = fileName
    End Sub
    ''' <summary>
    ''' This device is only paused, stopped and disposed here, while actual playback goes through
    ''' mediaPl.
    ''' </summary>
    Dim _waveOutDevice As IWavePlayer
    Dim mediaPl As New MediaPlayer
    ''' <summary>
    ''' Created with the control; WithEvents routes its DownloadMediaCompleted event to GotMedia.
    ''' </summary>
    Private WithEvents newFormsManagementService As FormsManagerServiceConnector.FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance
    ''' <summary>
    ''' ImageUrl holds the local file path and OnlineId the stored media id used by DownloadAudio.
    ''' </summary>
    Public Property MyAudio As ImageList = New ImageList
    Public Property Required As Boolean

    ''' <summary>
    ''' The modal dialog blocks, so the busy indicator covers the whole load; cancelling changes
    ''' nothing.
    ''' </summary>
    Private Sub BtnOpen_OnClick(sender As Object, e As RoutedEventArgs)
        Me.BusyIndicator.IsBusy = True
        Dim dialog As New System.Windows.Forms.OpenFileDialog()
        dialog.Title = "Select an audio file"
        dialog.Filter = "WAV (*.wav)|*.wav| MP3 (*.mp3)|*.mp3"
        If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim fileName As String = dialog.FileName
            Try
                ' This check is case-sensitive, whereas LoadSound compares the extension in lower
                ' case.
                If dialog.SafeFileName.EndsWith(".mp3") Then
                    Dim fileOutName As String = dialog.FileName.Substring(0, dialog.FileName.Length - 3) & "wav"
                    ConvertMp3toWav(dialog.FileName, fileOutName)
                    fileName = fileOutName
                End If
                DrawWaveForm(fileName)
                LoadSound(fileName)
                MyAudio.ImageUrl = fileName
            Catch ex As OutOfMemoryException
                MessageBox.Show("Out of memory: File too large?", "Error")
            Catch ex As Exception
                MessageBox.Show("Could not load audio because " + ex.Message, "Error")
            End Try
        End If
        Me.BusyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' MediaFoundationReader decodes the MP3, CreatePcmStream turns it into PCM, and CreateWaveFile
    ''' writes it all out; both streams are disposed by Using.
    ''' </summary>
    Private Sub ConvertMp3toWav(ByVal fileIn As String, ByVal fileOut As String)
        Using M As New MediaFoundationReader(fileIn)
            Using pcmM As WaveStream = WaveFormatConversionStream.CreatePcmStream(M)
                WaveFileWriter.CreateWaveFile(fileOut, pcmM)
            End Using
        End Using
    End Sub

    Private Sub DrawWaveForm(filename As String)
        Dim source As Byte()
        ' Raw file bytes, header included, are read, not decoded samples.
        Using fileStream As FileStream = File.Open(filename, FileMode.Open)
            ReDim source(CInt(fileStream.Length))
            fileStream.Read(source, 0, CInt(fileStream.Length))
            fileStream.Close()
        End Using
        DrawWaveForm(source)
    End Sub

    '' <summary>
    '' Based upon method in https:'www.codeproject.com/Articles/502183/Sound-Recorder-using-NAudio
    '' </summary>
    '' <param name="source">Byte array of audio file.</param>
    Public Sub DrawWaveForm(source As Byte())
        ' Every 100th byte becomes a vertical line centred on y=100 with half-length b/3, so 255
        ' spans y 15 to 185 and 0 is a dot.
        WaveFormCanvas.Children.Clear()
        Dim x As Integer = 0
        For i = LBound(source) To UBound(source)
            Dim b As Byte = source(i)
            If i Mod 100 = 0 Then
                Dim line As Shapes.Line = New Shapes.Line()
                line.X1 = x
                line.X2 = x
                line.Y1 = 100 + (b / 3)
                line.Y2 = 100 - (b / 3)
                line.StrokeThickness = 0.5
                line.Stroke = Brushes.LimeGreen

                WaveFormCanvas.Children.Add(line)

                ' x only advances after index 0. For 250 bytes, lines fall at x 0, 0 and 1 and the
                ' canvas width ends at 2.
                If i > 0 Then
                    x += 1
                End If
            End If
        Next
        WaveFormCanvas.Width = x
    End Sub

    ''' <summary>
    ''' Set by Pause; cleared by Play, Stop, Record and LoadSound.
    ''' </summary>
    Private _wasPaused As Boolean

    Private Sub BtnPlay_OnClick(sender As Object, e As RoutedEventArgs)
        ' Opening the media again restarts it, so after Pause the already open media simply
        ' resumes.
        If Not _wasPaused Then
            If (Not String.IsNullOrEmpty(Me.MyAudio.ImageUrl)) Then
                mediaPl.Open(New Uri(Me.MyAudio.ImageUrl))
            End If
        End If
        _wasPaused = False

        mediaPl.Play()
    End Sub

    Private Sub BtnPause_OnClick(sender As Object, e As RoutedEventArgs)
        If Not _waveOutDevice Is Nothing Then
            _waveOutDevice.Pause()
        End If
        mediaPl.Pause()
        _wasPaused = True
    End Sub

    Private Sub BtnStop_OnClick(sender As Object, e As RoutedEventArgs)
        _wasPaused = False
        mediaPl.Stop()
        ' While recording, Stop ends capture, and capture_recordingStopped then finishes the file.
        If (_flag) Then
            _flag = False
            _capture.StopRecording()
        Else
            If (Not _waveOutDevice Is Nothing) Then
                _waveOutDevice.Stop()
                _waveOutDevice.Dispose()
            End If
        End If
    End Sub

    Private _capture As WaveIn
    Private _waveFile As WaveFileWriter
    Private _flag As Boolean = False

    Private Sub BtnRecord_OnClick(sender As Object, e As RoutedEventArgs)
        ' With no capture device, nothing is changed before returning.
        If WaveIn.DeviceCount = 0 Then
            Themes.ToastMessage.ShowErrorToast("Error", "Missing Audio Capture Device")
            Return
        End If

        _wasPaused = False
        Try
            ' These stay disabled until capture_recordingStopped or the Catch block enables them
            ' again.
            Me.BtnRecord.IsEnabled = False
            Me.BtnPlay.IsEnabled = False
            Me.BtnOpen.IsEnabled = False
            Me.BtnPause.IsEnabled = False

            _capture = New WaveIn()
            ' 44.1 kHz stereo; this constructor uses 16-bit samples.
            _capture.WaveFormat = New WaveFormat(44100, 2)
            AddHandler _capture.DataAvailable, AddressOf capture_DataAvailable
            AddHandler _capture.RecordingStopped, AddressOf capture_recordingStopped

            'Setting up the file where we will be saving our recordings
            'Couldn't care less about setup and tear down, just writing to Formation folder
            Dim saveTo As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "\Formation\Recordings\")

            If Not IO.Directory.Exists(saveTo) Then
                IO.Directory.CreateDirectory(saveTo)
            End If
            ' The current time as a file time gives each recording its own name.
            saveTo += CStr(DateTime.Now.ToFileTime) & ".wav"
            Me.MyAudio.ImageUrl = saveTo

            ' An empty file is created and closed before WaveFileWriter opens the same path.
            Dim f As FileStream = System.IO.File.Create(saveTo)
            f.Close()
            _waveFile = New WaveFileWriter(saveTo, _capture.WaveFormat)
            _flag = True
            _capture.StartRecording()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Could not create audio because " + ex.Message)
            Me.BtnRecord.IsEnabled = True
            Me.BtnPlay.IsEnabled = True
            Me.BtnOpen.IsEnabled = True
            Me.BtnPause.IsEnabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Each buffer is written and flushed at once, so data reaches disk during recording.
    ''' </summary>
    Private Sub capture_DataAvailable(sender As Object, e As WaveInEventArgs)
        'saving the recording to the file
        _waveFile.Write(e.Buffer, 0, e.BytesRecorded)
        _waveFile.Flush()
    End Sub

    ''' <summary>
    ''' Disposing the writer finishes the WAV file, which must happen before DrawWaveForm and
    ''' LoadSound reopen it.
    ''' </summary>
    Private Sub capture_recordingStopped(sender As Object, e As StoppedEventArgs)
        'we stopped the recording so lets tidy up. Close and dispose everything
        WaveFormCanvas.Children.Clear()
        _capture.Dispose()
        _waveFile.Dispose()
        Me.BtnRecord.IsEnabled = True
        Me.BtnPlay.IsEnabled = True
        Me.BtnOpen.IsEnabled = True
        Me.BtnPause.IsEnabled = True
        DrawWaveForm(Me.MyAudio.ImageUrl)
        LoadSound(Me.MyAudio.ImageUrl)
    End Sub

    ''' <summary>
    ''' The busy indicator is cleared by DownloadAudio when nothing is fetched, otherwise by
    ''' GotMedia.
    ''' </summary>
    Private Sub BtnDownload_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnDownload.MouseLeftButtonUp
        Me.BusyIndicator.IsBusy = True
        DownloadAudio()
    End Sub

    Public Sub DownloadAudio()

        ' A download starts only when there is no local file and a positive online id.
        If (String.IsNullOrEmpty(Me.MyAudio.ImageUrl) AndAlso MyAudio.OnlineId > 0) Then
            Dim mediaDetails As MediaDetails = New MediaDetails
            mediaDetails.LocationID = Me.MyAudio.OnlineId
            mediaDetails.MediaType = MediaTypeMedia.Audio
            mediaDetails.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
            mediaDetails.UserID = FormsCreation.Globals.UserId
            mediaDetails.CompanyID = FormsCreation.Globals.CompanyId
            newFormsManagementService.DownloadMediaAsync(mediaDetails)
        Else
            Me.BusyIndicator.IsBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Success needs no transport error, a result and its Success flag.
    ''' </summary>
    Private Sub GotMedia(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        Me.BusyIndicator.IsBusy = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then

            Dim directory As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "\Formation\Audio\")

            If Not IO.Directory.Exists(directory) Then
                IO.Directory.CreateDirectory(directory)
            End If

            ' A GUID name avoids clashes; the Replace turns an extension given as "..mp3" into
            ' ".mp3".
            Dim tempFileName As String = directory & Guid.NewGuid.ToString & e.Result.Media.FileExtension.Replace("..", ".")
            File.WriteAllBytes(tempFileName, e.Result.Media.Data)
            DrawWaveForm(tempFileName)
            LoadSound(tempFileName)
            Me.BtnDownload.Visibility = Visibility.Collapsed
            Me.GridConstrols.Visibility = Visibility.Visible
            ' This overwrites the path LoadSound set, leaving the downloaded file's own path.
            Me.MyAudio.ImageUrl = tempFileName

        Else
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                'get validation errors
                Dim errorMsg As String = e.Result.Errors.Aggregate("", Function(current, term) current + term.errorText + vbNewLine)

                System.Windows.MessageBox.Show("Unfortunately, there was a problem downloading the media " + vbNewLine + errorMsg, "Media Download", MessageBoxButton.OK)
            Else
                System.Windows.MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hover colours for the download border; the cast expects the sender to be a Border.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnDownload.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnDownload.MouseLeave

        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))

    End Sub

End Class
