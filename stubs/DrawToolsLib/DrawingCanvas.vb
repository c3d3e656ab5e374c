' Stand-in for DrawToolsLib (DrawingCanvas, ToolType, DrawingCanvasException), which is not served.
' A plain WPF Canvas that draws rectangles, ellipses, lines, pencil strokes and text with the mouse,
' selects and deletes them, undoes and redoes, and saves/loads the drawing as an XML file.
Imports System.IO
Imports System.Windows.Markup
Imports System.Xml.Linq

Namespace DrawToolsLib

    Public Enum ToolType
        None
        Pointer
        Rectangle
        Ellipse
        Line
        PolyLine
        Text
        Max
    End Enum

    Public Class DrawingCanvasException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class DrawingCanvas
        Inherits Canvas

        Public Shared ReadOnly IsDirtyChangedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("IsDirtyChanged", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(DrawingCanvas))

        Public Custom Event IsDirtyChanged As RoutedEventHandler
            AddHandler(value As RoutedEventHandler)
                [AddHandler](IsDirtyChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RoutedEventHandler)
                [RemoveHandler](IsDirtyChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RoutedEventArgs)
                [RaiseEvent](e)
            End RaiseEvent
        End Event

        Private ReadOnly _undo As New Stack(Of List(Of UIElement))
        Private ReadOnly _redo As New Stack(Of List(Of UIElement))
        Private ReadOnly _selected As New List(Of UIElement)
        Private _isDirty As Boolean
        Private _start As Point
        Private _current As Shape

        Public Property Tool As ToolType = ToolType.Pointer
        Public Property LineWidth As Double = 1
        Public Property ObjectColor As Color = Colors.Black
        Public Property TextFontSize As Double = 12
        Public Property TextFontFamilyName As String = "Tahoma"
        Public Property TextFontStyle As FontStyle = FontStyles.Normal
        Public Property TextFontWeight As FontWeight = FontWeights.Normal
        Public Property TextFontStretch As FontStretch = FontStretches.Normal
        Public Property ActualScale As Double = 1

        Public Property IsDirty As Boolean
            Get
                Return _isDirty
            End Get
            Set(value As Boolean)
                If _isDirty = value Then Return
                _isDirty = value
                [RaiseEvent](New RoutedEventArgs(IsDirtyChangedEvent, Me))
            End Set
        End Property

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return _undo.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanRedo As Boolean
            Get
                Return _redo.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanSelectAll As Boolean
            Get
                Return Children.Count > _selected.Count
            End Get
        End Property
        Public ReadOnly Property CanUnselectAll As Boolean
            Get
                Return _selected.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanDelete As Boolean
            Get
                Return _selected.Count > 0
            End Get
        End Property
        Public ReadOnly Property CanDeleteAll As Boolean
            Get
                Return Children.Count > 0
            End Get
        End Property

        Public Sub RefreshClip()
            Clip = New RectangleGeometry(New Rect(0, 0, ActualWidth, ActualHeight))
        End Sub

        Private Sub Remember()
            _undo.Push(Children.Cast(Of UIElement).ToList())
            _redo.Clear()
            IsDirty = True
        End Sub

        Private Sub Restore(items As List(Of UIElement))
            UnselectAll()
            Children.Clear()
            For Each item In items
                Children.Add(item)
            Next
            IsDirty = True
        End Sub

        Public Sub Undo()
            If Not CanUndo Then Return
            _redo.Push(Children.Cast(Of UIElement).ToList())
            Restore(_undo.Pop())
        End Sub

        Public Sub Redo()
            If Not CanRedo Then Return
            _undo.Push(Children.Cast(Of UIElement).ToList())
            Restore(_redo.Pop())
        End Sub

        Public Sub SelectAll()
            UnselectAll()
            For Each item As UIElement In Children
                SetSelected(item, True)
            Next
        End Sub

        Public Sub UnselectAll()
            For Each item In _selected.ToList()
                SetSelected(item, False)
            Next
        End Sub

        Private Sub SetSelected(item As UIElement, selected As Boolean)
            If selected Then
                If Not _selected.Contains(item) Then _selected.Add(item)
                item.Opacity = 0.5
            Else
                _selected.Remove(item)
                item.Opacity = 1
            End If
        End Sub

        Public Sub Delete()
            If Not CanDelete Then Return
            Remember()
            For Each item In _selected.ToList()
                SetSelected(item, False)
                Children.Remove(item)
            Next
        End Sub

        Public Sub DeleteAll()
            If Not CanDeleteAll Then Return
            Remember()
            UnselectAll()
            Children.Clear()
        End Sub

        ''' <summary>Empties the drawing and its history.</summary>
        Public Sub Clear()
            UnselectAll()
            Children.Clear()
            _undo.Clear()
            _redo.Clear()
            IsDirty = False
        End Sub

        Public Sub Save(fileName As String)
            Try
                Dim root As New XElement("Drawing")
                For Each item As UIElement In Children
                    root.Add(New XElement("Item", XamlWriter.Save(item)))
                Next
                root.Save(fileName)
            Catch ex As Exception
                Throw New DrawingCanvasException("Save failed: " & ex.Message, ex)
            End Try
            IsDirty = False
        End Sub

        Public Sub Load(fileName As String)
            Dim items As New List(Of UIElement)
            Try
                For Each node In XElement.Load(fileName).Elements("Item")
                    items.Add(CType(XamlReader.Parse(node.Value), UIElement))
                Next
            Catch ex As Exception
                Throw New DrawingCanvasException("Load failed: " & ex.Message, ex)
            End Try
            Clear()
            For Each item In items
                Children.Add(item)
            Next
        End Sub

        Protected Overrides Sub OnMouseLeftButtonDown(e As MouseButtonEventArgs)
            MyBase.OnMouseLeftButtonDown(e)
            _start = e.GetPosition(Me)
            Dim brush As New SolidColorBrush(ObjectColor)
            Select Case Tool
                Case ToolType.Pointer
                    Dim hit = TryCast(e.OriginalSource, UIElement)
                    If Not Keyboard.Modifiers.HasFlag(ModifierKeys.Control) Then UnselectAll()
                    If hit IsNot Nothing AndAlso hit IsNot Me AndAlso Children.Contains(hit) Then SetSelected(hit, Not _selected.Contains(hit))
                    Return
                Case ToolType.Text
                    Dim text = Microsoft.VisualBasic.Interaction.InputBox("Text:", "Text")
                    If String.IsNullOrEmpty(text) Then Return
                    Remember()
                    Dim block As New TextBlock With {.Text = text, .Foreground = brush, .FontSize = TextFontSize,
                        .FontFamily = New FontFamily(TextFontFamilyName), .FontStyle = TextFontStyle,
                        .FontWeight = TextFontWeight, .FontStretch = TextFontStretch}
                    SetLeft(block, _start.X)
                    SetTop(block, _start.Y)
                    Children.Add(block)
                    Return
                Case ToolType.Rectangle
                    _current = New Rectangle()
                Case ToolType.Ellipse
                    _current = New Ellipse()
                Case ToolType.Line
                    _current = New Line With {.X1 = _start.X, .Y1 = _start.Y, .X2 = _start.X, .Y2 = _start.Y}
                Case ToolType.PolyLine
                    _current = New Polyline With {.Points = New PointCollection From {_start}}
                Case Else
                    Return
            End Select
            Remember()
            _current.Stroke = brush
            _current.StrokeThickness = LineWidth
            If TypeOf _current Is Rectangle OrElse TypeOf _current Is Ellipse Then
                SetLeft(_current, _start.X)
                SetTop(_current, _start.Y)
            End If
            Children.Add(_current)
            CaptureMouse()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _current Is Nothing Then Return
            Dim p = e.GetPosition(Me)
            If TypeOf _current Is Line Then
                CType(_current, Line).X2 = p.X
                CType(_current, Line).Y2 = p.Y
            ElseIf TypeOf _current Is Polyline Then
                CType(_current, Polyline).Points.Add(p)
            Else
                SetLeft(_current, Math.Min(p.X, _start.X))
                SetTop(_current, Math.Min(p.Y, _start.Y))
                _current.Width = Math.Abs(p.X - _start.X)
                _current.Height = Math.Abs(p.Y - _start.Y)
            End If
        End Sub

        Protected Overrides Sub OnMouseLeftButtonUp(e As MouseButtonEventArgs)
            MyBase.OnMouseLeftButtonUp(e)
            If _current Is Nothing Then Return
            _current = Nothing
            ReleaseMouseCapture()
        End Sub

    End Class

End Namespace
