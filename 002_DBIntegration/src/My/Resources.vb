Namespace My

    ''' <summary>
    ''' The part's colour resources, read by CreateRelationship.xaml through x:Static: plain brushes
    ''' in the colours of the part's blue and grey buttons.
    ''' </summary>
    Public Module Resources
        Public ReadOnly Property WindowBackground As Brush = Frozen(Color.FromRgb(245, 245, 245))
        Public ReadOnly Property myForeground As Brush = Frozen(Colors.Black)
        Public ReadOnly Property blueButtonBackground As Brush = Frozen(Color.FromRgb(37, 160, 218))
        Public ReadOnly Property blueButtonBorder As Brush = Frozen(Color.FromRgb(37, 160, 218))
        Public ReadOnly Property blueButtonText As Brush = Frozen(Colors.White)
        Public ReadOnly Property greyButtonBackground As Brush = Frozen(Colors.Gray)
        Public ReadOnly Property greyButtonBorder As Brush = Frozen(Colors.Gray)
        Public ReadOnly Property greyButtonText As Brush = Frozen(Colors.White)

        Private Function Frozen(colour As Color) As Brush
            Dim brush As New SolidColorBrush(colour)
            brush.Freeze()
            Return brush
        End Function
    End Module

End Namespace
