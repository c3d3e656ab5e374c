''' <summary>
''' The theme's resources (Generic.xaml) as one dictionary, for &lt;Themes:Style/&gt; in a
''' Resources block.
''' </summary>
Public Class Style
    Inherits ResourceDictionary

    Public Sub New()
        MergedDictionaries.Add(New ResourceDictionary With {.Source = New Uri("/Themes;component/Generic.xaml", UriKind.Relative)})
    End Sub

End Class
