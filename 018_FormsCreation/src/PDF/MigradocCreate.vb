Imports System.IO
Imports System.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.Rendering

Namespace PDF
''' <summary>
''' MigradocCreate class used for movement to pdf.
''' </summary>
Public Class MigradocCreate

#Region "Declarations"
    ''' <summary>
    ''' Initiate variables.
    ''' - document
    ''' - section
    ''' - document root.
    ''' </summary>
    Private _formClass As FormClass
    ''' <summary>
    ''' CreateDocument assigns a new Document before anything is drawn, so content from an earlier
    ''' Create_Document call on the same instance never carries into the next PDF.
    ''' </summary>
    Private _doc As New Document
    ''' <summary>
    ''' Set by DrawHeader through AddSection; every Draw method and AddFooter append to this same
    ''' section, so all of them have to run after DrawHeader within one CreateDocument pass.
    ''' </summary>
    Private _section As Section

    ''' <summary>
    ''' Shared by all instances and assigned in DefineStyles; AddFooter uses it for its grey 8-point
    ''' Verdana text, so it stays Nothing until DefineStyles has run at least once in the process.
    ''' </summary>
    Private Shared _greyFont As Font
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Entry point.
    ''' </summary>
    ''' <param name="formClass">Form Class object.</param>
    ''' <param name="logo">Firm logo bytes.</param>
    ''' <returns>Path to file.</returns>
    Public Function Create_Document(formClass As FormClass, logo As Byte()) As String
        ' Stored in a field so that CreateDocument and DrawHeader can read the form's label and
        ' item list without having them passed along.
        _formClass = formClass
        ' MigraDocCore reads image files through an ImageSource implementation chosen once.
        If MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.ImageSourceImpl Is Nothing Then
            ' ImageSource.FromFile, used for the logo, signatures and every other picture, needs
            ' an implementation to decode files; this ImageSharp-based one loads them as Rgba32
            ' pixels. Because the setting is shared by the library, it is filled only when empty
            ' and any implementation already installed is left in place.
            MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.ImageSourceImpl = New PdfSharpCore.Utils.ImageSharpImageSource(Of SixLabors.ImageSharp.PixelFormats.Rgba32)
        End If
        ' All output sits under the current user's Documents folder: the PDF goes to
        ' Formation\Forms and the logo file to Formation\Images.
        Dim pdfPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' Each level is checked and created in turn, parent first, so the Forms and Images
        ' subfolders always have their Formation parent before they are made.
        If Not Directory.Exists(pdfPath & "\" & "Formation") Then
            Directory.CreateDirectory(pdfPath & "\" & "Formation")
        End If
        If Not Directory.Exists(pdfPath & "\" & "Formation\Forms") Then
            Directory.CreateDirectory(pdfPath & "\" & "Formation\Forms")
        End If
        If Not Directory.Exists(pdfPath & "\" & "Formation\Images") Then
            Directory.CreateDirectory(pdfPath & "\" & "Formation\Images")
        End If
        Dim d As DirectoryInfo = New DirectoryInfo(pdfPath & "\" & "Formation\Forms")
        ' A new GUID names every PDF, so each run writes a fresh file instead of replacing an
        ' earlier one; this full path is both the save target and the return value.
        Dim para As String = d.FullName & "\" + Guid.NewGuid().ToString() & ".pdf"
        ' With no logo bytes nothing is written and _logo keeps whatever path an earlier call on
        ' this instance stored, which DrawHeader then shows again; on a fresh instance the logo
        ' row simply stays empty.
        If logo IsNot Nothing Then
            Dim pngImagesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
            If Not Directory.Exists(pngImagesFolder) Then Directory.CreateDirectory(pngImagesFolder)
            Dim imageDir As String = pngImagesFolder & Guid.NewGuid().ToString() & ".png"
            ' The bytes are written exactly as given under a .png name; DrawHeader later loads
            ' this file by path, so it has to exist before CreateDocument runs.
            File.WriteAllBytes(imageDir, logo)
            _logo = imageDir
        End If
        '' Create the form content
        CreateDocument()
        ' The content is built before this Try, so an exception raised while drawing items escapes
        ' to the caller rather than reaching the message box; only rendering, the per-page step
        ' and saving are caught here.
        Try
            Dim renderer As MigraDocCore.Rendering.PdfDocumentRenderer
            ' The True argument requests Unicode text encoding in the PDF, so characters outside
            ' the basic Latin range in form values are kept.
            renderer = New MigraDocCore.Rendering.PdfDocumentRenderer(True)
            renderer.Document = _doc
            ' RenderDocument lays out _doc into renderer.PdfDocument; the page loop below depends
            ' on this having run, because the PDF pages only exist after layout.
            renderer.RenderDocument()
            ' draw the watermark on each page
            For Each page As PdfSharpCore.Pdf.PdfPage In renderer.PdfDocument.Pages
                DrawWatermarkPerPage(page)
            Next
            ' Save writes the finished pages to the GUID path built above; on success that same
            ' string is returned to the caller.
            renderer.PdfDocument.Save(para)
        Catch ex As Exception
            ' On any failure the error is shown in a message box and Nothing is returned.
            ' The caller therefore never receives a path to a file that was not saved.
            System.Windows.Forms.MessageBox.Show("An error occured creating the PDF Report.  This error occurred because: " & ex.Message & " Trying to save to " & para & " Stack trace: " & ex.StackTrace)
            Return Nothing
        End Try
        Return para

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Create content of document.
    ''' </summary>
    Private Sub CreateDocument()
        '' Create a new MigraDoc document
        _doc = New Document()
        ' The form's label becomes the PDF's title metadata; subject and author are fixed text
        ' that does not depend on the form.
        _doc.Info.Title = _formClass.Label
        _doc.Info.Subject = "Document creation through GDTracker"
        _doc.Info.Author = "Melnemex Certification"
        ' Styles and the shared grey font must exist before DrawHeader uses Heading1 and AddFooter
        ' uses _greyFont, which is why this comes first.
        DefineStyles(_doc)
        ' DrawHeader creates _section, which CreateItems and AddFooter both append to, so this
        ' call has to precede them.
        DrawHeader()
        '' Draw all items on the form
        CreateItems(_formClass.Items)
        ' Called last so that the footer settings, and the even-page copy of the footer table, are
        ' made on the section after all item tables have been added.
        AddFooter(_doc)
    End Sub

    ''' <summary>
    ''' Define styles.
    ''' </summary>
    Public Shared Sub DefineStyles(ByVal document As Document)
        '' Get the predefined style Normal.
        Dim style As Style = document.Styles("Normal")
        '' Because all styles are derived from Normal, the next line changes the 
        '' font of the whole document. Or, more exactly, it changes the font of
        '' all styles and paragraphs that do not redefine the font.
        style.Font.Name = "Verdana"
        ' Every style not redefined below inherits Verdana 10 from Normal, including the TextBox
        ' and TOC styles added at the end of this method.
        style.Font.Size = 10

        style = document.Styles("Heading1")
        style.Font.Name = "Verdana"
        style.Font.Size = 14
        style.Font.Bold = True
        style.Font.Color = Colors.Black
        ' Paragraphs in Heading1 start on a new page and leave 6pt after them; the form title cell
        ' in DrawHeader uses this style.
        style.ParagraphFormat.PageBreakBefore = True
        style.ParagraphFormat.SpaceAfter = 6

        ' Heading2 keeps Verdana from Normal at 12pt bold, and is used for label rows, lookup
        ' titles, multi-select titles and sub-form titles.
        style = document.Styles("Heading2")
        style.Font.Size = 12
        style.Font.Bold = True
        ' Heading2 is based on Heading1 in MigraDoc, so without this line it would inherit the
        ' page break set above and every label or sub-form title would start a new page.
        style.ParagraphFormat.PageBreakBefore = False
        style.ParagraphFormat.SpaceBefore = 6
        style.ParagraphFormat.SpaceAfter = 6

        style = document.Styles("Heading3")
        ' Heading3 is 10pt bold italic with 6pt before and 3pt after, keeping it close to body
        ' text size.
        style.Font.Size = 10
        style.Font.Bold = True
        style.Font.Italic = True
        style.ParagraphFormat.SpaceBefore = 6
        style.ParagraphFormat.SpaceAfter = 3

        style = document.Styles(StyleNames.Header)
        ' A right-aligned tab at 16cm puts tabbed header text at the right edge of the 16cm
        ' content width that the body tables also use.
        style.ParagraphFormat.AddTabStop("16cm", TabAlignment.Right)

        style = document.Styles(StyleNames.Footer)
        ' The centred tab at 8cm is exactly half of that 16cm width, so tabbed footer text centres
        ' under the body tables.
        style.ParagraphFormat.AddTabStop("8cm", TabAlignment.Center)

        '' Create a new style called TextBox based on style Normal
        style = document.Styles.AddStyle("TextBox", "Normal")
        ' TextBox inherits Verdana 10 from Normal and adds justified text, a 1.5pt border held 2pt
        ' away from the text, and sky-blue shading.
        style.ParagraphFormat.Alignment = ParagraphAlignment.Justify
        style.ParagraphFormat.Borders.Width = 1.5
        style.ParagraphFormat.Borders.Distance = "2pt"
        style.ParagraphFormat.Shading.Color = Colors.SkyBlue

        '' Create a new style called TOC based on style Normal
        style = document.Styles.AddStyle("TOC", "Normal")
        ' TOC paragraphs get a right-aligned tab at 16cm filled with dot leaders, and blue text.
        style.ParagraphFormat.AddTabStop("16cm", TabAlignment.Right, TabLeader.Dots)
        style.ParagraphFormat.Font.Color = Colors.Blue
        ' The font object is rebuilt on every DefineStyles call; because the field is Shared,
        ' every instance sees the most recently created one.
        _greyFont = New Font("Verdana", 8)
        _greyFont.Color = Colors.Gray
    End Sub

    ''' <summary>
    ''' Path of the logo PNG saved by Create_Document; DrawHeader adds the logo image only when this
    ''' is not empty.
    ''' </summary>
    Private _logo As String

    ''' <summary>
    ''' Draw header of pdf.
    ''' </summary>
    Private Sub DrawHeader()
        '' Each MigraDoc document needs as least one section.
        _section = _doc.AddSection()
        ' The header is a two-column table 19cm wide in total, whose first column matches the 16cm
        ' width used by the body tables.
        Dim table As Tables.Table = _section.AddTable()
        ' Plain numbers given for padding are read by MigraDoc as points, so each cell gets 2pt
        ' above and below.
        table.BottomPadding = 2
        table.TopPadding = 2

        table.AddColumn("16cm")
        table.AddColumn("3cm")
        '' Image row
        Dim row1 = table.AddRow()
        ' The logo goes right-aligned into the 16cm column, so it sits at the right edge of the
        ' body width rather than in the narrow 3cm column.
        row1.Cells(0).Format.Alignment = ParagraphAlignment.Right
        If Not String.IsNullOrEmpty(_logo) Then
            ' FromFile depends on the image source implementation installed at the start of
            ' Create_Document.
            Dim image = row1.Cells(0).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(_logo))
            '    ' Height and width may be set instead of scale.
            image.Width = "3cm"
            ' Only the width is fixed at 3cm; locking the aspect ratio lets the height follow the
            ' logo's own proportions.
            image.LockAspectRatio = True
        End If

        ' The second row holds the form title, centred, in the 14pt bold black Heading1 style set
        ' in DefineStyles.
        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(_formClass.Label)
        row.Cells(0).Format.Alignment = ParagraphAlignment.Center
        row.Cells(0).Style = "Heading1"
    End Sub

    ''' <summary>
    ''' Add footer to pdf.
    ''' </summary>
    ''' <param name="theDoc">Document to add footer to.</param>
    Private Sub AddFooter(theDoc As Document)

        ' With separate odd and even footers switched on, MigraDoc uses the Primary footer for odd
        ' pages and EvenPage for even ones, which is why the finished table is cloned into
        ' EvenPage at the end.
        _section.PageSetup.OddAndEvenPagesHeaderFooter = True
        ' Numbering for this section starts at 1, so the page field in the footer counts the first
        ' page as 1.
        _section.PageSetup.StartingNumber = 1
        Dim footerTable As Tables.Table
        ' The footer table uses the same 16cm plus 3cm split as the header table.
        footerTable = _section.Footers.Primary.AddTable()

        footerTable.AddColumn("16cm")
        footerTable.AddColumn("3cm")
        Dim row = footerTable.AddRow()
        ' Both text lines in the first cell are written with the shared grey 8-point font created
        ' in DefineStyles.
        row.Cells(0).AddParagraph.AddFormattedText("Formation - Powered by Melnemex Software ©", _greyFont)

        Dim par = row.Cells(0).AddParagraph()
        ' Today's date in day/month/year order, taken at the moment the footer is built rather
        ' than when the PDF is opened.
        par.AddFormattedText("Date generated " & Date.Today.ToString("dd/MM/yyyy"), _greyFont)
        Dim par2 = row.Cells(1).AddParagraph
        ' The page number sits right-aligned in the narrow 3cm column at the right.
        row.Cells(1).Format.Alignment = ParagraphAlignment.Right


        ' AddFormattedText returns a run in the grey font, and AddPageField inserts a field that
        ' each page fills with its own number during rendering.
        par2.AddFormattedText(_greyFont).AddPageField()


        ' A DocumentRenderer prepares a layout of the whole document before the footer is cloned;
        ' the renderer is a local and is not kept after this method.
        Dim renderer = New DocumentRenderer(theDoc)
        renderer.PrepareDocument()
        ' Clone copies the filled footer table, so even pages show the same text and page field as
        ' odd pages; the copy must be taken after every cell has its content.
        _section.Footers.EvenPage.Add(footerTable.Clone)
    End Sub

    ''' <summary>
    ''' No type is given, so this auto-implemented property has type Object.
    ''' </summary>
    Property RawData
#End Region

#Region "Create items"
    ''' <summary>
    ''' CreateItems.
    ''' </summary>
    ''' <param name="items">Table of items.</param>
    Private Sub CreateItems(ByVal items As List(Of ItemClass))

        ' skipDivider carries one flag from an item to the next: a hidden item sets it, and the
        ' following non-sub-form item then draws no divider. With a visible label, a hidden input
        ' and a visible text area, dividers come before the label and before the input, and none
        ' before the text area.
        Dim skipDivider As Boolean = False
        For Each item As ItemClass In items
            ' Sub-forms never get a divider here; DrawSubFormItem draws its own pair, and only
            ' when the sub-form is included.
            If item.ItemType <> ItemClass.Type.Subform Then
                If skipDivider = False Then
                    DrawDivider()
                End If
            End If
            ' The flag is cleared before the current item is handled, so a hidden item suppresses
            ' only the single divider that follows it. A hidden sub-form sets it too, so the next
            ' item also loses its divider.
            skipDivider = False
            ' Each branch casts ItemOption to the control type matching ItemType; a mismatched
            ' pair makes DirectCast throw, and this method does not catch that.
            Select Case item.ItemType
                Case ItemClass.Type.Formlabel
                    Dim label As FormLabel = DirectCast(item.ItemOption, FormLabel)
                    ' Only Visible counts as shown; items that are Hidden or Collapsed are both
                    ' left out of the PDF.
                    If label.Visibility = Windows.Visibility.Visible Then
                        DrawLabel(label)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Input
                    Dim input As TextInput = DirectCast(item.ItemOption, TextInput)
                    If input.Visibility = Windows.Visibility.Visible Then
                        DrawTextInput(input)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.TextArea
                    Dim textarea As TextArea = DirectCast(item.ItemOption, TextArea)
                    If textarea.Visibility = Windows.Visibility.Visible Then
                        DrawTextArea(textarea)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Address
                    Dim address As Address = DirectCast(item.ItemOption, Address)
                    If address.Visibility = Windows.Visibility.Visible Then
                        DrawAddress(address)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.SelectGroup
                    Dim selection As SelectionItem = DirectCast(item.ItemOption, SelectionItem)
                    If selection.Visibility = Windows.Visibility.Visible Then
                        DrawSelectionItem(selection)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.CheckGroup
                    Dim check As CheckGroup = DirectCast(item.ItemOption, CheckGroup)
                    If check.Visibility = Windows.Visibility.Visible Then
                        DrawCheckGroup(check)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.RadioGroup
                    Dim radioGroup As RadioGroup = DirectCast(item.ItemOption, RadioGroup)
                    If radioGroup.Visibility = Windows.Visibility.Visible Then
                        DrawRadioGroup(radioGroup)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.DateGroup
                    Dim dateGroup As DateControl = DirectCast(item.ItemOption, DateControl)
                    If dateGroup.Visibility = Windows.Visibility.Visible Then
                        DrawDatePicker(dateGroup)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.DateTime
                    Dim datetime As DateTimeItem = DirectCast(item.ItemOption, DateTimeItem)
                    If datetime.Visibility = Windows.Visibility.Visible Then
                        DrawDateTimePicker(datetime)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Time
                    Dim timeItem As TimeControl = DirectCast(item.ItemOption, TimeControl)
                    If timeItem.Visibility = Windows.Visibility.Visible Then
                        DrawTimePicker(timeItem)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Image
                    Dim imageItem As NewImageControl = DirectCast(item.ItemOption, NewImageControl)
                    If imageItem.Visibility = Windows.Visibility.Visible Then
                        DrawImageControl("", imageItem)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Docusign
                    Dim dsign As Docusign = DirectCast(item.ItemOption, Docusign)
                    If dsign.Visibility = Windows.Visibility.Visible Then
                        DrawDocusign(dsign)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Sketch
                    ' Sketch items hold a Docusign control as their option and are drawn exactly
                    ' like signatures.
                    Dim dsign As Docusign = DirectCast(item.ItemOption, Docusign)
                    If dsign.Visibility = Windows.Visibility.Visible Then
                        DrawDocusign(dsign)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Video
                    Dim video As NewVideoItem = DirectCast(item.ItemOption, NewVideoItem)
                    If video.Visibility = Windows.Visibility.Visible Then
                        DrawVideoItem(video)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Calculator
                    Dim calc As CalculatorItem = DirectCast(item.ItemOption, CalculatorItem)
                    If calc.Visibility = Windows.Visibility.Visible Then
                        DrawCalculatorItem(calc)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Subform
                    Dim subform As SubFormItem = DirectCast(item.ItemOption, SubFormItem)
                    If subform.Visibility = Windows.Visibility.Visible Then
                        ' The ItemClass label, not a control's title text, becomes the heading of
                        ' the sub-form block.
                        DrawSubFormItem(subform, item.Label)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Currency
                    Dim control As Currency = DirectCast(item.ItemOption, Currency)
                    If control.Visibility = Windows.Visibility.Visible Then
                        ' Currency, NumericControl, SummaryNumber and DatabaseItem each reach the
                        ' DrawTextInput overload matching the option's declared type, chosen at
                        ' compile time from the variable's type.
                        DrawTextInput(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.Numeric
                    Dim control As NumericControl = DirectCast(item.ItemOption, NumericControl)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawTextInput(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.LargeDisplayText
                    Dim control As LargeDisplayText = DirectCast(item.ItemOption, LargeDisplayText)

                    ' Accept picks the layout: accept-style text also gets a row stating whether
                    ' it was acknowledged, while other large text is drawn like a text area with
                    ' its HTML removed.
                    If control.Accept Then
                        If control.Visibility = Windows.Visibility.Visible Then
                            DrawLargeAcceptArea(control)
                        Else
                            skipDivider = True
                        End If
                    Else
                        If control.Visibility = Windows.Visibility.Visible Then
                            DrawTextArea(control)
                        Else
                            skipDivider = True
                        End If
                    End If
                Case ItemClass.Type.LookUpDropDown
                    Dim control As LookUpDropDown = DirectCast(item.ItemOption, LookUpDropDown)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawLookupDropDown(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.ConfigurableGrid
                    Dim control As ConfigurableGrid = DirectCast(item.ItemOption, ConfigurableGrid)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawConfigurableGrid(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.AdvancedDrawing
                    Dim control As AdvancedDrawingField = DirectCast(item.ItemOption, AdvancedDrawingField)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawAdvancedDrawingControl(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.EditableImage
                    Dim control As PreLoadedEditableImage = DirectCast(item.ItemOption, PreLoadedEditableImage)
                    If control.Visibility = Windows.Visibility.Visible Then
                        ' Editable images are drawn by PreDefinedImage, which shows the image the
                        ' user selected.
                        PreDefinedImage(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.MultiSelect
                    Dim control As MultiSelectDropdown = DirectCast(item.ItemOption, MultiSelectDropdown)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawMultiSelect(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.SummaryText
                    Dim control As SummaryText = DirectCast(item.ItemOption, SummaryText)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawTextSummary(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.SummaryNumber
                    Dim control As SummaryNumber = DirectCast(item.ItemOption, SummaryNumber)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawTextInput(control)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.VerticalGrid
                    Dim control As VerticalGrid = DirectCast(item.ItemOption, VerticalGrid)
                    If control.Visibility = Windows.Visibility.Visible Then
                        ' Unlike the other branches, the whole ItemClass is passed, and
                        ' DrawVerticalGrid casts ItemOption again itself.
                        DrawVerticalGrid(item)
                    Else
                        skipDivider = True
                    End If
                Case ItemClass.Type.DatabaseItem
                    Dim control As DatabaseItem = DirectCast(item.ItemOption, DatabaseItem)
                    If control.Visibility = Windows.Visibility.Visible Then
                        DrawTextInput(control)
                    Else
                        skipDivider = True
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Draw page divider.
    ''' </summary>
    Private Sub DrawDivider()
        ' The divider is an empty one-row, one-column table with no padding and no borders set, so
        ' it only adds a small vertical gap between item tables.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 0
        table.TopPadding = 0

        table.AddColumn("16cm")
        Dim row1 = table.AddRow()
    End Sub

    ''' <summary>
    ''' Draw label.
    ''' </summary>
    ''' <param name="label">Form label control.</param>
    Private Sub DrawLabel(label As FormLabel)
        ' Labels take a single full-width 16cm cell, centred and in Heading2, framed like the
        ' other item tables.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        ' A 0.25pt grey border with 2pt padding above and below is the common frame repeated by
        ' nearly every item table in this file.
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("16cm")
        Dim row1 = table.AddRow()
        row1.Style = "Heading2"
        row1.Cells(0).AddParagraph(label.TxtLabel.Text)
        row1.Cells(0).Format.Alignment = ParagraphAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw lookup dropdown.
    ''' </summary>
    ''' <param name="lookup">Lookup control.</param>
    Private Sub DrawLookupDropDown(lookup As LookUpDropDown)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("16cm")
        Dim row1 = table.AddRow()
        row1.Style = "Heading2"
        ' The title row is Heading2 and also bold; the three value text boxes follow, each on its
        ' own row, and each row is added even when its text is empty.
        row1.Cells(0).AddParagraph(lookup.TxtTitle.Text).Format.Font.Bold = True
        row1 = table.AddRow()
        row1.Cells(0).AddParagraph(lookup.TxtContentVal1.Text)
        row1 = table.AddRow()
        row1.Cells(0).AddParagraph(lookup.TxtContentVal2.Text)
        row1 = table.AddRow()
        row1.Cells(0).AddParagraph(lookup.TxtContentVal3.Text)
    End Sub

    ''' <summary>
    ''' Draw text input.
    ''' </summary>
    ''' <param name="textInput">Form text input.</param>
    Private Sub DrawTextInput(ByVal textInput As TextInput)
        ' The standard item layout: a bold title in the 4cm column and the value in the 12cm
        ' column, both vertically centred, 16cm in all.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textInput.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(textInput.TxtContent.Text)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub


    ''' <summary>
    ''' Draw text input.
    ''' </summary>
    ''' <param name="textInput">Form text input.</param>
    Private Sub DrawTextSummary(ByVal textInput As SummaryText)
        ' Summary text uses the same two-column layout as a plain text input, with the content
        ' text printed as shown.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textInput.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(textInput.TxtContent.Text)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw text input.
    ''' </summary>
    ''' <param name="textInput">Form currency input.</param>
    Private Sub DrawTextInput(ByVal textInput As Currency)
        ' Currency inputs use the same layout; the value printed is the content text box's Text as
        ' it stands on the form.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textInput.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(textInput.TxtContent.Text)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub


    ''' <summary>
    ''' Draw text input.
    ''' </summary>
    ''' <param name="textInput">Form numeric input.</param>
    Private Sub DrawTextInput(ByVal textInput As NumericControl)
        ' Numeric inputs use the same layout and print the content text as it stands on the form.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textInput.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(textInput.TxtContent.Text)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub


    ''' <summary>
    ''' Draw text input.
    ''' </summary>
    ''' <param name="textInput">Form summary number.</param>
    Private Sub DrawTextInput(ByVal textInput As SummaryNumber)
        ' Summary numbers read TxtContent.Value rather than Text, and may be prefixed with a
        ' currency sign depending on the culture selector.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textInput.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' A collapsed culture selector means no currency applies, so only the bare value is
        ' printed.
        If textInput.CultureSelection.Visibility = Windows.Visibility.Collapsed Then
            row.Cells(1).AddParagraph(textInput.TxtContent.Value)
        Else
            ' Otherwise the selected list entry supplies the sign through Globals.GetCurrencySign,
            ' placed directly before the value with no space.
            Dim selectedCulture As CurrencyListDetails = DirectCast(textInput.CultureSelection.SelectedItem, CurrencyListDetails)
            Dim currencySign As String = Globals.GetCurrencySign(selectedCulture)
            row.Cells(1).AddParagraph(currencySign & textInput.TxtContent.Value)
        End If

        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw Database item.
    ''' </summary>
    ''' <param name="textInput">Database item.</param>
    Private Sub DrawTextInput(ByVal textInput As DatabaseItem)
        ' Database items print a header row of visible column names and, when one matches the
        ' selected ID, that data row beneath it.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray
        ' Without table data the method ends after adding an empty bordered table with no columns
        ' or rows.
        If textInput.dataTableData IsNot Nothing Then
            ' Deleted and hidden columns are dropped first, so the 16cm width is shared only among
            ' the columns that will be printed.
            Dim ColumnList = textInput.dataTableData.DataTableHeaders.Where(Function(myList) Not myList.IsDeleted And myList.ColumnVisible) _
                        .ToList
            Dim widthSize As Double
            ' Each column gets an equal share of 16cm: five visible columns give 3.2cm each.
            widthSize = 16 / ColumnList.Count
            For index As Integer = 0 To ColumnList.Count - 1
                table.AddColumn(CStr(widthSize) & "cm")
            Next
            Dim row = table.AddRow()
            For index As Integer = 0 To ColumnList.Count - 1
                ' Create a paragraph for title 
                Dim titleStyle = _section.Document.Styles.Item("Normal")
                Dim heightOf As New MigraDocCore.DocumentObjectModel.TextMeasurement(PdfSharpCore.Drawing.XGraphics.CreateMeasureContext(New PdfSharpCore.Drawing.XSize(2000, 2000), PdfSharpCore.Drawing.XGraphicsUnit.Point, PdfSharpCore.Drawing.XPageDirection.Downwards), titleStyle.Font.Clone())
                Dim height As Double = heightOf.MeasureString(ColumnList(index).ColumnHeader, UnitType.Millimeter).Height
                Dim width As Double = heightOf.MeasureString(ColumnList(index).ColumnHeader, UnitType.Millimeter).Width
                ' When a header is wider than its column, a hyphen is inserted at a point
                ' proportional to how much of it fits. A 20-character header measuring 50mm in a
                ' 40mm column gives 40 / 50 - 0.2 = 0.6, so the hyphen goes in at index 12.
                If width > row.Cells(index).Column.Width.Millimeter Then
                    ' Subtracting 0.2 moves the break point a further fifth of the header's length
                    ' toward the start than the exact fitting ratio.
                    Dim newSize As Double = (row.Cells(index).Column.Width.Millimeter / width) - 0.2
                    Dim arraySize As Integer = CInt(Math.Floor(ColumnList(index).ColumnHeader.Length * newSize))
                    ' Insert returns a new string, so ColumnHeader itself is unchanged and the
                    ' value lookup below still matches on the unhyphenated name.
                    Dim titleText = ColumnList(index).ColumnHeader.Insert(arraySize, "-")
                    row.Cells(index).AddParagraph(titleText)
                Else
                    row.Cells(index).AddParagraph(ColumnList(index).ColumnHeader)
                End If

                ' Header cells are bold; the value cells of the selected row below are set bold as
                ' well.
                row.Cells(index).Format.Font.Bold = True
                row.Cells(index).VerticalAlignment = Tables.VerticalAlignment.Center

            Next
            ' SingleOrDefault gives Nothing when no row has the selected ID and throws if more
            ' than one does; with no match only the header row appears.
            Dim selectedRowValues = textInput.dataTableData.DataTableData.Where(Function(x) x.RowID = textInput.selectedRowID).SingleOrDefault
            If selectedRowValues IsNot Nothing Then
                row = table.AddRow()
                For rowCount As Integer = 0 To ColumnList.Count - 1
                    ' Values are matched to headers by exact column name and written in the
                    ' filtered header order, so each value lands under its own header; a
                    ' duplicated column name in one row throws here.
                    Dim columnEntry = selectedRowValues.ColumnData.Where(Function(x) x.ColumnName.Equals(ColumnList(rowCount).ColumnHeader)).SingleOrDefault
                    ' A missing entry or a Nothing value still gets an empty paragraph, so every
                    ' cell in the value row holds one.
                    If columnEntry IsNot Nothing AndAlso columnEntry.ColumnValue IsNot Nothing Then
                        row.Cells(rowCount).AddParagraph(CStr(columnEntry.ColumnValue))
                    Else
                        row.Cells(rowCount).AddParagraph("")
                    End If

                    row.Cells(rowCount).Format.Font.Bold = True
                    row.Cells(rowCount).VerticalAlignment = Tables.VerticalAlignment.Center
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draw text area.
    ''' </summary>
    ''' <param name="textArea">Form text area.</param>
    Private Sub DrawTextArea(ByVal textArea As TextArea)
        ' Text areas use the standard two-column layout with the content copied as plain text,
        ' line breaks included.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textArea.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(textArea.TxtContent.Text)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw text area.
    ''' </summary>
    ''' <param name="textArea">Form text area.</param>
    Private Sub DrawTextArea(ByVal textArea As LargeDisplayText)
        ' This overload serves large display text without acceptance; StripHtml.ToPlainText turns
        ' the stored HTML into plain text before it goes into the cell.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(textArea.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        row.Cells(1).AddParagraph(StripHtml.ToPlainText(textArea.TxtContent.Text))
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw address.
    ''' </summary>
    ''' <param name="address">Form address.</param>
    Private Sub DrawAddress(ByVal address As Address)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(address.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' An empty address leaves the 12cm cell blank instead of adding an empty paragraph.
        If Not String.IsNullOrEmpty(address.AddressTextBlock.Text) Then
            row.Cells(1).AddParagraph(address.AddressTextBlock.Text)
            row.Cells(1).Format.Alignment = ParagraphAlignment.Left
            row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
        End If
    End Sub

    ''' <summary>
    ''' Draw select item.
    ''' </summary>
    ''' <param name="selectionItem">Selection control.</param>
    Private Sub DrawSelectionItem(ByVal selectionItem As SelectionItem)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(selectionItem.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' With nothing selected the value cell stays empty; otherwise the selected item's ToString
        ' text is printed.
        If selectionItem.CboContent.SelectedItem IsNot Nothing Then
            row.Cells(1).AddParagraph(selectionItem.CboContent.SelectedItem.ToString)
            row.Cells(1).Format.Alignment = ParagraphAlignment.Left
            row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
        End If
    End Sub

    ''' <summary>
    ''' Draw checkbox item.
    ''' </summary>
    ''' <param name="checkGroup">Checkbox item.</param>
    Private Sub DrawCheckGroup(checkGroup As CheckGroup)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(checkGroup.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' IsChecked is a nullable Boolean: .Value throws when the box is indeterminate, and
        ' otherwise VB converts the Boolean to its text form for the paragraph.
        row.Cells(1).AddParagraph(checkGroup.ChkBox.IsChecked.Value)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw radio group.
    ''' </summary>
    ''' <param name="radioGroup">Radio group.</param>
    Private Sub DrawRadioGroup(radioGroup As RadioGroup)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        ' The 12cm beside the title is split across one column fewer than the panel has children:
        ' with four children each column is 4cm, giving four columns in all, cells 0 to 3.
        Dim widthSize As Double = 12 / (radioGroup.StkPanel.Children.Count - 1)
        For index As Integer = 0 To radioGroup.StkPanel.Children.Count - 2
            table.AddColumn(CStr(widthSize) & "cm")
        Next
        Dim row = table.AddRow()


        ' Child i of the panel is written to cell i + 1, keeping cell 0 free for the title;
        ' children that are not RadioButtons leave their cell empty.
        For index As Integer = 0 To (radioGroup.StkPanel.Children.Count - 1) Step 1
            Dim s = radioGroup.StkPanel.Children(index)
            If TypeOf s Is Windows.Controls.RadioButton Then
                row.Cells(index + 1).Format.Alignment = ParagraphAlignment.Center
                row.Cells(index + 1).AddParagraph(DirectCast(radioGroup.StkPanel.Children(index), Windows.Controls.RadioButton).Content.ToString)
                ' The checked option is bold, underlined and black while the others are light grey
                ' without underline, so the chosen value stands out without a tick mark.
                row.Cells(index + 1).Format.Font.Bold = DirectCast(radioGroup.StkPanel.Children(index), Windows.Controls.RadioButton).IsChecked
                row.Cells(index + 1).Format.Font.Underline = If(DirectCast(radioGroup.StkPanel.Children(index), Windows.Controls.RadioButton).IsChecked, Underline.Single, Underline.None)
                row.Cells(index + 1).Format.Font.Color = If(DirectCast(radioGroup.StkPanel.Children(index), Windows.Controls.RadioButton).IsChecked, Colors.Black, Colors.LightGray)
                row.Cells(index + 1).VerticalAlignment = Tables.VerticalAlignment.Center
            End If
        Next

        ' The title is added after the options through Rows(0), the single row created above.
        table.Rows(0).Cells(0).AddParagraph(radioGroup.TxtTitle.Text)
        table.Rows(0).Cells(0).Format.Font.Bold = True
        table.Rows(0).Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

    End Sub

    ''' <summary>
    ''' Draw DateTime item.
    ''' </summary>
    ''' <param name="datePicker">DateTime picker.</param>
    Private Sub DrawDateTimePicker(datePicker As DateTimeItem)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(datePicker.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' Whether a date is selected decides if anything is printed; the printed value itself
        ' comes from SelectedValue, so the time of day appears too.
        If datePicker.DatePicker.SelectedDate.HasValue Then
            ' HH is the 24-hour hour, so 14:30 prints as 14:30. The month comes before the day.
            row.Cells(1).AddParagraph(Format(datePicker.DatePicker.SelectedValue, "MM/dd/yyyy HH:mm"))
            row.Cells(1).Format.Alignment = ParagraphAlignment.Left
            row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
        End If


    End Sub

    ''' <summary>
    ''' Draw time picker.
    ''' </summary>
    ''' <param name="datePicker">Time picker item.</param>
    Private Sub DrawTimePicker(datePicker As TimeControl)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(datePicker.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' The time is printed only when the picker also reports a selected date; with no date the
        ' value cell stays empty.
        If datePicker.DatePicker.SelectedDate.HasValue Then
            ' SelectedTime is printed with its own ToString, so its layout follows that type's
            ' default formatting.
            row.Cells(1).AddParagraph(datePicker.DatePicker.SelectedTime.ToString)
            row.Cells(1).Format.Alignment = ParagraphAlignment.Left
            row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
        End If


    End Sub

    ''' <summary>
    ''' Draw date picker.
    ''' </summary>
    ''' <param name="datePicker">Date picker item.</param>
    Private Sub DrawDatePicker(datePicker As DateControl)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(datePicker.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        If datePicker.DatePicker.SelectedDate.HasValue Then
            ' SelectedDate.Value is a Date, turned into text by VB's implicit conversion under the
            ' current culture's settings.
            row.Cells(1).AddParagraph(datePicker.DatePicker.SelectedDate.Value)
            row.Cells(1).Format.Alignment = ParagraphAlignment.Left
            row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
        End If


    End Sub

    ''' <summary>
    ''' Draw image control.
    ''' </summary>
    ''' <param name="imageSource">Path to image.</param>
    ''' <param name="ImageControl">Image control.</param>
    Private Sub DrawImageControl(ByVal imageSource As String, ImageControl As NewImageControl)
        ' One row per image, each with the title on the left and the picture on the right; with
        ' several images the title gains " - Image #" and a count starting at 1.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        If ImageControl.ImagesList.Count > 0 Then
            Dim imageCount As Integer = 1
            For Each imageListObj In ImageControl.ImagesList
                Dim row = table.AddRow()
                If ImageControl.ImagesList.Count > 1 Then
                    row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text & " - Image #" & imageCount)
                Else
                    row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text)
                End If

                row.Cells(0).Format.Font.Bold = True
                row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

                ' Pictures are centred within the 12cm value column.
                row.Cells(1).Format.Alignment = ParagraphAlignment.Center
                Dim ImageSized As System.Drawing.Image = Nothing
                ' System.Drawing opens the file only to learn its pixel width; any load error is
                ' swallowed, leaving ImageSized Nothing and the row with a title but no picture.
                Try
                    ImageSized = System.Drawing.Image.FromFile(imageListObj.ImageUrl)
                Catch ex As Exception

                End Try
                If ImageSized IsNot Nothing Then
                    ' Images wider than 370 pixels are scaled to 11cm; narrower ones use their
                    ' pixel count as the width, which MigraDoc reads as points, so a 300-pixel
                    ' image becomes 300pt, about 10.6cm, wide.
                    If ImageSized.Width > 370 Then
                        Dim image = row.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(imageListObj.ImageUrl))
                        '    ' Height and width may be set instead of scale.
                        image.Width = "11cm"
                        image.LockAspectRatio = True
                    Else
                        Dim image = row.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(imageListObj.ImageUrl))
                        '    ' Height and width may be set instead of scale.
                        image.Width = ImageSized.Width
                        image.LockAspectRatio = True
                    End If
                    ' Disposing releases the file that Image.FromFile holds open until then.
                    ImageSized.Dispose()
                End If

                imageCount += 1
            Next
        Else
            Dim row = table.AddRow()
            row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text)
            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

            ' When the control has no images, one row with the title and a right-aligned note is
            ' added instead.
            row.Cells(1).AddParagraph("No images provided...")
            row.Cells(1).Format.Alignment = ParagraphAlignment.Right
        End If

    End Sub

    ''' <summary>
    ''' Draw image control.
    ''' </summary>
    ''' <param name="ImageControl">Image control.</param>
    Private Sub DrawAdvancedDrawingControl(ImageControl As AdvancedDrawingField)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        ' Any entry in ImagesList leads to a snapshot of the drawing canvas; the list entries
        ' themselves are not drawn.
        If ImageControl.ImagesList.Count > 0 Then
            Dim pictureSource As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)()
            Dim control As New AdvancedDrawingField()
            Dim canvasToRender As System.Windows.Controls.Canvas = New System.Windows.Controls.Canvas()
            ' The on-screen canvas is rendered only when its background is not opaque white; with
            ' a white background a new empty Canvas is rendered instead.
            If ImageControl.drawingCanvas.Background.ToString() <> "#FFFFFFFF" Then
                canvasToRender = ImageControl.drawingCanvas
            End If


            ' Both sizes must be positive to use the on-screen size, otherwise the snapshot is 490
            ' by 230. When the live canvas is the one being rendered, setting Width and Height
            ' here also resizes it on the form.
            If ImageControl.drawingCanvas.ActualWidth > 0 And ImageControl.drawingCanvas.ActualHeight > 0 Then
                canvasToRender.Width = ImageControl.drawingCanvas.ActualWidth
                canvasToRender.Height = ImageControl.drawingCanvas.ActualHeight
            Else
                canvasToRender.Width = 490
                canvasToRender.Height = 230
            End If

            ' At 96 DPI one device-independent unit is one pixel, so the bitmap has the canvas's
            ' dimensions in pixels; Pbgra32 keeps the alpha channel.
            Dim rtb As New System.Windows.Media.Imaging.RenderTargetBitmap(
                                                   CInt(canvasToRender.Width), CInt(canvasToRender.Height), 96, 96,
                                                   System.Windows.Media.PixelFormats.Pbgra32)

            ' Painting the canvas through a VisualBrush into a rectangle starting at 0,0 draws its
            ' content at the origin of the bitmap, independent of where the canvas sits in its
            ' parent layout.
            Dim vb As New System.Windows.Media.VisualBrush(canvasToRender)
            Dim dv As New System.Windows.Media.DrawingVisual()
            Dim dc As System.Windows.Media.DrawingContext = dv.RenderOpen()

            ' Leaving the Using block closes the drawing context, which has to happen before
            ' rtb.Render can capture what was drawn into the DrawingVisual.
            Using dc
                dc.DrawRectangle(vb, Nothing,
                                 New System.Windows.Rect(
                                     New System.Windows.Point(0, 0),
                                     New System.Windows.Point(canvasToRender.Width, canvasToRender.Height)))
            End Using

            rtb.Render(dv)
            Dim myDeafaultpdfPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' Drawings are saved into their own Images folder under Documents, not into the
            ' Formation\Images folder used for the logo and grid images.
            Dim d As DirectoryInfo = New DirectoryInfo(myDeafaultpdfPath & "\" & "Tracker" & "\" & "Images")
            If Not d.Exists Then d.Create()
            Dim path = d.FullName & "\" + Guid.NewGuid().ToString() & ".png"

            Dim e As System.Windows.Media.Imaging.PngBitmapEncoder = New System.Windows.Media.Imaging.PngBitmapEncoder()
            ' The PNG file is fully written and closed here before FromFile reads it further down.
            Using fs As New FileStream(path, FileMode.Create)
                e.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(rtb))
                e.Save(fs)
            End Using

            Dim row = table.AddRow()
            If ImageControl.ImagesList.Count > 1 Then
                ' With more than one listed image the title gets " - Image #" with no number,
                ' since only the one canvas snapshot is shown.
                row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text & " - Image #")
            Else
                row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text)
            End If

            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center


            row.Cells(1).Format.Alignment = ParagraphAlignment.Center
            Dim image = row.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(path))
            '    ' Height and width may be set instead of scale.
            image.Width = "11.5cm"
            image.LockAspectRatio = True

        Else
            Dim row = table.AddRow()
            row.Cells(0).AddParagraph(ImageControl.TxtTitle.Text)
            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

            row.Cells(1).AddParagraph("No images provided...")
            row.Cells(1).Format.Alignment = ParagraphAlignment.Right
        End If

    End Sub


    ''' <summary>
    ''' Draw docusign control.
    ''' </summary>
    ''' <param name="docusign">Form docusign.</param>
    Private Sub DrawDocusign(docusign As Docusign)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(docusign.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

        ' A signature is shown only when its ImageUrl is set; the file is then loaded by path,
        ' scaled to 11.8cm wide with its proportions kept, and centred.
        If docusign.MyImage.ImageUrl IsNot Nothing Then
            Dim image = row.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(docusign.MyImage.ImageUrl))
            '    ' Height and width may be set instead of scale.
            image.Width = "11.8cm"
            image.LockAspectRatio = True
            row.Cells(1).Format.Alignment = ParagraphAlignment.Center
        Else
            ' Without an image, a right-aligned "Not provided..." note fills the value cell.
            row.Cells(1).AddParagraph("Not provided...")
            row.Cells(1).Format.Alignment = ParagraphAlignment.Right
        End If


    End Sub



    ''' <summary>
    ''' Draw pre-loaded editable image.
    ''' </summary>
    ''' <param name="docusign">Pre-loaded editable image.</param>
    Private Sub PreDefinedImage(docusign As PreLoadedEditableImage)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(docusign.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

        ' Same layout as a signature, but the picture comes from MyImageSelected, the image chosen
        ' in the control.
        If docusign.MyImageSelected.ImageUrl IsNot Nothing Then
            Dim image = row.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(docusign.MyImageSelected.ImageUrl))
            '    ' Height and width may be set instead of scale.
            image.Width = "11.8cm"
            image.LockAspectRatio = True
            row.Cells(1).Format.Alignment = ParagraphAlignment.Center
        Else
            row.Cells(1).AddParagraph("Not provided...")
            row.Cells(1).Format.Alignment = ParagraphAlignment.Right
        End If
    End Sub


    ''' <summary>
    ''' Draw video item.
    ''' </summary>
    ''' <param name="videoItem">Video item.</param>
    Private Sub DrawVideoItem(ByVal videoItem As NewVideoItem)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(videoItem.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center

        ' A video cannot go into the PDF, so the value cell only notes whether a source is set;
        ' both messages are right-aligned.
        If videoItem.MediaElement.Source IsNot Nothing Then
            row.Cells(1).AddParagraph("Video available on the form...")
        Else
            row.Cells(1).AddParagraph("No video available on the form...")
        End If

        row.Cells(1).Format.Alignment = ParagraphAlignment.Right

    End Sub

    ''' <summary>
    ''' Draw grid item.
    ''' </summary>
    ''' <param name="gridItem">Grid control.</param>
    Private Sub DrawGridItem(gridItem As GridItem)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        ' Columns share 16cm evenly, three column definitions giving about 5.33cm each, and one
        ' table row is created per row definition before any cell is filled, so each child is
        ' placed by its Grid.Row and Grid.Column.
        Dim width = 16 / gridItem.GrdContent.ColumnDefinitions.Count
        For columnDefinition = 0 To gridItem.GrdContent.ColumnDefinitions.Count - 1 Step 1
            table.AddColumn(CStr(width) & "cm")
        Next
        For rowDefinition = 0 To gridItem.GrdContent.RowDefinitions.Count - 1 Step 1

            table.AddRow()
        Next
        For index = 0 To gridItem.GrdContent.Children.Count - 1 Step 1
            Dim content As String = ""
            Dim columnNum As Integer
            Dim rowNum As Integer
            ' Only TextBlock and TextBox children supply text here; any other child leaves content
            ' empty and is skipped below.
            If TypeOf gridItem.GrdContent.Children.Item(index) Is TextBlock Then
                columnNum = Grid.GetColumn(gridItem.GrdContent.Children.Item(index))
                rowNum = Grid.GetRow(gridItem.GrdContent.Children.Item(index))
                content = DirectCast(gridItem.GrdContent.Children.Item(index), TextBlock).Text
            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Windows.Controls.TextBox Then
                columnNum = Grid.GetColumn(gridItem.GrdContent.Children.Item(index))
                rowNum = Grid.GetRow(gridItem.GrdContent.Children.Item(index))
                content = DirectCast(gridItem.GrdContent.Children.Item(index), TextBox).Text
            End If
            ' The first column is left-aligned and the rest centred; cells in row 0 or column 0
            ' are bold, making them read as headers.
            If content <> "" Then
                table.Rows(rowNum).Cells(columnNum).AddParagraph(content)
                If columnNum = 0 Then
                    table.Rows(rowNum).Cells(columnNum).Format.Alignment = ParagraphAlignment.Left
                Else
                    table.Rows(rowNum).Cells(columnNum).Format.Alignment = ParagraphAlignment.Center

                End If
                If rowNum = 0 Or columnNum = 0 Then
                    table.Rows(rowNum).Cells(columnNum).Format.Font.Bold = True
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Draw grid item.
    ''' </summary>
    ''' <param name="gridItem">Grid control.</param>
    Public Sub DrawConfigurableGrid(gridItem As ConfigurableGrid)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray
        ' Configurable grids also split 16cm evenly across their column definitions: four
        ' definitions give 4cm columns.
        Dim width = 16 / gridItem.GrdContent.ColumnDefinitions.Count
        For columnDefinition = 0 To gridItem.GrdContent.ColumnDefinitions.Count - 1 Step 1
            table.AddColumn(CStr(width) & "cm")
        Next
        ' All rows are added up front so any child's Grid.Row and Grid.Column can index straight
        ' into the table regardless of child order.
        For rowDefinition = 0 To gridItem.GrdContent.RowDefinitions.Count - 1 Step 1

            table.AddRow()
        Next
        For index = 0 To gridItem.GrdContent.Children.Count - 1 Step 1
            ' Position is read for every child, including image children handled at the end of the
            ' loop.
            Dim columnNum As Integer = Grid.GetColumn(gridItem.GrdContent.Children.Item(index))
            Dim rowNum As Integer = Grid.GetRow(gridItem.GrdContent.Children.Item(index))
            Dim content As String = ""
            If TypeOf gridItem.GrdContent.Children.Item(index) Is TextBlock Then
                Dim outputString = DirectCast(gridItem.GrdContent.Children.Item(index), TextBlock).Text
                content = outputString
            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Windows.Controls.TextBox Then
                Dim outputString = DirectCast(gridItem.GrdContent.Children.Item(index), TextBox).Text
                content = outputString
            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Windows.Controls.ComboBox Then
                Dim selected = DirectCast(gridItem.GrdContent.Children.Item(index), Windows.Controls.ComboBox).SelectedItem
                ' An empty selection leaves content empty, so no text is written for this cell.
                If selected <> Nothing Then
                    Dim outputString = selected.ToString
                    content = outputString
                End If

            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Telerik.Windows.Controls.RadMaskedNumericInput Then
                ' Masked numeric inputs holding time-like text print their displayed text; others
                ' print their numeric Value.
                If Globals.DoesContainTimeText(CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadMaskedNumericInput).Text) Then
                    content = CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadMaskedNumericInput).Text.ToString
                Else
                    content = CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadMaskedNumericInput).Value.ToString
                End If

            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Telerik.Windows.Controls.RadMaskedCurrencyInput Then
                content = CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadMaskedCurrencyInput).Value.ToString
            End If

            ' The RadDatePicker test comes first, so pickers of that type print their date and
            ' only other RadDateTimePicker controls reach the branch that prints the time.
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Telerik.Windows.Controls.RadDatePicker Then
                If CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadDateTimePicker).SelectedDate.HasValue Then
                    ' The selected Date becomes text through VB's implicit conversion under the
                    ' current culture.
                    content = CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadDateTimePicker).SelectedDate.Value
                End If

            ElseIf TypeOf gridItem.GrdContent.Children.Item(index) Is Telerik.Windows.Controls.RadDateTimePicker Then
                If CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadDateTimePicker).SelectedDate.HasValue Then
                    content = CType(gridItem.GrdContent.Children.Item(index), Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.ToString
                End If
            End If
            If TypeOf gridItem.GrdContent.Children.Item(index) Is LookupDrownGridItem Then
                Dim sd = CType(gridItem.GrdContent.Children.Item(index), LookupDrownGridItem).DdlContent.SelectedItem
                If sd Is Nothing Then
                    ' A lookup with no selection gets a single space, which passes the empty check
                    ' below and so writes a blank paragraph.
                    content = " "
                Else
                    ' A selection prints as its key followed by the first three entries of its
                    ' list, each on a new line; a list with fewer than three entries throws here.
                    content = CType(CType(gridItem.GrdContent.Children.Item(index), LookupDrownGridItem).DdlContent.SelectedItem, KeyValuePair(Of String, List(Of String))).Key.ToString _
                      & vbNewLine & CType(CType(gridItem.GrdContent.Children.Item(index), LookupDrownGridItem).DdlContent.SelectedItem, KeyValuePair(Of String, List(Of String))).Value(0) _
                      & vbNewLine & CType(CType(gridItem.GrdContent.Children.Item(index), LookupDrownGridItem).DdlContent.SelectedItem, KeyValuePair(Of String, List(Of String))).Value(1) _
                      & vbNewLine & CType(CType(gridItem.GrdContent.Children.Item(index), LookupDrownGridItem).DdlContent.SelectedItem, KeyValuePair(Of String, List(Of String))).Value(2)
                End If

            End If
            If content <> "" Then
                ' Every underscore in the text is replaced by a space before it is written to the
                ' cell.
                content = content.Replace("_", " ")
                table.Rows(rowNum).Cells(columnNum).AddParagraph(content)
                If columnNum = 0 Then
                    table.Rows(rowNum).Cells(columnNum).Format.Alignment = ParagraphAlignment.Left
                Else
                    table.Rows(rowNum).Cells(columnNum).Format.Alignment = ParagraphAlignment.Center

                End If
                If rowNum = 0 Or columnNum = 0 Then
                    table.Rows(rowNum).Cells(columnNum).Format.Font.Bold = True
                End If
            End If
            ' Image children are handled apart from text: the GridImage in the control's Tag
            ' supplies the file path, and nothing is drawn when Tag or its ImageUrl is Nothing.
            If TypeOf gridItem.GrdContent.Children.Item(index) Is Windows.Controls.Image Then
                If CType(gridItem.GrdContent.Children.Item(index), Windows.Controls.Image).Tag IsNot Nothing Then
                    Dim outputString = CType(CType(gridItem.GrdContent.Children.Item(index), Windows.Controls.Image).Tag, GridImage)
                    If outputString.MyImage.ImageUrl IsNot Nothing Then
                        Dim image = table.Rows(rowNum).Cells(columnNum).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(CType(CType(gridItem.GrdContent.Children.Item(index), Windows.Controls.Image).Tag, GridImage).MyImage.ImageUrl))

                        ' The image width is the column width less the column's left and right
                        ' padding values and a further 0.2, built as centimetres, so in a 4cm
                        ' column the image stays just under 4cm wide.
                        image.Width = New Unit((table.Columns(columnNum).Width.Value - table.Columns(columnNum).LeftPadding.Value - table.Columns(columnNum).RightPadding.Value) - 0.2, UnitType.Centimeter)
                        image.LockAspectRatio = True
                        table.Rows(rowNum).Cells(columnNum).Format.Alignment = ParagraphAlignment.Center
                    End If
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Draw vertical grid.
    ''' </summary>
    ''' <param name="item">Vertical grid item.</param>
    Private Sub DrawVerticalGrid(item As ItemClass)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        ' Tabs are walked only up to Count - 2, so the TabControl's last tab is not printed.
        For index = 0 To DirectCast(item.ItemOption, VerticalGrid).TabControl.Items.Count - 2 Step 1
            Dim tabitem = DirectCast(DirectCast(item.ItemOption, VerticalGrid).TabControl.Items(index), Telerik.Windows.Controls.RadTabItem)
            table.AddRow()
            ' Each tab opens with a header row whose first cell is merged across both columns and
            ' shaded in a fixed RGB colour.
            table.Rows(table.Rows.Count - 1).Cells(0).MergeRight = 1
            ' A TextBlock header prints its text; any other header object prints its ToString
            ' result.
            If TypeOf tabitem.Header Is TextBlock Then
                table.Rows(table.Rows.Count - 1).Cells(0).AddParagraph(DirectCast(tabitem.Header, TextBlock).Text)
            Else
                table.Rows(table.Rows.Count - 1).Cells(0).AddParagraph(tabitem.Header.ToString)

            End If

            table.Rows(table.Rows.Count - 1).Cells(0).Format.Shading.Color = New Color(7, 160, 218)

            ' Each tab's content must be a Grid whose first child is a StackPanel of
            ' VerticalGridRow controls; any other layout makes these casts throw.
            Dim itemGrid = DirectCast(tabitem.Content, Grid)
            Dim itemStack = DirectCast(itemGrid.Children(0), StackPanel)
            For Each itemRow As VerticalGridRow In itemStack.Children
                ' The last child of a row's MainGrid is taken as the value control, and its type
                ' decides how the value is printed beside the row's label.
                Dim itemRowRow = itemRow.MainGrid.Children(itemRow.MainGrid.Children.Count - 1)
                Dim tableRow = table.AddRow
                tableRow.Cells(0).AddParagraph(itemRow.LabelTextBlock.Text)
                If TypeOf itemRowRow Is Windows.Controls.TextBox Then
                    tableRow.Cells(1).AddParagraph(CType(itemRowRow, Windows.Controls.TextBox).Text)
                ElseIf TypeOf itemRowRow Is Telerik.Windows.Controls.RadMaskedNumericInput Then
                    If Globals.DoesContainTimeText(CType(itemRowRow, Telerik.Windows.Controls.RadMaskedNumericInput).Text) Then
                        tableRow.Cells(1).AddParagraph(CType(itemRowRow, Telerik.Windows.Controls.RadMaskedNumericInput).Text)
                    Else
                        tableRow.Cells(1).AddParagraph(CType(itemRowRow, Telerik.Windows.Controls.RadMaskedNumericInput).Value.ToString)
                    End If
                ElseIf TypeOf itemRowRow Is Telerik.Windows.Controls.RadMaskedCurrencyInput Then
                    tableRow.Cells(1).AddParagraph(CType(itemRowRow, Telerik.Windows.Controls.RadMaskedCurrencyInput).Value.ToString)
                ElseIf TypeOf itemRowRow Is Windows.Controls.ComboBox Then
                    If DirectCast(itemRowRow, Windows.Controls.ComboBox).SelectedItem IsNot Nothing Then
                        tableRow.Cells(1).AddParagraph(DirectCast(itemRowRow, Windows.Controls.ComboBox).SelectedItem.ToString)
                    End If

                ElseIf TypeOf itemRowRow Is Telerik.Windows.Controls.RadDatePicker Then
                    If CType(itemRowRow, Telerik.Windows.Controls.RadDateTimePicker).SelectedDate.HasValue Then
                        ' Dates print as a two-digit day, abbreviated month name and four-digit
                        ' year, separated by slashes.
                        tableRow.Cells(1).AddParagraph(Format(CType(itemRowRow, Telerik.Windows.Controls.RadDateTimePicker).SelectedDate, "dd/MMM/yyyy"))
                    End If
                ElseIf TypeOf itemRowRow Is Telerik.Windows.Controls.RadDateTimePicker Then
                    ' This branch tests SelectedTime rather than SelectedDate and prints only the
                    ' time.
                    If CType(itemRowRow, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.HasValue Then
                        tableRow.Cells(1).AddParagraph(CType(itemRowRow, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.ToString)
                    End If
                ElseIf TypeOf itemRowRow Is LookupDrownGridItem Then
                    Dim outputString = CType(itemRowRow, LookupDrownGridItem).DdlContent.SelectedItem
                    ' The selection is read late-bound through Key and Value; the key comes first,
                    ' then each value on its own line, indented by a tab.
                    If outputString IsNot Nothing AndAlso outputString.Key IsNot Nothing AndAlso outputString.Value IsNot Nothing Then
                        Dim keyString As String = outputString.key

                        For Each str As Object In outputString.Value
                            keyString += vbNewLine & vbTab & str
                        Next

                        tableRow.Cells(1).AddParagraph(keyString)

                    End If
                ElseIf TypeOf itemRowRow Is Windows.Controls.Image Then
                    ' The Tag's GridImage decides whether an image exists, but the pixels come
                    ' from the control's Source, re-encoded as PNG and saved under
                    ' Formation\Images so MigraDoc can load them by path at 11cm wide.
                    If CType(CType(itemRowRow, Windows.Controls.Image).Tag, GridImage).MyImage.ImageUrl IsNot Nothing Then
                        Dim pc As New System.IO.MemoryStream()
                        Dim image As New System.Windows.Media.Imaging.PngBitmapEncoder
                        image.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(DirectCast(CType(itemRowRow, Global.System.Windows.Controls.Image).Source, System.Windows.Media.Imaging.BitmapSource)))
                        image.Save(pc)
                        Dim imageFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Formation\Images\"
                        If Not Directory.Exists(imageFolder) Then Directory.CreateDirectory(imageFolder)
                        Dim imageDir As String = imageFolder & Guid.NewGuid().ToString() & ".png"
                        File.WriteAllBytes(imageDir, pc.ToArray())
                        Dim imageImg = tableRow.Cells(1).AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(imageDir))
                        imageImg.Width = "11cm"

                        imageImg.LockAspectRatio = True
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draw calculator item.
    ''' </summary>
    ''' <param name="calculatorItem">Calculator item.</param>
    Private Sub DrawCalculatorItem(ByVal calculatorItem As CalculatorItem)
        ' Four equal 4cm columns: a bold first row with the title, the two input labels and the
        ' result label, then one row per calculation.
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("4cm")
        table.AddColumn("4cm")
        table.AddColumn("4cm")

        Dim row1 = table.AddRow()
        row1.Cells(0).AddParagraph(calculatorItem.TxtTitle.Text)
        row1.Cells(1).AddParagraph(calculatorItem.TxtLabel1.Text)
        row1.Cells(2).AddParagraph(calculatorItem.TxtLabel2.Text)
        row1.Cells(3).AddParagraph(calculatorItem.TxtResultLabel.Text)
        row1.Format.Font.Bold = True
        row1.Cells(1).Format.Alignment = ParagraphAlignment.Center
        row1.Cells(2).Format.Alignment = ParagraphAlignment.Center
        row1.Cells(3).Format.Alignment = ParagraphAlignment.Center
        ' For Each casts each child of StkMain to CalculationRow, so any other kind of child
        ' throws here.
        For Each cRow As CalculationRow In calculatorItem.StkMain.Children
            Dim row = table.AddRow()
            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).AddParagraph(cRow.TxtTitle.Text)
            row.Cells(1).AddParagraph(cRow.TxtFirst.Text)
            row.Cells(2).AddParagraph(cRow.TxtSecond.Text)
            ' A result whose text is exactly "NaN" is printed as "n/a"; any other text is printed
            ' as it stands.
            If cRow.TxtResult.Text <> "NaN" Then
                row.Cells(3).AddParagraph(cRow.TxtResult.Text)
            Else
                row.Cells(3).AddParagraph("n/a")
            End If


            row.Cells(1).Format.Alignment = ParagraphAlignment.Center
            row.Cells(2).Format.Alignment = ParagraphAlignment.Center
            row.Cells(3).Format.Alignment = ParagraphAlignment.Center
        Next
    End Sub


    ''' <summary>
    ''' Draw sub form item.
    ''' </summary>
    ''' <param name="subFormItem">SubForm item.</param>
    ''' <param name="subFormTitle">SubForm title.</param>
    Private Sub DrawSubFormItem(ByVal subFormItem As SubFormItem, subFormTitle As String)
        Try

            ' The sub-form's items come from the MainView inside the expander; the same list is
            ' handed to CreateItems further down.
            Dim includedValue = DirectCast(subFormItem.ExpMain.Content, MainView).FormDetails.Items
            ' Looks for a check group labelled "**Included**"; And evaluates both sides, so Label
            ' is read on every item and a Nothing label throws into the outer Catch, leaving the
            ' sub-form out.
            Dim includeItem = includedValue.Where(Function(item) item.ItemType = ItemClass.Type.CheckGroup And item.Label.Equals("**Included**")) _
                                                     .Select(Function(item) item).FirstOrDefault
            ' When no such check group exists, includeItem is Nothing and the resulting exception
            ' is swallowed, so the sub-form is drawn. Only an unchecked box returns early; an
            ' indeterminate one makes Not yield Nothing, which If treats as False.
            Try
                With CType(includeItem.ItemOption, CheckGroup).ChkBox
                    If Not .IsChecked Then
                        Return
                    End If
                End With
            Catch
            End Try

            ' Two dividers set the sub-form apart from the item before it, in place of the single
            ' divider CreateItems skips for sub-forms.
            DrawDivider()
            DrawDivider()

            ' Any exception from here on, from casts or from the nested items, ends the sub-form
            ' quietly; tables already added stay in the section.
            Dim table As Tables.Table = _section.AddTable()
            table.BottomPadding = 2
            table.TopPadding = 2
            ' A 1pt black border sets the sub-form title apart from the 0.25pt grey item tables.
            table.Borders.Width = 1
            table.Borders.Color = Colors.Black

            table.AddColumn("16cm")
            Dim row1 = table.AddRow()
            row1.Cells(0).AddParagraph(subFormTitle)
            row1.Cells(0).Style = "Heading2"
            ' Recursion draws the sub-form's items into the same section under the usual divider
            ' rules, including the "**Included**" check group itself when it is visible.
            CreateItems(DirectCast(subFormItem.ExpMain.Content, MainView).FormDetails.Items)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Draw large display text - acceptence.
    ''' </summary>
    ''' <param name="largeTextAccept">Form display text.</param>
    Private Sub DrawLargeAcceptArea(largeTextAccept As LargeDisplayText)
        Dim table As Tables.Table = _section.AddTable()
        table.BottomPadding = 2
        table.TopPadding = 2
        table.Borders.Width = 0.25
        table.Borders.Color = Colors.Gray

        table.AddColumn("4cm")
        table.AddColumn("12cm")

        Dim row = table.AddRow()
        row.Cells(0).AddParagraph(largeTextAccept.TxtTitle.Text)
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        ' As with plain large text, the stored HTML is reduced to plain text before it is written.
        row.Cells(1).AddParagraph(StripHtml.ToPlainText(largeTextAccept.TxtContent.Text))
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center


        ' A second row states the outcome; an unchecked or indeterminate box gives the
        ' not-accepted wording, since If treats a Nothing IsChecked as False.
        row = table.AddRow()
        row.Cells(0).AddParagraph("The above statement has been ")
        row.Cells(0).VerticalAlignment = Tables.VerticalAlignment.Center
        Dim result As String = "NOT ACCEPTED OR ACKNOWLEDGED"
        If largeTextAccept.ChkAccept.IsChecked Then
            result = "ACCEPTED / ACKNOWLEDGED"
        End If
        row.Cells(1).AddParagraph(result)
        row.Cells(1).Format.Alignment = ParagraphAlignment.Left
        row.Cells(1).VerticalAlignment = Tables.VerticalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draw multi select control.
    ''' </summary>
    ''' <param name="multiSelectDropdown">Drop down control.</param>
    Private Sub DrawMultiSelect(multiSelectDropdown As MultiSelectDropdown)
        ' Errors are swallowed, so a failure part-way leaves the table with whatever rows were
        ' already added.
        Try

            Dim table As Tables.Table = _section.AddTable()
            table.BottomPadding = 2
            table.TopPadding = 2
            table.Borders.Width = 0.25
            table.Borders.Color = Colors.Gray

            table.AddColumn("16cm")

            Dim row = table.AddRow()
            row.Style = "Heading2"
            row.Cells(0).AddParagraph(multiSelectDropdown.TxtTitle.Text)
            row.Cells(0).Format.Font.Bold = True
            ' One row per selected entry, each added as a plain paragraph beneath the Heading2
            ' title row.
            For Each item In multiSelectDropdown.SelectedItem
                row = table.AddRow()
                row.Cells(0).AddParagraph(item)
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Called once per page after RenderDocument, so each page's final Width and Height in points
    ''' drive the transform set up below.
    ''' </summary>
    Private Sub DrawWatermarkPerPage(ByVal pdfPage As PdfSharpCore.Pdf.PdfPage)
        ' get an XGraphics object for drawing 'beneath' the existing content
        Dim gfx As PdfSharpCore.Drawing.XGraphics = PdfSharpCore.Drawing.XGraphics.FromPdfPage(pdfPage, PdfSharpCore.Drawing.XGraphicsPdfPageOptions.Prepend)

        ' measure the size of the watermark text
        Dim font = New PdfSharpCore.Drawing.XFont("Arial", 200)
        Dim size As PdfSharpCore.Drawing.XSize = gfx.MeasureString("DRAFT", font)

        ' calculate a diagonal matrix for lower left to upper right for landscape 
        gfx.TranslateTransform(pdfPage.Width.Value / 2, pdfPage.Height.Value / 2)
        ' Rotating by minus atan(height / width) lines the x axis up with the page diagonal; a 595
        ' by 842 point portrait page gives about -54.8 degrees.
        gfx.RotateTransform(-Math.Atan(pdfPage.Height.Value / pdfPage.Width.Value) * 180 / Math.PI)
        ' Translating to the centre and back makes the rotation pivot on the page centre instead
        ' of the top-left origin.
        gfx.TranslateTransform(-pdfPage.Width.Value / 2, -pdfPage.Height.Value / 2)

        ' set up string formatting
        Dim format = New PdfSharpCore.Drawing.XStringFormat()
        ' Near alignment on both axes anchors text at its top-left point in the rotated
        ' coordinates.
        format.Alignment = PdfSharpCore.Drawing.XStringAlignment.Near
        format.LineAlignment = PdfSharpCore.Drawing.XLineAlignment.Near
        Dim color = PdfSharpCore.Drawing.XColors.LightGray
        Dim brush As PdfSharpCore.Drawing.XBrush = New PdfSharpCore.Drawing.XSolidBrush(color)
    End Sub
#End Region
End Class
End Namespace
