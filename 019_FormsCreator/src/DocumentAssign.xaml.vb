' Lets the user drag items from a tree view onto a rich text editor. Each dropped item becomes
' placeholder text, inline radio buttons, a blank image or a bordered table in the document. The
' constructor wires three handlers. Drag initialize on the tree view packs the selected item's Tag
' under the key "DragData". Drag over on the editor reads that key and moves the caret under the
' pointer. Drop reads the same key and inserts content at the caret, so the caret placement from
' drag over decides where the content lands.
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.DragDrop
Imports System.Windows.Media
Imports Telerik.Windows.DragDrop.Behaviors
Imports Telerik.Windows.Controls.Interactivity
Imports Telerik.Windows.Data
Imports Telerik.Windows.Documents.Model
Imports Newtonsoft.Json.Linq

Public Class DocumentAssign
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DragDropManager.AddDragInitializeHandler(RadTreeView, AddressOf OnDragInitialize)
        ' These registrations must come after InitializeComponent, because RadTreeView and
        ' RadRichTextBox are the named elements it creates. Only the tree view can start a drag,
        ' and only the editor reacts to drag over and drop.
        DragDropManager.AddDragOverHandler(RadRichTextBox, AddressOf MyOnDragOver)
        DragDropManager.AddDropHandler(RadRichTextBox, AddressOf OnDropNow)

    End Sub

    ''' <summary>
    ''' Ignores any payload without an ItemTag under "DragData". Otherwise it turns the pointer
    ''' location into a document position and puts the caret there, which gives the user a live
    ''' insertion point while dragging.
    ''' </summary>
    Private Sub MyOnDragOver(ByVal sender As Object, ByVal args As Telerik.Windows.DragDrop.DragEventArgs)
        Dim dragData As ItemTag = TryCast(DragDropPayloadManager.GetDataFromObject(args.Data, "DragData"), ItemTag)

        If dragData Is Nothing Then
            Return
        End If
        Dim source As RadRichTextBox = TryCast(sender, RadRichTextBox)
        Dim editor As RadRichTextBox = TryCast(source.ActiveDocumentEditor, RadRichTextBox)
        ' The point is taken relative to the active editor, not the sender. The presenter then
        ' maps that view point to a document position.
        Dim dropPoint As Point = args.GetPosition(editor)
        Dim position As Telerik.Windows.Documents.DocumentPosition = editor.ActiveEditorPresenter.GetDocumentPositionFromViewPoint(dropPoint)
        editor.Focus()
        editor.Document.CaretPosition.MoveToPosition(position)
        editor.Focus()

    End Sub

    ''' <summary>
    ''' Sets the payload from the tree's SelectedItem, so the item's Tag is the ItemTag that both
    ''' editor handlers read back under the same "DragData" key. The selected item is cast to
    ''' RadTreeViewItem, so the tree is expected to hold item containers directly.
    ''' </summary>
    Private Sub OnDragInitialize(ByVal sender As Object, ByVal args As DragInitializeEventArgs)
        args.AllowedEffects = DragDropEffects.All
        Dim treeView As RadTreeView = TryCast(sender, RadTreeView)
        Dim containerPayload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)
        containerPayload.SetData("DragData", (CType(treeView.SelectedItem, RadTreeViewItem)).Tag)
        args.Data = containerPayload

    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Stops without inserting anything when there is no ItemTag, when its type is Subform or
    ''' DatabaseItem, or when MyTag is null or empty. Otherwise it focuses the editor and builds
    ''' content according to MyType. Each branch inserts at the current caret, which was placed
    ''' during drag over.
    ''' </summary>
    Private Sub OnDropNow(ByVal sender As Object, ByVal args As Telerik.Windows.DragDrop.DragEventArgs)
#Enable Warning IDE1006 ' Naming Styles


        Dim dragData As ItemTag = TryCast(DragDropPayloadManager.GetDataFromObject(args.Data, "DragData"), ItemTag)
        Dim string_value As String = ""
        If dragData Is Nothing OrElse dragData.MyType = ItemTag.Type.Subform OrElse dragData.MyType = ItemTag.Type.DatabaseItem Then
            Return
        End If

        string_value = dragData.MyTag


        If String.IsNullOrEmpty(string_value) Then

            Return
        End If

        Dim source As RadRichTextBox = TryCast(sender, RadRichTextBox)
        Dim editor As RadRichTextBox = TryCast(source.ActiveDocumentEditor, RadRichTextBox)

        editor.Focus()
        Select Case dragData.MyType

            ' Every field-like type, header type and summary type is inserted as the raw MyTag
            ' text, so the document holds the tag string itself as a placeholder.
            Case ItemTag.Type.Formlabel,
             ItemTag.Type.Input,
             ItemTag.Type.TextArea,
             ItemTag.Type.Address,
             ItemTag.Type.SelectGroup,
             ItemTag.Type.DateGroup,
             ItemTag.Type.Numeric,
             ItemTag.Type.LargeDisplayText,
             ItemTag.Type.Currency,
             ItemTag.Type.LookUpDropDown,
             ItemTag.Type.DateTime,
             ItemTag.Type.Time,
             ItemTag.Type.HeaderMeta,
             ItemTag.Type.HeaderName,
             ItemTag.Type.HeaderLocation,
             ItemTag.Type.HeaderDepartment,
             ItemTag.Type.HeaderDate,
             ItemTag.Type.HeaderFilledFormID,
             ItemTag.Type.SummaryNumeric,
             ItemTag.Type.SummaryText,
             ItemTag.Type.verticalGrid,
             ItemTag.Type.DatabaseColumn
                editor.Insert(string_value)
            ' Builds a Yes/No pair of radio buttons. Both share a fresh GUID as GroupName, so they
            ' exclude each other but not the buttons of any other dropped group. Each button's Tag
            ' holds MyTag to link it to the item. Both containers have a fixed size of 15 by 70.
            Case ItemTag.Type.CheckGroup

                Dim id As Guid = Guid.NewGuid
                Dim iui As New InlineUIContainer
                iui.UiElement = New Windows.Controls.RadioButton With {
                    .Content = "Yes",
                    .GroupName = id.ToString,
                     .Cursor = System.Windows.Input.Cursors.Hand,
                     .Tag = string_value
                    }
                iui.Height = 15
                iui.Width = 70
                editor.InsertInline(iui)


                Dim iui2 As New InlineUIContainer
                iui2.UiElement = New Windows.Controls.RadioButton With {
                    .Content = "No",
                    .GroupName = id.ToString,
                    .Cursor = System.Windows.Input.Cursors.Hand,
                     .Tag = string_value
                    }
                iui2.Height = 15
                iui2.Width = 70
                editor.InsertInline(iui2)

            Case ItemTag.Type.RadioGroup
                Dim id As Guid = Guid.NewGuid

                ' Reads the "child" array of the first token in MyJson and makes one radio button
                ' per child, labelled by the child's "label" value. All of them share the same new
                ' GUID group.
                For Each child As JToken In dragData.MyJson.First().Item("child")

                    Dim iui As New InlineUIContainer
                    Dim rBut As New Windows.Controls.RadioButton
                    rBut.Content = child.Item("label").ToString
                    rBut.GroupName = id.ToString
                    rBut.Cursor = System.Windows.Input.Cursors.Hand
                    rBut.Tag = string_value
                    rBut.Width = Double.NaN
                    iui.UiElement = rBut
                    ' A button that is not yet on screen has no ActualWidth or ActualHeight.
                    ' Measuring with infinite space and arranging at the desired size fills them
                    ' in, so the container can be sized to the content. The extra 10 adds
                    ' horizontal spacing between the buttons.
                    DirectCast(iui.UiElement, Windows.Controls.RadioButton).Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
                    DirectCast(iui.UiElement, Windows.Controls.RadioButton).Arrange(New Rect(DirectCast(iui.UiElement, Windows.Controls.RadioButton).DesiredSize))
                    iui.Height = DirectCast(iui.UiElement, Windows.Controls.RadioButton).ActualHeight
                    iui.Width = DirectCast(iui.UiElement, Windows.Controls.RadioButton).ActualWidth + 10
                    editor.InsertInline(iui)

                Next

            Case ItemTag.Type.Image

                ' Inserts a placeholder picture, Images/Blank.png under the application's startup
                ' folder, at a width of 250. The picture is tagged with MyTag.
                Dim imageInline As New ImageInline(New Uri(Windows.Forms.Application.StartupPath & "/" & "Images/Blank.png")) With {
                    .Tag = string_value
                }
                imageInline.Width = 250

                editor.InsertInline(imageInline)

            ' Builds a table with a header row and one body row per grid row. The header has an
            ' empty corner cell followed by one cell per column. Each body row has a title cell
            ' followed by one placeholder cell per column.
            Case ItemTag.Type.ConfigurableGrid
                ' Create a new table.
                Dim newTable As New Table()
                newTable.Tag = string_value
                ' Create a new table cell and wrap it in a row.
                Dim headerRow As New TableRow()
                Dim headerCell As New TableCell()
                headerRow.Children.Add(headerCell)

                newTable.Children.Add(headerRow)

                Dim header_vals As New List(Of String)
                Dim bodies_vals As New Dictionary(Of String, String)

                ' Walks the properties of the "option" object. The "grid_rows" property supplies
                ' the row titles from each entry's "title". Every other property is read as a list
                ' of columns with "title" and "type", and each column adds one header cell.
                For Each model_prop As JToken In dragData.MyJson.First.Item("option")
                    If (CType(model_prop, JProperty).Name.Equals("grid_rows")) Then
                        For Each value As JToken In model_prop.First
                            header_vals.Add(value("title"))
                        Next
                    Else
                        For Each gridColumn As JToken In model_prop.First
                            ' Spaces in column titles become underscores. Two titles that match
                            ' after this change would make Dictionary.Add throw, so column titles
                            ' must be unique.
                            Dim columnTitle As String = gridColumn("title").ToString.Replace(" ", "_")
                            bodies_vals.Add(columnTitle, gridColumn("type"))

                            Dim head_text As New Paragraph
                            Dim columnTitleSpan As New Span(columnTitle)
                            head_text.Children.Add(columnTitleSpan)
                            Dim col_header As New TableCell
                            col_header.Children.Add(head_text)
                            headerRow.Children.Add(col_header)
                        Next

                    End If

                Next

                For i = 0 To header_vals.Count - 1

                    ' Create a row for the given data item.
                    Dim newRow As New TableRow()

                    ' Create a paragraph and add some text...
                    ' (and add any other font/paragraph settings).
                    Dim rowTitleParagraph As New Paragraph()
                    Dim rowTitleSpan As New Span(header_vals.Item(i))
                    ' Add the paragraph to your cell and subsequently add 
                    ' whatever else you want to the cell.
                    rowTitleParagraph.Children.Add(rowTitleSpan)

                    Dim rowTitleCell As New TableCell()
                    rowTitleCell.Children.Add(rowTitleParagraph)

                    newRow.Children.Add(rowTitleCell)

                    For k = 0 To bodies_vals.Count - 1
                        Dim cellParagraph As New Paragraph()
                        ' Takes MyTag up to its first ")", drops its first two characters and
                        ' wraps the result with 1-based row and column numbers. For example, MyTag
                        ' "[(abc)]" gives "[(abc", then "abc", and for i = 0 and k = 1 the result
                        ' is "[(abc)(1,2)]". If the part before ")" is shorter than two
                        ' characters, Substring throws.
                        Dim replceStr As String = dragData.MyTag.Split(")"c).First
                        replceStr = replceStr.Substring(2, replceStr.Length - 2)
                        replceStr = "[(" & replceStr & ")(" & CStr(i + 1) & "," & CStr(k + 1) & ")]"
                        ' The k-th column's type decides the cell content. Text-like types get the
                        ' placeholder as text. Image and docusign get a blank image tagged with
                        ' the placeholder. Any other type leaves an empty paragraph, so the row
                        ' still keeps one cell per column.
                        Select Case bodies_vals.Values.ElementAtOrDefault(k)
                            Case "input", "date", "time", "numeric", "currency", "selectGroup", "lookup", "datetimecalc"
                                Dim placeholderSpan As New Span(replceStr)
                                cellParagraph.Children.Add(placeholderSpan)
                            Case "image", "docusign"
                                Dim imageInline As New ImageInline(New Uri(Windows.Forms.Application.StartupPath & "/" & "Images/Blank.png")) With {
                                    .Tag = replceStr
                                }
                                imageInline.Width = 250

                                cellParagraph.Inlines.Add(imageInline)
                            Case Else
                        End Select

                        Dim gridCell As New TableCell()
                        gridCell.Children.Add(cellParagraph)
                        newRow.Children.Add(gridCell)
                    Next

                    newTable.Children.Add(newRow)
                Next

                ' Gives the whole table single black borders of width 1 before it is inserted at
                ' the caret.
                newTable.Borders = New TableBorders(New Border(1.0F, BorderStyle.Single, Colors.Black))

                editor.InsertTable(newTable)
            ' Builds a calculator table from MyJson. The item's "label" becomes the title. The
            ' "option" object supplies the "rows" entries, the "label1", "label2" and
            ' "result_label" captions and the "operation" symbol. Any caption that is missing
            ' stays an empty string.
            Case ItemTag.Type.Calculator
                Dim rows As New List(Of String)
                Dim lbl01 As String = ""
                Dim lbl02 As String = ""
                Dim lblRes As String = ""
                Dim op As String = ""
                Dim lblMainTitle As String = ""
                lblMainTitle = dragData.MyJson.First.Item("label").ToString

                For Each model_prop As JToken In dragData.MyJson.First.Item("option")
                    If (CType(model_prop, JProperty).Name.Equals("rows")) Then
                        For Each value As JToken In model_prop.First
                            rows.Add(value.ToString)
                        Next
                    Else
                        If (CType(model_prop, JProperty).Name.Equals("label1")) Then
                            lbl01 = CType(model_prop, JProperty).Value
                        ElseIf (CType(model_prop, JProperty).Name.Equals("label2")) Then
                            lbl02 = CType(model_prop, JProperty).Value
                        ElseIf (CType(model_prop, JProperty).Name.Equals("result_label")) Then
                            lblRes = CType(model_prop, JProperty).Value
                        ElseIf (CType(model_prop, JProperty).Name.Equals("operation")) Then
                            op = CType(model_prop, JProperty).Value
                        End If
                    End If

                Next
                ' Create a new table.
                Dim newTable As New Table()
                newTable.Tag = string_value
                ' Create a new table cell and wrap it in a row.
                Dim mainTitle As New TableRow()
                Dim mainTitleCell As New TableCell()
                Dim mainTitleCell_pharagraph As New Paragraph()
                Dim mainTitleCell_txt As New Span(lblMainTitle)
                mainTitleCell_pharagraph.Children.Add(mainTitleCell_txt)
                mainTitleCell.Children.Add(mainTitleCell_pharagraph)
                mainTitle.Children.Add(mainTitleCell)

                Dim label_bar_1 As New TableCell()
                Dim label_bar_1_pharagraph As New Paragraph()
                Dim label_bar_1_txt As New Span(lbl01)
                label_bar_1_pharagraph.Children.Add(label_bar_1_txt)
                label_bar_1.Children.Add(label_bar_1_pharagraph)

                mainTitle.Children.Add(label_bar_1)

                Dim operatorTitle As New TableCell()
                Dim operatorTitle_pharagraph As New Paragraph()
                Dim operatorTitle_txt As New Span(" ")
                operatorTitle_pharagraph.Children.Add(operatorTitle_txt)
                operatorTitle.Children.Add(operatorTitle_pharagraph)
                ' Gives the operator and equals columns a preferred width of one unit so they stay
                ' narrow. The same width is set again on the matching body cells.
                operatorTitle.PreferredWidth = New TableWidthUnit(1)
                mainTitle.Children.Add(operatorTitle)

                Dim label_bar_2 As New TableCell()
                Dim label_bar_2_pharagraph As New Paragraph()
                Dim label_bar_2_txt As New Span(lbl02)
                label_bar_2_pharagraph.Children.Add(label_bar_2_txt)
                label_bar_2.Children.Add(label_bar_2_pharagraph)

                mainTitle.Children.Add(label_bar_2)

                Dim equalTitle As New TableCell()
                Dim equalTitle_pharagraph As New Paragraph()
                Dim equalTitle_txt As New Span(" ")
                equalTitle_pharagraph.Children.Add(equalTitle_txt)
                equalTitle.Children.Add(equalTitle_pharagraph)
                equalTitle.PreferredWidth = New TableWidthUnit(1)
                mainTitle.Children.Add(equalTitle)

                Dim label_bar_res As New TableCell()
                Dim label_bar_res_pharagraph As New Paragraph()
                Dim label_bar_res_txt As New Span(lblRes)
                label_bar_res_pharagraph.Children.Add(label_bar_res_txt)
                label_bar_res.Children.Add(label_bar_res_pharagraph)

                mainTitle.Children.Add(label_bar_res)

                newTable.Children.Add(mainTitle)

                ' Builds the same placeholder prefix as the grid branch, from MyTag before its
                ' first ")" minus two leading characters. Here too, a part shorter than two
                ' characters makes Substring throw.
                Dim replceStr As String = dragData.MyTag.Split(")"c).First
                replceStr = replceStr.Substring(2, replceStr.Length - 2)
                Dim count_row As Integer = 0
                ' Each body row holds the row text, operand placeholder (n,1), the operation,
                ' operand placeholder (n,2), "=" and result placeholder (n,3). Because count_row
                ' starts at 1, the first row of an item with prefix "abc" yields "[(abc)(1,1)]",
                ' "[(abc)(1,2)]" and "[(abc)(1,3)]".
                For Each row As String In rows
                    count_row += 1
                    Dim newRow As New TableRow()
                    Dim cell_newRow As New TableCell()
                    Dim pharagraph_newRow As New Paragraph()
                    Dim span_newRow As New Span(row)
                    pharagraph_newRow.Children.Add(span_newRow)
                    cell_newRow.Children.Add(pharagraph_newRow)

                    newRow.Children.Add(cell_newRow)

                    Dim col_1 As New TableCell()
                    Dim col_1_pharagraph As New Paragraph()
                    Dim col_1_span As New Span("[(" & replceStr & ")(" & CStr(count_row) & "," & CStr(1) & ")]")
                    col_1_pharagraph.Children.Add(col_1_span)
                    col_1.Children.Add(col_1_pharagraph)

                    newRow.Children.Add(col_1)

                    Dim col_2 As New TableCell()
                    Dim col_2_pharagraph As New Paragraph()
                    Dim col_2_span As New Span(op)
                    col_2_pharagraph.Children.Add(col_2_span)
                    col_2.Children.Add(col_2_pharagraph)
                    col_2.PreferredWidth = New TableWidthUnit(1)
                    newRow.Children.Add(col_2)

                    Dim col_3 As New TableCell()
                    Dim col_3_pharagraph As New Paragraph()
                    Dim col_3_span As New Span("[(" & replceStr & ")(" & CStr(count_row) & "," & CStr(2) & ")]")
                    col_3_pharagraph.Children.Add(col_3_span)
                    col_3.Children.Add(col_3_pharagraph)
                    newRow.Children.Add(col_3)

                    Dim col_op As New TableCell()
                    Dim col_op_pharagraph As New Paragraph()
                    Dim col_op_span As New Span("=")
                    col_op_pharagraph.Children.Add(col_op_span)
                    col_op.Children.Add(col_op_pharagraph)
                    col_op.PreferredWidth = New TableWidthUnit(1)
                    newRow.Children.Add(col_op)

                    Dim col_res As New TableCell()
                    Dim col_res_pharagraph As New Paragraph()
                    Dim col_res_span As New Span("[(" & replceStr & ")(" & CStr(count_row) & "," & CStr(3) & ")]")
                    col_res_pharagraph.Children.Add(col_res_span)
                    col_res.Children.Add(col_res_pharagraph)
                    newRow.Children.Add(col_res)

                    newTable.Children.Add(newRow)
                Next

                newTable.Borders = New TableBorders(New Border(1.0F, BorderStyle.Single, Colors.Black))

                editor.InsertTable(newTable)
            ' Any type not handled above only shows a message box, and nothing is inserted into
            ' the document.
            Case Else
                MessageBox.Show("Pending feature...", "Custom Output Design")
        End Select

    End Sub


End Class
