Imports System.ComponentModel
Imports System.Globalization

Namespace DrawTools

    ''' <summary>The drawing field's remembered settings (folder, line width, colour and text font).</summary>
    Public Class DrawToolsSettings
        ''' <summary>
        ''' Read from the user's Documents folder each time a settings object is created, so the
        ''' starting folder follows the account the program runs under.
        ''' </summary>
        Public Property InitialDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Public Property LineWidth As Double = 1
        Public Property ObjectColor As Color = Colors.Black
        Public Property TextFontSize As Double = 12
        Public Property TextFontFamilyName As String = "Tahoma"
        ''' <summary>
        ''' Style, weight and stretch are kept as invariant strings rather than WPF structures;
        ''' FontConversions turns them back, and "Normal" parses to the Normal value of each.
        ''' </summary>
        Public Property TextFontStyle As String = "Normal"
        Public Property TextFontWeight As String = "Normal"
        Public Property TextFontStretch As String = "Normal"
    End Class

    ''' <summary>Keeps one DrawToolsSettings for the application session.</summary>
    Public NotInheritable Class SettingsManager
        ''' <summary>
        ''' Created once, the first time the class is used, and the reference can never be replaced,
        ''' so every reader shares one object and a change to any of its properties is seen
        ''' everywhere for the rest of the session.
        ''' </summary>
        Public Shared ReadOnly Property ApplicationSettings As New DrawToolsSettings
    End Class

    ''' <summary>Font style, weight and stretch to and from the strings kept in the settings.</summary>
    Public NotInheritable Class FontConversions
        Public Shared Function FontStyleToString(value As FontStyle) As String
            ' The invariant form keeps the stored text the same on every culture, so it parses
            ' back with the matching From function.
            Return New FontStyleConverter().ConvertToInvariantString(value)
        End Function
        Public Shared Function FontStyleFromString(value As String) As FontStyle
            ' Any exception from the converter, for example on a name it does not know or on
            ' Nothing, gives Normal, so a damaged setting never stops the caller.
            Try
                Return CType(New FontStyleConverter().ConvertFromInvariantString(value), FontStyle)
            Catch ex As Exception
                Return FontStyles.Normal
            End Try
        End Function
        Public Shared Function FontWeightToString(value As FontWeight) As String
            Return New FontWeightConverter().ConvertToInvariantString(value)
        End Function
        Public Shared Function FontWeightFromString(value As String) As FontWeight
            ' Same fallback as for style: an unreadable weight gives Normal.
            Try
                Return CType(New FontWeightConverter().ConvertFromInvariantString(value), FontWeight)
            Catch ex As Exception
                Return FontWeights.Normal
            End Try
        End Function
        Public Shared Function FontStretchToString(value As FontStretch) As String
            Return New FontStretchConverter().ConvertToInvariantString(value)
        End Function
        Public Shared Function FontStretchFromString(value As String) As FontStretch
            ' Same fallback again: an unreadable stretch gives Normal.
            Try
                Return CType(New FontStretchConverter().ConvertFromInvariantString(value), FontStretch)
            Catch ex As Exception
                Return FontStretches.Normal
            End Try
        End Function
    End Class

    ''' <summary>Picks a colour with the Windows colour dialog and hands it back as a WPF Color.</summary>
    Public Class ColorDialog
        Public Property Color As Color = Colors.Black

        Public Function ShowDialog() As Boolean?
            ' The Windows Forms dialog works with System.Drawing colours, so the current WPF Color
            ' is copied in channel by channel; FullOpen shows the custom colour part of the dialog
            ' at once.
            Using dlg As New System.Windows.Forms.ColorDialog With {.Color = System.Drawing.Color.FromArgb(Color.A, Color.R, Color.G, Color.B), .FullOpen = True}
                ' On Cancel or close the method returns False and Color keeps its old value.
                If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
                ' Only an OK result replaces Color, built from the four channels the dialog gives
                ' back.
                Color = Color.FromArgb(dlg.Color.A, dlg.Color.R, dlg.Color.G, dlg.Color.B)
                Return True
            End Using
        End Function
    End Class

End Namespace
