' Stand-in for Telerik UI for WPF: RadComboBox on the WPF ComboBox, and the colour editor and picker.
Imports Telerik.Windows.Controls.ColorEditor

Namespace Telerik.Windows.Controls.ColorEditor

    Public Class ColorChangeEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Telerik.Windows.Controls

    Public Class RadComboBox
        Inherits ComboBox

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadComboBoxItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is ComboBoxItem
        End Function
    End Class

    Public Class RadComboBoxItem
        Inherits ComboBoxItem
    End Class

    ''' <summary>Edits a colour with red, green and blue sliders beside a swatch of the result.</summary>
    Public Class RadColorEditor
        Inherits ContentControl

        Public Shared ReadOnly SelectedColorProperty As DependencyProperty =
            DependencyProperty.Register("SelectedColor", GetType(Color), GetType(RadColorEditor),
                                        New FrameworkPropertyMetadata(Colors.Black, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnSelectedColorChanged))

        Public Event SelectedColorChanging As EventHandler(Of ColorChangeEventArgs)
        Public Event SelectedColorChanged As EventHandler(Of ColorChangeEventArgs)

        Private ReadOnly _sliders(2) As Slider
        Private ReadOnly _swatch As New Border With {.Width = 40, .Height = 40, .Margin = New Thickness(4), .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1)}
        Private _updating As Boolean

        Public Sub New()
            Dim panel As New StackPanel With {.MinWidth = 160}
            For i = 0 To 2
                _sliders(i) = New Slider With {.Minimum = 0, .Maximum = 255, .IsSnapToTickEnabled = True, .TickFrequency = 1, .Margin = New Thickness(2)}
                AddHandler _sliders(i).ValueChanged, AddressOf SliderChanged
                panel.Children.Add(_sliders(i))
            Next
            Dim layout As New DockPanel
            DockPanel.SetDock(_swatch, Dock.Left)
            layout.Children.Add(_swatch)
            layout.Children.Add(panel)
            Content = layout
            ShowColor(SelectedColor)
        End Sub

        Public Property SelectedColor As Color
            Get
                Return CType(GetValue(SelectedColorProperty), Color)
            End Get
            Set(value As Color)
                SetValue(SelectedColorProperty, value)
            End Set
        End Property

        Private Sub SliderChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double))
            If _updating Then Return
            ' Only red, green and blue are edited here, and Color.FromRgb makes the result fully
            ' opaque, so moving any slider drops the alpha of the previous colour; Telerik's
            ' colour editor also offers HSV, CMYK and hex entry.
            Dim picked = Media.Color.FromRgb(CByte(_sliders(0).Value), CByte(_sliders(1).Value), CByte(_sliders(2).Value))
            RaiseEvent SelectedColorChanging(Me, New ColorChangeEventArgs())
            SelectedColor = picked
        End Sub

        Private Sub ShowColor(color As Color)
            _updating = True
            _sliders(0).Value = color.R
            _sliders(1).Value = color.G
            _sliders(2).Value = color.B
            _swatch.Background = New SolidColorBrush(color)
            _updating = False
        End Sub

        Private Shared Sub OnSelectedColorChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim editor = DirectCast(d, RadColorEditor)
            editor.ShowColor(CType(e.NewValue, Color))
            editor.RaiseSelectedColorChanged()
        End Sub

        Private Sub RaiseSelectedColorChanged()
            RaiseEvent SelectedColorChanged(Me, New ColorChangeEventArgs())
        End Sub
    End Class

    ''' <summary>A button showing the selected colour that drops down swatches to pick from, with AdditionalContent below them.</summary>
    Public Class RadColorPicker
        Inherits ContentControl

        Private Shared ReadOnly Palette As Color() = {Colors.Black, Colors.White, Colors.Gray, Colors.Red, Colors.Orange, Colors.Yellow,
                                                      Colors.Green, Colors.Blue, Colors.Purple, Colors.Brown}

        Public Shared ReadOnly SelectedColorProperty As DependencyProperty =
            DependencyProperty.Register("SelectedColor", GetType(Color), GetType(RadColorPicker),
                                        New FrameworkPropertyMetadata(Colors.Black, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnSelectedColorChanged))
        Public Shared ReadOnly AdditionalContentProperty As DependencyProperty =
            DependencyProperty.Register("AdditionalContent", GetType(Object), GetType(RadColorPicker), New PropertyMetadata(Nothing, AddressOf OnAdditionalContentChanged))
        Public Shared ReadOnly IsDropDownOpenProperty As DependencyProperty =
            DependencyProperty.Register("IsDropDownOpen", GetType(Boolean), GetType(RadColorPicker),
                                        New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Public Event SelectedColorChanged As EventHandler

        Private ReadOnly _current As New Border With {.Width = 20, .Height = 20, .BorderBrush = Brushes.Black, .BorderThickness = New Thickness(1)}
        Private ReadOnly _additional As New ContentPresenter

        Public Sub New()
            Dim swatches As New WrapPanel With {.MaxWidth = 200}
            For Each c In Palette
                Dim swatch As New Button With {.Width = 18, .Height = 18, .Margin = New Thickness(1), .Background = New SolidColorBrush(c), .Tag = c}
                AddHandler swatch.Click, Sub(s, e)
                                             SelectedColor = CType(DirectCast(s, Button).Tag, Color)
                                             IsDropDownOpen = False
                                         End Sub
                swatches.Children.Add(swatch)
            Next
            Dim panel As New StackPanel With {.Background = Brushes.White}
            panel.Children.Add(swatches)
            panel.Children.Add(_additional)
            Dim toggle As New Primitives.ToggleButton With {.Content = _current, .Padding = New Thickness(2)}
            toggle.SetBinding(Primitives.ToggleButton.IsCheckedProperty, New Binding("IsDropDownOpen") With {.Source = Me, .Mode = BindingMode.TwoWay})
            Dim popup As New Primitives.Popup With {.Child = New Border With {.Child = panel, .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1)},
                                                    .PlacementTarget = toggle, .StaysOpen = False}
            popup.SetBinding(Primitives.Popup.IsOpenProperty, New Binding("IsDropDownOpen") With {.Source = Me, .Mode = BindingMode.TwoWay})
            Dim layout As New Grid
            layout.Children.Add(toggle)
            layout.Children.Add(popup)
            Content = layout
            _current.Background = New SolidColorBrush(SelectedColor)
        End Sub

        Public Property SelectedColor As Color
            Get
                Return CType(GetValue(SelectedColorProperty), Color)
            End Get
            Set(value As Color)
                SetValue(SelectedColorProperty, value)
            End Set
        End Property

        Public Property AdditionalContent As Object
            Get
                Return GetValue(AdditionalContentProperty)
            End Get
            Set(value As Object)
                SetValue(AdditionalContentProperty, value)
            End Set
        End Property

        Public Property IsDropDownOpen As Boolean
            Get
                Return CBool(GetValue(IsDropDownOpenProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsDropDownOpenProperty, value)
            End Set
        End Property

        Private Shared Sub OnSelectedColorChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim picker = DirectCast(d, RadColorPicker)
            picker._current.Background = New SolidColorBrush(CType(e.NewValue, Color))
            picker.RaiseSelectedColorChanged()
        End Sub

        Private Sub RaiseSelectedColorChanged()
            RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
        End Sub

        Private Shared Sub OnAdditionalContentChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadColorPicker)._additional.Content = e.NewValue
        End Sub
    End Class

End Namespace
