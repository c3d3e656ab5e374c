' Dialog that edits a new Params record through data binding and returns OK or Cancel to its
' caller through DialogResult.
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Media.Animation

Public Class NewParameter
    Public Property currentParameter As New DBIntegrationSvc.CustomDataset.Params
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        AddHandler btnOK.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        ' Bound once here, so the markup edits this record; assigning a new currentParameter later
        ' does not rebind.
        Me.DataContext = currentParameter
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Runs on both press and release; isClicked decides which one counts, and setting DialogResult
    ''' closes a window shown with ShowDialog.
    ''' </summary>
    Private Sub btnOK_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnOK.MouseUp, btnOK.MouseDown
        If Themes.Functions.isClicked(sender, e) Then
            Me.DialogResult = True
        End If
    End Sub
    Private Sub btnCancel_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles btnCancel.MouseUp, btnCancel.MouseDown
        If Themes.Functions.isClicked(sender, e) Then
            Me.DialogResult = False
        End If
    End Sub
End Class
