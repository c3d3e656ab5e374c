Namespace Resources

    ''' <summary>The colours of the third theme (CopyInstances.xaml): ThemeColor1.</summary>
    Public Class Theme3Dictionary
        Inherits ResourceDictionary

        Public Sub New()
            Me("ThemeColor1") = New SolidColorBrush(Color.FromRgb(&H25, &HA0, &HDA))
        End Sub
    End Class

End Namespace
