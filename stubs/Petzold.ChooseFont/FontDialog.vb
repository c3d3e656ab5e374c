' Stand-in for Petzold.ChooseFont.FontDialog (Petzold's ChooseFont sample, not served): a plain WPF
' dialog that picks a font family, style, weight and size and hands them back as Typeface/FaceSize.
Namespace Petzold.ChooseFont

    Public Class FontDialog
        Inherits Window

        Private ReadOnly lstFamily As New ListBox With {.Height = 200}
        Private ReadOnly chkItalic As New CheckBox With {.Content = "Italic", .Margin = New Thickness(0, 4, 0, 0)}
        Private ReadOnly chkBold As New CheckBox With {.Content = "Bold", .Margin = New Thickness(0, 4, 0, 0)}
        Private ReadOnly txtSize As New TextBox With {.Margin = New Thickness(0, 4, 0, 0)}
        Private _stretch As FontStretch = FontStretches.Normal

        Public Sub New()
            Width = 300
            SizeToContent = SizeToContent.Height
            WindowStartupLocation = WindowStartupLocation.CenterOwner
            ResizeMode = ResizeMode.NoResize
            For Each family In Fonts.SystemFontFamilies.OrderBy(Function(f) f.Source)
                lstFamily.Items.Add(family.Source)
            Next
            Dim ok As New Button With {.Content = "OK", .IsDefault = True, .Width = 70, .Margin = New Thickness(4)}
            Dim cancel As New Button With {.Content = "Cancel", .IsCancel = True, .Width = 70, .Margin = New Thickness(4)}
            AddHandler ok.Click, Sub() DialogResult = True
            Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
            buttons.Children.Add(ok)
            buttons.Children.Add(cancel)
            Dim panel As New StackPanel With {.Margin = New Thickness(8)}
            panel.Children.Add(lstFamily)
            panel.Children.Add(chkItalic)
            panel.Children.Add(chkBold)
            panel.Children.Add(New TextBlock With {.Text = "Size", .Margin = New Thickness(0, 4, 0, 0)})
            panel.Children.Add(txtSize)
            panel.Children.Add(buttons)
            Content = panel
            FaceSize = 12
        End Sub

        Public Property Typeface As Typeface
            Get
                Dim family = If(lstFamily.SelectedItem, "Segoe UI").ToString()
                Return New Typeface(New FontFamily(family), If(chkItalic.IsChecked, FontStyles.Italic, FontStyles.Normal),
                                    If(chkBold.IsChecked, FontWeights.Bold, FontWeights.Normal), _stretch)
            End Get
            Set(value As Typeface)
                lstFamily.SelectedItem = value.FontFamily.Source
                ' An Oblique style reads back as Italic and a SemiBold weight (600, under Bold's
                ' 700) as Normal, and the stretch is only carried through, unlike Petzold's
                ' dialog, which lists every style, weight and stretch.
                chkItalic.IsChecked = value.Style <> FontStyles.Normal
                chkBold.IsChecked = value.Weight.ToOpenTypeWeight() >= FontWeights.Bold.ToOpenTypeWeight()
                _stretch = value.Stretch
            End Set
        End Property

        Public Property FaceSize As Double
            Get
                Dim size As Double
                If Double.TryParse(txtSize.Text, size) AndAlso size > 0 Then Return size
                Return 12
            End Get
            Set(value As Double)
                txtSize.Text = value.ToString()
            End Set
        End Property

    End Class

End Namespace
