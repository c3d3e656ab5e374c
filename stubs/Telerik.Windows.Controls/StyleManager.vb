' Stand-in for Telerik UI for WPF: themes are accepted and not applied (the WPF default look stays).
Imports System.Globalization

Namespace Telerik.Windows.Controls

    <TypeConverter(GetType(ThemeConverter))>
    Public Class Theme
    End Class

    Public Class Windows8Theme
        Inherits Theme
    End Class

    Public Class VistaTheme
        Inherits Theme
    End Class

    ''' <summary>Turns a theme name written in XAML ("Windows8", "Vista") into a Theme.</summary>
    Public Class ThemeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String AndAlso CStr(value).StartsWith("Vista", StringComparison.OrdinalIgnoreCase) Then Return New VistaTheme()
            ' Any other name, such as Office_Black, becomes a Windows8Theme here, while Telerik
            ' maps each of its theme names to that theme's own class.
            If TypeOf value Is String Then Return New Windows8Theme()
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

    Public NotInheritable Class StyleManager

        Private Sub New()
        End Sub

        Public Shared ReadOnly ThemeProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("Theme", GetType(Theme), GetType(StyleManager), New PropertyMetadata(Nothing))

        Public Shared Sub SetTheme(element As DependencyObject, value As Theme)
            element.SetValue(ThemeProperty, value)
        End Sub

        Public Shared Function GetTheme(element As DependencyObject) As Theme
            Return CType(element.GetValue(ThemeProperty), Theme)
        End Function
    End Class

End Namespace
