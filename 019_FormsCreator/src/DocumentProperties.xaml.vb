' Provides a WPF properties panel for a document field that edits a label and uploads a chosen
' file to the forms manager service. The label text box is bound two-way to MyLabel, so typing and
' code updates stay in sync through PropertyChanged. Picking a file sets DocumentName and starts
' an asynchronous upload tagged with the current DocumentId. The completion handler then replaces
' DocumentId with the server's value and shows the name, or reports errors. SetAsDefault and
' SetAsLanguage switch which controls the user can edit.
Imports System.ComponentModel
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Input
Imports FormsManagerServiceConnector

Public Class DocumentProperties
    Implements INotifyPropertyChanged

    Public Sub New()
        InitializeComponent()
        ' UpdateSourceTrigger.PropertyChanged writes MyLabel on every keystroke rather than only
        ' when focus leaves the box.
        LabelTextBox.SetBinding(TextBox.TextProperty, New Binding("MyLabel") With {.Source = Me, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
    End Sub
    ''' <summary>
    ''' WithEvents is required so that Uploaded can handle this client's UpLoadMediaCompleted event.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerSvc.FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance

    Private _myLabel As String
    Public Property MyLabel() As String
        Get
            Return _myLabel
        End Get

        Set(ByVal value As String)
            _myLabel = value
            ' Raising the event lets the bound text box show values that code assigns to MyLabel.
            RaisePropertyChanged("MyLabel")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub SetAsDefault()
        ' Disabling the panel itself also disables every child control.
        Me.IsEnabled = False
    End Sub

    Public Sub SetAsLanguage()
        ' The panel is re-enabled first and the listed controls are then turned off, leaving only
        ' the remaining fields editable.
        Me.IsEnabled = True
        SecurityCheckBox.IsEnabled = False
        RequiredCheckBox.IsEnabled = False
        MyTooltip.ToolTipCheckBox.IsEnabled = False
        MyConditionalLogic.IsEnabled = False
        DefaultTextBox.IsEnabled = False
        BtnSelection.IsEnabled = False
    End Sub

    Public Property DocumentId As Integer

    Public Property DocumentName As String

    Private Sub Submit_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles BtnSelection.MouseEnter
        DirectCast(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub Submit_MouseLeave(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles BtnSelection.MouseLeave
        DirectCast(sender, System.Windows.Controls.Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub BtnSelection_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnSelection.MouseLeftButtonUp
        ' Create an OpenFileDialog
        Dim openFileDialog As New System.Windows.Forms.OpenFileDialog()

        ' Set properties for the dialog (optional)
        openFileDialog.Title = "Select a file"
        openFileDialog.Filter = "All files|*.*"

        Try
            ' Show the dialog
            If openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim Bytes = File.ReadAllBytes(openFileDialog.FileName)
                ' For "report.pdf", GetExtension gives ".pdf", which splits into "" and "pdf", so
                ' Last is "pdf". A name with no extension yields "".
                Dim split = Path.GetExtension(openFileDialog.FileName).Split("."c).ToList()

                Dim Media = New MediaDetails With {.Active = True,
                    .CompanyID = Globals.CompanyId,
                    .Data = Bytes,
                    .FileExtension = split.Last,
                    .UserID = Globals.UserId,
                    .LocationID = DocumentId,
                    .MediaType = MediaTypeMedia.Document,
                    .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData}

                ' The busy indicator stays on until Uploaded clears it when the asynchronous call
                ' completes.
                BusyIndicator.IsBusy = True
                newFormsManagerService.UpLoadMediaAsync(Media)
                ' The name is stored now but shown in DocumentNameBlock only after a successful
                ' upload.
                DocumentName = openFileDialog.SafeFileName
            End If
        Catch ex As Exception
            ' Handle any exceptions
            System.Windows.Forms.MessageBox.Show(ex.Message, "Formation Document", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Uploaded(sender As Object, e As UpLoadMediaCompletedEventArgs) Handles newFormsManagerService.UpLoadMediaCompleted
        BusyIndicator.IsBusy = False
        ' Success requires no transport error, a non-null result and the result's Success flag.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            ' The server's LocationID replaces the DocumentId that was sent with the upload.
            DocumentId = e.Result.Media.LocationID
            MessageBox.Show("Document saved successfully", "Formation Document Save", MessageBoxButton.OK, MessageBoxImage.Information)
            DocumentNameBlock.Text = DocumentName
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                Dim errorList As ObservableCollection(Of Errors) = e.Result.Errors
                ' Concatenates each error text followed by a line break, so errors "A" and "B"
                ' become "A", line break, "B", line break.
                Dim errormessage As String = errorList.Aggregate("", Function(current As String, term As Errors) current & term.errorText & vbCrLf)
                MessageBox.Show("Error saving the document" + vbCrLf + errormessage, "Document", MessageBoxButton.OK)
            Else
                ' This branch is reached when the call failed outright or returned no result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly", "Document", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub MyConditionalLogic_OnUnCheckHideControl(sender As Object, e As EventArgs)

    End Sub

    Private Sub MyConditionalLogic_OnCheckShowControl(sender As Object, e As EventArgs)

    End Sub

End Class
