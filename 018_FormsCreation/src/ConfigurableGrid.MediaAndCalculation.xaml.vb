' Handles image-cell clicks, one-at-a-time media downloads and per-row formula evaluation for the
' grid. Each image cell carries a GridImage in its Tag. If that GridImage has a positive OnlineId
' and no local ImageUrl, the picture is fetched from the forms manager service, written as a PNG
' under My Documents\Formation\Images, and the path is stored back in ImageUrl. _currImage names
' the image being fetched and _mediaPending marks a request in flight; after each successful
' download GotMedia calls DownloadImages to request the next missing image. DoCalculation
' recomputes each calculation column of the edited row, binding cells to the letters A, B, C by
' column position.
Imports FormsCreatorServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.ServiceModel
Imports System.Collections.ObjectModel
Imports Telerik.Windows.Controls.Navigation
Imports System.Net.Mail
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports Telerik.Windows.Controls
Imports DrawToolsLib
Imports Newtonsoft.Json
Imports Telerik.Windows.Data
Imports Themes.AExtensions
Imports Telerik.Windows.Controls.GridView

Imports System.Windows.Controls
Imports FormsCreation.ConfigurableGrid
Imports FormsManagerServiceConnector
Imports System.IO
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports System.Windows.Resources
Imports System.Windows.Input
Imports System.Windows.Documents
Imports System.Windows.Shapes
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Media.Imaging
Imports System.Windows.Ink


Partial Public Class ConfigurableGrid
    Inherits UserControl

    ''' <summary>
    ''' Set to True just before DownloadMediaAsync is called and cleared in GotMedia; SignClicked
    ''' checks it so that a click during a pending download does not start a second request that
    ''' would overwrite the shared _currImage.
    ''' </summary>
    Private _mediaPending As Boolean

    ''' <summary>
    ''' An image that exists only on the server triggers a download. Otherwise the picture opens in
    ''' a maximized NewSignature editor, or a blank Empty.png does when ImageUrl is Nothing. An
    ''' accepted edit is saved as a new PNG file, which replaces both the displayed Source and
    ''' ImageUrl.
    ''' </summary>
    Private Sub SignClicked(sender As Object, e As MouseButtonEventArgs)
        Dim img As Image = DirectCast(sender, Image)
        Dim Mypic As GridImage = DirectCast(img.Tag, GridImage)
        If Mypic.MyImage.OnlineId > 0 AndAlso String.IsNullOrEmpty(Mypic.MyImage.ImageUrl) Then
            BusyIndicator.IsBusy = True
            ' If a download is already pending, the busy indicator is still turned on but no
            ' request is made; GotMedia for the earlier request turns it off.
            If Not _mediaPending Then
                _currImage = img
                DownloadImage()
            End If
        Else
            ' An image with no Source and nothing to download is ignored.
            If img.Source Is Nothing Then
            Else
                    Dim win As New Window With {
                    .WindowState = WindowState.Maximized,
                    .BorderThickness = New Thickness(0),
                    .Title = "Signiture"
                }
                Dim EditorFrame As New NewSignature
                win.Content = EditorFrame

                ' Only Nothing takes the blank-image branch; an ImageUrl that is an empty string
                ' reaches here only when OnlineId is not positive, and still encodes the current
                ' Source.
                If Not Mypic.MyImage.ImageUrl Is Nothing Then
                    ' The current Source is re-encoded as PNG into a memory stream, which is
                    ' rewound to position 0 so that RadBitmap reads it from the start.
                    Dim saveStream As New MemoryStream
                    Dim encoder = New PngBitmapEncoder()
                    encoder.Frames.Add(BitmapFrame.Create(img.Source))
                    encoder.Save(saveStream)
                    saveStream.Position = 0
                    EditorFrame.ImageEditorUi.Image = New RadBitmap(saveStream)
                Else
                    Dim saveStream As New MemoryStream
                    ' The cell's own Source is replaced with the blank image before editing, so
                    ' the cell shows Empty.png even if the dialog is then cancelled.
                    img.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Empty.png"))
                    Dim encoder = New PngBitmapEncoder()
                    encoder.Frames.Add(BitmapFrame.Create(img.Source))
                    encoder.Save(saveStream)
                    saveStream.Position = 0
                    EditorFrame.ImageEditorUi.Image = New RadBitmap(saveStream)
                End If
                ' ShowDialog returns a nullable Boolean, and only True saves; False or Nothing
                ' leaves the cell as it is.
                If win.ShowDialog() Then
                    Dim folderPathString As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
                    'gets the images path of the current user logged in 
                    If Not Directory.Exists(folderPathString) Then
                        Directory.CreateDirectory(folderPathString)
                    End If
                    ' A fresh GUID name means every accepted edit writes a new file, and earlier
                    ' files stay on disk.
                    Dim fnew As String = folderPathString & Guid.NewGuid.ToString & ".png"
                    Dim saveStream As New MemoryStream
                    Dim encoder = New PngBitmapEncoder()
                    encoder.Frames.Add(BitmapFrame.Create(EditorFrame.ImageEditorUi.ImageEditor.Image.Bitmap))
                    encoder.Save(saveStream)
                    File.WriteAllBytes(fnew, saveStream.ToArray)
                    img.Source = New BitmapImage(New Uri(fnew))
                    Mypic.MyImage.ImageUrl = fnew
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requires _currImage to already hold an Image whose Tag is a GridImage; the download is
    ''' started asynchronously and its result is handled in GotMedia.
    ''' </summary>
    Public Sub DownloadImage()
		Dim p As New FormsManagerServiceConnector.FormsManagerSvc.MediaDetails()
		Dim Mypic As GridImage = _currImage.Tag
		p.LocationID = Mypic.MyImage.OnlineId
		p.MediaType = MediaTypeMedia.Photo
		p.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
		p.UserID = Globals.UserId
		p.CompanyID = Globals.CompanyId
		' Set before the async call so that a click arriving before completion sees the pending
		' request.
		_mediaPending = True
		newFormsManagementService.DownloadMediaAsync(p)
	End Sub
    ''' <summary>
    ''' Completion handler for every DownloadMediaAsync call. The busy indicator and pending flag
    ''' are cleared first, whatever the outcome, and the payload is applied to whichever image
    ''' _currImage names at this moment.
    ''' </summary>
    Private Sub GotMedia(sender As Object, e As FormsManagerServiceConnector.FormsManagerSvc.DownloadMediaCompletedEventArgs) Handles newFormsManagementService.DownloadMediaCompleted
        BusyIndicator.IsBusy = False
        _mediaPending = False
        If e.Error Is Nothing AndAlso Not e.Result Is Nothing AndAlso e.Result.Success Then
            Dim folderPathString As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
            'gets the images path of the current user logged in 
            If Not Directory.Exists(folderPathString) Then
                Directory.CreateDirectory(folderPathString)
            End If

            Dim ImagePath As String = folderPathString & Guid.NewGuid.ToString & ".png"
            ' A zero-length payload writes no file and leaves ImageUrl empty.
            If e.Result.Media.Data.Length > 0 Then
                File.WriteAllBytes(ImagePath, e.Result.Media.Data)
                Dim Mypic As GridImage = _currImage.Tag
                Mypic.MyImage.ImageUrl = ImagePath
                _currImage.Source = New BitmapImage(New Uri(ImagePath))
            End If
            ' The chain continues only after non-empty data. With an empty payload ImageUrl stays
            ' empty, so DownloadImages would pick the same image again and request it over and
            ' over.
            If e.Result.Media.Data.Length > 0 Then DownloadImages()
        Else
            ' A reply without an error but with Success false carries the service's own error
            ' list; a transport error or a missing result gets the generic message.
            If e.Error Is Nothing AndAlso Not e.Result Is Nothing Then
                Dim errorList As ObservableCollection(Of Errors) = e.Result.Errors
                Dim errorString As String = ""
                ' Aggregate appends each errorText followed by a line break, e.g. errors "X" and
                ' "Y" give "X", newline, "Y", newline.
                errorString = errorList.Aggregate(errorString, Function(current, term) current + term.errorText + vbCrLf)
                MessageBox.Show("Unfortunately, there was a problem downloading the media " & vbCrLf & errorString, "Media Download", MessageBoxButton.OK)
            Else
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Media Download", MessageBoxButton.OK)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requests only the first image, in child order, whose GridImage has an OnlineId above 0 and
    ''' no ImageUrl, then exits. GotMedia calls back here after each successful download, and images
    ''' already fetched now have an ImageUrl and are skipped, so the grid is walked one image at a
    ''' time until none qualify.
    ''' </summary>
    Public Sub DownloadImages()
        For i = 0 To GrdContent.Children.Count - 1
            If TypeOf GrdContent.Children.Item(i) Is Image Then
                If DirectCast(GrdContent.Children.Item(i), Image).Tag IsNot Nothing AndAlso String.IsNullOrEmpty(DirectCast(DirectCast(GrdContent.Children.Item(i), Image).Tag, GridImage).MyImage.ImageUrl) AndAlso DirectCast(DirectCast(GrdContent.Children.Item(i), Image).Tag, GridImage).MyImage.OnlineId > 0 Then
                    Dim p As New FormsManagerServiceConnector.FormsManagerSvc.MediaDetails()
                    p.LocationID = DirectCast(DirectCast(GrdContent.Children.Item(i), Image).Tag, GridImage).MyImage.OnlineId
                    p.MediaType = MediaTypeMedia.Photo
                    p.SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData
                    p.UserID = Globals.UserId
                    p.CompanyID = Globals.CompanyId
                    _currImage = DirectCast(GrdContent.Children.Item(i), Image)
                    _mediaPending = True
                    newFormsManagementService.DownloadMediaAsync(p)
                    Exit For ' the rest we come in to complete function
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Recomputes every calculation column that is neither a date nor a time calculation, for the
    ''' row of the control that raised the event. Letter A binds to column index 0, which sits at
    ''' grid column 1; B binds to index 1, and so on.
    ''' </summary>
    Private Sub DoCalculation(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        Dim row As Integer = Grid.GetRow(sender)
        For Each calcCol In _calculationColumns
            If calcCol.IsDateCalc = False And calcCol.IsTimeCalc = False Then
                Dim totalBox As Object = Nothing
                ' The last numeric or currency input found in this row at grid column
                ' calcCol.Index + 1 becomes the target; if there is none, totalBox stays Nothing.
                For C = 0 To GrdContent.Children.Count - 1
                    If TypeOf GrdContent.Children.Item(C) Is RadMaskedNumericInput Or TypeOf GrdContent.Children.Item(C) Is RadMaskedCurrencyInput Then
                        If Grid.GetRow(GrdContent.Children.Item(C)) = row AndAlso Grid.GetColumn(GrdContent.Children.Item(C)) = calcCol.Index + 1 Then
                            totalBox = GrdContent.Children.Item(C)
                        End If
                    End If
                Next
                Dim tmpCalc As String = calcCol.MyCalculation
                Dim myResult As New StringToFormula.CalcResult
                ' Formulas without "^" are evaluated by NCalc with named parameters; formulas
                ' containing "^" have the values substituted as text and are parsed by
                ' StringToFormula.
                If Not tmpCalc.Contains("^") Then
                    Dim letters As New List(Of String)
                    For Each c As Char In tmpCalc
                        ' Collects each uppercase ASCII letter from A to Z once.
                        If Asc(c) >= 65 AndAlso Asc(c) <= 90 Then
                            If Not letters.Contains(c) Then
                                letters.Add(c)
                            End If
                        End If
                    Next
                    ' Each letter is wrapped as an NCalc parameter, e.g. "A*B+A" becomes
                    ' "[A]*[B]+[A]".
                    For Each [Let] As String In letters
                        tmpCalc = tmpCalc.Replace([Let], "[" & [Let] & "]")
                    Next
                    tmpCalc = tmpCalc.Replace("^", "^")

                    Dim myCalc As New NCalc.Expression(tmpCalc)
                    ' Only columns 0 through calcCol.Index are bound. A letter for a later column,
                    ' or a cell with no value, is left without a parameter, and Evaluate then
                    ' throws; the exception is caught below.
                    For i = 0 To calcCol.Index
                        For c = 0 To GrdContent.Children.Count - 1
                            If TypeOf GrdContent.Children.Item(c) Is RadMaskedNumericInput Or TypeOf GrdContent.Children.Item(c) Is RadMaskedCurrencyInput Then
                                If Grid.GetRow(GrdContent.Children.Item(c)) = row AndAlso Grid.GetColumn(GrdContent.Children.Item(c)) = i + 1 Then
                                    If TypeOf GrdContent.Children.Item(c) Is RadMaskedNumericInput AndAlso DirectCast(GrdContent.Children.Item(c), RadMaskedNumericInput).Value.HasValue Then
                                        myCalc.Parameters(Chr(i + 65).ToString) = DirectCast(GrdContent.Children.Item(c), RadMaskedNumericInput).Value
                                    End If
                                    If TypeOf GrdContent.Children.Item(c) Is RadMaskedCurrencyInput AndAlso DirectCast(GrdContent.Children.Item(c), RadMaskedCurrencyInput).Value.HasValue Then
                                        ' Currency values are converted to Double before binding.
                                        myCalc.Parameters(Chr(i + 65).ToString) = Convert.ToDouble(DirectCast(GrdContent.Children.Item(c), RadMaskedCurrencyInput).Value)
                                    End If
                                End If
                            End If
                        Next
                    Next
                    Try
                        myResult.Result = myCalc.Evaluate
                        ' Success is set only when Evaluate returns without throwing.
                        myResult.Success = True
                    Catch ex As Exception
                        myResult.ErrorString = ex.Message
                    End Try
                Else
                    For i = 0 To calcCol.Index
                        For c = 0 To GrdContent.Children.Count - 1
                            If TypeOf GrdContent.Children.Item(c) Is RadMaskedNumericInput Or TypeOf GrdContent.Children.Item(c) Is RadMaskedCurrencyInput Then
                                If Grid.GetRow(GrdContent.Children.Item(c)) = row AndAlso Grid.GetColumn(GrdContent.Children.Item(c)) = i + 1 Then
                                    If TypeOf GrdContent.Children.Item(c) Is RadMaskedNumericInput AndAlso DirectCast(GrdContent.Children.Item(c), RadMaskedNumericInput).Value.HasValue Then
                                        ' Values are inserted as text, e.g. "A^2" with A = 3
                                        ' becomes "3^2".
                                        tmpCalc = tmpCalc.Replace(Chr(i + 65).ToString, DirectCast(GrdContent.Children.Item(c), RadMaskedNumericInput).Value)
                                    End If
                                    If TypeOf GrdContent.Children.Item(c) Is RadMaskedCurrencyInput AndAlso DirectCast(GrdContent.Children.Item(c), RadMaskedCurrencyInput).Value.HasValue Then
                                        tmpCalc = tmpCalc.Replace(Chr(i + 65).ToString, DirectCast(GrdContent.Children.Item(c), RadMaskedCurrencyInput).Value)
                                    End If
                                End If
                            End If
                        Next
                    Next i
                    Dim myCalc As New StringToFormula
                    ' A formula that starts with a minus sign gets a leading zero, e.g. "-5^2"
                    ' becomes "0-5^2".
                    If Not String.IsNullOrEmpty(tmpCalc) AndAlso Asc(tmpCalc.First) = 45 Then tmpCalc = "0" & tmpCalc
                    Try
                        myResult = myCalc.Eval(tmpCalc)
                    Catch ex As Exception
                        myResult.ErrorString = ex.Message
                    End Try
                End If
                If myResult.Success Then
                    GetNumbers(myResult.Result)
                    Try
                        ' The result is never written into the sender itself, so the field being
                        ' edited keeps the user's input. Exceptions from the assignment are
                        ' swallowed.
                        If TypeOf totalBox Is RadMaskedNumericInput AndAlso totalBox IsNot sender Then DirectCast(totalBox, RadMaskedNumericInput).Value = myResult.Result
                        If TypeOf totalBox Is RadMaskedCurrencyInput AndAlso totalBox IsNot sender Then DirectCast(totalBox, RadMaskedCurrencyInput).Value = myResult.Result
                    Catch ex As Exception
                    End Try
                Else
                    ' A failed evaluation shows the caught message as a toast and leaves the
                    ' target cell unchanged.
                    Themes.ToastMessage.ShowErrorToast("Error During Calculation", myResult.ErrorString)
                End If
                ' Runs for every calculation column, whether or not it succeeded, and even when
                ' totalBox is Nothing.
                DoSumForColumn(totalBox, e)
            End If
        Next
    End Sub

End Class
