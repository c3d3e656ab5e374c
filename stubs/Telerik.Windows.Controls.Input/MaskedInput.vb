' Stand-in for Telerik UI for WPF: the masked inputs, on the WPF TextBox, parse their Value from the text and
' write a set Value back as text in the mask's format.
Imports System.Globalization
Imports Telerik.Windows

Namespace Telerik.Windows.Controls.MaskedInput

    Public Enum TextMode
        MaskedText
        PlainText
    End Enum

End Namespace

Namespace Telerik.Windows.Controls

    Public Enum UpdateValueEvent
        LostFocus
        PropertyChanged
    End Enum

    Public MustInherit Class RadMaskedInputBase
        Inherits TextBox

        Public Shared ReadOnly ValueChangedEvent As RoutedEvent =
            EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble, GetType(RadRoutedEventHandler), GetType(RadMaskedInputBase))

        Public Shared ReadOnly MaskProperty As DependencyProperty =
            DependencyProperty.Register("Mask", GetType(String), GetType(RadMaskedInputBase), New PropertyMetadata("", AddressOf OnFormatChanged))
        Public Shared ReadOnly CultureProperty As DependencyProperty =
            DependencyProperty.Register("Culture", GetType(CultureInfo), GetType(RadMaskedInputBase), New PropertyMetadata(Nothing, AddressOf OnFormatChanged))
        Public Shared ReadOnly FormatStringProperty As DependencyProperty =
            DependencyProperty.Register("FormatString", GetType(String), GetType(RadMaskedInputBase), New PropertyMetadata("", AddressOf OnFormatChanged))
        ''' <summary>
        ''' Nothing in this stub reads TextMode, so Text holds the formatted value in both modes,
        ''' unlike Telerik, where PlainText leaves the mask's literal characters out of Text.
        ''' </summary>
        Public Shared ReadOnly TextModeProperty As DependencyProperty =
            DependencyProperty.Register("TextMode", GetType(MaskedInput.TextMode), GetType(RadMaskedInputBase), New PropertyMetadata(MaskedInput.TextMode.MaskedText))
        Public Shared ReadOnly UpdateValueEventProperty As DependencyProperty =
            DependencyProperty.Register("UpdateValueEvent", GetType(UpdateValueEvent), GetType(RadMaskedInputBase), New PropertyMetadata(UpdateValueEvent.LostFocus))
        ''' <summary>
        ''' Nothing in this stub reads IsClearButtonVisible, so no clear button is ever drawn,
        ''' unlike Telerik, where True shows a button that clears the value.
        ''' </summary>
        Public Shared ReadOnly IsClearButtonVisibleProperty As DependencyProperty =
            DependencyProperty.Register("IsClearButtonVisible", GetType(Boolean), GetType(RadMaskedInputBase), New PropertyMetadata(True))

        ''' <summary>Set while the text is written from the value, so that it is not parsed back.</summary>
        Private _writing As Boolean

        Public Custom Event ValueChanged As RadRoutedEventHandler
            AddHandler(value As RadRoutedEventHandler)
                [AddHandler](ValueChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RadRoutedEventHandler)
                [RemoveHandler](ValueChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RadRoutedEventArgs)
            End RaiseEvent
        End Event

        ''' <summary>"#15.2" or "c9.2": digits before and after the point; "" leaves the format to FormatString.</summary>
        Public Property Mask As String
            Get
                Return CStr(GetValue(MaskProperty))
            End Get
            Set(value As String)
                SetValue(MaskProperty, value)
            End Set
        End Property

        Public Property Culture As CultureInfo
            Get
                Return CType(GetValue(CultureProperty), CultureInfo)
            End Get
            Set(value As CultureInfo)
                SetValue(CultureProperty, value)
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return CStr(GetValue(FormatStringProperty))
            End Get
            Set(value As String)
                SetValue(FormatStringProperty, value)
            End Set
        End Property

        Public Property TextMode As MaskedInput.TextMode
            Get
                Return CType(GetValue(TextModeProperty), MaskedInput.TextMode)
            End Get
            Set(value As MaskedInput.TextMode)
                SetValue(TextModeProperty, value)
            End Set
        End Property

        Public Property UpdateValueEvent As UpdateValueEvent
            Get
                Return CType(GetValue(UpdateValueEventProperty), UpdateValueEvent)
            End Get
            Set(value As UpdateValueEvent)
                SetValue(UpdateValueEventProperty, value)
            End Set
        End Property

        Public Property IsClearButtonVisible As Boolean
            Get
                Return CBool(GetValue(IsClearButtonVisibleProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsClearButtonVisibleProperty, value)
            End Set
        End Property

        Protected ReadOnly Property EffectiveCulture As CultureInfo
            Get
                Return If(Culture, CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>Decimal places the mask allows, or -1 when the mask does not say.</summary>
        Protected ReadOnly Property MaskDecimals As Integer
            Get
                Dim m = If(Mask, "")
                ' Only the places after the last point are read, so "#15.2" gives 2 and the count
                ' before the point limits nothing here, unlike Telerik, where the mask also caps
                ' the digits before the point.
                Dim dot = m.LastIndexOf("."c)
                Dim places As Integer
                If dot >= 0 AndAlso Integer.TryParse(m.Substring(dot + 1), places) Then Return places
                Return -1
            End Get
        End Property

        Protected MustOverride Sub ParseValue(text As String)
        Protected MustOverride Function FormatValue() As String

        ''' <summary>Writes the current value as text.</summary>
        Protected Sub WriteText()
            _writing = True
            Text = FormatValue()
            _writing = False
        End Sub

        Protected Sub RaiseValueChanged()
            Me.RaiseEvent(New RadRoutedEventArgs(ValueChangedEvent, Me))
        End Sub

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If Not _writing AndAlso (UpdateValueEvent = UpdateValueEvent.PropertyChanged OrElse Not IsKeyboardFocusWithin) Then ParseValue(Text)
        End Sub

        Protected Overrides Sub OnLostKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnLostKeyboardFocus(e)
            ParseValue(Text)
            WriteText()
        End Sub

        Private Shared Sub OnFormatChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim input = DirectCast(d, RadMaskedInputBase)
            If Not input.IsKeyboardFocusWithin Then input.WriteText()
        End Sub

        ''' <summary>The number in the text, read with the culture's separators and currency sign; Nothing when there is none.</summary>
        Protected Function ParseNumber(text As String) As Decimal?
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            Dim number As Decimal
            If Decimal.TryParse(text.Trim(), NumberStyles.Any, EffectiveCulture, number) Then Return number
            Return Nothing
        End Function
    End Class

    Public Class RadMaskedNumericInput
        Inherits RadMaskedInputBase

        Public Shared ReadOnly ValueProperty As DependencyProperty =
            DependencyProperty.Register("Value", GetType(Double?), GetType(RadMaskedNumericInput),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnValueChanged))

        Public Property Value As Double?
            Get
                Return CType(GetValue(ValueProperty), Double?)
            End Get
            Set(value As Double?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Protected Overrides Sub ParseValue(text As String)
            Dim number = ParseNumber(text)
            Dim parsed = If(number.HasValue, CType(CDbl(number.Value), Double?), Nothing)
            If Not Nullable.Equals(parsed, Value) Then Value = parsed
        End Sub

        Protected Overrides Function FormatValue() As String
            If Not Value.HasValue Then Return ""
            If MaskDecimals >= 0 Then Return Value.Value.ToString("F" & MaskDecimals, EffectiveCulture)
            If Not String.IsNullOrEmpty(FormatString) Then Return Value.Value.ToString(FormatString, EffectiveCulture)
            Return Value.Value.ToString(EffectiveCulture)
        End Function

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim input = DirectCast(d, RadMaskedNumericInput)
            If Not input.IsKeyboardFocusWithin Then input.WriteText()
            input.RaiseValueChanged()
        End Sub
    End Class

    Public Class RadMaskedCurrencyInput
        Inherits RadMaskedInputBase

        Public Shared ReadOnly ValueProperty As DependencyProperty =
            DependencyProperty.Register("Value", GetType(Decimal?), GetType(RadMaskedCurrencyInput),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnValueChanged))

        Public Property Value As Decimal?
            Get
                Return CType(GetValue(ValueProperty), Decimal?)
            End Get
            Set(value As Decimal?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Protected Overrides Sub ParseValue(text As String)
            Dim parsed = ParseNumber(text)
            If Not Nullable.Equals(parsed, Value) Then Value = parsed
        End Sub

        ''' <summary>The value as currency of the culture, with the mask's decimal places (two by default).</summary>
        Protected Overrides Function FormatValue() As String
            If Not Value.HasValue Then Return ""
            Return Value.Value.ToString("C" & If(MaskDecimals >= 0, MaskDecimals, 2), EffectiveCulture)
        End Function

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim input = DirectCast(d, RadMaskedCurrencyInput)
            If Not input.IsKeyboardFocusWithin Then input.WriteText()
            input.RaiseValueChanged()
        End Sub
    End Class

End Namespace
