' Dialog content for editing a FormProperties object. The constructor stores the object and fills
' the two status combos from its status IDs. It shows the SQL trigger status grid only for SQL
' forms, then starts an asynchronous metadata template request. When the reply arrives, three
' fixed templates are put in front of the returned list, the list is bound to the template combo,
' and the entry matching MetaDataLink is selected. The selection handlers write the chosen IDs
' straight into the shared FormProperties, so saving only has to close the parent window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.ComponentModel
Imports Telerik.Windows.Controls.Navigation
Imports Telerik.Windows.Documents.FormatProviders.Xaml
Imports System.Windows.Media

Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsCreator.RichTextBoxControl

Public Class EditFormProperties
    Implements INotifyPropertyChanged

#Region "INotifyPropertyChanged"
    ''' <summary>
    ''' Created when the instance is built; WithEvents lets GotMetaDataItems handle its
    ''' MetadataTemplateRecallCompleted event. It is closed after that reply.
    ''' </summary>
    Private WithEvents newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()

    Private Property _formProperties As New FormProperties
    Public Property FormProperties() As FormProperties
        Get
            Return Me._formProperties
        End Get
        Set(value As FormProperties)
            Me._formProperties = value
            RaisePropertyChanged("FormProperties")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


#End Region

#Region "Initialisation"


    Public Sub New(formProperties As FormProperties)
        ' This call is required by the designer.
        InitializeComponent()

        ' Assigning through the property, not the backing field, raises PropertyChanged so
        ' bindings pick up the new object.
        MyClass.FormProperties = formProperties

        SQLTrigger.PopulateFormStatusCombo(formProperties.SQLStatusID)
        If formProperties.IsSQLForm Then
            GridTriggerStatus.Visibility = Windows.Visibility.Visible
        End If

        ' A failure while filling the status combo is swallowed, so the template request below
        ' still runs.
        Try
            StatusSelect.PopulateFormStatusCombo(formProperties.StatusID)
        Catch ex As Exception

        End Try

        ' Only starts the request; the combo is filled later in GotMetaDataItems.
        RefreshTemplates()
    End Sub


#End Region


#Region "Button Handlers"

    Private Sub LogonButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseEnter
        ' The cast assumes the handled element is a Border; a different element type would throw
        ' here.
        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SaveButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(System.Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

#End Region

    Private Sub SaveButton_MouseLeftButtonUp(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles SaveButton.MouseLeftButtonUp
        ' Parent must be a Window. Setting DialogResult to True closes it as accepted; edits are
        ' already in FormProperties.
        Dim window = CType(Me.Parent, Windows.Window)
        window.DialogResult = True
    End Sub

    Private Sub StatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles StatusSelect.SelectionChanged
        ' Each combo item's Tag carries the integer status ID.
        Me.FormProperties.StatusID = CType(item.Tag, Integer)
    End Sub

    Private Sub SQLTriggerStatusChanged(item As Telerik.Windows.Controls.RadComboBoxItem) Handles SQLTrigger.SelectionChanged
        Me.FormProperties.SQLStatusID = CType(item.Tag, Integer)
    End Sub

    Private Sub cbxSubmissionLock_Checked(sender As Object, e As Windows.RoutedEventArgs)

    End Sub

#Region "Metadata Templates"

    Private Sub RefreshTemplates()
        Dim getTemplatesRequest As New ItemTemplateClass With
            {
                .Active = True,
                .CompanyID = Globals.CompanyId,
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                .UserID = Globals.UserId
            }

        newFormsManagerService.MetadataTemplateRecallAsync(getTemplatesRequest)

    End Sub

    Private Sub GotMetaDataItems(sender As Object, e As MetadataTemplateRecallCompletedEventArgs) Handles newFormsManagerService.MetadataTemplateRecallCompleted

        BusyIndicator.IsBusy = False

        Try
            ' Abort releases the channel when a graceful Close fails, so the failure does not
            ' escape the callback.
            newFormsManagerService.Close()
        Catch ex As Exception
            newFormsManagerService.Abort()
        End Try

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then

            ' Each entry goes in at index 0, so the order ends up reversed. After the three
            ' inserts the list starts Person (1), Company (2), Property (3), followed by the
            ' server's templates.
            e.Result.Templates.Insert(0, New ItemTemplateClass With {
                .Active = True,
                .templateId = 3,
                .Name = "Property"
            })

            e.Result.Templates.Insert(0, New ItemTemplateClass With {
                .Active = True,
                .templateId = 2,
                .Name = "Company"
            })

            e.Result.Templates.Insert(0, New ItemTemplateClass With {
                .Active = True,
                .templateId = 1,
                .Name = "Person"
            })

            TemplateComboBox.ItemsSource = e.Result.Templates
            TemplateComboBox.DisplayMemberPath = "Name"

            ' The loop does not stop at a match, so with duplicate IDs the last match wins; with
            ' no match nothing is selected.
            For index = 0 To TemplateComboBox.Items.Count - 1
                If CType(TemplateComboBox.Items(index), ItemTemplateClass).templateId = Me.FormProperties.MetaDataLink Then
                    TemplateComboBox.SelectedIndex = index
                End If

            Next
        Else

            BusyIndicator.IsBusy = False
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Joins every errorText with a trailing line break. For example, errors "A" and
                ' "B" give "A" CRLF "B" CRLF.
                Dim myMessage As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                MessageBox.Show(String.Format("Unfortunately, there was a problem retrieving the template details {0}", vbCrLf & myMessage), "Template Details", MessageBoxButton.OK)
            ElseIf e.Error IsNot Nothing Then
                ' Only a transport or service exception reaches here; a null Result without an
                ' Error shows nothing.
                MessageBox.Show(String.Format("{0}", e.Error.Message), "Media Upload", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub TemplateComboBox_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        ' The check skips a cleared selection, so MetaDataLink keeps its last value rather than
        ' failing on a null item.
        If TemplateComboBox.SelectedItem IsNot Nothing Then
            Dim item = CType(TemplateComboBox.SelectedItem, ItemTemplateClass)
            Me.FormProperties.MetaDataLink = item.templateId

        End If

    End Sub


#End Region


End Class
