' Stand-in for Telerik UI for WPF: RadDateTimePicker and RadDatePicker (a RadDateTimePicker showing only the date).
' The date is picked in a WPF DatePicker and the time typed in a TextBox beside it; InputMode shows one or both.
Imports System.Globalization

Namespace Telerik.Windows.Controls

    Public Enum InputMode
        DatePicker
        TimePicker
        DateTimePicker
    End Enum

    Public Class RadDateTimePicker
        Inherits ContentControl

        Public Shared ReadOnly SelectedValueProperty As DependencyProperty =
            DependencyProperty.Register("SelectedValue", GetType(DateTime?), GetType(RadDateTimePicker),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnSelectedValueChanged))
        Public Shared ReadOnly InputModeProperty As DependencyProperty =
            DependencyProperty.Register("InputMode", GetType(InputMode), GetType(RadDateTimePicker), New PropertyMetadata(InputMode.DateTimePicker, AddressOf OnLookChanged))
        Public Shared ReadOnly DateTimeWatermarkContentProperty As DependencyProperty =
            DependencyProperty.Register("DateTimeWatermarkContent", GetType(Object), GetType(RadDateTimePicker), New PropertyMetadata(Nothing, AddressOf OnLookChanged))
        Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty =
            DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(RadDateTimePicker), New PropertyMetadata(False, AddressOf OnLookChanged))

        Private ReadOnly _datePart As New DatePicker With {.VerticalContentAlignment = VerticalAlignment.Center}
        Private ReadOnly _timePart As New TextBox With {.VerticalContentAlignment = VerticalAlignment.Center, .MinWidth = 50}
        Private ReadOnly _layout As New Grid
        Private _updating As Boolean

        ''' <summary>Raised when the selected value changes.</summary>
        Public Event SelectionChanged As SelectionChangedEventHandler
        ''' <summary>Raised when the shown text changes.</summary>
        Public Event TextChanged As EventHandler

        Public Sub New()
            _layout.ColumnDefinitions.Add(New ColumnDefinition With {.Width = New GridLength(1, GridUnitType.Star)})
            _layout.ColumnDefinitions.Add(New ColumnDefinition With {.Width = New GridLength(1, GridUnitType.Star)})
            Grid.SetColumn(_timePart, 1)
            _layout.Children.Add(_datePart)
            _layout.Children.Add(_timePart)
            Content = _layout
            AddHandler _datePart.SelectedDateChanged, AddressOf DatePartChanged
            AddHandler _timePart.TextChanged, AddressOf TimePartChanged
            AddHandler _timePart.LostKeyboardFocus, Sub() ShowValue()
            ApplyLook()
        End Sub

        Public Property SelectedValue As DateTime?
            Get
                Return CType(GetValue(SelectedValueProperty), DateTime?)
            End Get
            Set(value As DateTime?)
                SetValue(SelectedValueProperty, value)
            End Set
        End Property

        ''' <summary>The date part of the selected value; setting it keeps the time.</summary>
        Public Property SelectedDate As DateTime?
            Get
                Return If(SelectedValue.HasValue, CType(SelectedValue.Value.Date, DateTime?), Nothing)
            End Get
            Set(value As DateTime?)
                SelectedValue = If(value.HasValue, CType(value.Value.Date + If(SelectedTime, TimeSpan.Zero), DateTime?), Nothing)
            End Set
        End Property

        ''' <summary>The time of day of the selected value; setting it keeps the date (today when there is none).</summary>
        Public Property SelectedTime As TimeSpan?
            Get
                Return If(SelectedValue.HasValue, CType(SelectedValue.Value.TimeOfDay, TimeSpan?), Nothing)
            End Get
            Set(value As TimeSpan?)
                SelectedValue = If(value.HasValue, CType(If(SelectedValue, DateTime.Today).Date + value.Value, DateTime?), Nothing)
            End Set
        End Property

        ''' <summary>The value as shown: date, time or both, as InputMode says.</summary>
        Public ReadOnly Property DateTimeText As String
            Get
                If Not SelectedValue.HasValue Then Return ""
                Select Case InputMode
                    Case InputMode.TimePicker
                        Return SelectedValue.Value.ToString("t", CultureInfo.CurrentCulture)
                    Case InputMode.DatePicker
                        Return SelectedValue.Value.ToString("d", CultureInfo.CurrentCulture)
                    Case Else
                        Return SelectedValue.Value.ToString("g", CultureInfo.CurrentCulture)
                End Select
            End Get
        End Property

        Public Property InputMode As InputMode
            Get
                Return CType(GetValue(InputModeProperty), InputMode)
            End Get
            Set(value As InputMode)
                SetValue(InputModeProperty, value)
            End Set
        End Property

        Public Property DateTimeWatermarkContent As Object
            Get
                Return GetValue(DateTimeWatermarkContentProperty)
            End Get
            Set(value As Object)
                SetValue(DateTimeWatermarkContentProperty, value)
            End Set
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return CBool(GetValue(IsReadOnlyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Shared Sub OnLookChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadDateTimePicker).ApplyLook()
        End Sub

        Private Sub ApplyLook()
            _datePart.Visibility = If(InputMode = InputMode.TimePicker, Visibility.Collapsed, Visibility.Visible)
            _timePart.Visibility = If(InputMode = InputMode.DatePicker, Visibility.Collapsed, Visibility.Visible)
            Grid.SetColumnSpan(_datePart, If(InputMode = InputMode.DatePicker, 2, 1))
            Grid.SetColumn(_timePart, If(InputMode = InputMode.TimePicker, 0, 1))
            Grid.SetColumnSpan(_timePart, If(InputMode = InputMode.TimePicker, 2, 1))
            ' Turning off hit testing blocks only the mouse, so keyboard focus can still reach the
            ' WPF DatePicker's text box and a typed date still changes SelectedDate; Telerik's
            ' read-only picker accepts no edits at all.
            _datePart.IsHitTestVisible = Not IsReadOnly
            _timePart.IsReadOnly = IsReadOnly
            ' The watermark content becomes the time box's tooltip in this stub, while Telerik's
            ' picker shows DateTimeWatermarkContent inside its empty input box.
            _timePart.ToolTip = DateTimeWatermarkContent
            ShowValue()
        End Sub

        Private Sub ShowValue()
            _updating = True
            _datePart.SelectedDate = SelectedDate
            If Not _timePart.IsKeyboardFocusWithin Then _timePart.Text = If(SelectedValue.HasValue, SelectedValue.Value.ToString("t", CultureInfo.CurrentCulture), "")
            _updating = False
        End Sub

        Private Sub DatePartChanged(sender As Object, e As SelectionChangedEventArgs)
            e.Handled = True
            If _updating Then Return
            SelectedDate = _datePart.SelectedDate
        End Sub

        ''' <summary>Reads the typed time (on the selected date, or today).</summary>
        Private Sub TimePartChanged(sender As Object, e As TextChangedEventArgs)
            If _updating Then Return
            Dim time As TimeSpan
            Dim value As DateTime
            If String.IsNullOrWhiteSpace(_timePart.Text) Then
                If InputMode = InputMode.TimePicker Then SelectedValue = Nothing
            ElseIf TimeSpan.TryParse(_timePart.Text, CultureInfo.CurrentCulture, time) Then
                SelectedTime = time
            ElseIf DateTime.TryParse(_timePart.Text, CultureInfo.CurrentCulture, DateTimeStyles.NoCurrentDateDefault, value) Then
                SelectedTime = value.TimeOfDay
            End If
        End Sub

        Private Shared Sub OnSelectedValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim picker = DirectCast(d, RadDateTimePicker)
            picker.ShowValue()
            Dim removed As IList = If(e.OldValue Is Nothing, New Object() {}, New Object() {e.OldValue})
            Dim added As IList = If(e.NewValue Is Nothing, New Object() {}, New Object() {e.NewValue})
            picker.RaiseChanged(New SelectionChangedEventArgs(Primitives.Selector.SelectionChangedEvent, removed, added))
        End Sub

        Private Sub RaiseChanged(e As SelectionChangedEventArgs)
            RaiseEvent SelectionChanged(Me, e)
            RaiseEvent TextChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A RadDateTimePicker that shows only the date.</summary>
    Public Class RadDatePicker
        Inherits RadDateTimePicker

        Shared Sub New()
            InputModeProperty.OverrideMetadata(GetType(RadDatePicker), New PropertyMetadata(InputMode.DatePicker))
        End Sub
    End Class

End Namespace
