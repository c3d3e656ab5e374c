' Stand-in for Telerik UI for WPF: RadDatePicker on the WPF DatePicker, and RadDateTimePicker, a TextBox that reads a
' date and/or time from its text.
Imports System.Globalization

Namespace Telerik.Windows.Controls

    Public Enum InputMode
        DatePicker
        TimePicker
        DateTimePicker
    End Enum

    Public Class RadDatePicker
        Inherits DatePicker

        Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty =
            DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(RadDatePicker), New PropertyMetadata(False, AddressOf OnIsReadOnlyChanged))

        ''' <summary>Raised when the selected date changes.</summary>
        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Property SelectedValue As DateTime?
            Get
                Return SelectedDate
            End Get
            Set(value As DateTime?)
                SelectedDate = value
            End Set
        End Property

        Public ReadOnly Property DateTimeText As String
            Get
                Return Text
            End Get
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return CBool(GetValue(IsReadOnlyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsReadOnlyProperty, value)
            End Set
        End Property

        Private Shared Sub OnIsReadOnlyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim picker = DirectCast(d, RadDatePicker)
            picker.IsHitTestVisible = Not CBool(e.NewValue)
            picker.Focusable = Not CBool(e.NewValue)
        End Sub

        Protected Overrides Sub OnSelectedDateChanged(e As SelectionChangedEventArgs)
            MyBase.OnSelectedDateChanged(e)
            RaiseEvent SelectionChanged(Me, e)
        End Sub
    End Class

    Public Class RadDateTimePicker
        Inherits TextBox

        Public Shared ReadOnly SelectedValueProperty As DependencyProperty =
            DependencyProperty.Register("SelectedValue", GetType(DateTime?), GetType(RadDateTimePicker),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnSelectedValueChanged))
        Public Shared ReadOnly InputModeProperty As DependencyProperty =
            DependencyProperty.Register("InputMode", GetType(InputMode), GetType(RadDateTimePicker), New PropertyMetadata(InputMode.DateTimePicker, AddressOf OnInputModeChanged))
        Public Shared ReadOnly DateTimeWatermarkContentProperty As DependencyProperty =
            DependencyProperty.Register("DateTimeWatermarkContent", GetType(Object), GetType(RadDateTimePicker), New PropertyMetadata(Nothing, AddressOf OnInputModeChanged))

        Private _writing As Boolean

        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Property SelectedValue As DateTime?
            Get
                Return CType(GetValue(SelectedValueProperty), DateTime?)
            End Get
            Set(value As DateTime?)
                SetValue(SelectedValueProperty, value)
            End Set
        End Property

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

        Public ReadOnly Property DateTimeText As String
            Get
                Return Text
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

        Private Function Format(value As DateTime) As String
            Select Case InputMode
                Case InputMode.TimePicker
                    Return value.ToString("t", CultureInfo.CurrentCulture)
                Case InputMode.DatePicker
                    Return value.ToString("d", CultureInfo.CurrentCulture)
                Case Else
                    Return value.ToString("g", CultureInfo.CurrentCulture)
            End Select
        End Function

        Private Sub WriteText()
            _writing = True
            Text = If(SelectedValue.HasValue, Format(SelectedValue.Value), "")
            ToolTip = If(SelectedValue.HasValue, Nothing, DateTimeWatermarkContent)
            _writing = False
        End Sub

        Private Shared Sub OnSelectedValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim picker = DirectCast(d, RadDateTimePicker)
            If Not picker.IsKeyboardFocusWithin Then picker.WriteText()
            Dim removed As IList = If(e.OldValue Is Nothing, New Object() {}, New Object() {e.OldValue})
            Dim added As IList = If(e.NewValue Is Nothing, New Object() {}, New Object() {e.NewValue})
            picker.RaiseSelectionChanged(New SelectionChangedEventArgs(Primitives.Selector.SelectionChangedEvent, removed, added))
        End Sub

        Private Sub RaiseSelectionChanged(e As SelectionChangedEventArgs)
            RaiseEvent SelectionChanged(Me, e)
        End Sub

        Private Shared Sub OnInputModeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, RadDateTimePicker).WriteText()
        End Sub

        ''' <summary>Reads a date and time, or a time alone (on the selected or today's date).</summary>
        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If _writing Then Return
            If String.IsNullOrWhiteSpace(Text) Then
                SelectedValue = Nothing
                Return
            End If
            Dim time As TimeSpan
            Dim value As DateTime
            If InputMode = InputMode.TimePicker AndAlso TimeSpan.TryParse(Text, CultureInfo.CurrentCulture, time) Then
                SelectedTime = time
            ElseIf DateTime.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.None, value) Then
                If InputMode = InputMode.TimePicker Then
                    SelectedTime = value.TimeOfDay
                Else
                    SelectedValue = value
                End If
            End If
        End Sub

        Protected Overrides Sub OnLostKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnLostKeyboardFocus(e)
            WriteText()
        End Sub
    End Class

End Namespace
