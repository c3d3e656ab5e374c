' Stand-in for Telerik UI for WPF: the document, its positions, selection and text search. Edits are made at
' character offsets of the running text; positions that track changes move with the edits.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Telerik.Windows.Documents
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents.Model.Styles
Imports Telerik.Windows.Documents.Selection
Imports Telerik.Windows.Documents.TextSearch

Namespace Telerik.Windows.Documents.Model

    Public Class RadDocument
        Inherits DocumentElement

        Private ReadOnly _tracked As New List(Of WeakReference(Of DocumentPosition))
        Private _suspend As Integer

        Public Sub New()
            Sections = New DocumentElementCollection(Of Section)(Me)
            CaretPosition = New DocumentPosition(Me, True)
            Selection = New DocumentSelection()
        End Sub

        Public ReadOnly Property Sections As DocumentElementCollection(Of Section)

        Public ReadOnly Property Children As DocumentElementCollection(Of Section)
            Get
                Return Sections
            End Get
        End Property

        Public ReadOnly Property CaretPosition As DocumentPosition
        Public ReadOnly Property Selection As DocumentSelection

        ''' <summary>Raised after any change of the content.</summary>
        Public Event DocumentContentChanged As EventHandler

        Friend Sub OnChanged()
            If _suspend = 0 Then RaiseEvent DocumentContentChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub Track(position As DocumentPosition)
            _tracked.Add(New WeakReference(Of DocumentPosition)(position))
        End Sub

        Friend Sub Untrack(position As DocumentPosition)
            _tracked.RemoveAll(Function(w)
                                   Dim p As DocumentPosition = Nothing
                                   Return Not w.TryGetTarget(p) OrElse p Is position
                               End Function)
        End Sub

        Private Sub ShiftPositions(adjust As Func(Of Integer, Integer))
            For Each w In _tracked.ToList()
                Dim p As DocumentPosition = Nothing
                If w.TryGetTarget(p) Then p.Offset = adjust(p.Offset)
            Next
        End Sub

#Region "Running text"

        ''' <summary>One piece of the running text: an inline of a paragraph, or the paragraph's end (Inline Nothing).</summary>
        Friend Class Piece
            Public Paragraph As Paragraph
            Public Inline As Inline
            Public Start As Integer
            Public Length As Integer
        End Class

        Friend Function Pieces() As List(Of Piece)
            Dim result As New List(Of Piece)
            Dim offset = 0
            For Each section In Sections
                AddPieces(section.Blocks, result, offset)
            Next
            Return result
        End Function

        Private Shared Sub AddPieces(blocks As IEnumerable(Of Block), result As List(Of Piece), ByRef offset As Integer)
            For Each block In blocks
                Dim paragraph = TryCast(block, Paragraph)
                If paragraph IsNot Nothing Then
                    For Each inline In paragraph.Inlines
                        result.Add(New Piece With {.Paragraph = paragraph, .Inline = inline, .Start = offset, .Length = inline.Length})
                        offset += inline.Length
                    Next
                    result.Add(New Piece With {.Paragraph = paragraph, .Start = offset, .Length = 1})
                    offset += 1
                End If
                Dim table = TryCast(block, Table)
                If table IsNot Nothing Then
                    For Each row In table.Rows
                        For Each cell In row.Cells
                            AddPieces(cell.Blocks, result, offset)
                        Next
                    Next
                End If
            Next
        End Sub

        ''' <summary>The document as text: paragraph ends are line breaks, pictures and UI elements one object character.</summary>
        Public Function GetText() As String
            Dim text As New StringBuilder()
            For Each piece In Pieces()
                text.Append(If(piece.Inline Is Nothing, vbLf, piece.Inline.RunningText()))
            Next
            Return text.ToString()
        End Function

        Friend ReadOnly Property Length As Integer
            Get
                Dim all = Pieces()
                Return If(all.Count = 0, 0, all.Last().Start + all.Last().Length)
            End Get
        End Property

        ''' <summary>The first offset of an element (an inline, a block, a cell ...).</summary>
        Friend Function OffsetOf(element As DocumentElement) As Integer
            For Each piece In Pieces()
                Dim current As DocumentElement = If(CType(piece.Inline, DocumentElement), piece.Paragraph)
                While current IsNot Nothing
                    If current Is element Then Return piece.Start
                    current = current.Parent
                End While
            Next
            Return 0
        End Function

        ''' <summary>The span holding the character before the offset (or the one at it).</summary>
        Friend Function SpanAt(offset As Integer) As Span
            Dim found As Span = Nothing
            For Each piece In Pieces()
                Dim span = TryCast(piece.Inline, Span)
                If span IsNot Nothing AndAlso piece.Start < offset AndAlso offset <= piece.Start + piece.Length Then Return span
                If span IsNot Nothing AndAlso found Is Nothing AndAlso piece.Start = offset Then found = span
            Next
            Return found
        End Function

        ''' <summary>The picture or UI element that starts at the offset, if any.</summary>
        Friend Function ObjectAt(offset As Integer) As Inline
            For Each piece In Pieces()
                If piece.Start = offset AndAlso piece.Inline IsNot Nothing AndAlso Not TypeOf piece.Inline Is Span Then Return piece.Inline
            Next
            Return Nothing
        End Function

        ''' <summary>Makes sure there is a paragraph to write into.</summary>
        Friend Sub EnsureParagraph()
            If Pieces().Count > 0 Then Return
            If Sections.Count = 0 Then Sections.Add(New Section())
            Sections.Last.Blocks.Add(New Paragraph())
        End Sub

        ''' <summary>Splits the inline at the offset so that an insertion can go between two inlines; returns the paragraph and index to insert at.</summary>
        Private Function SplitAt(offset As Integer) As Tuple(Of Paragraph, Integer)
            EnsureParagraph()
            Dim all = Pieces()
            offset = Math.Max(0, Math.Min(offset, all.Last().Start + all.Last().Length - 1))
            For Each piece In all
                If offset < piece.Start OrElse offset >= piece.Start + Math.Max(1, piece.Length) Then
                    If Not (piece.Length = 0 AndAlso offset = piece.Start) Then Continue For
                End If
                Dim inlines = piece.Paragraph.Inlines
                If piece.Inline Is Nothing Then Return Tuple.Create(piece.Paragraph, inlines.Count)
                Dim index = inlines.IndexOf(piece.Inline)
                Dim local = offset - piece.Start
                Dim span = TryCast(piece.Inline, Span)
                If local = 0 OrElse span Is Nothing Then Return Tuple.Create(piece.Paragraph, index)
                Dim rest = span.CopyWith(span.Text.Substring(local))
                span.Text = span.Text.Substring(0, local)
                inlines.Insert(index + 1, rest)
                Return Tuple.Create(piece.Paragraph, index + 1)
            Next
            Dim lastPiece = all.Last()
            Return Tuple.Create(lastPiece.Paragraph, lastPiece.Paragraph.Inlines.Count)
        End Function

        Friend Sub InsertText(offset As Integer, text As String, style As StyleDefinition)
            If String.IsNullOrEmpty(text) Then Return
            _suspend += 1
            Dim neighbour = SpanAt(offset)
            Dim target = SplitAt(offset)
            Dim span As New Span(text)
            If style IsNot Nothing Then
                span.ApplyStyle(style)
            ElseIf neighbour IsNot Nothing Then
                span.ApplyStyle(neighbour.ExtractStyleFromProperties())
            End If
            target.Item1.Inlines.Insert(target.Item2, span)
            _suspend -= 1
            ShiftPositions(Function(p) If(p > offset, p + text.Length, p))
            OnChanged()
        End Sub

        Friend Sub InsertInline(offset As Integer, inline As Inline)
            _suspend += 1
            Dim target = SplitAt(offset)
            target.Item1.Inlines.Insert(target.Item2, inline)
            _suspend -= 1
            Dim added = inline.Length
            ShiftPositions(Function(p) If(p > offset, p + added, p))
            OnChanged()
        End Sub

        ''' <summary>Puts the block after the text before the offset, splitting its paragraph in two.</summary>
        Friend Sub InsertBlock(offset As Integer, block As Block)
            Dim before = Length
            _suspend += 1
            Dim target = SplitAt(offset)
            Dim paragraph = target.Item1
            Dim tail As New Paragraph With {.TextAlignment = paragraph.TextAlignment}
            While paragraph.Inlines.Count > target.Item2
                Dim moved = paragraph.Inlines(target.Item2)
                paragraph.Inlines.RemoveAt(target.Item2)
                tail.Inlines.Add(moved)
            End While
            Dim blocks = ParentBlocks(paragraph)
            Dim index = blocks.IndexOf(paragraph)
            blocks.Insert(index + 1, block)
            blocks.Insert(index + 2, tail)
            _suspend -= 1
            Dim added = Length - before
            ShiftPositions(Function(p) If(p > offset, p + added, p))
            OnChanged()
        End Sub

        Private Shared Function ParentBlocks(block As Block) As DocumentElementCollection(Of Block)
            Dim section = TryCast(block.Parent, Section)
            If section IsNot Nothing Then Return section.Blocks
            Return DirectCast(block.Parent, TableCell).Blocks
        End Function

        ''' <summary>Removes the text between two offsets; a removed paragraph end joins the next paragraph to this one.</summary>
        Friend Sub DeleteText(start As Integer, [end] As Integer)
            If [end] <= start Then Return
            _suspend += 1
            Dim all = Pieces()
            For i = all.Count - 1 To 0 Step -1
                Dim piece = all(i)
                Dim pieceEnd = piece.Start + piece.Length
                If pieceEnd <= start OrElse piece.Start >= [end] Then Continue For
                If piece.Inline Is Nothing Then
                    JoinWithNext(piece.Paragraph)
                    Continue For
                End If
                Dim span = TryCast(piece.Inline, Span)
                If span IsNot Nothing Then
                    Dim from = Math.Max(start, piece.Start) - piece.Start
                    Dim upTo = Math.Min([end], pieceEnd) - piece.Start
                    span.Text = span.Text.Remove(from, upTo - from)
                    If span.Text.Length = 0 Then piece.Paragraph.Inlines.Remove(span)
                Else
                    piece.Paragraph.Inlines.Remove(piece.Inline)
                End If
            Next
            _suspend -= 1
            Dim removed = [end] - start
            ShiftPositions(Function(p) If(p > [end], p - removed, If(p > start, start, p)))
            OnChanged()
        End Sub

        Private Shared Sub JoinWithNext(paragraph As Paragraph)
            If paragraph.Parent Is Nothing Then Return
            Dim blocks = ParentBlocks(paragraph)
            Dim index = blocks.IndexOf(paragraph)
            If index + 1 >= blocks.Count Then Return
            Dim nextParagraph = TryCast(blocks(index + 1), Paragraph)
            If nextParagraph Is Nothing Then Return
            While nextParagraph.Inlines.Count > 0
                Dim moved = nextParagraph.Inlines(0)
                nextParagraph.Inlines.RemoveAt(0)
                paragraph.Inlines.Add(moved)
            End While
            blocks.Remove(nextParagraph)
        End Sub

#End Region

        ''' <summary>Writes the text at the caret with the given formatting and moves the caret after it.</summary>
        Public Sub Insert(text As String, style As StyleDefinition)
            Dim at = CaretPosition.Offset
            InsertText(at, text, style)
            CaretPosition.Offset = at + If(text, "").Length
        End Sub

        Public Sub Insert(text As String)
            Insert(text, Nothing)
        End Sub

        Public Sub DeleteRange(startPosition As DocumentPosition, endPosition As DocumentPosition)
            DeleteText(Math.Min(startPosition.Offset, endPosition.Offset), Math.Max(startPosition.Offset, endPosition.Offset))
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Documents

    ''' <summary>A place in a document: an offset in its running text. A tracking position moves with later edits.</summary>
    Public Class DocumentPosition
        Implements IDisposable

        Private _offset As Integer

        Public Sub New(document As Model.RadDocument)
            Me.New(document, False)
        End Sub

        Public Sub New(document As Model.RadDocument, trackDocumentChanges As Boolean)
            Me.Document = document
            If trackDocumentChanges Then document.Track(Me)
            IsTracking = trackDocumentChanges
        End Sub

        Public Sub New(position As DocumentPosition, trackDocumentChanges As Boolean)
            Me.New(position.Document, trackDocumentChanges)
            _offset = position.Offset
        End Sub

        Public ReadOnly Property Document As Model.RadDocument
        Public ReadOnly Property IsTracking As Boolean

        Public Property Offset As Integer
            Get
                Return _offset
            End Get
            Set(value As Integer)
                _offset = Math.Max(0, value)
            End Set
        End Property

        Public Sub MoveToPosition(position As DocumentPosition)
            If position IsNot Nothing Then Offset = position.Offset
        End Sub

        Public Sub MoveToStartOfDocumentElement(element As Model.DocumentElement)
            Offset = Document.OffsetOf(element)
        End Sub

        ''' <summary>The box of the span at the position, or Nothing where there is no text.</summary>
        Public Function GetCurrentSpanBox() As Layout.SpanLayoutBox
            ' This stub builds a new box around the span on every call, with no measured layout
            ' behind it, whereas Telerik returns the box that the position occupies in the
            ' document's laid-out tree.
            Dim span = Document.SpanAt(Offset)
            Return If(span Is Nothing, Nothing, New Layout.SpanLayoutBox(span))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If IsTracking Then Document.Untrack(Me)
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Documents.Selection

    ''' <summary>The selected stretch of a document, from a start to an end position.</summary>
    Public Class DocumentSelection

        Private _start As Integer = -1
        Private _end As Integer = -1

        Friend Sub New()
        End Sub

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return _start < 0 OrElse _end <= _start
            End Get
        End Property

        Friend ReadOnly Property StartOffset As Integer
            Get
                Return _start
            End Get
        End Property

        Friend ReadOnly Property EndOffset As Integer
            Get
                Return _end
            End Get
        End Property

        Public Sub Clear()
            _start = -1
            _end = -1
        End Sub

        Public Sub AddSelectionStart(position As DocumentPosition)
            _start = position.Offset
            _end = position.Offset
        End Sub

        Public Sub AddSelectionEnd(position As DocumentPosition)
            _end = position.Offset
            If _end < _start Then
                Dim swap = _start
                _start = _end
                _end = swap
            End If
        End Sub

        Friend Sub SetRange(start As Integer, [end] As Integer)
            _start = Math.Min(start, [end])
            _end = Math.Max(start, [end])
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Documents.TextSearch

    Public Class TextRange

        Public Sub New(startPosition As DocumentPosition, endPosition As DocumentPosition)
            Me.StartPosition = startPosition
            Me.EndPosition = endPosition
        End Sub

        Public ReadOnly Property StartPosition As DocumentPosition
        Public ReadOnly Property EndPosition As DocumentPosition
    End Class

    ''' <summary>Finds a regular expression in the document's running text.</summary>
    Public Class DocumentTextSearch

        Private ReadOnly _document As Model.RadDocument

        Public Sub New(document As Model.RadDocument)
            _document = document
        End Sub

        Public Function FindAll(pattern As String) As IEnumerable(Of TextRange)
            Dim result As New List(Of TextRange)
            For Each match As Match In Regex.Matches(_document.GetText(), pattern)
                result.Add(New TextRange(New DocumentPosition(_document) With {.Offset = match.Index},
                                         New DocumentPosition(_document) With {.Offset = match.Index + match.Length}))
            Next
            Return result
        End Function
    End Class

End Namespace
