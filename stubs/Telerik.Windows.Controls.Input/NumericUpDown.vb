' Stand-in for Telerik UI for WPF: RadRangeBase and RadNumericUpDown, a TextBox holding a number between Minimum and
' Maximum.
Imports System.Globalization

Namespace Telerik.Windows.Controls

    ''' <summary>
    ''' Derives from TextBox here, so the control is its own text field and the TextBox members are
    ''' open on it; Telerik's RadRangeBase derives from Control instead.
    ''' </summary>
    Public Class RadRangeBase
        Inherits TextBox

        Public Shared ReadOnly ValueChangedEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble, GetType(RadRangeBaseValueChangedEventHandler), GetType(RadRangeBase))

        Public Shared ReadOnly ValueProperty As DependencyProperty =
            DependencyProperty.Register("Value", GetType(Double?), GetType(RadRangeBase),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnValueChanged, AddressOf CoerceValue))
        Public Shared ReadOnly MinimumProperty As DependencyProperty =
            DependencyProperty.Register("Minimum", GetType(Double), GetType(RadRangeBase), New PropertyMetadata(0.0, AddressOf OnRangeChanged))
        Public Shared ReadOnly MaximumProperty As DependencyProperty =
            DependencyProperty.Register("Maximum", GetType(Double), GetType(RadRangeBase), New PropertyMetadata(100.0, AddressOf OnRangeChanged))

        Private _writing As Boolean

        Public Custom Event ValueChanged As RadRangeBaseValueChangedEventHandler
            AddHandler(value As RadRangeBaseValueChangedEventHandler)
                [AddHandler](ValueChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRangeBaseValueChangedEventHandler)
                [RemoveHandler](ValueChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRangeBaseValueChangedEventArgs)
            End RaiseEvent
        End Event

        Public Property Value As Double?
            Get
                Return CType(GetValue(ValueProperty), Double?)
            End Get
            Set(value As Double?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return CDbl(GetValue(MinimumProperty))
            End Get
            Set(value As Double)
                SetValue(MinimumProperty, value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return CDbl(GetValue(MaximumProperty))
            End Get
            Set(value As Double)
                SetValue(MaximumProperty, value)
            End Set
        End Property

        Protected Overridable Function Round(value As Double) As Double
            Return value
        End Function

        Protected Overridable Function FormatValue(value As Double) As String
            Return value.ToString(CultureInfo.CurrentCulture)
        End Function

        Private Shared Function CoerceValue(d As DependencyObject, baseValue As Object) As Object
            Dim range = DirectCast(d, RadRangeBase)
            Dim value = CType(baseValue, Double?)
            If Not value.HasValue Then Return value
            Return CType(Math.Max(range.Minimum, Math.Min(range.Maximum, range.Round(value.Value))), Double?)
        End Function

        Private Shared Sub OnRangeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            d.CoerceValue(ValueProperty)
        End Sub

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim range = DirectCast(d, RadRangeBase)
            If Not range.IsKeyboardFocusWithin Then range.WriteText()
            range.RaiseEvent(New RadRangeBaseValueChangedEventArgs(ValueChangedEvent))
        End Sub

        Protected Sub WriteText()
            _writing = True
            Text = If(Value.HasValue, FormatValue(Value.Value), "")
            _writing = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If _writing Then Return
            Dim number As Double
            If String.IsNullOrWhiteSpace(Text) Then
                Value = Nothing
            ElseIf Double.TryParse(Text, NumberStyles.Any, CultureInfo.CurrentCulture, number) Then
                Value = number
            End If
        End Sub

        Protected Overrides Sub OnLostKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnLostKeyboardFocus(e)
            WriteText()
        End Sub
    End Class

    Public Class RadNumericUpDown
        Inherits RadRangeBase

        Public Shared ReadOnly IsIntegerProperty As DependencyProperty =
            DependencyProperty.Register("IsInteger", GetType(Boolean), GetType(RadNumericUpDown), New PropertyMetadata(False, AddressOf OnFormatChanged))
        Public Shared ReadOnly NumberDecimalDigitsProperty As DependencyProperty =
            DependencyProperty.Register("NumberDecimalDigits", GetType(Integer), GetType(RadNumericUpDown), New PropertyMetadata(2, AddressOf OnFormatChanged))
        Public Shared ReadOnly AutoSelectOnClickProperty As DependencyProperty =
            DependencyProperty.Register("AutoSelectOnClick", GetType(Boolean), GetType(RadNumericUpDown), New PropertyMetadata(False))

        Public Property IsInteger As Boolean
            Get
                Return CBool(GetValue(IsIntegerProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsIntegerProperty, value)
            End Set
        End Property

        Public Property NumberDecimalDigits As Integer
            Get
                Return CInt(GetValue(NumberDecimalDigitsProperty))
            End Get
            Set(value As Integer)
                SetValue(NumberDecimalDigitsProperty, value)
            End Set
        End Property

        Public Property AutoSelectOnClick As Boolean
            Get
                Return CBool(GetValue(AutoSelectOnClickProperty))
            End Get
            Set(value As Boolean)
                SetValue(AutoSelectOnClickProperty, value)
            End Set
        End Property

        Private ReadOnly Property Digits As Integer
            Get
                Return If(IsInteger, 0, Math.Max(0, NumberDecimalDigits))
            End Get
        End Property

        Protected Overrides Function Round(value As Double) As Double
            Return Math.Round(value, Digits)
        End Function

        Protected Overrides Function FormatValue(value As Double) As String
            Return value.ToString("F" & Digits, CultureInfo.CurrentCulture)
        End Function

        Private Shared Sub OnFormatChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim upDown = DirectCast(d, RadNumericUpDown)
            upDown.CoerceValue(ValueProperty)
            upDown.WriteText()
        End Sub

        Protected Overrides Sub OnGotKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnGotKeyboardFocus(e)
            If AutoSelectOnClick Then SelectAll()
        End Sub
    End Class

End Namespace
