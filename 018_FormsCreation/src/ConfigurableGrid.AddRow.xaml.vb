' Adds rows to a configurable WPF grid and handles clicks on its image and subform cells. The
' add-row button opens a modal name prompt, whose event hands the name to RowNameSet. RowNameSet
' appends an entry to _rows, adds a grid row and builds one editor control per entry in _Columns,
' chosen by the column's type string. It also wires each control to the calculation, sum and rule
' handlers and tags it with a row/column key. Image cells open an editor and save the result as a
' PNG under the user's documents folder. Subform cells read _itemJson and replace the main content
' with a nested MainView.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports FormsCreation.LanguageClass
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports NAudio
Imports NAudio.Wave
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Media.Imaging
Imports Telerik.Windows.Data
Imports Image = System.Windows.Controls.Image

Partial Public Class ConfigurableGrid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Hover highlight shared by the three buttons. The cast assumes every sender is a Border, so
    ''' any other element type wired here would throw.
    ''' </summary>
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseEnter, RemoveRow.MouseEnter, ExportToCsv.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    ''' <summary>
    ''' Restores the normal button colour, which is also the colour RowNameSet uses for row-name
    ''' cells.
    ''' </summary>
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles SaveUerButton.MouseLeave, RemoveRow.MouseLeave, ExportToCsv.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Runs when the NewRowGridPrompt raises OnRowNameAdded. Each _rows entry has the form
    ''' "&lt;Row_N&gt;name", where N is the row's 1-based position; for example, the third row named
    ''' "Total cost" becomes "&lt;Row_3&gt;Total_cost".
    ''' </summary>
    Private Sub RowNameSet(rowName As String)
        rowName = rowName.Replace(" ", "_")
        Dim newRow As String = "<Row_" & (_rows.Count + 1) & ">" & rowName
        ' Matches names only on the text after the first ">", with spaces normalised to
        ' underscores. "Total cost" and "Total_cost" therefore count as the same name.
        If _rows.Any(Function(r) r.Substring(r.IndexOf(">") + 1).Replace(" ", "_") = rowName) Then
            MessageBox.Show("A row by this name already exists.")
            Exit Sub
        End If
        _rows.Add(newRow)
        ' The grid row index equals the new count of _rows, so data rows start at grid row 1.
        Dim row As Integer = _rows.Count
        Dim gridrowRowDefinition = New RowDefinition() With {.Height = GridLength.Auto}
        GrdContent.RowDefinitions.Add(gridrowRowDefinition)
        ' Keeps the sum row at the bottom. Take a header row, two data rows and a sum row at index
        ' 3, giving 4 definitions. After a third row is added there are 5 definitions, the row-3
        ' children move to row 4, and row 3 is free for the new data row.
        If SumRow Then
            For Each child As UIElement In GrdContent.Children
                If Grid.GetRow(child) = GrdContent.RowDefinitions.Count - 2 Then Grid.SetRow(child, GrdContent.RowDefinitions.Count - 1)
            Next
        End If
        Dim grdText As New TextBox
        grdText.Text = rowName
        grdText.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        grdText.FontWeight = FontWeights.Bold
        grdText.Foreground = Brushes.White
        With grdText
            .SetValue(Grid.ColumnProperty, 0)
            .SetValue(Grid.RowProperty, row)
            .Margin = New Thickness(1)
        End With
        ' The border is added to the grid before the text box so that it sits underneath the text
        ' box in the same cell.
        Dim grdBorder As New Border
        grdBorder.BorderBrush = New SolidColorBrush(Color.FromRgb(37, 160, 218))
        grdBorder.BorderThickness = New Thickness(1)
        With grdBorder
            .SetValue(Grid.ColumnProperty, 0)
            .SetValue(Grid.RowProperty, row)
        End With
        GrdContent.Children.Add(grdBorder)
        GrdContent.Children.Add(grdText)
        ' Grid column indCol holds the _Columns entry at indCol - 1, because grid column 0 holds
        ' the row name. Each _Columns value is a type string that picks the control.
        For indCol = 1 To _Columns.Count
            ' An exception while building a cell is swallowed. That cell is then not added, and
            ' the loop goes on with the next column.
            Try
                Dim newCol
                If _Columns.Values(indCol - 1) = "numeric" Then
                    newCol = New RadMaskedNumericInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                    If _calculation Then AddHandler CType(newCol, RadMaskedNumericInput).ValueChanged, AddressOf DoCalculation
                    ' SingleOrDefault throws if a column index appears more than once in
                    ' _calculationColumns; the Catch below then drops the cell. A calculated
                    ' column is disabled because its value is set by the calculation rather than
                    ' typed.
                    Dim calculateThisCol = _calculationColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If calculateThisCol IsNot Nothing Then CType(newCol, RadMaskedNumericInput).IsEnabled = False

                    If _summedColumns.Contains(indCol - 1) Then AddHandler CType(newCol, RadMaskedNumericInput).ValueChanged, AddressOf DoSumForColumn
                    GrdContent.ColumnDefinitions(indCol).Width = GridLength.Auto
                    Dim ruleCol = _ruleColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If ruleCol IsNot Nothing Then
                        ' Appends the rule value to the mask, so a rule of 2 gives "#15.2".
                        CType(newCol, RadMaskedNumericInput).Mask = "#15." & ruleCol.Rule.ToString()
                    End If
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "datetimecalc" Then
                    ' Read-only numeric cell whose value is filled in by calculation. It gets the
                    ' same calculation and sum wiring as a numeric cell but no mask.
                    Dim rdnCalcDateTime As New RadMaskedNumericInput
                    rdnCalcDateTime.HorizontalAlignment = HorizontalAlignment.Center
                    rdnCalcDateTime.IsReadOnly = True
                    rdnCalcDateTime.Tag = 1
                    newCol = rdnCalcDateTime
                    If _calculation Then AddHandler CType(newCol, RadMaskedNumericInput).ValueChanged, AddressOf DoCalculation
                    Dim calculateThisCol = _calculationColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If calculateThisCol IsNot Nothing Then CType(newCol, RadMaskedNumericInput).IsEnabled = False

                    If _summedColumns.Contains(indCol - 1) Then AddHandler CType(newCol, RadMaskedNumericInput).ValueChanged, AddressOf DoSumForColumn
                    GrdContent.ColumnDefinitions(indCol).Width = GridLength.Auto
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "input" Then
                    newCol = New TextBox With {.AcceptsReturn = True}
                    Dim ruleCol = _ruleColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If ruleCol IsNot Nothing Then AddHandler CType(newCol, TextBox).TextChanged, AddressOf RuleTextChanged
                    ' NaN height lets the multi-line box grow with its content, unlike the fixed
                    ' 20-pixel cells.
                    newCol.Height = Double.NaN
                ElseIf _Columns.Values(indCol - 1) = "currency" Then
                    newCol = New RadMaskedCurrencyInput() With {.HorizontalAlignment = HorizontalAlignment.Center}
                    If _calculation Then AddHandler CType(newCol, RadMaskedCurrencyInput).ValueChanged, AddressOf DoCalculation
                    Dim calculateThisCol = _calculationColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If calculateThisCol IsNot Nothing Then CType(newCol, RadMaskedCurrencyInput).IsEnabled = False

                    If _summedColumns.Contains(indCol - 1) Then AddHandler CType(newCol, RadMaskedCurrencyInput).ValueChanged, AddressOf DoSumForColumn
                    GrdContent.ColumnDefinitions(indCol).Width = GridLength.Auto
                    Dim ruleCol = _ruleColumns.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If ruleCol IsNot Nothing Then
                        ' Same pattern as the numeric mask, so a rule of 2 gives "c9.2".
                        CType(newCol, RadMaskedCurrencyInput).Mask = "c9." & ruleCol.Rule.ToString()
                    End If
                    Dim currency = _currencies.Where(Function(c) c.Index = indCol - 1).SingleOrDefault()
                    If currency IsNot Nothing Then
                        ' Only EUR and USD change the display culture; other currency codes keep
                        ' the control's default culture.
                        If currency.Currency.Equals("EUR") Then
                            CType(newCol, RadMaskedCurrencyInput).Culture = New CultureInfo("en-IE")
                        ElseIf currency.Currency.Equals("USD")
                            CType(newCol, RadMaskedCurrencyInput).Culture = New CultureInfo("en-US")
                        End If
                    End If
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "selectGroup" Then
                    ' The drop-down items come from DropDowns, looked up by the column's name.
                    newCol = New ComboBox() With {.ItemsSource = DropDowns(_Columns.Keys(indCol - 1))}
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "date" Then
                    newCol = New RadDatePicker() With {.Cursor = Cursors.Hand}
                    ' DirectCast works here because RadDatePicker is a RadDateTimePicker, whose
                    ' SelectionChanged event feeds the date/time calculation.
                    If _calculation Then AddHandler DirectCast(newCol, RadDateTimePicker).SelectionChanged, AddressOf DoTimeDateCalculation
                    GrdContent.ColumnDefinitions(indCol).Width = GridLength.Auto
                    StyleManager.SetTheme(newCol, New Windows8Theme())
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "time" Then
                    newCol = New RadDateTimePicker() With {.InputMode = Telerik.Windows.Controls.InputMode.TimePicker, .Cursor = Cursors.Hand}
                    If _calculation Then AddHandler CType(newCol, RadDateTimePicker).SelectionChanged, AddressOf DoTimeDateCalculation
                    CType(newCol, RadDateTimePicker).DateTimeWatermarkContent = New String("Enter time")
                    GrdContent.ColumnDefinitions(indCol).Width = GridLength.Auto
                    StyleManager.SetTheme(newCol, New Windows8Theme())
                    newCol.Height = 20
                ElseIf _Columns.Values(indCol - 1) = "image" Then
                    ' Image and docusign cells start with a blank placeholder loaded from the
                    ' application's startup folder. They differ only in their click handler.
                    Dim cellImage = New Image() With {
                        .Cursor = Cursors.Hand,
                        .VerticalAlignment = VerticalAlignment.Stretch,
                        .Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Blank.png"))
                    }
                    AddHandler cellImage.MouseLeftButtonUp, AddressOf ImageClicked
                    cellImage.MaxHeight = 115
                    newCol = cellImage
                ElseIf _Columns.Values(indCol - 1) = "docusign" Then
                    Dim cellImage = New Image() With {
                        .Cursor = Cursors.Hand,
                        .VerticalAlignment = VerticalAlignment.Stretch,
                        .Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Blank.png"))
                    }
                    AddHandler cellImage.MouseLeftButtonUp, AddressOf SignClicked
                    cellImage.MaxHeight = 115
                    newCol = cellImage
                ElseIf _Columns.Values(indCol - 1) = "lookup" Then
                    ' Reads the lookup configuration from _itemJson under this control's ID, at
                    ' option.grid_columns[indCol - 1]. The JSON is parsed again for every lookup
                    ' cell.
                    Dim obj As JObject = JObject.Parse(_itemJson)
                    newCol = New LookupDrownGridItem(obj(ID.ToString())("option")("grid_columns")(indCol - 1).ToString())
                ElseIf _Columns.Values(indCol - 1) = "subform" Then
                    Dim cellImage = New Image() With {
                        .Cursor = Cursors.Hand,
                        .VerticalAlignment = VerticalAlignment.Stretch,
                        .Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Basic\Subform.png"))
                    }
                    ' In read-only mode the subform icon is shown but does nothing when clicked.
                    If Not _isReadOnly Then AddHandler cellImage.MouseLeftButtonUp, AddressOf SubformClicked

                    cellImage.MaxHeight = 30
                    newCol = cellImage
                Else
                    newCol = New TextBox
                End If
                newCol.Margin = New Thickness(5, 2, 5, 2)
                newCol.SetValue(Grid.ColumnProperty, indCol)
                newCol.SetValue(Grid.RowProperty, row)

                ' The tag key has the form "<Row_N>row_name<Col>column_name" with underscores for
                ' spaces, for example "<Row_3>Total_cost<Col>Unit_Price". Image cells carry it
                ' inside a GridImage as MyTag, because ImageClicked and SubformClicked read a
                ' GridImage from the tag.
                If indCol > 0 Then
                    If TypeOf newCol Is Image Then
                        newCol.Tag = New GridImage() With {.MyTag = _rows(row - 1).Replace(" ", "_") & "<Col>" & _Columns.Keys(indCol - 1).Replace(" ", "_")}
                    Else
                        newCol.Tag = _rows(row - 1).Replace(" ", "_") & "<Col>" & _Columns.Keys(indCol - 1).Replace(" ", "_")
                    End If
                End If

                GrdContent.Children.Add(newCol)

                ' The language is applied again after each cell is added, so that new controls
                ' pick up the current language.
                If Lang IsNot Nothing Then SetLanguage()
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Opens the row-name prompt as a modal, fixed-size tool window in the centre of the screen.
    ''' ShowDialog blocks until the window closes, and RowNameSet runs from within the prompt's
    ''' event while it is open.
    ''' </summary>
    Private Sub SaveUerButton_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) _
        Handles SaveUerButton.PreviewMouseLeftButtonUp
        Dim rowadd = New NewRowGridPrompt()
        Dim myWindow As New Window() With {
            .WindowStartupLocation = WindowStartupLocation.CenterScreen,
            .WindowStyle = WindowStyle.ToolWindow,
            .ResizeMode = ResizeMode.NoResize
        }
        myWindow.Height = 160
        myWindow.Width = 450

        AddHandler rowadd.OnRowNameAdded, New NewRowGridPrompt.RowNameAdded(AddressOf RowNameSet)

        myWindow.Content = rowadd
        myWindow.ShowDialog()
    End Sub

    ''' <summary>
    ''' Late-bound read of the clicked image's tag, which must be a GridImage for anything to
    ''' happen. The option array is the value of the last property under "option" in the first
    ''' top-level entry of _itemJson.
    ''' </summary>
    Private Sub SubformClicked(sender As Object, e As MouseButtonEventArgs)
        Dim subformImage As GridImage = sender.Tag
        If (subformImage IsNot Nothing) Then
            Dim jsonParse As JObject = JObject.Parse(_itemJson)
            If jsonParse.Count > 0 Then
                Dim options As JArray = jsonParse.First.First("option").Last.First
                For Each elem In options
                    ' Field names use spaces while tag columns use underscores, so the column name
                    ' is converted back before comparing.
                    If elem("name").ToString.Equals(subformImage.Column.Replace("_", " ")) Then
                        ' A default_value of zero or less leaves the click with no effect.
                        Dim Val As Integer = Convert.ToInt32(elem("default_value"))
                        If Val > 0 Then
                            Dim newjsonParse As New JObject
                            ' Rebuilds the subform's saved values with bracketed keys unwrapped.
                            ' "data[field]" splits on "[" into "data" and "field]", then on "]"
                            ' into "field" and "", which gives "field". Keys with no "[" or no "]"
                            ' after it are dropped.
                            If subformImage.FilledJson IsNot Nothing Then
                                Dim filledJson As JObject = JObject.Parse(subformImage.FilledJson)
                                For Each pr In filledJson.Children()
                                    Dim KeyName = CType(pr, JProperty).Name
                                    Dim parts As List(Of String) = KeyName.Split("[").ToList()
                                    If parts.Count > 1 Then
                                        KeyName = ""
                                        For pt = 1 To parts.Count - 1
                                            KeyName &= parts(pt)
                                        Next
                                        parts = KeyName.Split("]").ToList()
                                        If parts.Count > 1 Then
                                            KeyName = ""
                                            For pt = 0 To parts.Count - 2
                                                KeyName &= parts(pt)
                                            Next
                                            newjsonParse.Add(KeyName, CType(pr, JProperty).Value)
                                        End If
                                    End If
                                Next

                            End If
                            ' Each matching option creates a new MainView, adds a breadcrumb named
                            ' after the column and makes the view the main window's content.
                            Dim mv As New MainView(_formsReturn, Val, _position.Value, _formTreeView, True, _main, newjsonParse.ToString())
                            AddBreadCrumb(subformImage.Column.Replace("_", " "), mv, _main.BreadCrumbStackPanel, False)
                            _main.MainContentControl.Content = mv
                        End If
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Expects an Image whose tag is a GridImage. An image that exists online but has no local
    ''' ImageUrl is downloaded first rather than edited.
    ''' </summary>
    Private Sub ImageClicked(sender As Object, e As MouseButtonEventArgs)
        Dim img As Image = sender
        Dim gImage As GridImage = img.Tag
        If (gImage.MyImage.OnlineId > 0) AndAlso String.IsNullOrEmpty(gImage.MyImage.ImageUrl) Then
            BusyIndicator.IsBusy = True
            ' When a download is already pending, this click only shows the busy indicator and
            ' does not start another download.
            If Not _mediaPending Then
                _currImage = img
                DownloadImage()
            End If
            Return
        End If
        If img.Source Is Nothing Then
            Return
        End If
        Dim wind As New Window() With {
            .WindowState = WindowState.Maximized,
            .BorderThickness = New Thickness(0),
            .Title = "Image Editor"
        }
        Dim imgEditor = New NewImageEditor()
        wind.Content = imgEditor
        imgEditor.ImageEditorUi.IsOpenButtonVisible = True
        If img.Source IsNot Nothing Then
            ' Re-encodes the current source as PNG in memory. The stream is rewound so that
            ' RadBitmap reads it from the start. If loading fails, the editor opens with no image.
            Dim stream_ As New MemoryStream

            Dim m_encoder As New PngBitmapEncoder
            m_encoder.Frames.Add(BitmapFrame.Create(CType(img.Source, System.Windows.Media.Imaging.BitmapSource)))
            m_encoder.Save(stream_)
            stream_.Position = 0
            Try
                imgEditor.ImageEditorUi.Image = New RadBitmap(stream_)
            Catch ex As Exception

            End Try

        End If

        Dim result = wind.ShowDialog()
        ' Only a dialog result of True saves anything; closing the window any other way discards
        ' the edits.
        If result.GetValueOrDefault() Then
            Dim imFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
            If Not Directory.Exists(imFolder) Then
                Directory.CreateDirectory(imFolder)
            End If
            ' A new GUID file name is used on each save, so earlier edited images are never
            ' overwritten.
            Dim newImFname = imFolder & Guid.NewGuid().ToString() & ".png"
            Dim stream_ As New MemoryStream

            Dim m_encoder As New PngBitmapEncoder
            m_encoder.Frames.Add(BitmapFrame.Create(imgEditor.ImageEditorUi.ImageEditor.Image.Bitmap))
            m_encoder.Save(stream_)
            File.WriteAllBytes(newImFname, stream_.ToArray())
            img.Source = New BitmapImage(New Uri(newImFname))
            If img.Tag Is Nothing Then
                img.Tag = New GridImage()
            End If
            ' Setting ImageUrl means later clicks skip the online-download branch and open this
            ' local file.
            CType(img.Tag, GridImage).MyImage.ImageUrl = newImFname
        End If
    End Sub
End Class
