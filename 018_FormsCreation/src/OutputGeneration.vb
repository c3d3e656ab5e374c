' Fills a form template held in a RadRichTextBox with the answers of a completed form, replacing
' bracketed placeholder text, tagged placeholder images, tagged tables and tagged radio buttons.
' Generate first scans the document into three shared lists: images with a Used flag, radio
' buttons and tables. It then walks the form items, recursing into subforms with a growing ID
' prefix, and sends each item to a Draw method chosen by its type. Each Draw method builds a
' search string from the item ID and label, escapes it, finds every match and writes text,
' pictures or whole tables in its place; unfilled placeholder images are removed only after every
' item is drawn, and only when requested.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json.Linq
Imports Telerik.Windows.Documents
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents.Model
Imports Telerik.Windows.Documents.TextSearch
Imports Telerik.Windows.Media.Imaging

Public Class OutputGeneration

	''' <summary>
	''' Style of one template cell, read from the first block of row 1 of a document table. Text
	''' cells fill the font and colour fields; image cells fill only the image size. New grid rows
	''' and the sum row copy these settings onto their own cells.
	''' </summary>
	Private Class ColumnProperties
		Public Property ColumnIndex As Integer
		Public Property ImageHeight As Double
		Public Property ImageWidth As Double
		Public Property FontFamily As Windows.Media.FontFamily
		Public Property FontSize As Double
		Public Property FontStyle As Windows.FontStyle
		Public Property FontWeight As Windows.FontWeight
		Public Property ForeColor As Windows.Media.Color

	End Class
	''' <summary>
	''' One image found in the document. Used turns true once an item has written a picture into it,
	''' and DeleteImages removes only tagged images that are still unused.
	''' </summary>
	Private Class DocImages
		Public Property Used As Boolean
		Public Property Image As ImageInline
	End Class
	Private _outPut As Telerik.Windows.Controls.RadRichTextBox
	Private _formClass As FormClass
	''' <summary>
	''' Rebuilt by every GetControls call; image Tag values are the placeholder strings that
	''' DrawImage and DrawConfigTable match against.
	''' </summary>
	Private _images As New List(Of DocImages)
	Private _radio As New List(Of RadioButton)
	''' <summary>
	''' Unlike the image and radio lists, this list is not cleared on a rescan; SearchTable's
	''' Contains check keeps it free of duplicates.
	''' </summary>
	Private _tables As New List(Of Telerik.Windows.Documents.Model.Table)
	Private _instanceDetails As InstanceDetails
	Private _formManagerClass As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass
	Private _deleteImages As Boolean

	''' <summary>
	''' Keeps the target box and the form data for Generate. The deleteImages flag decides whether
	''' unfilled placeholder images are removed at the end.
	''' </summary>
	Public Sub New(ByVal outPut As Telerik.Windows.Controls.RadRichTextBox, ByVal formClass As FormClass, instanceDetails As InstanceDetails, formManagerClass As FormsManagerServiceConnector.FormsManagerSvc.FormManagerClass, deleteImages As Boolean)
		_outPut = outPut
		_formClass = formClass
		_instanceDetails = instanceDetails
		_formManagerClass = formManagerClass
		_deleteImages = deleteImages
		'This folder will be needed for image previews on the outFormPreview
		Dim myLocDir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Formation\Images\Thumbnails\"
		If Not Directory.Exists(myLocDir) Then
			Directory.CreateDirectory(myLocDir)
		End If
	End Sub

	''' <summary>
	''' The scan must come first so the image, radio and table lists exist before any Draw method
	''' looks up placeholders. Deletion comes last so that every Used flag is already final; the
	''' same box is returned, edited in place.
	''' </summary>
	Public Function Generate() As Telerik.Windows.Controls.RadRichTextBox

		GetControls()

		RunItems(_formClass.Items, "")
		If _deleteImages Then
			DeleteImages()
		End If

		Return _outPut
	End Function

	Private Sub GetControls()
		' A rescan builds fresh entries; images that an item already filled keep their Used flag.
		Dim usedImages = _images.Where(Function(b) b.Used).Select(Function(b) b.Image).ToList()
		_images.Clear()
		_radio.Clear()

		SearchDocumentForItems()
		For Each in1 In _images
			' An empty Tag lets later Tag.Equals lookups run without a null check, and
			' DeleteImages treats empty-tagged images as ordinary pictures rather than
			' placeholders.
			If in1.Image.Tag Is Nothing Then
				in1.Image.Tag = ""
			End If
			in1.Used = usedImages.Contains(in1.Image)
		Next
	End Sub
	''' <summary>
	''' Works through one list of items in order; prefix is empty at top level and carries subform
	''' IDs when called recursively.
	''' </summary>
	Private Sub RunItems(items As List(Of ItemClass), prefix As String)
		' Runs at the start of every call, nested subform calls included. A metadata placeholder
		' already replaced by an earlier call is no longer found, so only ones skipped for missing
		' data are tried again.
		DrawHeaderData()
		For Each item As ItemClass In items
			Select Case item.ItemType
				Case ItemClass.Type.Formlabel
					DrawTextInput(item, prefix)
				Case ItemClass.Type.Input
					DrawTextInput(item, prefix)
				Case ItemClass.Type.TextArea
					DrawTextInput(item, prefix)
				Case ItemClass.Type.Address
					DrawAddress(item, prefix)
				Case ItemClass.Type.SelectGroup
					DrawTextInput(item, prefix)
				Case ItemClass.Type.CheckGroup
					DrawRadio(item, prefix)
				Case ItemClass.Type.RadioGroup
					DrawRadio(item, prefix)
				Case ItemClass.Type.DateGroup
					DrawTextInput(item, prefix)
				Case ItemClass.Type.DateTime
					DrawTextInput(item, prefix)
				Case ItemClass.Type.Time
					DrawTextInput(item, prefix)
				Case ItemClass.Type.Image
					DrawImage(item, prefix)
				Case ItemClass.Type.Docusign
					DrawImage(item, prefix)
				Case ItemClass.Type.Sketch
					DrawImage(item, prefix)
				' Video items have no branch body, so their placeholders stay in the document as
				' written.
				Case ItemClass.Type.Video
				Case ItemClass.Type.Calculator
					DrawCalcGrid(item, prefix)
				Case ItemClass.Type.Subform
					Console.WriteLine("Hi")
					' Builds the path of nested subform IDs. For a subform with ID 5 at top level
					' the prefix becomes "5"; a subform with ID 7 inside it gets "5[7]", which
					' getSearch then wraps around each child item's own ID.
					Dim newPrefix As String
					If String.IsNullOrEmpty(prefix) Then
						newPrefix = item.ID
					Else
						newPrefix = prefix & "[" & item.ID & "]"
					End If
					RunItems(DirectCast(item.ItemOption, SubFormItem).NewForm.FormDetails.Items, newPrefix)
				Case ItemClass.Type.Currency
					DrawTextInput(item, prefix)
				Case ItemClass.Type.Numeric
					DrawTextInput(item, prefix)
				Case ItemClass.Type.LargeDisplayText
					DrawTextInput(item, prefix)
				Case ItemClass.Type.LookUpDropDown
					DrawLookupDropDown(item, prefix)
				Case ItemClass.Type.ConfigurableGrid
					DrawConfigTable(item, prefix)
				Case ItemClass.Type.AdvancedDrawing
					DrawImage(item, prefix)
				Case ItemClass.Type.EditableImage
					DrawImage(item, prefix)
				Case ItemClass.Type.MultiSelect
					DrawMultiSelect(item, prefix)
				Case ItemClass.Type.SummaryText
					DrawTextInput(item, prefix)
				Case ItemClass.Type.SummaryNumber
					DrawTextInput(item, prefix)
				Case ItemClass.Type.VerticalGrid
					DrawVerticalGrid(item, prefix)
				Case ItemClass.Type.DatabaseItem
					DrawDatabaseItem(item, prefix)

			End Select
		Next
	End Sub
	''' <summary>
	''' Removes only placeholder images (non-empty Tag) that no item filled. Images whose parent is
	''' a FloatingImageBlock are left alone. Each removal places the caret at the image, shrinks it
	''' to an empty size and deletes through the editor.
	''' </summary>
	Private Sub DeleteImages()
		For Each image In _images
			If Not String.IsNullOrEmpty(image.Image.Tag) Then
				If Not image.Used Then
					If (TypeOf image.Image.Parent Is FloatingImageBlock) = False Then
						_outPut.Document.CaretPosition.MoveToStartOfDocumentElement(image.Image)
						_outPut.ChangeImageSize(image.Image, Windows.Size.Empty)
						_outPut.Delete(True)
					End If
				End If
			End If
		Next
	End Sub


	''' <summary>
	''' Replaces every occurrence of a placeholder with text: first in the default header of the
	''' first section and the default footer of the last, then in the main body. Every text-type
	''' Draw method ends up here.
	''' </summary>
	Private Sub ReplaceAllMatches(toSearch As String, toReplaceWith As String)
		If _outPut.Document.Sections.First.Headers.Default.Body IsNot Nothing Then
			ReplaceAllMatchesHeadFoot(_outPut.Document.Sections.First.Headers.Default.Body, toSearch, toReplaceWith)
		End If
		If _outPut.Document.Sections.Last.Footers.Default.Body IsNot Nothing Then
			ReplaceAllMatchesHeadFoot(_outPut.Document.Sections.Last.Footers.Default.Body, toSearch, toReplaceWith)
		End If

		_outPut.Document.Selection.Clear()
		' An empty answer becomes one space in the body, so the placeholder is still overwritten;
		' the header and footer calls above get the original value.
		If String.IsNullOrEmpty(toReplaceWith) Then toReplaceWith = " "

		' Escaping makes brackets, parentheses and the other special characters in a placeholder
		' match literally. Constructing the Regex checks the pattern, and its text is then handed
		' to FindAll.
		Dim searchString As String = SetupRegularExpression(toSearch)
		Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
		Dim textSearch As New DocumentTextSearch(_outPut.Document)

		Dim allRanges As New List(Of TextRange)
		For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
			' Each match is copied into positions created with change tracking on, so later ranges
			' stay correct while earlier matches are replaced by text of a different length. The
			' copies are disposed after use to stop that tracking.
			Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
			allRanges.Add(rng1)
		Next

		' Selecting the range and calling Insert replaces the selected placeholder with the
		' answer, through the editor rather than the document model.
		For Each rng As TextRange In allRanges
			_outPut.Document.Selection.AddSelectionStart(rng.StartPosition)
			_outPut.Document.Selection.AddSelectionEnd(rng.EndPosition)
			_outPut.Insert(toReplaceWith)
			rng.StartPosition.Dispose()
			rng.EndPosition.Dispose()

		Next

	End Sub
	''' <summary>
	''' Header and footer bodies are separate RadDocument instances, so they are edited through the
	''' document model instead of the editor selection used for the body.
	''' </summary>
	Private Sub ReplaceAllMatchesHeadFoot(document As RadDocument, toSearch As String, toReplaceWith As String)

		Dim searchString As String = SetupRegularExpression(toSearch)
		Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
		Dim textSearch As New DocumentTextSearch(document)

		Dim allRanges As New List(Of TextRange)
		For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
			Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
			allRanges.Add(rng1)
		Next

		For Each rng As TextRange In allRanges
			' The style is read at the caret before it moves to the match, so a match takes the
			' style of the span where the caret stood; a new Span supplies default properties when
			' the caret is not in a span.
			Dim span As SpanLayoutBox = document.CaretPosition.GetCurrentSpanBox()
			Dim styleDef As Styles.StyleDefinition
			Dim span1 As Span
			If span Is Nothing Then
				span1 = New Span
			Else
				span1 = span.AssociatedSpan
			End If

			styleDef = span1.ExtractStyleFromProperties
			document.CaretPosition.MoveToPosition(rng.StartPosition)
			document.DeleteRange(rng.StartPosition, rng.EndPosition)
			document.Insert(toReplaceWith, styleDef)

			rng.StartPosition.Dispose()
			rng.EndPosition.Dispose()

		Next


	End Sub

	''' <summary>
	''' Tells DrawConfigTable whether a cell placeholder exists anywhere in the body. True when the
	''' escaped text occurs at least once, or when any scanned image carries exactly that string as
	''' its Tag.
	''' </summary>
	Private Function FindColumns(toSearch As String) As Boolean
		_outPut.Document.Selection.Clear()

		Dim searchString As String = SetupRegularExpression(toSearch)
		Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
		Dim textSearch As New DocumentTextSearch(_outPut.Document)

		Dim allRanges As New List(Of TextRange)
		For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
			Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
			allRanges.Add(rng1)
		Next
		If allRanges.Count > 0 Then
			Return True
		Else
			Dim imagesCont As List(Of DocImages) = _images.Where(Function(b) b.Image.Tag.Equals(toSearch)).ToList()
			If imagesCont.Count > 0 Then
				Return True
			Else
				Return False
			End If
		End If
	End Function

	''' <summary>
	''' Puts a backslash before each occurrence of the given character.
	''' </summary>
	Private Function addEscape(searchString As String, randCharacter As String) As String
		'Add escape to the string to look for a specific characeter
		Return searchString.Replace(randCharacter, "\" & randCharacter)
	End Function

	''' <summary>
	''' The backslash is escaped first; done later, it would double the backslashes added for the
	''' other characters. Example: "[(12)(Name)]" becomes "\[\(12\)\(Name\)\]".
	''' </summary>
	Private Function SetupRegularExpression(searchString As String) As String
		'Add escape character into the string search
		Dim newString As String = searchString
		newString = addEscape(newString, "\")
		newString = addEscape(newString, "(")
		newString = addEscape(newString, ")")
		newString = addEscape(newString, "[")
		newString = addEscape(newString, "]")
		newString = addEscape(newString, ".")
		newString = addEscape(newString, ",")
		newString = addEscape(newString, "+")
		newString = addEscape(newString, "*")
		newString = addEscape(newString, "?")
		newString = addEscape(newString, "^")
		newString = addEscape(newString, "$")
		newString = addEscape(newString, "|")
		newString = addEscape(newString, "{")
		newString = addEscape(newString, "}")

		Return newString
	End Function

	''' <summary>
	''' Replaces six fixed metadata placeholders, one per value of q. MetaObject becomes a table
	''' built from the form manager data; the others become the user name, the current time,
	''' location, department and filled form ID.
	''' </summary>
	Private Sub DrawHeaderData()
		For q As Integer = 0 To 5
			' With no instance metadata, [MetaObject] is left as it is, like the entries below.
			If q = 0 AndAlso _formManagerClass Is Nothing Then Continue For
			Dim search As String
			Select Case q
				Case 0
					search = "[MetaObject]"
				Case 1
					search = "[CompletedBy]"
				Case 2
					search = "[DateCompleted]"
				Case 3
					search = "[Location]"
				Case 4
					search = "[Department]"
				Case 5
					search = "[FilledFormID]"
			End Select

			Dim searchString As String = SetupRegularExpression(search)
			Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
			Dim textSearch As New DocumentTextSearch(_outPut.Document)

			' Matches are collected before any edit so that replacing one does not disturb the
			' search over the rest.
			Dim allRanges As New List(Of TextRange)
			For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
				Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
				allRanges.Add(rng1)
			Next

			'Replace metadata with real meta
			For Each rng As TextRange In allRanges
				_outPut.Document.Selection.AddSelectionStart(rng.StartPosition)
				_outPut.Document.Selection.AddSelectionEnd(rng.EndPosition)
				Select Case q
					Case 0
						' The placeholder is replaced by a space, and the table is then inserted
						' at the caret where that space went.
						Dim addSpace As String = " "
						_outPut.Insert(addSpace)
						rng.StartPosition.Dispose()
						rng.EndPosition.Dispose()
						Dim htb As New Table

						' MetaDataType selects the block of details: 0 for a person, 1 for a
						' company, 2 for the property fields, 3 for a free list of description and
						' value pairs. Any other value leaves the table empty apart from its
						' borders.
						Select Case _formManagerClass.MetaDataType
							Case 2
								htb.Children.Add(AddHeaderTitleRow("Property", 2))
								htb.Children.Add(AddHeaderRow("Name", _formManagerClass.Building.Name))
								htb.Children.Add(AddHeaderRow("Address Line 1", _formManagerClass.Building.AddressLine1))
								htb.Children.Add(AddHeaderRow("Address Line 2", _formManagerClass.Building.AddressLine2))
								htb.Children.Add(AddHeaderRow("Address Line 3", _formManagerClass.Building.AddressLine3))
								htb.Children.Add(AddHeaderRow("City", _formManagerClass.Building.City))
								htb.Children.Add(AddHeaderRow("Postcode", _formManagerClass.Building.Postcode))
								htb.Children.Add(AddHeaderRow("Email", _formManagerClass.Building.Email))
								htb.Children.Add(AddHeaderRow("Telephone", _formManagerClass.Building.Telephone))
							Case 1
								htb.Children.Add(AddHeaderTitleRow("Company", 2))
								htb.Children.Add(AddHeaderRow("Name", _formManagerClass.Company.Name))
								htb.Children.Add(AddHeaderRow("Address Line 1", _formManagerClass.Company.AddressLine1))
								htb.Children.Add(AddHeaderRow("Address Line 2", _formManagerClass.Company.AddressLine2))
								htb.Children.Add(AddHeaderRow("Address Line 3", _formManagerClass.Company.AddressLine3))
								htb.Children.Add(AddHeaderRow("City", _formManagerClass.Company.City))
								htb.Children.Add(AddHeaderRow("Postcode", _formManagerClass.Company.Postcode))
								htb.Children.Add(AddHeaderRow("Email", _formManagerClass.Company.Email))
								htb.Children.Add(AddHeaderRow("Telephone", _formManagerClass.Company.Telephone))
								htb.Children.Add(AddHeaderRow("Registration No.", _formManagerClass.Company.RegNo))
							Case 0
								htb.Children.Add(AddHeaderTitleRow("Person", 2))
								htb.Children.Add(AddHeaderRow("First Name", _formManagerClass.person.FirstName))
								htb.Children.Add(AddHeaderRow("Last Name", _formManagerClass.person.LastName))
								htb.Children.Add(AddHeaderRow("Employee No.", _formManagerClass.person.EmployeeNo))
								htb.Children.Add(AddHeaderRow("Email", _formManagerClass.person.Email))
								htb.Children.Add(AddHeaderRow("Telephone", _formManagerClass.person.Telephone))
							Case 3
								htb.Children.Add(AddHeaderTitleRow("Item", 2))
								For Each itm In _formManagerClass.Item
									htb.Children.Add(AddHeaderRow(itm.Description, itm.Value))
								Next
						End Select
						htb.Borders = New TableBorders(New Telerik.Windows.Documents.Model.Border(1, CType(2, BorderStyle), Windows.Media.Colors.Black))
						_outPut.InsertTable(htb)

					Case 1
						' When the value is missing, nothing is inserted, so the placeholder text
						' stays in the document for a later pass; the same applies to the
						' location, department and ID cases below.
						If _instanceDetails IsNot Nothing AndAlso Not String.IsNullOrEmpty(_instanceDetails.UsersName) Then
							Dim addSpace As String = _instanceDetails.UsersName
							_outPut.Insert(addSpace)
							rng.StartPosition.Dispose()
							rng.EndPosition.Dispose()
						End If

					Case 2
						' The current local time, formatted by the running culture.
						Dim addSpace As String = Now.ToString
						_outPut.Insert(addSpace)
						rng.StartPosition.Dispose()
						rng.EndPosition.Dispose()

					Case 3
						If _instanceDetails IsNot Nothing AndAlso Not String.IsNullOrEmpty(_instanceDetails.User.Location) Then
							Dim addSpace As String = _instanceDetails.User.Location
							_outPut.Insert(addSpace)
							rng.StartPosition.Dispose()
							rng.EndPosition.Dispose()
						End If
					Case 4
						If _instanceDetails IsNot Nothing AndAlso Not String.IsNullOrEmpty(_instanceDetails.User.Department) Then
							Dim addSpace As String = _instanceDetails.User.Department
							_outPut.Insert(addSpace)
							rng.StartPosition.Dispose()
							rng.EndPosition.Dispose()
						End If
					Case 5
						' Reads the FilledFormID of the first FormDetails entry; an empty list
						' would make First throw.
						If _formManagerClass IsNot Nothing AndAlso Not String.IsNullOrEmpty(_formManagerClass.FormDetails.First().FilledFormID) Then
							Dim addSpace As String = _formManagerClass.FormDetails.First().FilledFormID
							_outPut.Insert(addSpace)

							rng.StartPosition.Dispose()
							rng.EndPosition.Dispose()
						End If
				End Select
			Next
		Next

	End Sub
	''' <summary>
	''' A single row with one cell that spans colSpan columns, used as the coloured title bar of the
	''' generated tables.
	''' </summary>
	Private Function AddHeaderTitleRow(title As String, Optional ByVal colSpan As Integer = 2) As TableRow
		Dim headRow = New TableRow()
		Dim headCellLab As TableCell
		headCellLab = New TableCell()
		headCellLab.Background = Windows.Media.Color.FromRgb(37, 160, 218)
		headCellLab.TextAlignment = RadTextAlignment.Center
		headCellLab.ColumnSpan = colSpan
		headCellLab.VerticalAlignment = RadVerticalAlignment.Center

		Dim paragAns As New Paragraph()
		Dim txtAns As New Span(title)
		txtAns.ForeColor = Windows.Media.Colors.White
		paragAns.Children.Add(txtAns)
		headCellLab.Children.Add(paragAns)
		headRow.Children.Add(headCellLab)
		Return headRow
	End Function

	''' <summary>
	''' A two-cell row: a coloured label cell and a plain value cell. A null or empty value gives an
	''' empty span, so the row keeps both cells.
	''' </summary>
	Private Function AddHeaderRow(title As String, value As String) As TableRow
		Dim headRow = New TableRow()

		'Setup the first cell, in the first row
		Dim headCellLab As TableCell
		headCellLab = New TableCell()
		headCellLab.Background = Windows.Media.Color.FromRgb(37, 160, 218)
		headCellLab.VerticalAlignment = RadVerticalAlignment.Center


		Dim paragAns As New Paragraph()
		Dim txtAns As New Span(title)
		txtAns.ForeColor = Windows.Media.Colors.White
		paragAns.Children.Add(txtAns)
		headCellLab.Children.Add(paragAns)
		headRow.Children.Add(headCellLab)

		'Setup the second cell, in the first row
		Dim headCellAns As TableCell
		headCellAns = New TableCell()
		headCellAns.VerticalAlignment = RadVerticalAlignment.Center
		Dim paragAnswer As New Paragraph()
		Dim txtAnswer As New Span(If(String.IsNullOrEmpty(value), "", value))
		paragAnswer.Children.Add(txtAnswer)
		headCellAns.Children.Add(paragAnswer)
		headRow.Children.Add(headCellAns)
		Return headRow
	End Function

	''' <summary>
	''' One white, centred cell per string, in list order. Any error ends the loop quietly and
	''' returns the row with the cells built so far.
	''' </summary>
	Private Function AddHeaderRow(items As List(Of String)) As TableRow
		Dim headRow = New TableRow()
		Try
			For Each item In items
				'Setup a cell for each item in the row
				Dim headCell = New TableCell()
				headCell.Background = Windows.Media.Color.FromRgb(255, 255, 255)
				headCell.TextAlignment = RadTextAlignment.Center
				headCell.VerticalAlignment = RadVerticalAlignment.Center

				Dim parag As New Paragraph()
				Dim txtAns As New Span(item)
				txtAns.ForeColor = Windows.Media.Colors.Black
				parag.Children.Add(txtAns)
				headCell.Children.Add(parag)
				headRow.Children.Add(headCell)
			Next
		Catch ex As Exception

		End Try
		Return headRow
	End Function

	''' <summary>
	''' One white cell spanning three columns holding a single selected entry; DrawMultiSelect adds
	''' one such row per selection.
	''' </summary>
	Private Function AddMultiSelectRow(items As String) As TableRow
		Dim headRow = New TableRow()
		Try
			Dim headCell = New TableCell()
			headCell.Background = Windows.Media.Color.FromRgb(255, 255, 255)
			headCell.TextAlignment = RadTextAlignment.Center
			headCell.VerticalAlignment = RadVerticalAlignment.Center
			headCell.ColumnSpan = 3

			Dim parag As New Paragraph()
			Dim txtAns As New Span(items)
			txtAns.ForeColor = Windows.Media.Colors.Black
			parag.Children.Add(txtAns)
			headCell.Children.Add(parag)
			headRow.Children.Add(headCell)
		Catch ex As Exception

		End Try
		Return headRow
	End Function
	''' <summary>
	''' Collects the placeholder targets from the main body: images inline or inside floating
	''' blocks, and radio buttons hosted in inline UI containers. Only top-level paragraphs and
	''' tables are walked; SearchTable handles nested tables to any depth.
	''' </summary>
	Private Sub SearchDocumentForItems()
		For Each section1 As Section In _outPut.Document.Sections
			For Each block1 In section1.Children
				If TypeOf block1 Is Paragraph Then
					For Each item1 As Inline In CType(block1, Paragraph).Inlines
						If TypeOf item1 Is ImageInline Then
							_images.Add(New DocImages With {.Image = item1})
						End If
						If TypeOf item1 Is FloatingImageBlock Then
							Dim bit As FloatingImageBlock = CType(item1, FloatingImageBlock)
							_images.Add(New DocImages With {.Image = bit.ImageInline})
						End If
						If TypeOf item1 Is InlineUIContainer Then
							If TypeOf CType(item1, InlineUIContainer).UiElement Is RadioButton Then
								_radio.Add(DirectCast(CType(item1, InlineUIContainer).UiElement, RadioButton))
							End If
						End If
					Next
				ElseIf TypeOf block1 Is Table Then
					SearchTable(block1)
				End If
			Next
		Next
	End Sub
	''' <summary>
	''' Records the table, defaulting a null Tag to empty so Tag.Equals lookups in DrawConfigTable
	''' do not fail, then gathers images and radio buttons from every cell. Nested tables are
	''' handled by recursion.
	''' </summary>
	Private Sub SearchTable(bit As Telerik.Windows.Documents.Model.Table)
		If bit.Tag Is Nothing Then bit.Tag = ""
		If Not _tables.Contains(bit) Then _tables.Add(bit)
		For Each row1 In bit.Children
			For Each cell1 In CType(row1, TableRow).Children
				For Each block1 In CType(cell1, TableCell).Children
					If TypeOf block1 Is Paragraph Then
						For Each item1 As Inline In CType(block1, Paragraph).Inlines
							If TypeOf item1 Is ImageInline Then
								_images.Add(New DocImages With {.Image = item1})
							End If
							If TypeOf item1 Is FloatingImageBlock Then
								Dim bit1 As FloatingImageBlock = CType(item1, FloatingImageBlock)
								_images.Add(New DocImages With {.Image = bit1.ImageInline})
							End If
							If TypeOf item1 Is InlineUIContainer Then
								If TypeOf CType(item1, InlineUIContainer).UiElement Is RadioButton Then
									_radio.Add(DirectCast(CType(item1, InlineUIContainer).UiElement, RadioButton))
								End If
							End If
						Next
					ElseIf TypeOf block1 Is Table Then
						SearchTable(block1)
					End If
				Next
			Next
		Next

	End Sub

	''' <summary>
	''' Builds the text placeholder for an item from its ID and label, with spaces turned into
	''' underscores and the label cut to 10 characters plus "...". Example: ID 12, label "Customer
	''' full name" gives "[(12)(Customer_f...)]"; with prefix "5" it gives
	''' "[(5[12])(Customer_f...)]".
	''' </summary>
	Private Function getSearch(item As Object, prefix As Object) As String
		Dim itm As String
		Dim lab As String = (CStr(item.Label))
		lab = lab.Replace(" ", "_")
		If lab.Length > 10 Then
			lab = lab.Substring(0, 10) & "..."
		End If
		If String.IsNullOrEmpty(prefix) Then
			itm = "[(" & item.ID & ")" & "(" & lab & ")]"
		Else
			itm = "[(" & prefix & "[" & item.ID & "])" & "(" & lab & ")]"
		End If
		Return itm
	End Function

	Private Sub DrawAddress(item As ItemClass, ByVal prefix As String)


		Dim itm As String = getSearch(item, prefix)
		Dim data As String = String.Empty

		'Results will be held in the Output property in a JToken format
		If item.output IsNot Nothing Then
			Dim jp As JProperty = CType(item.Output, JProperty)
			data = jp.First.First.First.ToString & ", " & jp.First.Last.First.ToString
		End If

		ReplaceAllMatches(itm, data)
	End Sub

	''' <summary>
	''' Writes a single text answer over the item's placeholder, with special handling for summary
	''' numbers and dates.
	''' </summary>
	Private Sub DrawTextInput(item As ItemClass, ByVal prefix As String)

		Dim itm As String = getSearch(item, prefix)

		Dim data As String = String.Empty
		'Results will be held in the Output property in a JToken format
		If item.Output IsNot Nothing Then
			Dim jp As JProperty = CType(item.Output, JProperty)
			If item.ItemType = ItemClass.Type.SummaryNumber Then
				' With culture selection hidden, only the part before the first ":" is shown; a
				' stored "12:abc" prints "12".
				If CType(item.ItemOption, SummaryNumber).CultureSelection.Visibility = Visibility.Collapsed Then
					Dim stored() As String = jp.Value.ToString.Split(":")
					data = stored(0)
				Else
					data = jp.Value.ToString
				End If
			Else
				If item.ItemType = ItemClass.Type.DateGroup Or item.ItemType = ItemClass.Type.DateTime Then
					Try
						' Swaps the first two "/"-separated parts, so "a/b/c" prints as "b/a/c". A
						' value with fewer than three parts throws on the index and is printed
						' unchanged by the Catch.
						Dim stored() As String = jp.Value.ToString.Split("/")
						data = stored(1) & "/" & stored(0) & "/" & stored(2)
					Catch ex As Exception
						data = jp.Value.ToString
					End Try
				Else
					data = jp.Value.ToString
				End If
			End If
		End If

		ReplaceAllMatches(itm, data)
	End Sub

	''' <summary>
	''' Writes a picture into every document image whose Tag equals the item's placeholder. Output
	''' is either an array of entries or a single value; each entry is a comma-separated string
	''' whose third field, with the marker text removed, is a file path.
	''' </summary>
	Private Sub DrawImage(item As ItemClass, ByVal prefix As String)
		Try
			Dim itm As String = getSearch(item, prefix)

			Dim jp As JProperty = CType(item.Output, JProperty)
			Dim myAddtionalImages As New List(Of String)
			Dim imgStr As Byte() = Nothing
			' For an array, the first entry feeds the placeholders and each later entry becomes an
			' extra picture. An empty array leaves imgStr as Nothing, so nothing is drawn.
			If TypeOf jp.First Is JArray Then
				If jp.First.Count > 0 Then
					Dim jtoken As String = jp.First.First.ToString()
					Dim marray As List(Of String) = jtoken.Split(",").ToList
					Dim url = ""
					If marray.Count > 2 Then
						url = marray(2).Replace("<M|e|D|1|A>", "")
					End If
					imgStr = IO.File.ReadAllBytes(url)
					If jp.First.Count > 1 Then
						For j = 1 To jp.First.Count - 1
							jtoken = jp.First(j).ToString()
							marray = jtoken.Split(",").ToList
							If marray.Count > 2 Then
								myAddtionalImages.Add(marray(2).Replace("<M|e|D|1|A>", ""))
							End If
						Next
					End If
				End If
			Else
				Dim url As String = jp.Value.ToString
				Dim marray As List(Of String) = url.Split(",").ToList
				If marray.Count > 2 Then
					url = marray(2).Replace("<M|e|D|1|A>", "")
				Else
					' When there are fewer than three fields and the first is numeric, that first
					' field is used as the path.
					If marray.Count > 0 AndAlso IsNumeric(marray.First) Then
						url = marray.First
					End If
				End If
				imgStr = IO.File.ReadAllBytes(url)
			End If

			' Any failure in this method, such as a missing file or output of another shape, is
			' swallowed; the placeholder then stays unused and may be removed by DeleteImages.
			If imgStr IsNot Nothing Then
				Dim currImages As List(Of DocImages) = _images.Where(Function(b) b.Image.Tag.Equals(itm)).ToList()

				If currImages IsNot Nothing Then
					For Each img In currImages
						img.Used = True
						SetUri(CorrectSize(imgStr, img.Image), img.Image)
						Dim lastImage As Telerik.Windows.Documents.Model.ImageInline = img.Image
						' The first entry fills every matching placeholder. Each further entry
						' becomes a new image, sized like the first placeholder and inserted after
						' the previous one in the current placeholder's paragraph.
						If myAddtionalImages.Count > 0 Then
							For i As Integer = 0 To myAddtionalImages.Count - 1
								Dim newImage As New ImageInline
								newImage.Width = currImages.First.Image.Width
								newImage.Height = currImages.First.Image.Height
								SetUri(CorrectSize(IO.File.ReadAllBytes(myAddtionalImages(i)), newImage), newImage)
								DirectCast(img.Image.Parent, Paragraph).Inlines.AddAfter(lastImage, newImage)
								lastImage = newImage
							Next

						End If

					Next

				End If
			End If
		Catch ex As Exception

		End Try




	End Sub
	''' <summary>
	''' Saves the bytes to a new uniquely named .png file in an images folder under Documents and
	''' points the image at that file. The height is then set from the width to keep the bitmap's
	''' aspect ratio. Example: width 200 with an 800 x 400 bitmap gives height 100. Errors leave the
	''' image unchanged.
	''' </summary>
	Private Sub SetUri(binaryData As Byte(), image As Telerik.Windows.Documents.Model.ImageInline)
		Try
			Dim myLocDir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Formation\Images\"
			If Not Directory.Exists(myLocDir) Then
				Directory.CreateDirectory(myLocDir)
			End If

			Dim myLoc = myLocDir & Guid.NewGuid.ToString & ".png"

			Dim fs1 As New FileStream(myLoc, FileMode.Create)
			fs1.Write(binaryData, 0, binaryData.Length)
			fs1.Close()

			Dim bm As New System.Drawing.Bitmap(New MemoryStream(binaryData))
			If image.Height = 0 Then
				image.Height = 100
			End If
			image.Height = image.Width * bm.Height / bm.Width

			image.UriSource = New Uri(myLoc)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Redraws the picture at twice the placeholder's size, fitted without distortion by
	''' ResizeImage. Example: a 150 x 100 placeholder yields a 300 x 200 bitmap. A height near zero
	''' is first set to 100. A zero width makes the Bitmap constructor throw; every caller reaches
	''' this inside a Try block.
	''' </summary>
	Private Function CorrectSize(data As Byte(), currImage As Telerik.Windows.Documents.Model.ImageInline) As Byte()
		Dim bm As New System.Drawing.Bitmap(New MemoryStream(data))
		If currImage.Height < 0.000001 Then
			currImage.Height = 100
		End If
		bm = ResizeImage(bm, currImage.Width * 2, currImage.Height * 2)
		Dim converter1 As New System.Drawing.ImageConverter
		Return DirectCast(converter1.ConvertTo(bm, GetType(Byte())), Byte())
	End Function

	''' <summary>
	''' Fits the source inside the target size with its aspect ratio kept, centred, and leaves
	''' transparent bands around it, since a new 32-bit ARGB bitmap starts transparent.
	''' </summary>
	Public Shared Function ResizeImage(bmSource As System.Drawing.Bitmap, TargetWidth As Integer, TargetHeight As Integer) As System.Drawing.Bitmap

		Dim bmDest As System.Drawing.Bitmap = New System.Drawing.Bitmap(TargetWidth, TargetHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

		Dim nSourceAspectRatio As Double = bmSource.Width / bmSource.Height
		Dim nDestAspectRatio As Double = bmDest.Width / bmDest.Height

		Dim NewX As Integer = 0
		Dim NewY As Integer = 0
		Dim NewWidth As Integer = bmDest.Width
		Dim NewHeight As Integer = bmDest.Height

		If nDestAspectRatio = nSourceAspectRatio Then

		ElseIf nDestAspectRatio > nSourceAspectRatio Then

			NewWidth = Convert.ToInt32(Math.Floor(nSourceAspectRatio * NewHeight))

			NewX = Convert.ToInt32(Math.Floor((bmDest.Width - NewWidth) / 2.0))

		Else

			NewHeight = Convert.ToInt32(Math.Floor((1 / nSourceAspectRatio) * NewWidth))

			NewY = Convert.ToInt32(Math.Floor((bmDest.Height - NewHeight) / 2.0))

		End If

		Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmDest)

			With g
				.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
				.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
				.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
				.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
				.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver

				.DrawImage(bmSource, NewX, NewY, NewWidth, NewHeight)

			End With

		End Using

		Return bmDest

	End Function

	''' <summary>
	''' Ticks radio buttons whose Tag equals the item placeholder and whose Content equals the
	''' answer. With no output, all buttons stay as the template has them.
	''' </summary>
	Private Sub DrawRadio(item As ItemClass, ByVal prefix As String)
		Dim itm As String = getSearch(item, prefix)
		If item.Output Is Nothing Then Return
		If item.ItemType = ItemClass.Type.CheckGroup Then
			' A check group stores a boolean: the text "True" selects the button captioned "Yes",
			' and anything else selects "No".
			Dim check As String = If(CType(item.Output, JProperty).Value.ToString = "True", "Yes", "No")
			Dim rb As IEnumerable(Of RadioButton) = _radio.Where(Function(b) itm.Equals(b.Tag) And b.Content.Equals(check))
			If rb IsNot Nothing Then
				For Each rbb In rb
					rbb.IsChecked = True
				Next
			End If

		Else
			Dim rb As IEnumerable(Of RadioButton) = _radio.Where(Function(b) itm.Equals(b.Tag) And b.Content.Equals(CType(item.Output, JProperty).Value.ToString))
			If rb IsNot Nothing Then
				For Each rbb In rb
					rbb.IsChecked = True
				Next
			End If
		End If


	End Sub

	''' <summary>
	''' Builds a table from the item's live tab control and inserts it at each placeholder. Every
	''' tab except the last gives a coloured title row spanning two columns, then one label and
	''' answer row for each VerticalGridRow in that tab.
	''' </summary>
	Private Sub DrawVerticalGrid(item As ItemClass, ByVal prefix As String)
		Dim itm As String = getSearch(item, prefix)

		Dim data As String = " "
		Dim newTable As New Telerik.Windows.Documents.Model.Table
		For q As Integer = 0 To CType(item.ItemOption, VerticalGrid).TabControl.Items.Count - 2
			Dim tab As Telerik.Windows.Controls.RadTabItem = CType(CType(item.ItemOption, VerticalGrid).TabControl.Items(q), Telerik.Windows.Controls.RadTabItem)
			Dim tr As New TableRow

			'Setup the first cell, in the first row
			Dim para As New Paragraph
			para.TextAlignment = RadTextAlignment.Center
			Dim val As Span
			If TypeOf tab.Header Is TextBlock Then
				val = New Span(CType(tab.Header, TextBlock).Text)
			Else
				val = New Span(tab.Header.ToString)
			End If

			val.ForeColor = Windows.Media.Colors.White
			para.Children.Add(val)
			Dim hColAns As New TableCell
			hColAns.ColumnSpan = 2
			hColAns.Background = Windows.Media.Color.FromRgb(37, 160, 218)
			hColAns.VerticalAlignment = RadVerticalAlignment.Center
			hColAns.Children.Add(para)
			tr.Children.Add(hColAns)

			newTable.AddRow(tr)

			Dim g As Grid = CType(tab.Content, Grid)
			Dim main As StackPanel = CType(g.Children(0), StackPanel)
			For Each gg As VerticalGridRow In main.Children
				' The answer control is taken to be the last child of the row's MainGrid, and the
				' answer text is chosen by its control type.
				Dim details As UIElement = gg.MainGrid.Children(gg.MainGrid.Children.Count - 1)
				Dim headRow = New TableRow()
				Dim headCell As New TableCell
				headCell.PreferredWidth = New TableWidthUnit(TableWidthUnitType.Percent, 25.0)
				Dim parag As New Paragraph
				Dim txt As New Span(gg.LabelTextBlock.Text)
				parag.Children.Add(txt)
				headCell.Children.Add(parag)
				headRow.Children.Add(headCell)
				Dim ansCell As New TableCell
				Dim parag1 As New Paragraph
				If TypeOf details Is TextBox Then
					Dim span As New Span(CType(details, TextBox).Text)
					parag1.Children.Add(span)
				ElseIf TypeOf details Is Telerik.Windows.Controls.RadMaskedNumericInput Then
					If Globals.DoesContainTimeText(CType(details, Telerik.Windows.Controls.RadMaskedNumericInput).Text) Then
						Dim span3 As New Span(CType(details, Telerik.Windows.Controls.RadMaskedNumericInput).Text)
						parag1.Children.Add(span3)
					Else
						Dim span As New Span(CType(details, Telerik.Windows.Controls.RadMaskedNumericInput).Value.ToString)
						parag1.Children.Add(span)
					End If
				ElseIf TypeOf details Is Telerik.Windows.Controls.RadMaskedCurrencyInput Then
					Dim span As New Span(CType(details, Telerik.Windows.Controls.RadMaskedCurrencyInput).Value.ToString)
					parag1.Children.Add(span)
				ElseIf TypeOf details Is ComboBox Then
					If CType(details, ComboBox).SelectedItem IsNot Nothing Then
						Dim span As New Span(CType(details, ComboBox).SelectedItem.ToString)
						parag1.Children.Add(span)
					End If
				ElseIf TypeOf details Is Telerik.Windows.Controls.RadDatePicker Then
					If CType(details, Telerik.Windows.Controls.RadDatePicker).SelectedDate.HasValue Then
						Dim span As New Span(Format(CType(details, Telerik.Windows.Controls.RadDatePicker).SelectedDate, "dd/MMM/yyyy"))
						parag1.Children.Add(span)
					End If
				ElseIf TypeOf details Is Telerik.Windows.Controls.RadDateTimePicker Then
					If CType(details, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.HasValue Then
						Dim span As New Span(CType(details, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.ToString)
						parag1.Children.Add(span)
					End If
				ElseIf TypeOf details Is LookupDrownGridItem Then
					Dim searchItem As Object
					searchItem = CType(details, LookupDrownGridItem).DdlContent.SelectedItem
					' A lookup answer prints its key, then each value on its own tab-indented
					' line: key "K" with values "a" and "b" gives "K", "\ta", "\tb".
					If searchItem IsNot Nothing AndAlso searchItem.Key IsNot Nothing AndAlso searchItem.Value IsNot Nothing Then
						Dim temp As String = searchItem.key
						For Each val1 In searchItem.Value
							temp += vbCrLf & vbTab & val1
						Next
						Dim span As New Span(temp)
						parag1.Children.Add(span)
					End If
				ElseIf TypeOf details Is System.Windows.Controls.Image Then
					' The displayed picture is encoded to PNG in memory and sized to width 250,
					' with the height scaled by the frame's proportions; a 500 x 300 frame gives
					' 150.
					If DirectCast(CType(details, System.Windows.Controls.Image).Tag, GridImage).MyImage.ImageUrl IsNot Nothing Then
						Dim strm = New MemoryStream
						Dim png = New PngBitmapEncoder

						png.Frames.Add(BitmapFrame.Create(DirectCast(CType(details, System.Windows.Controls.Image).Source, BitmapSource)))
						png.Save(strm)
						Dim image1 As New ImageInline(strm)
						image1.Width = 250
						image1.Height = image1.Width / png.Frames(0).Width * png.Frames(0).Height
						parag1.Inlines.Add(image1)
					End If
				End If

				ansCell.Children.Add(parag1)
				headRow.Children.Add(ansCell)
				newTable.AddRow(headRow)
			Next

		Next

		newTable.Borders = New TableBorders(New Telerik.Windows.Documents.Model.Border(1, CType(2, BorderStyle), Windows.Media.Colors.Black))

		If String.IsNullOrEmpty(data) Then data = " "
		Dim searchString As String = SetupRegularExpression(itm)
		Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
		Dim textSearch As New DocumentTextSearch(_outPut.Document)
		Dim allRanges As New List(Of TextRange)
		For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
			Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
			allRanges.Add(rng1)
		Next

		' Each match is replaced by a space, and the table is then inserted at the caret there.
		For Each rng As TextRange In allRanges
			_outPut.Document.Selection.AddSelectionStart(rng.StartPosition)
			_outPut.Document.Selection.AddSelectionEnd(rng.EndPosition)
			_outPut.Insert(data)
			rng.StartPosition.Dispose()
			rng.EndPosition.Dispose()
			_outPut.InsertTable(newTable)

		Next


	End Sub

	''' <summary>
	''' Fills a configurable grid into every document table tagged with the item placeholder. Cell
	''' placeholders have the form "[(ID)(row,column)]"; grid rows beyond those in the template
	''' table are added as new table rows, and an optional sum row is appended.
	''' </summary>
	Private Sub DrawConfigTable(item As ItemClass, ByVal prefix As String)
		Dim itm As String
		If String.IsNullOrEmpty(prefix) Then
			itm = "(" & item.ID & ")"

		Else
			itm = "(" & prefix & "[" & item.ID & "])"
		End If
		Dim lockedColumns As New List(Of Integer)
		' Column 0 is always included. Any other column is included only when its row-1
		' placeholder exists as text or as an image Tag; the included columns decide which cells
		' new rows and the sum row get.
		lockedColumns.Add(0)
		Dim content = CType(item.ItemOption, ConfigurableGrid)
		For q As Integer = 0 To content.GrdContent.ColumnDefinitions.Count - 1
			If FindColumns("[" & itm & "(1," & q & ")]") Then
				lockedColumns.Add(q)
			End If
		Next
		Dim itm1 As String = getSearch(item, prefix)
		Dim checkTables = _tables.Where(Function(b) b.Tag.Equals(itm1)).ToList()
		If checkTables IsNot Nothing Then
			For Each ct In checkTables
				Dim cellProps As New List(Of ColumnProperties)
				Dim LockRows As New List(Of Integer)
				' The template row count shows which grid rows have no table row yet. Example: a
				' table with 3 rows holds grid rows 0 to 2; a control on grid row 3 passes 3 - 1 <
				' 3, so a row is added and the count becomes 4. Later controls on row 3 then fail
				' the test, so the row is added only once.
				Dim rowCounting As Integer = If(ct IsNot Nothing, ct.Rows.Count, 0) 'If rowCounting is larger than the configurable table rows then a new row has been created within the document
				Dim wasFound As Boolean = False
				For Each child In content.GrdContent.Children
					Try
						Dim row As Integer = Grid.GetRow(child)
						Dim column As Integer = Grid.GetColumn(child)
						itm1 = "[" & itm & "(" & row & "," & column & ")]"
						If checkTables IsNot Nothing Then
							If rowCounting - 1 < row Then
								Dim isSumRow = False
								If CType(item.ItemOption, ConfigurableGrid).SumRow Then
									If row = CType(item.ItemOption, ConfigurableGrid).GrdContent.RowDefinitions.Count - 1 Then
										isSumRow = True
									End If
								End If
								If Not isSumRow Then

									rowCounting += 1
									' The style of each cell in row 1 becomes the model for the
									' added row, provided the table has at least two rows.
									If ct.Rows.Count >= 2 Then
										For Each th In ct.Rows(1).Cells
											Dim block = th.Blocks.First
											Dim layout = block.Children.First
											If TypeOf layout.AssociatedDocumentElement Is Span Then
												Dim cols = New ColumnProperties
												cols.ColumnIndex = th.GridColumnIndex
												cols.FontFamily = CType(layout.AssociatedDocumentElement, Span).FontFamily
												cols.FontSize = CType(layout.AssociatedDocumentElement, Span).FontSize
												cols.FontStyle = CType(layout.AssociatedDocumentElement, Span).FontStyle
												cols.FontWeight = CType(layout.AssociatedDocumentElement, Span).FontWeight
												cols.ForeColor = CType(layout.AssociatedDocumentElement, Span).ForeColor
												cellProps.Add(cols)
											ElseIf TypeOf layout.AssociatedDocumentElement Is ImageInline Then
												Dim cols = New ColumnProperties
												cols.ColumnIndex = th.GridColumnIndex
												cols.ImageHeight = CType(layout.AssociatedDocumentElement, ImageInline).Height
												cols.ImageWidth = CType(layout.AssociatedDocumentElement, ImageInline).Width
												cellProps.Add(cols)
											End If
										Next
									End If
									AddGridRowNew(item, content.GrdContent, ct, row, lockedColumns, cellProps)
									' Added rows already hold their values, so their controls are
									' skipped by the placeholder replacement below.
									LockRows.Add(row)
									' Rescanning picks up images in the new row. The Used flags
									' set before it are carried over to the fresh entries.
									GetControls()
									wasFound = True
								End If
							End If
						End If
						' Controls on template rows overwrite the matching cell placeholder,
						' formatted by control type; errors from any single control are swallowed
						' so the remaining cells are still filled.
						If Not LockRows.Contains(row) Then
							Dim data As String = ""
							If TypeOf child Is TextBox Then
								data = CType(child, TextBox).Text.Replace("_", " ")

								Try
									ReplaceAllMatches(itm1, data)

								Catch ex As Exception

								End Try

							ElseIf TypeOf child Is ComboBox Then
								data = If(CType(child, ComboBox).SelectedItem Is Nothing, " ", CType(child, ComboBox).SelectedItem.ToString)
								ReplaceAllMatches(itm1, data)
							ElseIf TypeOf child Is Telerik.Windows.Controls.RadMaskedNumericInput Then

								If Globals.DoesContainTimeText(CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Text) Then
									data = CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Text.ToString
								Else
									data = CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Value.ToString
								End If
								ReplaceAllMatches(itm1, data)
							ElseIf TypeOf child Is Telerik.Windows.Controls.RadMaskedCurrencyInput Then
								data = Format(CType(child, Telerik.Windows.Controls.RadMaskedCurrencyInput).Value, "c")
								ReplaceAllMatches(itm1, data)
							ElseIf TypeOf child Is Telerik.Windows.Controls.RadDatePicker Then
								data = If(CType(child, Telerik.Windows.Controls.RadDatePicker).SelectedDate.HasValue, CType(child, Telerik.Windows.Controls.RadDatePicker).SelectedDate.Value, " ")
								ReplaceAllMatches(itm1, data)
							ElseIf TypeOf child Is Telerik.Windows.Controls.RadDateTimePicker Then
								data = If(CType(child, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.HasValue, CType(child, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.ToString, " ")
								ReplaceAllMatches(itm1, data)
							ElseIf TypeOf child Is System.Windows.Controls.Image Then
								If Not String.IsNullOrEmpty(CType(child.tag, GridImage).MyImage.ImageUrl) Then
									Dim imgStr = IO.File.ReadAllBytes(child.tag.MyImage.ImageUrl)
									Dim currImages As List(Of DocImages) = _images.Where(Function(b) b.Image.Tag.Equals(itm1)).ToList()
									If currImages IsNot Nothing Then
										For Each im In currImages
											im.Used = True
											SetUri(CorrectSize(imgStr, im.Image), im.Image)
										Next
									End If
								End If
							ElseIf TypeOf child Is LookupDrownGridItem Then
								If CType(child, LookupDrownGridItem).DdlContent.SelectedItem Is Nothing Then
									data = " "
								Else
									Dim searchItem = CType(child, LookupDrownGridItem).DdlContent.SelectedItem
									' Key followed by the first three values, one per line; a
									' value list shorter than three throws and leaves that cell's
									' placeholder as it is.
									data = searchItem.Key.ToString() + vbCrLf & searchItem.Value(0) & vbCrLf & searchItem.Value(1) & vbCrLf & searchItem.Value(2)
								End If
								ReplaceAllMatches(itm1, data)
							End If
						End If
					Catch ex As Exception

					End Try
				Next
				' If no new row captured styles, the sum row takes them from the text spans of row
				' 1 before it is appended.
				If CType(item.ItemOption, ConfigurableGrid).SumRow Then
					If cellProps.Count = 0 Then
						If ct.Rows.Count >= 2 Then
							For Each th In ct.Rows(1).Cells

								Dim block = th.Blocks.First
								Dim layout = block.Children.First
								If TypeOf layout.AssociatedDocumentElement Is Span Then
									Dim cols = New ColumnProperties
									cols.ColumnIndex = th.GridColumnIndex
									cols.FontFamily = CType(layout.AssociatedDocumentElement, Span).FontFamily
									cols.FontSize = CType(layout.AssociatedDocumentElement, Span).FontSize
									cols.FontStyle = CType(layout.AssociatedDocumentElement, Span).FontStyle
									cols.FontWeight = CType(layout.AssociatedDocumentElement, Span).FontWeight
									cols.ForeColor = CType(layout.AssociatedDocumentElement, Span).ForeColor
									cellProps.Add(cols)
								End If

							Next
						End If
					End If
					AddSumRow(item, content.GrdContent, ct, lockedColumns, cellProps)
				End If
				If ct IsNot Nothing Then
					ct.Borders = New TableBorders(New Telerik.Windows.Documents.Model.Border(1, CType(2, BorderStyle), Windows.Media.Colors.Black))
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Appends a row holding the texts of the grid's last row. It is added only when an included
	''' column other than 0 has text there. Cells are made only for included columns whose index is
	''' below the number of captured styles.
	''' </summary>
	Private Sub AddSumRow(item As ItemClass, myGrid As Grid, ByRef newTable As Telerik.Windows.Documents.Model.Table, columnsInclude As List(Of Integer), cellProperties As List(Of ColumnProperties))
		Dim columns As New Dictionary(Of String, String)

		' The item JSON's first property holds an "option" object; every entry other than
		' "grid_rows" lists column definitions with "title" and "type". Only the column count is
		' used here, and a repeated title would make Add throw.
		Dim jp As JProperty = CType(JObject.Parse(item.ItemJson).First, JProperty)

		For Each temp As JToken In jp.First("option")
			If Not CType(temp, JProperty).Name.Equals("grid_rows") Then
				For Each temp1 In temp.First
					Dim keyName As String = temp1("title").ToString.Replace(" ", "_")
					columns.Add(keyName, CStr(temp1("type")))
				Next
			End If
		Next


		Dim headRow = New TableRow()

		' VB array bounds are inclusive, so this holds columns.Count + 1 slots indexed by grid
		' column.
		Dim gHeader = New String(columns.Count) {}
		Dim LckRow As Integer = myGrid.RowDefinitions.Count - 1
		Dim found As Boolean
		For Each child In myGrid.Children
			Dim row As Integer = Grid.GetRow(child)
			Dim column As Integer = Grid.GetColumn(child)


			If row.Equals(LckRow) Then
				If TypeOf child Is TextBlock Then
					Dim data As String = CType(child, TextBlock).Text.Replace("_", " ")
					gHeader(column) = data
				End If
			End If
		Next
		For j As Integer = 0 To gHeader.Count - 1
			If j > 0 AndAlso gHeader(j) IsNot Nothing Then
				If columnsInclude.Contains(j) Then
					found = True
				End If
			End If
		Next
		If found Then
			For j As Integer = 0 To gHeader.Count - 1
				If columnsInclude.Contains(j) Then
					Dim colProps As ColumnProperties = Nothing


					If Not j > cellProperties.Count - 1 Then
						If cellProperties.Count > 0 Then colProps = cellProperties(j)
						'Setup each cell title
						Dim paragInp As New Paragraph()
						If gHeader(j) Is Nothing Then
							Dim spanInput As New Span(" ")
							paragInp.Children.Add(spanInput)
						Else
							Dim spanInput As New Span(gHeader(j))
							If colProps IsNot Nothing Then
								spanInput.ForeColor = colProps.ForeColor
								spanInput.FontWeight = colProps.FontWeight
								spanInput.FontStyle = colProps.FontStyle
								spanInput.FontSize = colProps.FontSize
								spanInput.FontFamily = colProps.FontFamily
							End If
							paragInp.Children.Add((spanInput))
						End If
						Dim inputCell = New TableCell()
						inputCell.Children.Add(paragInp)
						headRow.Children.Add(inputCell)
					End If
				End If
			Next
			newTable.AddRow(headRow)
		End If
	End Sub

	''' <summary>
	''' Builds one document row from the controls on a given grid row, in the same way
	''' DrawConfigTable fills placeholders. Cells hold either styled text or a new image.
	''' </summary>
	Private Sub AddGridRowNew(item As ItemClass, myGrid As Grid, ByRef newTable As Telerik.Windows.Documents.Model.Table, row As Integer, columnsInclude As List(Of Integer), cellProperties As List(Of ColumnProperties))
		Dim columns As New Dictionary(Of String, String)
		Dim rowExpandContext = CType(JObject.Parse(item.ItemJson).First, JProperty)
		For Each temp As JToken In rowExpandContext.First("option")
			If Not CType(temp, JProperty).Name.Equals("grid_rows") Then
				For Each temp1 In temp.First
					Dim keyName As String = temp1("title").ToString.Replace(" ", "_")
					columns.Add(keyName, CStr(temp1("type")))
				Next
			End If
		Next

		Dim headRow = New TableRow()

		' Holds a String or an ImageInline per grid column, so the cell loop below can tell text
		' from pictures.
		Dim gHeader = New Object(columns.Count) {}
		For Each child In myGrid.Children
			Dim rows As Integer = Grid.GetRow(child)
			Dim column As Integer = Grid.GetColumn(child)


			If rows.Equals(row) Then
				If TypeOf child Is TextBox Then
					Dim data As String = CType(child, TextBox).Text.Replace("_", " ")
					gHeader(column) = data

				ElseIf TypeOf child Is ComboBox Then
					Dim data As String = If(CType(child, ComboBox).SelectedItem Is Nothing, " ", CType(child, ComboBox).SelectedItem.ToString)
					gHeader(column) = data

				ElseIf TypeOf child Is Telerik.Windows.Controls.RadMaskedNumericInput Then
					Dim data As String
					If Globals.DoesContainTimeText(CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Text) Then
						data = CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Text.ToString
					Else
						data = CType(child, Telerik.Windows.Controls.RadMaskedNumericInput).Value.ToString
					End If
					gHeader(column) = data
				ElseIf TypeOf child Is Telerik.Windows.Controls.RadMaskedCurrencyInput Then
					Dim data As String = Format(CType(child, Telerik.Windows.Controls.RadMaskedCurrencyInput).Value, "c")
					gHeader(column) = data

				ElseIf TypeOf child Is Telerik.Windows.Controls.RadDatePicker Then
					Dim data As String = If(CType(child, Telerik.Windows.Controls.RadDatePicker).SelectedDate.HasValue, CType(child, Telerik.Windows.Controls.RadDatePicker).SelectedDate.Value, " ")
					gHeader(column) = data

				ElseIf TypeOf child Is Telerik.Windows.Controls.RadDateTimePicker Then
					Dim data As String = If(CType(child, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.HasValue, CType(child, Telerik.Windows.Controls.RadDateTimePicker).SelectedTime.ToString, " ")
					gHeader(column) = data
				ElseIf TypeOf child Is System.Windows.Controls.Image Then
					If Not String.IsNullOrEmpty(CType(child.tag, GridImage).MyImage.ImageUrl) Then
						Dim imgStr = IO.File.ReadAllBytes(child.tag.MyImage.ImageUrl)
						Dim newImage As New ImageInline
						' An image takes the size of the template image in that column when one
						' was captured; otherwise width 250, with SetUri setting the height from
						' the picture's proportions.
						If cellProperties.Count > column AndAlso cellProperties(column).ImageWidth > 0 Then
							newImage.Width = cellProperties(column).ImageWidth
							newImage.Height = cellProperties(column).ImageHeight
						Else
							newImage.Width = 250
						End If

						SetUri(CorrectSize(imgStr, newImage), newImage)
						gHeader(column) = newImage

					End If
				ElseIf TypeOf child Is LookupDrownGridItem Then
					Dim data As String
					If CType(child, LookupDrownGridItem).DdlContent.SelectedItem Is Nothing Then
						data = " "
					Else
						Dim searchItem = CType(child, LookupDrownGridItem).DdlContent.SelectedItem
						data = searchItem.Key.ToString() + vbCrLf & searchItem.Value(0) & vbCrLf & searchItem.Value(1) & vbCrLf & searchItem.Value(2)
					End If
					gHeader(column) = data

				End If
			End If
		Next

		For j As Integer = 0 To gHeader.Count - 1
			If columnsInclude.Contains(j) Then
				Dim colProps As ColumnProperties = Nothing

				' Styles are looked up by list position j, which lines up with the column when row
				' 1 gave one entry per column in order.
				If cellProperties.Count > j Then colProps = cellProperties(j)
				'Setup each cell title
				Dim paragInp As New Paragraph()
				If TypeOf gHeader(j) Is String Then
					Dim spanInput As New Span(gHeader(j))
					If colProps IsNot Nothing Then
						spanInput.ForeColor = colProps.ForeColor
						spanInput.FontWeight = colProps.FontWeight
						spanInput.FontStyle = colProps.FontStyle
						spanInput.FontSize = colProps.FontSize
						spanInput.FontFamily = colProps.FontFamily
					End If
					paragInp.Children.Add((spanInput))
				Else
					paragInp.Inlines.Add(gHeader(j))
				End If

				Dim inputCell = New TableCell()
				inputCell.Children.Add(paragInp)
				headRow.Children.Add(inputCell)
			End If
		Next

		newTable.AddRow(headRow)
	End Sub

	''' <summary>
	''' Replaces the placeholder with a table: a title row holding the selected key, then a single
	''' row with one cell per value. With nothing selected, or a key or value missing, the
	''' placeholder is left as it is.
	''' </summary>
	Private Sub DrawLookupDropDown(item As ItemClass, prefix As String)
		Dim content = CType(item.ItemOption, LookUpDropDown)
		Dim s = content.DdlContent.SelectedItem
		If s Is Nothing OrElse s.Key Is Nothing OrElse s.Value Is Nothing Then Return
		Dim itm As String

		If String.IsNullOrEmpty(prefix) Then
			itm = "(" & item.ID & ")"
		Else
			itm = "(" & prefix & "[" & item.ID & "])"
		End If
		Dim itm1 As String = getSearch(item, prefix)

		Dim newTable As New Telerik.Windows.Documents.Model.Table

		newTable.Children.Add(AddHeaderTitleRow(s.Key, 2))
		newTable.Children.Add(AddHeaderRow((s.Value)))

		newTable.Borders = New TableBorders(New Telerik.Windows.Documents.Model.Border(1, CType(2, BorderStyle), Windows.Media.Colors.Black))


		Dim searchString As String = SetupRegularExpression(itm1)
		Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
		Dim textSearch As New DocumentTextSearch(_outPut.Document)

		Dim allRanges As New List(Of TextRange)
		For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
			Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
			allRanges.Add(rng1)
		Next

		For Each rng As TextRange In allRanges
			_outPut.Document.Selection.AddSelectionStart(rng.StartPosition)
			_outPut.Document.Selection.AddSelectionEnd(rng.EndPosition)
			Dim data As String = " "
			_outPut.Insert(data)
			rng.StartPosition.Dispose()
			rng.EndPosition.Dispose()
			_outPut.InsertTable(newTable)

		Next

	End Sub

	''' <summary>
	''' Replaces the placeholder with a table of the selected entries: a title row spanning as many
	''' columns as there are selections (two when none are selected), then one row per selection.
	''' </summary>
	Private Sub DrawMultiSelect(item As ItemClass, prefix As String)
		Dim content = CType(item.ItemOption, MultiSelectDropdown)
		If content.SelectedItem IsNot Nothing Then
			Dim itm As String
			If String.IsNullOrEmpty(prefix) Then
				itm = "(" & item.ID & ")"
			Else
				itm = "(" & prefix & "[" & item.ID & "])"
			End If

			Dim itm1 As String = getSearch(item, prefix)

			Dim newTable As New Telerik.Windows.Documents.Model.Table
			Dim columnSpan = 2
			If content.SelectedItem.Count > 0 Then
				columnSpan = content.SelectedItem.Count
			End If
			newTable.Children.Add(AddHeaderTitleRow(content.TxtTitle.Text, columnSpan))

			If content.SelectedItem.Count > 0 Then
				For Each s1 In content.SelectedItem
					newTable.Children.Add(AddMultiSelectRow(s1))
				Next
			End If
			newTable.Borders = New TableBorders(New Telerik.Windows.Documents.Model.Border(1, CType(2, BorderStyle), Windows.Media.Colors.Black))

			Dim searchString As String = SetupRegularExpression(itm1)
			Dim searchRegex As New System.Text.RegularExpressions.Regex(searchString)
			Dim textSearch As New DocumentTextSearch(_outPut.Document)

			Dim allRanges As New List(Of TextRange)
			For Each rng As TextRange In textSearch.FindAll(searchRegex.ToString())
				Dim rng1 As New TextRange(New DocumentPosition(rng.StartPosition, True), New DocumentPosition(rng.EndPosition, True))
				allRanges.Add(rng1)
			Next

			For Each rng As TextRange In allRanges
				_outPut.Document.Selection.AddSelectionStart(rng.StartPosition)
				_outPut.Document.Selection.AddSelectionEnd(rng.EndPosition)
				Dim data As String = " "
				_outPut.Insert(data)
				rng.StartPosition.Dispose()
				rng.EndPosition.Dispose()
				_outPut.InsertTable(newTable)

			Next

		End If
	End Sub
	''' <summary>
	''' Fills three placeholders per calculator row, numbered from 1: "(q,1)" the first operand,
	''' "(q,2)" the second and "(q,3)" the result. Example: item ID 9, row 2 gives "[(9)(2,3)]" for
	''' the result text.
	''' </summary>
	Private Sub DrawCalcGrid(item As ItemClass, prefix As String)
		Dim itm As String
		If String.IsNullOrEmpty(prefix) Then
			itm = "(" & item.ID & ")"
		Else
			itm = "(" & prefix & "[" & item.ID & "])"
		End If

		Dim items = CType(item.ItemOption, CalculatorItem)
		Dim ct = items.StkMain.Children.Count

		For q As Integer = 1 To ct
			Dim row = CType(items.StkMain.Children(q - 1), CalculationRow)
			Dim searchString As String = "[" & itm & "(" & q & ",1)]"
			Dim data As String = row.TxtFirst.Text

			ReplaceAllMatches(searchString, data)

			searchString = "[" & itm & "(" & q & ",2)]"
			data = row.TxtSecond.Text

			ReplaceAllMatches(searchString, data)

			searchString = "[" & itm & "(" & q & ",3)]"
			data = row.TxtResult.Text

			ReplaceAllMatches(searchString, data)

		Next
	End Sub

	Private Sub DrawDatabaseItem(item As ItemClass, prefix As String)
		' With stored table data, each column header's placeholder gets the matching field of the
		' output. The output value is a JSON object keyed by column ID, so {"4":"abc"} puts "abc"
		' where the header with ID 4 is.
		If CType(item.ItemOption, DatabaseItem).dataTableData IsNot Nothing Then
			Dim jp As JProperty = Nothing
			If item.Output IsNot Nothing Then
				jp = CType(item.Output, JProperty)
			End If
			For Each head In CType(item.ItemOption, DatabaseItem).dataTableData.DataTableHeaders
				Dim itm As String = getDBSearch(item, head, prefix)
				Dim data As String = ""
				If jp IsNot Nothing Then
					Dim marray As JObject = JObject.Parse(jp.Value)
					For Each json1 As JProperty In marray.Children
						If json1.Name.Equals(head.ColumnID.ToString) Then
							data = json1.Value
							Exit For
						End If
					Next
				End If
				ReplaceAllMatches(itm, data)
			Next
		Else
			' Without stored data, the table definition is loaded only to find its headers, and
			' each header's placeholder is blanked.
			Dim currObj As New DatabaseSearch(CType(item.ItemOption, DatabaseItem).dataTableID)
			Dim tableDetails = currObj.currentDataTable
			For Each head In tableDetails.DataTableHeaders
				Dim itm As String = getDBSearch(item, head, prefix)
				Dim data As String = ""
				ReplaceAllMatches(itm, data)
			Next

		End If
	End Sub
	''' <summary>
	''' Placeholder for one database column. Example: item 3, column ID 4, header "Unit Price" gives
	''' "[(3)(4)(Unit_Price)]". With prefix "5" the column group is empty: "[(5[3])()(Unit_Price)]".
	''' </summary>
	Private Function getDBSearch(item As ItemClass, column As FormsManagerServiceConnector.FormsManagerSvc.ColumnHeaderClass, prefix As String) As String
		Dim itm As String
		Dim lab As String = column.ColumnHeader
		lab = lab.Replace(" ", "_")
		If lab.Length > 10 Then
			lab = lab.Substring(0, 10) & "..."
		End If
		If String.IsNullOrEmpty(prefix) Then
			itm = "[(" & item.ID & ")" & "(" & column.ColumnID & ")" & "(" & lab & ")]"
		Else
			itm = "[(" & prefix & "[" & item.ID & "])" & "()" & "(" & lab & ")]"
		End If
		Return itm
	End Function
End Class
