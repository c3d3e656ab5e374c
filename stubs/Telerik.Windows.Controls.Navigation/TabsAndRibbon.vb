' Stand-in for Telerik UI for WPF: RadTabControl, the ribbon and the context menu on the WPF TabControl, ItemsControl and ContextMenu.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup
Imports Telerik.Windows

Namespace Telerik.Windows.Controls

    ''' <summary>A TabControl whose SelectionChanged carries RadSelectionChangedEventArgs.</summary>
    Public Class RadTabControl
        Inherits TabControl

        ''' <summary>
        ''' This is a plain event raised on this control alone, so it does not bubble to parent
        ''' elements as Telerik's routed SelectionChanged does; the inherited
        ''' Selector.SelectionChanged still routes as usual.
        ''' </summary>
        Public Shadows Event SelectionChanged As RadSelectionChangedEventHandler

        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            MyBase.OnSelectionChanged(e)
            RaiseEvent SelectionChanged(Me, New RadSelectionChangedEventArgs(e.RoutedEvent, e.RemovedItems, e.AddedItems))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadTabItem()
        End Function
    End Class

    Public Class RadTabItem
        Inherits TabItem
    End Class

    ''' <summary>The ribbon: a row with the application name and the quick access bar above a tab strip of RadRibbonTabs and the selected tab's groups.</summary>
    Public Class RadRibbonView
        Inherits RadTabControl

        Public Shared ReadOnly ApplicationNameProperty As DependencyProperty =
            DependencyProperty.Register("ApplicationName", GetType(String), GetType(RadRibbonView))
        Public Shared ReadOnly QuickAccessToolBarProperty As DependencyProperty =
            DependencyProperty.Register("QuickAccessToolBar", GetType(QuickAccessToolBar), GetType(RadRibbonView))

        Shared Sub New()
            Dim root As New FrameworkElementFactory(GetType(DockPanel))
            Dim top As New FrameworkElementFactory(GetType(StackPanel))
            top.SetValue(DockPanel.DockProperty, Dock.Top)
            top.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            Dim name As New FrameworkElementFactory(GetType(TextBlock))
            name.SetValue(TextBlock.MarginProperty, New Thickness(4, 2, 8, 2))
            name.SetValue(TextBlock.FontWeightProperty, FontWeights.Bold)
            name.SetBinding(TextBlock.TextProperty, New Binding("ApplicationName") With {.RelativeSource = RelativeSource.TemplatedParent})
            top.AppendChild(name)
            Dim quick As New FrameworkElementFactory(GetType(ContentPresenter))
            quick.SetBinding(ContentPresenter.ContentProperty, New Binding("QuickAccessToolBar") With {.RelativeSource = RelativeSource.TemplatedParent})
            top.AppendChild(quick)
            root.AppendChild(top)
            Dim strip As New FrameworkElementFactory(GetType(TabPanel))
            strip.SetValue(DockPanel.DockProperty, Dock.Top)
            strip.SetValue(Panel.IsItemsHostProperty, True)
            root.AppendChild(strip)
            Dim body As New FrameworkElementFactory(GetType(Border))
            body.SetValue(Border.BorderBrushProperty, Brushes.LightGray)
            body.SetValue(Border.BorderThicknessProperty, New Thickness(1))
            Dim content As New FrameworkElementFactory(GetType(ContentPresenter))
            content.SetBinding(ContentPresenter.ContentProperty, New Binding("SelectedContent") With {.RelativeSource = RelativeSource.TemplatedParent})
            body.AppendChild(content)
            root.AppendChild(body)
            ' The template below is the look; no theme style of the WPF base replaces it.
            DefaultStyleKeyProperty.OverrideMetadata(GetType(RadRibbonView), New FrameworkPropertyMetadata(GetType(RadRibbonView)))
            TemplateProperty.OverrideMetadata(GetType(RadRibbonView), New FrameworkPropertyMetadata(New ControlTemplate(GetType(RadRibbonView)) With {.VisualTree = root}))
        End Sub

        Public Property ApplicationName As String
            Get
                Return CStr(GetValue(ApplicationNameProperty))
            End Get
            Set(value As String)
                SetValue(ApplicationNameProperty, value)
            End Set
        End Property

        Public Property QuickAccessToolBar As QuickAccessToolBar
            Get
                Return CType(GetValue(QuickAccessToolBarProperty), QuickAccessToolBar)
            End Get
            Set(value As QuickAccessToolBar)
                SetValue(QuickAccessToolBarProperty, value)
            End Set
        End Property

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadRibbonTab()
        End Function
    End Class

    ''' <summary>A ribbon tab: its groups side by side.</summary>
    <ContentProperty("Items")>
    Public Class RadRibbonTab
        Inherits RadTabItem

        Private ReadOnly _groups As New StackPanel With {.Orientation = Orientation.Horizontal}

        Public Sub New()
            Content = _groups
        End Sub

        ''' <summary>Groups written inside the tab in XAML go into its row of groups.</summary>
        Public ReadOnly Property Items As UIElementCollection
            Get
                Return _groups.Children
            End Get
        End Property
    End Class

    ''' <summary>A headed group of ribbon commands laid out in a row.</summary>
    Public Class RadRibbonGroup
        Inherits HeaderedItemsControl

        Shared Sub New()
            Dim root As New FrameworkElementFactory(GetType(Border))
            root.SetValue(Border.BorderBrushProperty, Brushes.LightGray)
            root.SetValue(Border.BorderThicknessProperty, New Thickness(0, 0, 1, 0))
            root.SetValue(Border.PaddingProperty, New Thickness(2))
            Dim layout As New FrameworkElementFactory(GetType(DockPanel))
            Dim header As New FrameworkElementFactory(GetType(ContentPresenter))
            header.SetValue(DockPanel.DockProperty, Dock.Bottom)
            header.SetValue(ContentPresenter.HorizontalAlignmentProperty, HorizontalAlignment.Center)
            header.SetValue(ContentPresenter.ContentSourceProperty, "Header")
            layout.AppendChild(header)
            layout.AppendChild(New FrameworkElementFactory(GetType(ItemsPresenter)))
            root.AppendChild(layout)
            ' The template below is the look; no theme style of the WPF base replaces it.
            DefaultStyleKeyProperty.OverrideMetadata(GetType(RadRibbonGroup), New FrameworkPropertyMetadata(GetType(RadRibbonGroup)))
            TemplateProperty.OverrideMetadata(GetType(RadRibbonGroup), New FrameworkPropertyMetadata(New ControlTemplate(GetType(RadRibbonGroup)) With {.VisualTree = root}))
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            ItemsPanelProperty.OverrideMetadata(GetType(RadRibbonGroup), New FrameworkPropertyMetadata(New ItemsPanelTemplate(panel)))
        End Sub
    End Class

    ''' <summary>The small bar beside the application name; its items in a row.</summary>
    Public Class QuickAccessToolBar
        Inherits ItemsControl

        Shared Sub New()
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            ItemsPanelProperty.OverrideMetadata(GetType(QuickAccessToolBar), New FrameworkPropertyMetadata(New ItemsPanelTemplate(panel)))
        End Sub
    End Class

    Public Class RadContextMenu
        Inherits ContextMenu

        ''' <summary>Opens the menu on a right click of the element.</summary>
        Public Shared Sub SetContextMenu(element As DependencyObject, menu As ContextMenu)
            element.SetValue(FrameworkElement.ContextMenuProperty, menu)
        End Sub
    End Class

    ''' <summary>A MenuItem whose Click carries RadRoutedEventArgs.</summary>
    Public Class RadMenuItem
        Inherits MenuItem

        ''' <summary>
        ''' This is a plain event raised on this item alone, so it does not bubble to the parent
        ''' menu as Telerik's routed Click does; the inherited MenuItem.Click still routes as usual.
        ''' </summary>
        Public Shadows Event Click As RadRoutedEventHandler

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            RaiseEvent Click(Me, New RadRoutedEventArgs(MenuItem.ClickEvent, Me))
        End Sub
    End Class

End Namespace
