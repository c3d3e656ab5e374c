' Stand-in for Telerik UI for WPF: the plain controls of Telerik.Windows.Controls, each on the WPF control that does the work.
Namespace Telerik.Windows.Controls

    Public Class RadButton
        Inherits Button
    End Class

    Public Class RadWatermarkTextBox
        Inherits TextBox

        Public Shared ReadOnly WatermarkContentProperty As DependencyProperty =
            DependencyProperty.Register("WatermarkContent", GetType(Object), GetType(RadWatermarkTextBox), New PropertyMetadata(Nothing, AddressOf OnWatermarkChanged))

        ''' <summary>Shown as the tool tip while the box is empty.</summary>
        Public Property WatermarkContent As Object
            Get
                Return GetValue(WatermarkContentProperty)
            End Get
            Set(value As Object)
                SetValue(WatermarkContentProperty, value)
            End Set
        End Property

        Private Shared Sub OnWatermarkChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadWatermarkTextBox).ShowWatermark()
        End Sub

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            ShowWatermark()
        End Sub

        Private Sub ShowWatermark()
            ' The watermark becomes a tool tip instead of text drawn inside the empty box, which
            ' is how Telerik's RadWatermarkTextBox shows it.
            ToolTip = If(String.IsNullOrEmpty(Text), WatermarkContent, Nothing)
        End Sub
    End Class

    ''' <summary>Shows its content and, while IsBusy, lays a panel with BusyContent and a progress bar over it.</summary>
    Public Class RadBusyIndicator
        Inherits ContentControl

        Shared Sub New()
            Dim root As New FrameworkElementFactory(GetType(Grid))
            Dim content As New FrameworkElementFactory(GetType(ContentPresenter))
            root.AppendChild(content)
            Dim overlay As New FrameworkElementFactory(GetType(Border))
            overlay.SetValue(Border.BackgroundProperty, New SolidColorBrush(Color.FromArgb(&H80, &HFF, &HFF, &HFF)))
            overlay.SetBinding(Border.VisibilityProperty, New Binding("IsBusy") With {
                .RelativeSource = RelativeSource.TemplatedParent, .Converter = New BooleanToVisibilityConverter()})
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.HorizontalAlignmentProperty, HorizontalAlignment.Center)
            panel.SetValue(StackPanel.VerticalAlignmentProperty, VerticalAlignment.Center)
            Dim message As New FrameworkElementFactory(GetType(ContentPresenter))
            message.SetBinding(ContentPresenter.ContentProperty, New Binding("BusyContent") With {.RelativeSource = RelativeSource.TemplatedParent})
            panel.AppendChild(message)
            Dim bar As New FrameworkElementFactory(GetType(ProgressBar))
            bar.SetValue(ProgressBar.HeightProperty, 12.0)
            bar.SetValue(ProgressBar.WidthProperty, 150.0)
            bar.SetBinding(ProgressBar.IsIndeterminateProperty, New Binding("IsIndeterminate") With {.RelativeSource = RelativeSource.TemplatedParent})
            bar.SetBinding(ProgressBar.StyleProperty, New Binding("ProgressBarStyle") With {.RelativeSource = RelativeSource.TemplatedParent})
            panel.AppendChild(bar)
            overlay.AppendChild(panel)
            root.AppendChild(overlay)
            ' The template below is the look; no theme style of the WPF base replaces it.
            DefaultStyleKeyProperty.OverrideMetadata(GetType(RadBusyIndicator), New FrameworkPropertyMetadata(GetType(RadBusyIndicator)))
            TemplateProperty.OverrideMetadata(GetType(RadBusyIndicator), New FrameworkPropertyMetadata(New ControlTemplate(GetType(RadBusyIndicator)) With {.VisualTree = root}))
        End Sub

        Public Shared ReadOnly IsBusyProperty As DependencyProperty =
            DependencyProperty.Register("IsBusy", GetType(Boolean), GetType(RadBusyIndicator), New PropertyMetadata(False))
        Public Shared ReadOnly BusyContentProperty As DependencyProperty =
            DependencyProperty.Register("BusyContent", GetType(Object), GetType(RadBusyIndicator), New PropertyMetadata("Loading..."))
        Public Shared ReadOnly IsIndeterminateProperty As DependencyProperty =
            DependencyProperty.Register("IsIndeterminate", GetType(Boolean), GetType(RadBusyIndicator), New PropertyMetadata(True))
        ''' <summary>
        ''' IsAnimated and AnimationStyle are only stored and change nothing in the template built
        ''' above, whereas Telerik's indicator uses them to choose and run its busy animation.
        ''' </summary>
        Public Shared ReadOnly IsAnimatedProperty As DependencyProperty =
            DependencyProperty.Register("IsAnimated", GetType(Boolean), GetType(RadBusyIndicator), New PropertyMetadata(True))
        Public Shared ReadOnly AnimationStyleProperty As DependencyProperty =
            DependencyProperty.Register("AnimationStyle", GetType(String), GetType(RadBusyIndicator))
        Public Shared ReadOnly ProgressBarStyleProperty As DependencyProperty =
            DependencyProperty.Register("ProgressBarStyle", GetType(Style), GetType(RadBusyIndicator))

        Public Property IsBusy As Boolean
            Get
                Return CBool(GetValue(IsBusyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsBusyProperty, value)
            End Set
        End Property

        Public Property BusyContent As Object
            Get
                Return GetValue(BusyContentProperty)
            End Get
            Set(value As Object)
                SetValue(BusyContentProperty, value)
            End Set
        End Property

        Public Property IsIndeterminate As Boolean
            Get
                Return CBool(GetValue(IsIndeterminateProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsIndeterminateProperty, value)
            End Set
        End Property

        Public Property IsAnimated As Boolean
            Get
                Return CBool(GetValue(IsAnimatedProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsAnimatedProperty, value)
            End Set
        End Property

        Public Property AnimationStyle As String
            Get
                Return CStr(GetValue(AnimationStyleProperty))
            End Get
            Set(value As String)
                SetValue(AnimationStyleProperty, value)
            End Set
        End Property

        Public Property ProgressBarStyle As Style
            Get
                Return CType(GetValue(ProgressBarStyleProperty), Style)
            End Get
            Set(value As Style)
                SetValue(ProgressBarStyleProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>An Expander whose Expanded/Collapsed events carry RadRoutedEventArgs.</summary>
    Public Class RadExpander
        Inherits Expander

        ''' <summary>
        ''' These shadow the base Expander's routed events with plain CLR events, so handlers added
        ''' through them do not bubble to ancestors, unlike Telerik's RadExpander, whose Expanded
        ''' and Collapsed are routed events.
        ''' </summary>
        Public Shadows Event Expanded As Telerik.Windows.RadRoutedEventHandler
        Public Shadows Event Collapsed As Telerik.Windows.RadRoutedEventHandler

        Protected Overrides Sub OnExpanded()
            MyBase.OnExpanded()
            RaiseEvent Expanded(Me, New Telerik.Windows.RadRoutedEventArgs(Expander.ExpandedEvent, Me))
        End Sub

        Protected Overrides Sub OnCollapsed()
            MyBase.OnCollapsed()
            RaiseEvent Collapsed(Me, New Telerik.Windows.RadRoutedEventArgs(Expander.CollapsedEvent, Me))
        End Sub
    End Class

    Public Class RadListBox
        Inherits ListBox

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadListBoxItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is ListBoxItem
        End Function
    End Class

    Public Class RadListBoxItem
        Inherits ListBoxItem
    End Class

    ''' <summary>Shows its items side by side in a scrollable row.</summary>
    Public Class RadCarousel
        Inherits ListBox

        Shared Sub New()
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            ItemsPanelProperty.OverrideMetadata(GetType(RadCarousel), New FrameworkPropertyMetadata(New ItemsPanelTemplate(panel)))
        End Sub
    End Class

    ''' <summary>Shows its content; Transition is kept for the callers that set it.</summary>
    Public Class RadTransitionControl
        Inherits ContentControl

        ''' <summary>
        ''' Setting Transition has no effect: new content replaces the old at once, whereas
        ''' Telerik's control animates the change with the given transition.
        ''' </summary>
        Public Shared ReadOnly TransitionProperty As DependencyProperty =
            DependencyProperty.Register("Transition", GetType(TransitionEffects.TransitionProvider), GetType(RadTransitionControl))

        Public Property Transition As TransitionEffects.TransitionProvider
            Get
                Return CType(GetValue(TransitionProperty), TransitionEffects.TransitionProvider)
            End Get
            Set(value As TransitionEffects.TransitionProvider)
                SetValue(TransitionProperty, value)
            End Set
        End Property
    End Class

End Namespace

Namespace Telerik.Windows.Controls.TransitionEffects

    Public MustInherit Class TransitionProvider
        Inherits DependencyObject
    End Class

    Public Class SlideAndZoomTransition
        Inherits TransitionProvider

        Public Shared ReadOnly SlideDirectionProperty As DependencyProperty =
            DependencyProperty.Register("SlideDirection", GetType(FlowDirection), GetType(SlideAndZoomTransition))

        Public Property SlideDirection As FlowDirection
            Get
                Return CType(GetValue(SlideDirectionProperty), FlowDirection)
            End Get
            Set(value As FlowDirection)
                SetValue(SlideDirectionProperty, value)
            End Set
        End Property
    End Class

End Namespace
