' Stand-in for Telerik UI for WPF: the rich text document model. A document holds sections of blocks (paragraphs and
' tables); paragraphs hold inlines (spans of text, images, UI containers). Positions are character offsets in the
' document's running text, where every non-text inline and every paragraph end counts as one character.
Imports System.IO
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents.Model.Styles

Namespace Telerik.Windows.Documents.Layout

    Public Enum RadTextAlignment
        Left
        Center
        Right
        Justify
    End Enum

    Public Enum RadVerticalAlignment
        Top
        Center
        Bottom
    End Enum

    ''' <summary>The laid-out box of a document element; here only the element it shows.</summary>
    Public Class LayoutBox

        Public Sub New(element As Model.DocumentElement)
            AssociatedDocumentElement = element
        End Sub

        Public ReadOnly Property AssociatedDocumentElement As Model.DocumentElement
    End Class

    Public Class SpanLayoutBox
        Inherits LayoutBox

        Public Sub New(span As Model.Span)
            MyBase.New(span)
        End Sub

        Public ReadOnly Property AssociatedSpan As Model.Span
            Get
                Return DirectCast(AssociatedDocumentElement, Model.Span)
            End Get
        End Property
    End Class

End Namespace

Namespace Telerik.Windows.Documents.Model.Styles

    ''' <summary>Character formatting taken from a span, to give to new text.</summary>
    Public Class StyleDefinition
        Public Property FontFamily As FontFamily
        Public Property FontSize As Double
        Public Property FontWeight As FontWeight
        Public Property FontStyle As FontStyle
        Public Property ForeColor As Color
        Public Property UnderlineDecoration As Boolean
    End Class

End Namespace

Namespace Telerik.Windows.Documents.Model

    Public MustInherit Class DocumentElement

        Public Property Parent As DocumentElement
        Public Property Tag As String

        ''' <summary>The document the element belongs to, once it is placed in one.</summary>
        Public ReadOnly Property Document As RadDocument
            Get
                Dim current = Me
                While current IsNot Nothing AndAlso Not TypeOf current Is RadDocument
                    current = current.Parent
                End While
                Return DirectCast(current, RadDocument)
            End Get
        End Property

        Friend Sub Changed()
            Dim doc = Document
            If doc IsNot Nothing Then doc.OnChanged()
        End Sub
    End Class

    ''' <summary>Child list that sets the children's Parent and tells the document of changes.</summary>
    Public Class DocumentElementCollection(Of T As DocumentElement)
        Inherits ObjectModel.Collection(Of T)

        Private ReadOnly _owner As DocumentElement

        Public Sub New(owner As DocumentElement)
            _owner = owner
        End Sub

        Public Sub AddAfter(existing As T, item As T)
            Insert(IndexOf(existing) + 1, item)
        End Sub

        Public ReadOnly Property First As T
            Get
                Return If(Count = 0, Nothing, Me(0))
            End Get
        End Property

        Public ReadOnly Property Last As T
            Get
                Return If(Count = 0, Nothing, Me(Count - 1))
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
            _owner.Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.Parent = _owner
            MyBase.SetItem(index, item)
            _owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            _owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each child In Me
                child.Parent = Nothing
            Next
            MyBase.ClearItems()
            _owner.Changed()
        End Sub
    End Class

    Public MustInherit Class Block
        Inherits DocumentElement

        ''' <summary>The boxes of the block's parts: a paragraph's inlines, a table's rows.</summary>
        Public ReadOnly Property Children As List(Of LayoutBox)
            Get
                Return Parts().Select(Function(part) If(TypeOf part Is Span, New SpanLayoutBox(DirectCast(part, Span)), New LayoutBox(part))).ToList()
            End Get
        End Property

        Friend MustOverride Function Parts() As IEnumerable(Of DocumentElement)
    End Class

    Public MustInherit Class Inline
        Inherits DocumentElement

        ''' <summary>Characters the inline takes in the running text.</summary>
        Friend Overridable ReadOnly Property Length As Integer
            Get
                Return 1
            End Get
        End Property

        Friend Overridable Function RunningText() As String
            Return ChrW(&HFFFC)
        End Function
    End Class

    Public Class Span
        Inherits Inline

        Private _text As String = ""

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Friend Overrides Function RunningText() As String
            Return _text
        End Function

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Friend Overrides ReadOnly Property Length As Integer
            Get
                Return _text.Length
            End Get
        End Property

        Public Property FontFamily As FontFamily = New FontFamily("Segoe UI")
        Public Property FontSize As Double = 12
        Public Property FontWeight As FontWeight = FontWeights.Normal
        Public Property FontStyle As FontStyle = FontStyles.Normal
        Public Property ForeColor As Color = Colors.Black
        Public Property UnderlineDecoration As Boolean

        Public Function ExtractStyleFromProperties() As StyleDefinition
            Return New StyleDefinition With {.FontFamily = FontFamily, .FontSize = FontSize, .FontWeight = FontWeight, .FontStyle = FontStyle,
                                             .ForeColor = ForeColor, .UnderlineDecoration = UnderlineDecoration}
        End Function

        ''' <summary>
        ''' In this stub weight, style, colour and underline are always copied, since a
        ''' StyleDefinition here cannot leave them unset; only a missing font family or a size of
        ''' zero or less keeps the span's own value. Telerik's StyleDefinition applies only the
        ''' properties it actually holds.
        ''' </summary>
        Public Sub ApplyStyle(style As StyleDefinition)
            If style Is Nothing Then Return
            If style.FontFamily IsNot Nothing Then FontFamily = style.FontFamily
            If style.FontSize > 0 Then FontSize = style.FontSize
            FontWeight = style.FontWeight
            FontStyle = style.FontStyle
            ForeColor = style.ForeColor
            UnderlineDecoration = style.UnderlineDecoration
        End Sub

        ''' <summary>A span with the same formatting and the given text.</summary>
        Friend Function CopyWith(text As String) As Span
            Dim copy As New Span(text)
            copy.ApplyStyle(ExtractStyleFromProperties())
            Return copy
        End Function
    End Class

    ''' <summary>A picture in the text, from a stream, a Uri or raw bytes.</summary>
    Public Class ImageInline
        Inherits Inline

        Private _uriSource As Uri
        Private _data As Byte()

        Public Sub New()
        End Sub

        ''' <summary>Takes the whole picture in the stream, from its start when the stream can seek.</summary>
        Public Sub New(stream As Stream)
            If stream.CanSeek Then stream.Position = 0
            Using copy As New MemoryStream()
                stream.CopyTo(copy)
                _data = copy.ToArray()
            End Using
            SizeFromData()
        End Sub

        Public Sub New(uriSource As Uri)
            Me.UriSource = uriSource
        End Sub

        Public Property Width As Double
        Public Property Height As Double

        Public Property Size As Size
            Get
                Return New Size(Width, Height)
            End Get
            Set(value As Size)
                If value.IsEmpty Then
                    Width = 0
                    Height = 0
                Else
                    Width = value.Width
                    Height = value.Height
                End If
                Changed()
            End Set
        End Property

        ''' <summary>Setting it loads the picture from the Uri (a file or any source WPF reads).</summary>
        Public Property UriSource As Uri
            Get
                Return _uriSource
            End Get
            Set(value As Uri)
                _uriSource = value
                _data = Nothing
                If value IsNot Nothing AndAlso value.IsAbsoluteUri AndAlso value.IsFile AndAlso File.Exists(value.LocalPath) Then
                    _data = File.ReadAllBytes(value.LocalPath)
                    If Width = 0 AndAlso Height = 0 Then SizeFromData()
                End If
                Changed()
            End Set
        End Property

        ''' <summary>The encoded picture, or Nothing when it only has a Uri that could not be read.</summary>
        Public Property RawData As Byte()
            Get
                Return _data
            End Get
            Set(value As Byte())
                _data = value
                Changed()
            End Set
        End Property

        Public Property Extension As String = "png"

        Public Function GetImageSource() As ImageSource
            Try
                Dim image As New BitmapImage()
                image.BeginInit()
                image.CacheOption = BitmapCacheOption.OnLoad
                If _data IsNot Nothing Then
                    image.StreamSource = New MemoryStream(_data)
                ElseIf _uriSource IsNot Nothing Then
                    image.UriSource = _uriSource
                Else
                    Return Nothing
                End If
                image.EndInit()
                Return image
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Sub SizeFromData()
            Dim source = TryCast(GetImageSource(), BitmapSource)
            If source Is Nothing Then Return
            Width = source.PixelWidth
            Height = source.PixelHeight
        End Sub
    End Class

    ''' <summary>A picture that floats beside the text.</summary>
    Public Class FloatingImageBlock
        Inherits Inline

        Public Sub New()
            Me.New(New ImageInline())
        End Sub

        Public Sub New(imageInline As ImageInline)
            Me.ImageInline = imageInline
            imageInline.Parent = Me
        End Sub

        Public ReadOnly Property ImageInline As ImageInline
    End Class

    ''' <summary>A WPF element placed in the text.</summary>
    Public Class InlineUIContainer
        Inherits Inline

        Public Sub New()
        End Sub

        Public Sub New(uiElement As UIElement, size As Size)
            Me.UiElement = uiElement
            Me.Size = size
        End Sub

        Public Property UiElement As UIElement
        Public Property Width As Double
        Public Property Height As Double

        Public Property Size As Size
            Get
                Return New Size(Width, Height)
            End Get
            Set(value As Size)
                Width = If(value.IsEmpty, 0, value.Width)
                Height = If(value.IsEmpty, 0, value.Height)
            End Set
        End Property
    End Class

    Public Class Paragraph
        Inherits Block

        Public Sub New()
            Inlines = New DocumentElementCollection(Of Inline)(Me)
        End Sub

        Public ReadOnly Property Inlines As DocumentElementCollection(Of Inline)

        Public Shadows ReadOnly Property Children As DocumentElementCollection(Of Inline)
            Get
                Return Inlines
            End Get
        End Property

        Friend Overrides Function Parts() As IEnumerable(Of DocumentElement)
            Return Inlines
        End Function

        Public Property TextAlignment As RadTextAlignment = RadTextAlignment.Left
        Public Property SpacingAfter As Double
        Public Property SpacingBefore As Double
    End Class

    ''' <summary>
    ''' This stub has only four border styles, where Telerik's BorderStyle has more, such as double
    ''' lines.
    ''' </summary>
    Public Enum BorderStyle
        None
        [Single]
        Dotted
        Dashed
    End Enum

    Public Class Border

        Public Sub New()
            Me.New(1, BorderStyle.Single, Colors.Black)
        End Sub

        Public Sub New(thickness As Double, style As BorderStyle, color As Color)
            Me.Thickness = thickness
            Me.Style = style
            Me.Color = color
        End Sub

        Public ReadOnly Property Thickness As Double
        Public ReadOnly Property Style As BorderStyle
        Public ReadOnly Property Color As Color
    End Class

    Public Class TableBorders

        Public Sub New()
            Me.New(New Border(0, BorderStyle.None, Colors.Transparent))
        End Sub

        ''' <summary>The same border on every side and between cells.</summary>
        Public Sub New(all As Border)
            Me.All = all
        End Sub

        Public ReadOnly Property All As Border
    End Class

    Public Enum TableWidthUnitType
        Auto
        Fixed
        Percent
    End Enum

    Public Class TableWidthUnit

        Public Sub New(type As TableWidthUnitType, value As Double)
            Me.Type = type
            Me.Value = value
        End Sub

        Public Sub New(value As Double)
            Me.New(TableWidthUnitType.Fixed, value)
        End Sub

        Public ReadOnly Property Type As TableWidthUnitType
        Public ReadOnly Property Value As Double
    End Class

    Public Class Table
        Inherits Block

        Public Sub New()
            Rows = New DocumentElementCollection(Of TableRow)(Me)
        End Sub

        Public Sub New(rowCount As Integer, columnCount As Integer)
            Me.New()
            For r = 1 To rowCount
                Dim row As New TableRow()
                For c = 1 To columnCount
                    Dim cell As New TableCell()
                    cell.Blocks.Add(New Paragraph())
                    row.Cells.Add(cell)
                Next
                Rows.Add(row)
            Next
        End Sub

        Public ReadOnly Property Rows As DocumentElementCollection(Of TableRow)

        Public Shadows ReadOnly Property Children As DocumentElementCollection(Of TableRow)
            Get
                Return Rows
            End Get
        End Property

        Friend Overrides Function Parts() As IEnumerable(Of DocumentElement)
            Return Rows
        End Function

        Public Property Borders As New TableBorders()
        Public Property PreferredWidth As TableWidthUnit

        Public Sub AddRow(row As TableRow)
            Rows.Add(row)
        End Sub
    End Class

    Public Class TableRow
        Inherits DocumentElement

        Public Sub New()
            Cells = New DocumentElementCollection(Of TableCell)(Me)
        End Sub

        Public ReadOnly Property Cells As DocumentElementCollection(Of TableCell)

        Public ReadOnly Property Children As DocumentElementCollection(Of TableCell)
            Get
                Return Cells
            End Get
        End Property
    End Class

    Public Class TableCell
        Inherits DocumentElement

        Public Sub New()
            Blocks = New DocumentElementCollection(Of Block)(Me)
        End Sub

        Public ReadOnly Property Blocks As DocumentElementCollection(Of Block)

        Public ReadOnly Property Children As DocumentElementCollection(Of Block)
            Get
                Return Blocks
            End Get
        End Property

        Public Property ColumnSpan As Integer = 1
        Public Property RowSpan As Integer = 1
        Public Property TextAlignment As RadTextAlignment = RadTextAlignment.Left
        Public Property VerticalAlignment As RadVerticalAlignment = RadVerticalAlignment.Top
        Public Property PreferredWidth As TableWidthUnit
        Public Property Background As Color = Colors.Transparent

        ''' <summary>The grid column the cell starts in: the column spans of the cells before it in its row.</summary>
        Public ReadOnly Property GridColumnIndex As Integer
            Get
                Dim row = TryCast(Parent, TableRow)
                If row Is Nothing Then Return 0
                Return row.Cells.TakeWhile(Function(c) c IsNot Me).Sum(Function(c) c.ColumnSpan)
            End Get
        End Property
    End Class

    ''' <summary>A header or footer: its own small document.</summary>
    Public Class HeaderFooterBase
        Public Property Body As RadDocument
    End Class

    Public Class Header
        Inherits HeaderFooterBase
    End Class

    Public Class Footer
        Inherits HeaderFooterBase
    End Class

    Public Class Headers
        Public Property [Default] As New Header()
    End Class

    Public Class Footers
        Public Property [Default] As New Footer()
    End Class

    Public Class Section
        Inherits DocumentElement

        Public Sub New()
            Blocks = New DocumentElementCollection(Of Block)(Me)
        End Sub

        Public ReadOnly Property Blocks As DocumentElementCollection(Of Block)

        Public ReadOnly Property Children As DocumentElementCollection(Of Block)
            Get
                Return Blocks
            End Get
        End Property

        Public Property Headers As New Headers()
        Public Property Footers As New Footers()
    End Class

End Namespace

Namespace Telerik.Windows.Documents.Utils

    Public Class NotifiableCollection(Of T)
        Inherits ObservableCollection(Of T)
    End Class

End Namespace
