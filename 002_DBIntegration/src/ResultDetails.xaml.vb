''' <summary>
''' Interaction logic for ResultDetails.xaml
''' </summary>
Partial Public Class ResultDetails

    ''' <summary>
    ''' The dialog is shown modally at the end of construction, so creating an instance blocks until
    ''' the user closes it.
    ''' </summary>
    Public Sub New(success As Boolean, resultDetails As String)

        ' This call is required by the designer.
        InitializeComponent()

        lblSuccess.Content = success.ToString()
        txtResultDetails.Text = resultDetails

        ' These handlers are attached after InitializeComponent because btnOK only exists once the
        ' markup has loaded.
        AddHandler btnOK.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave

        ' Add any initialization after the InitializeComponent() call.
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Setting DialogResult on a window opened with ShowDialog closes it, releasing the blocked
    ''' constructor.
    ''' </summary>
    Private Sub btnOK_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles btnOK.MouseUp, btnOK.MouseDown
        If Themes.Functions.isClicked(sender, e) = True Then
            Me.DialogResult = True
        End If
    End Sub

    ''' <summary>
    ''' A right-click copies the full details text to the clipboard, and is skipped when the text is
    ''' empty.
    ''' </summary>
    Private Sub txtResultDetails_MouseRightButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles txtResultDetails.MouseRightButtonDown, txtResultDetails.MouseRightButtonUp
        If Themes.Functions.isClicked(sender, e) = True AndAlso Not String.IsNullOrEmpty(txtResultDetails.Text) Then
            My.Computer.Clipboard.SetText(txtResultDetails.Text)
        End If
    End Sub
End Class
