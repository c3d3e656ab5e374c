' Stand-in for Telerik UI for WPF: RadRichTextBox on the WPF RichTextBox. It shows its RadDocument as a FlowDocument;
' what the user types is read back into the RadDocument before code uses it, and code edits are shown again.
Imports System.Windows.Threading
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents
Imports Telerik.Windows.Documents.Model
Imports Flow = System.Windows.Documents
Imports Model = Telerik.Windows.Documents.Model

Namespace Telerik.Windows.Controls

    ''' <summary>
    ''' Unlike Telerik's RadRichTextBox, which is a control of its own and does not derive from the
    ''' WPF RichTextBox, this stub inherits the WPF RichTextBox, so it carries inherited WPF members
    ''' that the real control does not have.
    ''' </summary>
    Public Class RadRichTextBox
        Inherits RichTextBox

        Private _document As RadDocument
        Private _rendering As Boolean
        Private _syncing As Boolean
        Private _dirty As Boolean
        Private _renderPending As Boolean

        Public Sub New()
            Document = New RadDocument()
            ActiveEditorPresenter = New DocumentPresenter(Me)
        End Sub

        ''' <summary>The document shown; reading it first takes in what the user has typed.</summary>
        Public Shadows Property Document As RadDocument
            Get
                Sync()
                Return _document
            End Get
            Set(value As RadDocument)
                If _document IsNot Nothing Then RemoveHandler _document.DocumentContentChanged, AddressOf ModelChanged
                _document = If(value, New RadDocument())
                AddHandler _document.DocumentContentChanged, AddressOf ModelChanged
                _dirty = False
                Render()
            End Set
        End Property

        ''' <summary>The editor the user works in: this box itself.</summary>
        Public ReadOnly Property ActiveDocumentEditor As RadRichTextBox
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveEditorPresenter As DocumentPresenter

        ''' <summary>Writes the text over the selection, or at the caret when nothing is selected.</summary>
        Public Sub Insert(text As String)
            Dim doc = Document
            DeleteSelection(doc)
            doc.Insert(text)
        End Sub

        Public Sub InsertInline(inline As Inline)
            Dim doc = Document
            DeleteSelection(doc)
            Dim at = doc.CaretPosition.Offset
            doc.InsertInline(at, inline)
            doc.CaretPosition.Offset = at + inline.Length
        End Sub

        Public Sub InsertTable(table As Table)
            Dim doc = Document
            DeleteSelection(doc)
            doc.InsertBlock(doc.CaretPosition.Offset, table)
        End Sub

        ''' <summary>Removes the selection; else a picture or UI element that starts at the caret (where moving the caret to
        ''' an element's start puts it); else one character before (deletePrevious) or after the caret.</summary>
        Public Sub Delete(deletePrevious As Boolean)
            Dim doc = Document
            If DeleteSelection(doc) Then Return
            Dim at = doc.CaretPosition.Offset
            If doc.ObjectAt(at) IsNot Nothing Then
                doc.DeleteText(at, at + 1)
            ElseIf deletePrevious Then
                If at > 0 Then doc.DeleteText(at - 1, at)
            Else
                doc.DeleteText(at, at + 1)
            End If
        End Sub

        Public Sub ChangeImageSize(image As ImageInline, size As Size)
            Sync()
            image.Size = size
        End Sub

        Private Shared Function DeleteSelection(doc As RadDocument) As Boolean
            If doc.Selection.IsEmpty Then Return False
            Dim start = doc.Selection.StartOffset
            doc.DeleteText(start, doc.Selection.EndOffset)
            doc.Selection.Clear()
            doc.CaretPosition.Offset = start
            Return True
        End Function

        Private Sub ModelChanged(sender As Object, e As EventArgs)
            If _syncing OrElse _renderPending Then Return
            _renderPending = True
            Dispatcher.BeginInvoke(DispatcherPriority.Background, New Action(Sub()
                                                                                  _renderPending = False
                                                                                  Render()
                                                                              End Sub))
        End Sub

#Region "Model to view"

        Private ReadOnly _hosted As New List(Of Flow.InlineUIContainer)

        Private Sub Render()
            _rendering = True
            For Each host In _hosted
                host.Child = Nothing
            Next
            _hosted.Clear()
            Dim flowDocument As New Flow.FlowDocument()
            For Each section In _document.Sections
                Dim flowSection As New Flow.Section With {.Tag = section}
                RenderBlocks(section.Blocks, flowSection.Blocks)
                flowDocument.Blocks.Add(flowSection)
            Next
            MyBase.Document = flowDocument
            Dim caret = PointerAt(_document.CaretPosition.Offset)
            If caret IsNot Nothing Then CaretPosition = caret
            _rendering = False
        End Sub

        Private Sub RenderBlocks(blocks As IEnumerable(Of Block), target As Flow.BlockCollection)
            For Each block In blocks
                Dim paragraph = TryCast(block, Model.Paragraph)
                If paragraph IsNot Nothing Then
                    Dim flowParagraph As New Flow.Paragraph With {.Tag = paragraph, .TextAlignment = CType(paragraph.TextAlignment, TextAlignment), .Margin = New Thickness(0, paragraph.SpacingBefore, 0, paragraph.SpacingAfter)}
                    For Each inline In paragraph.Inlines
                        flowParagraph.Inlines.Add(RenderInline(inline))
                    Next
                    target.Add(flowParagraph)
                End If
                Dim table = TryCast(block, Model.Table)
                If table IsNot Nothing Then
                    Dim border = table.Borders.All
                    Dim brush As New SolidColorBrush(border.Color)
                    Dim thickness = If(border.Style = BorderStyle.None, 0, border.Thickness)
                    Dim flowTable As New Flow.Table With {.Tag = table, .CellSpacing = 0, .BorderBrush = brush, .BorderThickness = New Thickness(thickness)}
                    Dim group As New Flow.TableRowGroup()
                    For Each row In table.Rows
                        Dim flowRow As New Flow.TableRow With {.Tag = row}
                        For Each cell In row.Cells
                            Dim flowCell As New Flow.TableCell With {.Tag = cell, .ColumnSpan = cell.ColumnSpan, .RowSpan = cell.RowSpan, .BorderBrush = brush,
                                                                     .BorderThickness = New Thickness(thickness), .Background = New SolidColorBrush(cell.Background)}
                            RenderBlocks(cell.Blocks, flowCell.Blocks)
                            flowRow.Cells.Add(flowCell)
                        Next
                        group.Rows.Add(flowRow)
                    Next
                    flowTable.RowGroups.Add(group)
                    target.Add(flowTable)
                End If
            Next
        End Sub

        Private Function RenderInline(inline As Inline) As Flow.Inline
            Dim span = TryCast(inline, Model.Span)
            If span IsNot Nothing Then
                Dim run As New Flow.Run(span.Text) With {.Tag = span, .FontFamily = span.FontFamily, .FontSize = span.FontSize, .FontWeight = span.FontWeight,
                                                   .FontStyle = span.FontStyle, .Foreground = New SolidColorBrush(span.ForeColor)}
                If span.UnderlineDecoration Then run.TextDecorations = TextDecorations.Underline
                Return run
            End If
            Dim image = TryCast(inline, ImageInline)
            Dim floating = TryCast(inline, FloatingImageBlock)
            If floating IsNot Nothing Then image = floating.ImageInline
            If image IsNot Nothing Then
                Dim picture As New Image With {.Source = image.GetImageSource(), .Stretch = Stretch.Fill}
                If image.Width > 0 Then picture.Width = image.Width
                If image.Height > 0 Then picture.Height = image.Height
                Return New Flow.InlineUIContainer(picture) With {.Tag = inline}
            End If
            Dim container = TryCast(inline, Model.InlineUIContainer)
            Dim element = If(container Is Nothing, Nothing, container.UiElement)
            Dim host As New Flow.InlineUIContainer() With {.Tag = inline}
            If element IsNot Nothing Then
                Dim oldHost = TryCast(LogicalTreeHelper.GetParent(element), Flow.InlineUIContainer)
                If oldHost IsNot Nothing Then oldHost.Child = Nothing
                host.Child = element
                _hosted.Add(host)
            End If
            Return host
        End Function

#End Region

#Region "View to model"

        ''' <summary>The view's inlines and paragraph ends in the order of the model's running text, each with its length.</summary>
        Private Iterator Function Leaves(blocks As IEnumerable(Of Flow.Block)) As IEnumerable(Of Tuple(Of Flow.TextElement, Integer))
            For Each block In blocks
                If TypeOf block Is Flow.Section Then
                    For Each leaf In Leaves(DirectCast(block, Flow.Section).Blocks)
                        Yield leaf
                    Next
                ElseIf TypeOf block Is Flow.Paragraph Then
                    For Each leaf In InlineLeaves(DirectCast(block, Flow.Paragraph).Inlines)
                        Yield leaf
                    Next
                    Yield Tuple.Create(CType(block, Flow.TextElement), 1)
                ElseIf TypeOf block Is Flow.Table Then
                    For Each group In DirectCast(block, Flow.Table).RowGroups
                        For Each row In group.Rows
                            For Each cell In row.Cells
                                For Each leaf In Leaves(cell.Blocks)
                                    Yield leaf
                                Next
                            Next
                        Next
                    Next
                End If
            Next
        End Function

        Private Iterator Function InlineLeaves(inlines As Flow.InlineCollection) As IEnumerable(Of Tuple(Of Flow.TextElement, Integer))
            For Each inline In inlines
                If TypeOf inline Is Flow.Run Then
                    Yield Tuple.Create(CType(inline, Flow.TextElement), DirectCast(inline, Flow.Run).Text.Length)
                ElseIf TypeOf inline Is Flow.InlineUIContainer Then
                    Yield Tuple.Create(CType(inline, Flow.TextElement), 1)
                ElseIf TypeOf inline Is Flow.Span Then
                    For Each leaf In InlineLeaves(DirectCast(inline, Flow.Span).Inlines)
                        Yield leaf
                    Next
                End If
            Next
        End Function

        ''' <summary>The model offset of a place in the view.</summary>
        Friend Function OffsetOf(pointer As Flow.TextPointer) As Integer
            Dim offset = 0
            For Each leaf In Leaves(MyBase.Document.Blocks)
                Dim element = leaf.Item1
                If TypeOf element Is Flow.Run Then
                    If element.ContentStart.CompareTo(pointer) <= 0 AndAlso element.ContentEnd.CompareTo(pointer) >= 0 Then Return offset + element.ContentStart.GetOffsetToPosition(pointer)
                    If element.ElementStart.CompareTo(pointer) >= 0 Then Return offset
                ElseIf TypeOf element Is Flow.Paragraph Then
                    If element.ContentEnd.CompareTo(pointer) >= 0 Then Return offset
                ElseIf element.ElementStart.CompareTo(pointer) >= 0 Then
                    Return offset
                End If
                offset += leaf.Item2
            Next
            Return Math.Max(0, offset - 1)
        End Function

        ''' <summary>The place in the view of a model offset.</summary>
        Private Function PointerAt(offset As Integer) As Flow.TextPointer
            Dim position = 0
            For Each leaf In Leaves(MyBase.Document.Blocks)
                Dim element = leaf.Item1
                If TypeOf element Is Flow.Run Then
                    If offset <= position + leaf.Item2 Then Return element.ContentStart.GetPositionAtOffset(offset - position)
                ElseIf offset <= position Then
                    Return If(TypeOf element Is Flow.Paragraph, element.ContentEnd, element.ElementStart)
                End If
                position += leaf.Item2
            Next
            Return MyBase.Document.ContentEnd
        End Function

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If Not _rendering Then _dirty = True
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As RoutedEventArgs)
            MyBase.OnSelectionChanged(e)
            If _rendering OrElse _syncing OrElse _dirty OrElse _document Is Nothing Then Return
            _syncing = True
            _document.CaretPosition.Offset = OffsetOf(CaretPosition)
            If Selection.IsEmpty Then
                _document.Selection.Clear()
            Else
                _document.Selection.SetRange(OffsetOf(Selection.Start), OffsetOf(Selection.End))
            End If
            _syncing = False
        End Sub

        ''' <summary>Reads the view back into the document after the user has typed.</summary>
        Private Sub Sync()
            If Not _dirty OrElse _document Is Nothing Then Return
            _dirty = False
            _syncing = True
            Dim sections = MyBase.Document.Blocks.OfType(Of Flow.Section)().ToList()
            Dim kept = _document.Sections.ToList()
            _document.Sections.Clear()
            For Each flowSection In sections
                Dim section = If(TryCast(flowSection.Tag, Model.Section), New Model.Section())
                section.Blocks.Clear()
                ReadBlocks(flowSection.Blocks, section.Blocks)
                _document.Sections.Add(section)
            Next
            Dim loose = MyBase.Document.Blocks.Where(Function(b) Not TypeOf b Is Flow.Section).ToList()
            If loose.Count > 0 Then
                If _document.Sections.Count = 0 Then
                    _document.Sections.Add(If(kept.FirstOrDefault(), New Model.Section()))
                    _document.Sections.Last.Blocks.Clear()
                End If
                ReadBlocks(loose, _document.Sections.Last.Blocks)
            End If
            _document.CaretPosition.Offset = OffsetOf(CaretPosition)
            If Selection.IsEmpty Then
                _document.Selection.Clear()
            Else
                _document.Selection.SetRange(OffsetOf(Selection.Start), OffsetOf(Selection.End))
            End If
            _syncing = False
        End Sub

        Private Shared Sub ReadBlocks(blocks As IEnumerable(Of Flow.Block), target As DocumentElementCollection(Of Block))
            For Each block In blocks.ToList()
                If TypeOf block Is Flow.Section Then
                    ReadBlocks(DirectCast(block, Flow.Section).Blocks, target)
                ElseIf TypeOf block Is Flow.Paragraph Then
                    Dim flowParagraph = DirectCast(block, Flow.Paragraph)
                    Dim paragraph As New Model.Paragraph With {.TextAlignment = CType(flowParagraph.TextAlignment, RadTextAlignment)}
                    ReadInlines(flowParagraph.Inlines, paragraph.Inlines)
                    target.Add(paragraph)
                ElseIf TypeOf block Is Flow.Table Then
                    Dim flowTable = DirectCast(block, Flow.Table)
                    Dim old = TryCast(flowTable.Tag, Model.Table)
                    Dim table As New Model.Table()
                    If old IsNot Nothing Then
                        table.Tag = old.Tag
                        table.Borders = old.Borders
                        table.PreferredWidth = old.PreferredWidth
                    End If
                    For Each group In flowTable.RowGroups
                        For Each flowRow In group.Rows
                            Dim row As New Model.TableRow()
                            For Each flowCell In flowRow.Cells
                                Dim cell As New Model.TableCell With {.ColumnSpan = flowCell.ColumnSpan, .RowSpan = flowCell.RowSpan}
                                Dim oldCell = TryCast(flowCell.Tag, Model.TableCell)
                                If oldCell IsNot Nothing Then
                                    cell.TextAlignment = oldCell.TextAlignment
                                    cell.VerticalAlignment = oldCell.VerticalAlignment
                                    cell.PreferredWidth = oldCell.PreferredWidth
                                    cell.Background = oldCell.Background
                                End If
                                ReadBlocks(flowCell.Blocks, cell.Blocks)
                                row.Cells.Add(cell)
                            Next
                            table.Rows.Add(row)
                        Next
                    Next
                    target.Add(table)
                End If
            Next
        End Sub

        Private Shared Sub ReadInlines(inlines As Flow.InlineCollection, target As DocumentElementCollection(Of Inline))
            For Each inline In inlines.ToList()
                If TypeOf inline Is Flow.Run Then
                    Dim run = DirectCast(inline, Flow.Run)
                    Dim brush = TryCast(run.Foreground, SolidColorBrush)
                    target.Add(New Model.Span(run.Text) With {.FontFamily = run.FontFamily, .FontSize = run.FontSize, .FontWeight = run.FontWeight, .FontStyle = run.FontStyle,
                                                             .ForeColor = If(brush Is Nothing, Colors.Black, brush.Color),
                                                             .UnderlineDecoration = run.TextDecorations IsNot Nothing AndAlso run.TextDecorations.Count > 0})
                ElseIf TypeOf inline Is Flow.InlineUIContainer Then
                    Dim model = TryCast(inline.Tag, Inline)
                    If model Is Nothing Then
                        Dim element = DirectCast(inline, Flow.InlineUIContainer).Child
                        model = New Model.InlineUIContainer(element, If(element Is Nothing, Size.Empty, element.RenderSize))
                    End If
                    target.Add(model)
                ElseIf TypeOf inline Is Flow.Span Then
                    ReadInlines(DirectCast(inline, Flow.Span).Inlines, target)
                End If
            Next
        End Sub

#End Region
    End Class

    ''' <summary>Maps points of the view to document positions.</summary>
    Public Class DocumentPresenter

        Private ReadOnly _owner As RadRichTextBox

        Friend Sub New(owner As RadRichTextBox)
            _owner = owner
        End Sub

        Public Function GetDocumentPositionFromViewPoint(point As Point) As DocumentPosition
            Dim doc = _owner.Document
            Dim pointer = _owner.GetPositionFromPoint(point, True)
            Return New DocumentPosition(doc) With {.Offset = If(pointer Is Nothing, doc.CaretPosition.Offset, _owner.OffsetOf(pointer))}
        End Function
    End Class

End Namespace
