' Stand-in for Telerik UI for WPF: grid columns on the WPF DataGrid's text column.
Namespace Telerik.Windows.Controls

    Public Class GridViewColumn
        Inherits DataGridTextColumn

        Public Property UniqueName As String
        Public Property IsFilterable As Boolean = True

        Public Property IsVisible As Boolean
            Get
                Return Visibility = Visibility.Visible
            End Get
            Set(value As Boolean)
                Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
            End Set
        End Property

        ''' <summary>Wraps the cell text when set to Wrap.</summary>
        Public Property TextWrapping As TextWrapping
            Get
                Return _textWrapping
            End Get
            Set(value As TextWrapping)
                _textWrapping = value
                Dim style As New Style(GetType(TextBlock))
                style.Setters.Add(New Setter(TextBlock.TextWrappingProperty, value))
                ElementStyle = style
            End Set
        End Property

        Private _textWrapping As TextWrapping = TextWrapping.NoWrap

        ''' <summary>The grid keeps no per-column filters, so there is nothing to clear.</summary>
        Public Sub ClearFilters()
        End Sub
    End Class

    Public Class GridViewDataColumn
        Inherits GridViewColumn

        ''' <summary>The binding that fetches the cell value from the row.</summary>
        Public Property DataMemberBinding As BindingBase
            Get
                Return Binding
            End Get
            Set(value As BindingBase)
                Binding = value
            End Set
        End Property
    End Class

    ''' <summary>A column of check boxes that show and set whether each row is selected.</summary>
    Public Class GridViewSelectColumn
        Inherits GridViewColumn

        Public Sub New()
            IsReadOnly = True
            Width = New DataGridLength(30)
        End Sub

        Protected Overrides Function GenerateElement(cell As DataGridCell, dataItem As Object) As FrameworkElement
            Dim check As New CheckBox With {.HorizontalAlignment = HorizontalAlignment.Center, .VerticalAlignment = VerticalAlignment.Center}
            check.SetBinding(CheckBox.IsCheckedProperty, New Binding("IsSelected") With {
                .RelativeSource = New RelativeSource(RelativeSourceMode.FindAncestor, GetType(DataGridRow), 1), .Mode = BindingMode.TwoWay})
            Return check
        End Function

        Protected Overrides Function GenerateEditingElement(cell As DataGridCell, dataItem As Object) As FrameworkElement
            Return GenerateElement(cell, dataItem)
        End Function
    End Class

End Namespace
