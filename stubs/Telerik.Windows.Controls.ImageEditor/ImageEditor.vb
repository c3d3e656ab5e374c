' Stand-in for Telerik UI for WPF: the image editor. It shows the bitmap it is given, offers its tool sections
' (the Resize tool scales the picture; with none declared, a Draw tool draws freehand into it), can open a picture
' file, and gives back the bitmap it holds.
Imports System.IO
Imports Telerik.Windows.Media.Imaging
Imports Telerik.Windows.Media.Imaging.ImageEditorCommands.RoutedCommands
Imports Telerik.Windows.Media.Imaging.Tools

Namespace Telerik.Windows.Media.Imaging

    ''' <summary>A decoded picture.</summary>
    Public Class RadBitmap

        ''' <summary>Decodes the picture in the stream (read in full from its start, so a stream just written is read whole; it may be closed afterwards).</summary>
        Public Sub New(stream As Stream)
            If stream.CanSeek Then stream.Position = 0
            Dim image As New BitmapImage()
            image.BeginInit()
            image.CacheOption = BitmapCacheOption.OnLoad
            image.StreamSource = stream
            image.EndInit()
            image.Freeze()
            Bitmap = image
        End Sub

        Public Sub New(source As BitmapSource)
            Bitmap = source
        End Sub

        Public ReadOnly Property Bitmap As BitmapSource

        Public ReadOnly Property Width As Integer
            Get
                Return Bitmap.PixelWidth
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Bitmap.PixelHeight
            End Get
        End Property
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging.ImageEditorCommands.RoutedCommands

    Public NotInheritable Class ImageEditorRoutedCommands

        Private Sub New()
        End Sub

        ''' <summary>Runs the tool given as the command parameter on the editor the command comes from.</summary>
        Public Shared ReadOnly Property ExecuteTool As New RoutedUICommand("Execute tool", "ExecuteTool", GetType(ImageEditorRoutedCommands))
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging.Tools

    Public MustInherit Class ImageTool
        Inherits DependencyObject

        ''' <summary>Settings shown in the editor while the tool is active, with the editor to apply them to.</summary>
        Public MustOverride Function CreateSettings(editor As Telerik.Windows.Controls.RadImageEditor) As FrameworkElement
    End Class

    ''' <summary>Scales the picture to a width and height in pixels.</summary>
    Public Class ResizeTool
        Inherits ImageTool

        Public Overrides Function CreateSettings(editor As Telerik.Windows.Controls.RadImageEditor) As FrameworkElement
            Dim panel As New StackPanel With {.Margin = New Thickness(4)}
            If editor.Image Is Nothing Then Return panel
            Dim widthBox As New TextBox With {.Text = editor.Image.Width.ToString(), .Margin = New Thickness(2)}
            Dim heightBox As New TextBox With {.Text = editor.Image.Height.ToString(), .Margin = New Thickness(2)}
            Dim apply As New Button With {.Content = "Apply", .Margin = New Thickness(2)}
            AddHandler apply.Click,
                Sub()
                    Dim newWidth, newHeight As Integer
                    If Not Integer.TryParse(widthBox.Text, newWidth) OrElse Not Integer.TryParse(heightBox.Text, newHeight) OrElse newWidth <= 0 OrElse newHeight <= 0 Then Return
                    Dim source = editor.Image.Bitmap
                    Dim scaled As New TransformedBitmap(source, New ScaleTransform(newWidth / source.PixelWidth, newHeight / source.PixelHeight))
                    scaled.Freeze()
                    ' The new bitmap simply replaces Image, so this stub keeps no undo history for
                    ' the resize, whereas Telerik's image editor records each change so that its
                    ' Undo command can revert it.
                    editor.Image = New RadBitmap(scaled)
                End Sub
            panel.Children.Add(New TextBlock With {.Text = "Width"})
            panel.Children.Add(widthBox)
            panel.Children.Add(New TextBlock With {.Text = "Height"})
            panel.Children.Add(heightBox)
            panel.Children.Add(apply)
            Return panel
        End Function
    End Class

    ''' <summary>Draws freehand with the mouse; each stroke is merged into the picture.</summary>
    Public Class DrawTool
        Inherits ImageTool

        Public Overrides Function CreateSettings(editor As Telerik.Windows.Controls.RadImageEditor) As FrameworkElement
            editor.StartDrawing()
            Return New TextBlock With {.Text = "Draw on the picture", .Margin = New Thickness(4)}
        End Function
    End Class

End Namespace

Namespace Telerik.Windows.Controls

    ''' <summary>Shows a picture, scaled by ScaleFactor (0 fits it to the view).</summary>
    Public Class RadImageEditor
        Inherits ContentControl

        Public Shared ReadOnly ImageProperty As DependencyProperty =
            DependencyProperty.Register("Image", GetType(RadBitmap), GetType(RadImageEditor), New PropertyMetadata(Nothing, AddressOf OnShowChanged))
        Public Shared ReadOnly ScaleFactorProperty As DependencyProperty =
            DependencyProperty.Register("ScaleFactor", GetType(Double), GetType(RadImageEditor), New PropertyMetadata(1.0, AddressOf OnShowChanged))

        Public Shared ReadOnly FreeCommandTextProperty As DependencyProperty = RegisterAttached("FreeCommandText", GetType(String), Nothing)
        Public Shared ReadOnly FreeCommandVisibilityProperty As DependencyProperty = RegisterAttached("FreeCommandVisibility", GetType(Visibility), Visibility.Visible)
        Public Shared ReadOnly OpenCommandVisibilityProperty As DependencyProperty = RegisterAttached("OpenCommandVisibility", GetType(Visibility), Visibility.Visible)
        Public Shared ReadOnly SaveAsCommandVisibilityProperty As DependencyProperty = RegisterAttached("SaveAsCommandVisibility", GetType(Visibility), Visibility.Visible)

        Private Shared Function RegisterAttached(name As String, type As Type, defaultValue As Object) As DependencyProperty
            Return DependencyProperty.RegisterAttached(name, type, GetType(RadImageEditor), New PropertyMetadata(defaultValue))
        End Function

        Public Shared Sub SetFreeCommandText(element As DependencyObject, value As String)
            element.SetValue(FreeCommandTextProperty, value)
        End Sub

        Public Shared Function GetFreeCommandText(element As DependencyObject) As String
            Return CStr(element.GetValue(FreeCommandTextProperty))
        End Function

        Public Shared Sub SetFreeCommandVisibility(element As DependencyObject, value As Visibility)
            element.SetValue(FreeCommandVisibilityProperty, value)
        End Sub

        Public Shared Function GetFreeCommandVisibility(element As DependencyObject) As Visibility
            Return CType(element.GetValue(FreeCommandVisibilityProperty), Visibility)
        End Function

        Public Shared Sub SetOpenCommandVisibility(element As DependencyObject, value As Visibility)
            element.SetValue(OpenCommandVisibilityProperty, value)
        End Sub

        Public Shared Function GetOpenCommandVisibility(element As DependencyObject) As Visibility
            Return CType(element.GetValue(OpenCommandVisibilityProperty), Visibility)
        End Function

        Public Shared Sub SetSaveAsCommandVisibility(element As DependencyObject, value As Visibility)
            element.SetValue(SaveAsCommandVisibilityProperty, value)
        End Sub

        Public Shared Function GetSaveAsCommandVisibility(element As DependencyObject) As Visibility
            Return CType(element.GetValue(SaveAsCommandVisibilityProperty), Visibility)
        End Function

        Private ReadOnly _view As New Image
        Private ReadOnly _ink As New InkCanvas With {.Background = Brushes.Transparent, .EditingMode = InkCanvasEditingMode.None}
        Private ReadOnly _scroller As New ScrollViewer With {.HorizontalScrollBarVisibility = ScrollBarVisibility.Auto, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto}

        Public Sub New()
            Dim layers As New Grid With {.HorizontalAlignment = HorizontalAlignment.Center, .VerticalAlignment = VerticalAlignment.Center}
            layers.Children.Add(_view)
            layers.Children.Add(_ink)
            _scroller.Content = layers
            Content = _scroller
            AddHandler _ink.StrokeCollected, AddressOf MergeStroke
        End Sub

        Friend Sub StartDrawing()
            _ink.EditingMode = InkCanvasEditingMode.Ink
        End Sub

        ''' <summary>Draws the stroke, taken from the shown size to the picture's pixels, into a new Image.</summary>
        Private Sub MergeStroke(sender As Object, e As InkCanvasStrokeCollectedEventArgs)
            _ink.Strokes.Clear()
            If Image Is Nothing OrElse _ink.ActualWidth <= 0 OrElse _ink.ActualHeight <= 0 Then Return
            Dim source = Image.Bitmap
            Dim visual As New DrawingVisual
            Using context = visual.RenderOpen()
                context.DrawImage(source, New Rect(0, 0, source.PixelWidth, source.PixelHeight))
                context.PushTransform(New ScaleTransform(source.PixelWidth / _ink.ActualWidth, source.PixelHeight / _ink.ActualHeight))
                e.Stroke.Draw(context)
            End Using
            Dim merged As New RenderTargetBitmap(source.PixelWidth, source.PixelHeight, 96, 96, PixelFormats.Pbgra32)
            merged.Render(visual)
            merged.Freeze()
            Image = New RadBitmap(merged)
        End Sub

        Public Property Image As RadBitmap
            Get
                Return CType(GetValue(ImageProperty), RadBitmap)
            End Get
            Set(value As RadBitmap)
                SetValue(ImageProperty, value)
            End Set
        End Property

        Public Property ScaleFactor As Double
            Get
                Return CDbl(GetValue(ScaleFactorProperty))
            End Get
            Set(value As Double)
                SetValue(ScaleFactorProperty, value)
            End Set
        End Property

        Private Shared Sub OnShowChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadImageEditor).Show()
        End Sub

        Private Sub Show()
            _view.Source = If(Image Is Nothing, Nothing, Image.Bitmap)
            If ScaleFactor <= 0 Then
                _view.Stretch = Stretch.Uniform
                _view.StretchDirection = StretchDirection.DownOnly
                _scroller.HorizontalScrollBarVisibility = ScrollBarVisibility.Disabled
                _scroller.VerticalScrollBarVisibility = ScrollBarVisibility.Disabled
                _view.LayoutTransform = Transform.Identity
            Else
                _view.Stretch = Stretch.None
                _scroller.HorizontalScrollBarVisibility = ScrollBarVisibility.Auto
                _scroller.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
                _view.LayoutTransform = New ScaleTransform(ScaleFactor, ScaleFactor)
            End If
        End Sub
    End Class

    ''' <summary>The editor with its tool sections on the left and an Open button.</summary>
    Public Class RadImageEditorUI
        Inherits ContentControl

        Public Shared ReadOnly IsOpenButtonVisibleProperty As DependencyProperty =
            DependencyProperty.Register("IsOpenButtonVisible", GetType(Boolean), GetType(RadImageEditorUI), New PropertyMetadata(False, AddressOf OnOpenVisibleChanged))

        Private ReadOnly _settings As New ContentControl
        Private ReadOnly _openButton As New Button With {.Content = "Open", .Margin = New Thickness(4), .Visibility = Visibility.Collapsed}

        Public Event ImageEditorLoaded As EventHandler

        Public Sub New()
            ImageEditor = New RadImageEditor()
            ImageToolsSections = New ObservableCollection(Of ImageToolsSection)
            Dim tools As New StackPanel With {.Width = 150}
            tools.Children.Add(_openButton)
            tools.Children.Add(New ItemsControl With {.ItemsSource = ImageToolsSections})
            tools.Children.Add(_settings)
            Dim layout As New DockPanel
            DockPanel.SetDock(tools, Dock.Left)
            layout.Children.Add(tools)
            layout.Children.Add(ImageEditor)
            Content = layout
            AddHandler _openButton.Click, AddressOf OpenFile
            CommandBindings.Add(New CommandBinding(ImageEditorRoutedCommands.ExecuteTool, AddressOf ExecuteTool))
            AddHandler Loaded, Sub() RaiseEvent ImageEditorLoaded(Me, EventArgs.Empty)
        End Sub

        ''' <summary>With no tool sections declared, the editor offers the Draw tool.</summary>
        Protected Overrides Sub OnInitialized(e As EventArgs)
            MyBase.OnInitialized(e)
            If ImageToolsSections.Count > 0 Then Return
            Dim section As New ImageToolsSection With {.Header = "Tools"}
            section.Items.Add(New ImageToolItem With {.Text = "Draw", .Command = ImageEditorRoutedCommands.ExecuteTool, .CommandParameter = New DrawTool()})
            ImageToolsSections.Add(section)
        End Sub

        Public ReadOnly Property ImageEditor As RadImageEditor

        Public ReadOnly Property ImageToolsSections As ObservableCollection(Of ImageToolsSection)

        ''' <summary>The picture being edited (the same as ImageEditor.Image).</summary>
        Public Property Image As RadBitmap
            Get
                Return ImageEditor.Image
            End Get
            Set(value As RadBitmap)
                ImageEditor.Image = value
            End Set
        End Property

        Public Property IsOpenButtonVisible As Boolean
            Get
                Return CBool(GetValue(IsOpenButtonVisibleProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOpenButtonVisibleProperty, value)
            End Set
        End Property

        Private Shared Sub OnOpenVisibleChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadImageEditorUI)._openButton.Visibility = If(CBool(e.NewValue), Visibility.Visible, Visibility.Collapsed)
        End Sub

        Private Sub OpenFile(sender As Object, e As RoutedEventArgs)
            Dim dialog As New Microsoft.Win32.OpenFileDialog With {.Filter = "Images|*.png;*.jpg;*.jpeg;*.bmp;*.gif;*.tif;*.tiff|All files|*.*"}
            If dialog.ShowDialog() <> True Then Return
            Using stream = File.OpenRead(dialog.FileName)
                Image = New RadBitmap(stream)
            End Using
        End Sub

        Private Sub ExecuteTool(sender As Object, e As ExecutedRoutedEventArgs)
            Dim tool = TryCast(e.Parameter, ImageTool)
            If tool Is Nothing Then Return
            _settings.Content = tool.CreateSettings(ImageEditor)
            e.Handled = True
        End Sub
    End Class

    ''' <summary>A headed group of tool buttons.</summary>
    Public Class ImageToolsSection
        Inherits HeaderedItemsControl

        Shared Sub New()
            Dim root As New FrameworkElementFactory(GetType(StackPanel))
            Dim header As New FrameworkElementFactory(GetType(ContentPresenter))
            header.SetValue(ContentPresenter.ContentSourceProperty, "Header")
            header.SetValue(ContentPresenter.MarginProperty, New Thickness(4, 4, 4, 2))
            root.AppendChild(header)
            root.AppendChild(New FrameworkElementFactory(GetType(ItemsPresenter)))
            ' The template below is the look; no theme style of the WPF base replaces it.
            DefaultStyleKeyProperty.OverrideMetadata(GetType(ImageToolsSection), New FrameworkPropertyMetadata(GetType(ImageToolsSection)))
            TemplateProperty.OverrideMetadata(GetType(ImageToolsSection), New FrameworkPropertyMetadata(New ControlTemplate(GetType(ImageToolsSection)) With {.VisualTree = root}))
        End Sub
    End Class

    ''' <summary>A tool button: shows Text and runs Command with CommandParameter.</summary>
    Public Class ImageToolItem
        Inherits Button

        ''' <summary>
        ''' ImageKey is stored but never read, so the button shows only its Text; in Telerik's
        ''' editor the key chooses the icon shown on the tool item.
        ''' </summary>
        Public Property ImageKey As String

        Public Property Text As String
            Get
                Return TryCast(Content, String)
            End Get
            Set(value As String)
                Content = value
            End Set
        End Property
    End Class

End Namespace
