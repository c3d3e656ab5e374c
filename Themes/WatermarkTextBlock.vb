''' <summary>
''' An icon for a Border button: shows the image set in Photo, scaled to fit.
''' </summary>
Public Class WatermarkTextBlock
    Inherits UserControl

    Public Shared ReadOnly PhotoProperty As DependencyProperty =
        DependencyProperty.Register("Photo", GetType(ImageSource), GetType(WatermarkTextBlock), New PropertyMetadata(Nothing, AddressOf OnPhotoChanged))

    Private ReadOnly _image As New Image With {.Stretch = Stretch.Uniform}

    Public Sub New()
        Content = _image
    End Sub

    Public Property Photo As ImageSource
        Get
            Return DirectCast(GetValue(PhotoProperty), ImageSource)
        End Get
        Set(value As ImageSource)
            SetValue(PhotoProperty, value)
        End Set
    End Property

    Private Shared Sub OnPhotoChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        DirectCast(d, WatermarkTextBlock)._image.Source = DirectCast(e.NewValue, ImageSource)
    End Sub

End Class
