' A WPF control that shows a label and lets the user pick a local video file. Files over
' 18,000,000 bytes are rejected. An accepted file is loaded paused into MdElement, which the
' Start, Stop and Rest buttons then control. Required is set only through the constructor.
Imports System.Windows
Imports Telerik.Windows.Controls
Public Class VideoItem
    Public Property Required As Boolean
    Public Sub New(label As String, isRequired As Boolean)
        Me.InitializeComponent()
        Me.Required = isRequired
        Me.TxtTitle.Text = label
    End Sub

    Private Sub CmdSelect_Click(sender As Object, e As RoutedEventArgs) Handles CmdSelect.Click
        ' The busy indicator is cleared on every exit path: after a size rejection, after a
        ' cancelled dialog and after a normal load.
        Me.BusyIndicator.IsBusy = True
        Dim dlg = New System.Windows.Forms.OpenFileDialog()
        dlg.Title = "Select a video"
        dlg.Filter = "AVI (*.avi)|*.avi|WMV (*.wmv)|*.wmv|MOV (*.mov)|*.mov|MP4 (*.mp4)|*.mp4|All files (*.*)|*.*"
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim fileInfo As New System.IO.FileInfo(dlg.FileName)
            ' The size check runs before Source is assigned, so a rejected file leaves the
            ' previously loaded video in place.
            If fileInfo.Length > 18000000L Then
                System.Windows.Forms.MessageBox.Show("This file is too large and cannot be uploaded.")
                Me.BusyIndicator.IsBusy = False
                Exit Sub
            End If
            Me.MdElement.Source = New Uri(dlg.FileName, UriKind.Absolute)
            ' Pause follows the Source change so that the new video waits for Start.
            Me.MdElement.Pause()
        End If
        Me.BusyIndicator.IsBusy = False
    End Sub

    Private Sub CmdStart_Click(sender As Object, e As RoutedEventArgs) Handles CmdStart.Click
        Me.MdElement.Play()
    End Sub

    Private Sub CmdStop_Click(sender As Object, e As RoutedEventArgs) Handles CmdStop.Click
        Me.MdElement.Pause()
    End Sub

    Private Sub CmdRest_Click(sender As Object, e As RoutedEventArgs) Handles CmdRest.Click
        Me.MdElement.Stop()
    End Sub
End Class
