' A WPF dialog for editing a ConnectionStrings object, where changes reach the caller's object
' only when OK is chosen. The constructor keeps the caller's instance and fills a separate copy
' through DeepCopy, and that copy is the DataContext. OK writes the copy's fields back and returns
' True, while Cancel returns False and leaves the original untouched.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports DBIntegration.DBIntegrationSvc

Public Class ConnectionString

    Public Property currentConnectionStringCopy As New ConnectionStrings
    ''' <summary>
    ''' Refers to the caller's object once the constructor runs, so field writes in btnOK_MouseDown
    ''' change it in place.
    ''' </summary>
    Dim currentConnectionString As New ConnectionStrings


    Public Sub New(ByRef connectionString As ConnectionStrings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnOK.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnOK.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
        AddHandler btnCancel.MouseEnter, AddressOf Themes.Functions.GreyButton_MouseEnter
        AddHandler btnCancel.MouseLeave, AddressOf Themes.Functions.GreyButton_MouseLeave

        currentConnectionString = connectionString

        DeepCopy(currentConnectionStringCopy, connectionString)

        ' Bindings edit only the copy, so anything typed is discarded on Cancel.
        Me.DataContext = currentConnectionStringCopy

    End Sub

    ''' <summary>
    ''' Acts only when Themes.Functions.isClicked accepts the MouseDown or MouseUp event.
    ''' </summary>
    Private Sub btnCancel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnCancel.MouseDown, btnCancel.MouseUp
        If Themes.Functions.isClicked(sender, e) = True Then
            DialogResult = False
        End If
    End Sub

    Private Sub btnOK_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnOK.MouseDown, btnOK.MouseUp
        If Themes.Functions.isClicked(sender, e) = True Then

            ' Fields are copied one by one, so a field added to ConnectionStrings is not saved
            ' unless it is added here.
            currentConnectionString.ConnectionReference = currentConnectionStringCopy.ConnectionReference
            currentConnectionString.DBConnectionType = currentConnectionStringCopy.DBConnectionType
            currentConnectionString.DBName = currentConnectionStringCopy.DBName
            currentConnectionString.DBLocationIP = currentConnectionStringCopy.DBLocationIP
            currentConnectionString.Username = currentConnectionStringCopy.Username
            currentConnectionString.Password = currentConnectionStringCopy.Password
            currentConnectionString.Deleted = currentConnectionStringCopy.Deleted

            ' Setting DialogResult closes a window shown with ShowDialog, which returns this
            ' value.
            DialogResult = True
        End If
    End Sub
End Class
