' Stand-in for Telerik UI for WPF: the XAML and HTML format providers. Each exports what a document holds as text and
' imports that text back into a document.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Telerik.Windows.Documents.Layout
Imports Telerik.Windows.Documents.Model

Namespace Telerik.Windows.Documents.FormatProviders.Xaml

    ''' <summary>Writes a document as XML (one element per document element) and reads it back.</summary>
    Public Class XamlFormatProvider

        Public Function Export(document As RadDocument) As String
            ' The output is a namespace-free XML of this stub's own, holding only the attributes
            ' written below. Telerik's XAML format provider writes real XAML in the Telerik
            ' presentation namespace, and its import reads that XAML back.
            Return DocumentElementXml(document).ToString(SaveOptions.DisableFormatting)
        End Function

        Public Function Import(input As String) As RadDocument
            Dim document As New RadDocument()
            If String.IsNullOrWhiteSpace(input) Then Return document
            ReadDocument(XElement.Parse(input, LoadOptions.PreserveWhitespace), document)
            Return document
        End Function

        Private Shared Function DocumentElementXml(document As RadDocument) As XElement
            Dim root As New XElement("RadDocument")
            For Each section In document.Sections
                Dim xs As New XElement("Section", BlocksXml(section.Blocks))
                If section.Headers.Default.Body IsNot Nothing Then xs.Add(New XElement("Header", DocumentElementXml(section.Headers.Default.Body)))
                If section.Footers.Default.Body IsNot Nothing Then xs.Add(New XElement("Footer", DocumentElementXml(section.Footers.Default.Body)))
                root.Add(xs)
            Next
            Return root
        End Function

        Private Shared Function BlocksXml(blocks As IEnumerable(Of Block)) As IEnumerable(Of XElement)
            Dim result As New List(Of XElement)
            For Each block In blocks
                Dim paragraph = TryCast(block, Paragraph)
                If paragraph IsNot Nothing Then
                    result.Add(New XElement("Paragraph", New XAttribute("TextAlignment", paragraph.TextAlignment),
                                            New XAttribute("SpacingBefore", paragraph.SpacingBefore), New XAttribute("SpacingAfter", paragraph.SpacingAfter),
                                            paragraph.Inlines.Select(AddressOf InlineXml)))
                End If
                Dim table = TryCast(block, Table)
                If table IsNot Nothing Then
                    Dim border = table.Borders.All
                    result.Add(New XElement("Table", New XAttribute("BorderThickness", border.Thickness), New XAttribute("BorderStyle", border.Style),
                                            New XAttribute("BorderColor", border.Color.ToString()), TagXml(table),
                                            table.Rows.Select(Function(row) New XElement("TableRow", row.Cells.Select(
                                                Function(cell) New XElement("TableCell", New XAttribute("ColumnSpan", cell.ColumnSpan), New XAttribute("RowSpan", cell.RowSpan),
                                                                            New XAttribute("TextAlignment", cell.TextAlignment), New XAttribute("VerticalAlignment", cell.VerticalAlignment),
                                                                            New XAttribute("Background", cell.Background.ToString()),
                                                                            If(cell.PreferredWidth Is Nothing, Nothing, New XAttribute("PreferredWidth", cell.PreferredWidth.Type.ToString() & ":" & cell.PreferredWidth.Value.ToString(CultureInfo.InvariantCulture))),
                                                                            BlocksXml(cell.Blocks)))))))
                End If
            Next
            Return result
        End Function

        Private Shared Function InlineXml(inline As Inline) As XElement
            Dim span = TryCast(inline, Span)
            If span IsNot Nothing Then
                Return New XElement("Span", New XAttribute("FontFamily", span.FontFamily.Source), New XAttribute("FontSize", span.FontSize.ToString(CultureInfo.InvariantCulture)),
                                    New XAttribute("FontWeight", span.FontWeight.ToString()), New XAttribute("FontStyle", span.FontStyle.ToString()),
                                    New XAttribute("ForeColor", span.ForeColor.ToString()), New XAttribute("Underline", span.UnderlineDecoration),
                                    TagXml(span), span.Text)
            End If
            Dim image = TryCast(inline, ImageInline)
            If image IsNot Nothing Then Return ImageXml(image)
            Dim floating = TryCast(inline, FloatingImageBlock)
            If floating IsNot Nothing Then Return New XElement("FloatingImageBlock", TagXml(floating), ImageXml(floating.ImageInline))
            Dim container = DirectCast(inline, InlineUIContainer)
            Return New XElement("InlineUIContainer", New XAttribute("Width", container.Size.Width.ToString(CultureInfo.InvariantCulture)),
                                New XAttribute("Height", container.Size.Height.ToString(CultureInfo.InvariantCulture)), TagXml(container),
                                If(container.UiElement Is Nothing, "", System.Windows.Markup.XamlWriter.Save(container.UiElement)))
        End Function

        Private Shared Function TagXml(element As DocumentElement) As XAttribute
            Return If(element.Tag Is Nothing, Nothing, New XAttribute("Tag", element.Tag))
        End Function

        Private Shared Function ImageXml(image As ImageInline) As XElement
            Return New XElement("ImageInline", New XAttribute("Width", image.Width.ToString(CultureInfo.InvariantCulture)),
                                New XAttribute("Height", image.Height.ToString(CultureInfo.InvariantCulture)), New XAttribute("Extension", image.Extension), TagXml(image),
                                If(image.UriSource Is Nothing, Nothing, New XAttribute("UriSource", image.UriSource.OriginalString)),
                                If(image.RawData Is Nothing, Nothing, New XAttribute("RawData", Convert.ToBase64String(image.RawData))))
        End Function

        Private Shared Sub ReadDocument(root As XElement, document As RadDocument)
            For Each xs In root.Elements("Section")
                Dim section As New Section()
                ReadBlocks(xs, section.Blocks)
                Dim header = xs.Element("Header")
                If header IsNot Nothing Then
                    section.Headers.Default.Body = New RadDocument()
                    ReadDocument(header.Element("RadDocument"), section.Headers.Default.Body)
                End If
                Dim footer = xs.Element("Footer")
                If footer IsNot Nothing Then
                    section.Footers.Default.Body = New RadDocument()
                    ReadDocument(footer.Element("RadDocument"), section.Footers.Default.Body)
                End If
                document.Sections.Add(section)
            Next
        End Sub

        Private Shared Function Number(element As XElement, name As String) As Double
            Dim value = element.Attribute(name)
            Return If(value Is Nothing, 0, Double.Parse(value.Value, CultureInfo.InvariantCulture))
        End Function

        Private Shared Function Text(element As XElement, name As String) As String
            Dim value = element.Attribute(name)
            Return If(value Is Nothing, Nothing, value.Value)
        End Function

        Private Shared Function ParseColor(value As String, fallback As Color) As Color
            If String.IsNullOrEmpty(value) Then Return fallback
            Return CType(ColorConverter.ConvertFromString(value), Color)
        End Function

        Private Shared Sub ReadBlocks(parent As XElement, target As DocumentElementCollection(Of Block))
            For Each xb In parent.Elements()
                If xb.Name = "Paragraph" Then
                    Dim paragraph As New Paragraph With {.TextAlignment = CType([Enum].Parse(GetType(RadTextAlignment), Text(xb, "TextAlignment")), RadTextAlignment),
                                                         .SpacingBefore = Number(xb, "SpacingBefore"), .SpacingAfter = Number(xb, "SpacingAfter")}
                    For Each xi In xb.Elements()
                        paragraph.Inlines.Add(ReadInline(xi))
                    Next
                    target.Add(paragraph)
                ElseIf xb.Name = "Table" Then
                    Dim table As New Table With {.Tag = Text(xb, "Tag"), .Borders = New TableBorders(New Border(Number(xb, "BorderThickness"),
                        CType([Enum].Parse(GetType(BorderStyle), Text(xb, "BorderStyle")), BorderStyle), ParseColor(Text(xb, "BorderColor"), Colors.Black)))}
                    For Each xr In xb.Elements("TableRow")
                        Dim row As New TableRow()
                        For Each xc In xr.Elements("TableCell")
                            Dim cell As New TableCell With {.ColumnSpan = CInt(Number(xc, "ColumnSpan")), .RowSpan = CInt(Number(xc, "RowSpan")),
                                .TextAlignment = CType([Enum].Parse(GetType(RadTextAlignment), Text(xc, "TextAlignment")), RadTextAlignment),
                                .VerticalAlignment = CType([Enum].Parse(GetType(RadVerticalAlignment), Text(xc, "VerticalAlignment")), RadVerticalAlignment),
                                .Background = ParseColor(Text(xc, "Background"), Colors.Transparent)}
                            Dim width = Text(xc, "PreferredWidth")
                            If width IsNot Nothing Then
                                Dim parts = width.Split(":"c)
                                cell.PreferredWidth = New TableWidthUnit(CType([Enum].Parse(GetType(TableWidthUnitType), parts(0)), TableWidthUnitType), Double.Parse(parts(1), CultureInfo.InvariantCulture))
                            End If
                            ReadBlocks(xc, cell.Blocks)
                            row.Cells.Add(cell)
                        Next
                        table.Rows.Add(row)
                    Next
                    target.Add(table)
                End If
            Next
        End Sub

        Private Shared Function ReadInline(xi As XElement) As Inline
            Select Case xi.Name.LocalName
                Case "Span"
                    Return New Span(xi.Value) With {.Tag = Text(xi, "Tag"), .FontFamily = New FontFamily(Text(xi, "FontFamily")), .FontSize = Number(xi, "FontSize"),
                        .FontWeight = CType(New FontWeightConverter().ConvertFromInvariantString(Text(xi, "FontWeight")), FontWeight),
                        .FontStyle = CType(New FontStyleConverter().ConvertFromInvariantString(Text(xi, "FontStyle")), FontStyle),
                        .ForeColor = ParseColor(Text(xi, "ForeColor"), Colors.Black), .UnderlineDecoration = Boolean.Parse(Text(xi, "Underline"))}
                Case "ImageInline"
                    Return ReadImage(xi)
                Case "FloatingImageBlock"
                    Return New FloatingImageBlock(ReadImage(xi.Element("ImageInline"))) With {.Tag = Text(xi, "Tag")}
                Case Else
                    Dim element = If(String.IsNullOrEmpty(xi.Value), Nothing, TryCast(System.Windows.Markup.XamlReader.Parse(xi.Value), UIElement))
                    Return New InlineUIContainer(element, New Size(Number(xi, "Width"), Number(xi, "Height"))) With {.Tag = Text(xi, "Tag")}
            End Select
        End Function

        Private Shared Function ReadImage(xi As XElement) As ImageInline
            Dim image As New ImageInline With {.Tag = Text(xi, "Tag"), .Extension = If(Text(xi, "Extension"), "png")}
            Dim uri = Text(xi, "UriSource")
            If uri IsNot Nothing Then image.UriSource = New Uri(uri, UriKind.RelativeOrAbsolute)
            Dim data = Text(xi, "RawData")
            If data IsNot Nothing Then image.RawData = Convert.FromBase64String(data)
            image.Width = Number(xi, "Width")
            image.Height = Number(xi, "Height")
            Return image
        End Function
    End Class

End Namespace

Namespace Telerik.Windows.Documents.FormatProviders.Html

    ''' <summary>
    ''' ImageExportingEvent raises no event in this stub and acts as UriSource does. In Telerik,
    ''' that mode fires the ImageExporting event of the export settings so the caller can supply
    ''' each picture's source.
    ''' </summary>
    Public Enum ImageExportMode
        ''' <summary>Pictures keep the address they came from (embedded when they have none).</summary>
        UriSource
        ''' <summary>Like UriSource.</summary>
        ImageExportingEvent
        ''' <summary>Pictures are embedded in the HTML as base64 data.</summary>
        AutomaticInline
    End Enum

    Public Class HtmlExportSettings
        Public Property ImageExportMode As ImageExportMode = ImageExportMode.AutomaticInline
    End Class

    ''' <summary>Writes a document as HTML (paragraphs, styled spans, tables, pictures) and reads such HTML back.</summary>
    Public Class HtmlFormatProvider

        Public Property ExportSettings As New HtmlExportSettings()

        Public Function Export(document As RadDocument) As String
            Dim html As New StringBuilder()
            html.Append("<html><head><meta charset=""utf-8"" /></head><body>")
            For Each section In document.Sections
                WriteBlocks(section.Blocks, html)
            Next
            html.Append("</body></html>")
            Return html.ToString()
        End Function

        Private Sub WriteBlocks(blocks As IEnumerable(Of Block), html As StringBuilder)
            For Each block In blocks
                Dim paragraph = TryCast(block, Paragraph)
                If paragraph IsNot Nothing Then
                    html.Append("<p style=""margin:0;text-align:").Append(paragraph.TextAlignment.ToString().ToLowerInvariant()).Append(""">")
                    For Each inline In paragraph.Inlines
                        WriteInline(inline, html)
                    Next
                    html.Append("</p>")
                End If
                Dim table = TryCast(block, Table)
                If table IsNot Nothing Then
                    Dim border = table.Borders.All
                    Dim borderCss = If(border.Style = BorderStyle.None, "none", String.Format(CultureInfo.InvariantCulture, "{0}px solid {1}", border.Thickness, Css(border.Color)))
                    html.Append("<table style=""border-collapse:collapse;border:").Append(borderCss).Append(""">")
                    For Each row In table.Rows
                        html.Append("<tr>")
                        For Each cell In row.Cells
                            html.Append("<td")
                            If cell.ColumnSpan > 1 Then html.Append(" colspan=""").Append(cell.ColumnSpan).Append("""")
                            If cell.RowSpan > 1 Then html.Append(" rowspan=""").Append(cell.RowSpan).Append("""")
                            html.Append(" style=""border:").Append(borderCss).Append(";vertical-align:").Append(If(cell.VerticalAlignment = RadVerticalAlignment.Center, "middle", cell.VerticalAlignment.ToString().ToLowerInvariant()))
                            If cell.PreferredWidth IsNot Nothing AndAlso cell.PreferredWidth.Type = TableWidthUnitType.Percent Then html.Append(";width:").Append(cell.PreferredWidth.Value.ToString(CultureInfo.InvariantCulture)).Append("%")
                            If cell.Background.A > 0 Then html.Append(";background-color:").Append(Css(cell.Background))
                            html.Append(""">")
                            WriteBlocks(cell.Blocks, html)
                            html.Append("</td>")
                        Next
                        html.Append("</tr>")
                    Next
                    html.Append("</table>")
                End If
            Next
        End Sub

        Private Sub WriteInline(inline As Inline, html As StringBuilder)
            Dim span = TryCast(inline, Span)
            If span IsNot Nothing Then
                html.Append("<span style=""font-family:'").Append(span.FontFamily.Source).Append("';font-size:").Append((span.FontSize * 0.75).ToString(CultureInfo.InvariantCulture)).Append("pt")
                If span.FontWeight.ToOpenTypeWeight() >= 600 Then html.Append(";font-weight:bold")
                If span.FontStyle = FontStyles.Italic Then html.Append(";font-style:italic")
                If span.UnderlineDecoration Then html.Append(";text-decoration:underline")
                html.Append(";color:").Append(Css(span.ForeColor)).Append(""">").Append(WebUtility.HtmlEncode(span.Text)).Append("</span>")
                Return
            End If
            Dim image = TryCast(inline, ImageInline)
            Dim floating = TryCast(inline, FloatingImageBlock)
            If floating IsNot Nothing Then image = floating.ImageInline
            If image IsNot Nothing Then
                Dim source As String
                If ExportSettings.ImageExportMode <> ImageExportMode.AutomaticInline AndAlso image.UriSource IsNot Nothing OrElse image.RawData Is Nothing Then
                    source = If(image.UriSource Is Nothing, "", image.UriSource.OriginalString)
                Else
                    source = "data:image/" & image.Extension & ";base64," & Convert.ToBase64String(image.RawData)
                End If
                html.Append("<img src=""").Append(WebUtility.HtmlEncode(source)).Append("""")
                If image.Width > 0 Then html.Append(" width=""").Append(image.Width.ToString(CultureInfo.InvariantCulture)).Append("""")
                If image.Height > 0 Then html.Append(" height=""").Append(image.Height.ToString(CultureInfo.InvariantCulture)).Append("""")
                If image.Tag IsNot Nothing Then html.Append(" title=""").Append(WebUtility.HtmlEncode(image.Tag)).Append("""")
                html.Append(" />")
            End If
        End Sub

        Private Shared Function Css(color As Color) As String
            Return String.Format("#{0:X2}{1:X2}{2:X2}", color.R, color.G, color.B)
        End Function

#Region "Import"

        Private Class Format
            Public Bold As Boolean
            Public Italic As Boolean
            Public Underline As Boolean
            Public Size As Double = 12
            Public Family As String = "Segoe UI"
            Public Color As Color = Colors.Black
            Public Alignment As RadTextAlignment = RadTextAlignment.Left

            Public Function Copy() As Format
                Return DirectCast(MemberwiseClone(), Format)
            End Function
        End Class

        Private Shared ReadOnly Token As New Regex("<!--.*?-->|<![^>]*>|<(/?)([a-zA-Z0-9]+)((?:[^>""']|""[^""]*""|'[^']*')*)>|([^<]+)", RegexOptions.Singleline)
        Private Shared ReadOnly AttributePattern As New Regex("([a-zA-Z\-:]+)\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))")

        Public Function Import(input As String) As RadDocument
            Dim document As New RadDocument()
            Dim section As New Section()
            document.Sections.Add(section)
            Dim containers As New Stack(Of DocumentElementCollection(Of Block))
            containers.Push(section.Blocks)
            Dim formats As New Stack(Of Format)
            formats.Push(New Format())
            Dim tables As New Stack(Of Table)
            Dim rows As New Stack(Of TableRow)
            Dim paragraph As Paragraph = Nothing
            Dim skip = 0

            Dim current = Function() As Paragraph
                              If paragraph Is Nothing Then
                                  paragraph = New Paragraph With {.TextAlignment = formats.Peek().Alignment}
                                  containers.Peek().Add(paragraph)
                              End If
                              Return paragraph
                          End Function

            For Each match As Match In Token.Matches(If(input, ""))
                If match.Value.StartsWith("<!") Then Continue For
                Dim textValue = match.Groups(4).Value
                If match.Groups(4).Success Then
                    If skip > 0 Then Continue For
                    Dim text = Regex.Replace(WebUtility.HtmlDecode(textValue), "\s+", " ")
                    If paragraph Is Nothing AndAlso String.IsNullOrWhiteSpace(text) Then Continue For
                    Dim f = formats.Peek()
                    current().Inlines.Add(New Span(text) With {.FontWeight = If(f.Bold, FontWeights.Bold, FontWeights.Normal), .FontStyle = If(f.Italic, FontStyles.Italic, FontStyles.Normal),
                                                              .UnderlineDecoration = f.Underline, .FontSize = f.Size, .FontFamily = New FontFamily(f.Family), .ForeColor = f.Color})
                    Continue For
                End If
                Dim closing = match.Groups(1).Value = "/"
                Dim name = match.Groups(2).Value.ToLowerInvariant()
                Dim attributes = ReadAttributes(match.Groups(3).Value)
                Dim selfClosing = match.Groups(3).Value.TrimEnd().EndsWith("/")
                ' A tag with no case below, such as a, is ignored while its text is kept. A link's
                ' text therefore arrives as plain spans, without the hyperlink that Telerik's
                ' import would create.
                Select Case name
                    Case "head", "style", "script", "title"
                        skip += If(closing, -1, If(selfClosing, 0, 1))
                        ' Everything inside a style block is dropped, and class attributes are
                        ' never read, so style sheet rules do not reach the spans. Telerik's HTML
                        ' import applies such class rules.
                        skip = Math.Max(0, skip)
                    ' Here li becomes a plain paragraph with no bullet or numbering. Telerik
                    ' imports list items into document lists.
                    Case "p", "div", "h1", "h2", "h3", "h4", "h5", "h6", "li"
                        paragraph = Nothing
                        If closing Then
                            If formats.Count > 1 Then formats.Pop()
                        ElseIf Not selfClosing Then
                            Dim f = Styled(formats.Peek(), attributes)
                            If name.StartsWith("h") Then
                                f.Bold = True
                                f.Size = 24 - 2 * (AscW(name(1)) - AscW("1"c))
                            End If
                            formats.Push(f)
                            ' A paragraph element is a paragraph even when it holds no text.
                            If name <> "div" Then current()
                        End If
                    Case "br"
                        current()
                        paragraph = Nothing
                    Case "b", "strong", "i", "em", "u", "span", "font"
                        If closing Then
                            If formats.Count > 1 Then formats.Pop()
                        ElseIf Not selfClosing Then
                            Dim f = Styled(formats.Peek(), attributes)
                            If name = "b" OrElse name = "strong" Then f.Bold = True
                            If name = "i" OrElse name = "em" Then f.Italic = True
                            If name = "u" Then f.Underline = True
                            If name = "font" AndAlso attributes.ContainsKey("face") Then f.Family = attributes("face")
                            If name = "font" AndAlso attributes.ContainsKey("color") Then f.Color = ParseCss(attributes("color"), f.Color)
                            formats.Push(f)
                        End If
                    Case "table"
                        paragraph = Nothing
                        If closing Then
                            If tables.Count > 0 Then tables.Pop()
                        Else
                            Dim table As New Table()
                            Dim style = If(attributes.ContainsKey("style"), attributes("style"), "")
                            Dim borderWidth = Regex.Match(style, "border:\s*([\d.]+)px")
                            If attributes.ContainsKey("border") OrElse borderWidth.Success Then
                                Dim width = If(borderWidth.Success, Double.Parse(borderWidth.Groups(1).Value, CultureInfo.InvariantCulture), 1)
                                table.Borders = New TableBorders(New Border(width, BorderStyle.Single, Colors.Black))
                            End If
                            containers.Peek().Add(table)
                            tables.Push(table)
                        End If
                    Case "tr"
                        If closing Then
                            If rows.Count > 0 Then rows.Pop()
                        ElseIf tables.Count > 0 Then
                            Dim row As New TableRow()
                            tables.Peek().Rows.Add(row)
                            rows.Push(row)
                        End If
                    Case "td", "th"
                        paragraph = Nothing
                        If closing Then
                            If containers.Count > 1 Then containers.Pop()
                            If formats.Count > 1 Then formats.Pop()
                        ElseIf rows.Count > 0 Then
                            Dim cell As New TableCell()
                            Dim span As Integer
                            If attributes.ContainsKey("colspan") AndAlso Integer.TryParse(attributes("colspan"), span) Then cell.ColumnSpan = span
                            If attributes.ContainsKey("rowspan") AndAlso Integer.TryParse(attributes("rowspan"), span) Then cell.RowSpan = span
                            rows.Peek().Cells.Add(cell)
                            containers.Push(cell.Blocks)
                            Dim f = Styled(formats.Peek(), attributes)
                            If name = "th" Then f.Bold = True
                            formats.Push(f)
                        End If
                    Case "img"
                        If Not closing AndAlso attributes.ContainsKey("src") Then current().Inlines.Add(ReadImage(attributes))
                End Select
            Next
            For Each cell In document.Sections.First.Blocks.OfType(Of Table)().SelectMany(Function(t) t.Rows).SelectMany(Function(r) r.Cells)
                If cell.Blocks.Count = 0 Then cell.Blocks.Add(New Paragraph())
            Next
            If section.Blocks.Count = 0 OrElse Not TypeOf section.Blocks.Last Is Paragraph Then section.Blocks.Add(New Paragraph())
            Return document
        End Function

        Private Shared Function ReadAttributes(text As String) As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each match As Match In AttributePattern.Matches(text)
                Dim value = If(match.Groups(2).Success, match.Groups(2).Value, If(match.Groups(3).Success, match.Groups(3).Value, match.Groups(4).Value))
                result(match.Groups(1).Value) = WebUtility.HtmlDecode(value)
            Next
            Return result
        End Function

        ''' <summary>The format with what the element's style attribute and align attribute say.</summary>
        Private Shared Function Styled(outer As Format, attributes As Dictionary(Of String, String)) As Format
            Dim f = outer.Copy()
            If attributes.ContainsKey("align") Then f.Alignment = Alignment(attributes("align"), f.Alignment)
            If Not attributes.ContainsKey("style") Then Return f
            For Each declaration In attributes("style").Split(";"c)
                Dim parts = declaration.Split(New Char() {":"c}, 2)
                If parts.Length < 2 Then Continue For
                Dim value = parts(1).Trim()
                Select Case parts(0).Trim().ToLowerInvariant()
                    Case "font-weight"
                        f.Bold = value = "bold" OrElse value = "bolder" OrElse (IsNumeric(value) AndAlso Val(value) >= 600)
                    Case "font-style"
                        f.Italic = value = "italic"
                    Case "text-decoration"
                        f.Underline = value.Contains("underline")
                    Case "color"
                        f.Color = ParseCss(value, f.Color)
                    Case "font-family"
                        f.Family = value.Split(","c)(0).Trim("'"c, """"c, " "c)
                    Case "font-size"
                        Dim size = Regex.Match(value, "([\d.]+)\s*(pt|px)?")
                        If size.Success Then
                            Dim number = Double.Parse(size.Groups(1).Value, CultureInfo.InvariantCulture)
                            f.Size = If(size.Groups(2).Value = "pt", number / 0.75, number)
                        End If
                    Case "text-align"
                        f.Alignment = Alignment(value, f.Alignment)
                End Select
            Next
            Return f
        End Function

        Private Shared Function Alignment(value As String, fallback As RadTextAlignment) As RadTextAlignment
            Select Case value.Trim().ToLowerInvariant()
                Case "center" : Return RadTextAlignment.Center
                Case "right" : Return RadTextAlignment.Right
                Case "justify" : Return RadTextAlignment.Justify
                Case "left" : Return RadTextAlignment.Left
            End Select
            Return fallback
        End Function

        Private Shared Function ParseCss(value As String, fallback As Color) As Color
            Try
                Return CType(ColorConverter.ConvertFromString(value.Trim()), Color)
            Catch ex As FormatException
                Return fallback
            End Try
        End Function

        Private Shared Function ReadImage(attributes As Dictionary(Of String, String)) As ImageInline
            Dim source = attributes("src")
            Dim image As ImageInline
            Dim data = Regex.Match(source, "^data:image/(\w+);base64,(.*)$", RegexOptions.Singleline)
            If data.Success Then
                image = New ImageInline With {.RawData = Convert.FromBase64String(data.Groups(2).Value), .Extension = data.Groups(1).Value}
            Else
                image = New ImageInline(New Uri(source, UriKind.RelativeOrAbsolute))
            End If
            Dim number As Double
            If attributes.ContainsKey("width") AndAlso Double.TryParse(attributes("width"), NumberStyles.Any, CultureInfo.InvariantCulture, number) Then image.Width = number
            If attributes.ContainsKey("height") AndAlso Double.TryParse(attributes("height"), NumberStyles.Any, CultureInfo.InvariantCulture, number) Then image.Height = number
            If attributes.ContainsKey("title") Then image.Tag = attributes("title")
            Return image
        End Function

#End Region
    End Class

End Namespace
