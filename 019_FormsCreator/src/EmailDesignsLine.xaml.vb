' A WPF row control for editing one email output design. It builds a recipient line for each of
' the design's recipients. It lists the available output documents as a checkable tree and
' rebuilds the design's AssignedOutputs from whichever items are ticked. It also offers a
' colour-coded status combo and a list of trigger statuses. The design must be passed to the
' constructor, because building the row reads its Recipients and AssignedOutputs. Deleting and
' editing are only raised as events carrying the design, so the owner does the actual work.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Telerik.Windows.Controls

Public Class EmailDesignsLine
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for Design; the setter raises PropertyChanged so any bindings on Design
    ''' refresh when it is replaced.
    ''' </summary>
    Private _design As DesignOutput

    Public Property Design() As DesignOutput
        Get
            Return _design
        End Get

        Set(ByVal value As DesignOutput)
            _design = value
            RaisePropertyChanged("Design")
        End Set
    End Property

    ''' <summary>
    ''' Holds the FilledFormStatus of the current combo selection, not the contents of the
    ''' TriggerStatuses list; it is set only by the combo's SelectionChanged handler and raises no
    ''' change notification.
    ''' </summary>
    Public MyStatusTrigger As FilledFormStatus
    ''' <summary>
    ''' Holds the documents offered for assignment; the constructor replaces it with the caller's
    ''' collection reference, not a copy.
    ''' </summary>
    Private _outputDocuments As New ObservableCollection(Of AssignedOutput)

    Public Sub New(outputDesign As DesignOutput, outputDocuments As ObservableCollection(Of AssignedOutput))
        Me.InitializeComponent()
        Me.Design = outputDesign

        ' Each recipient gets its own line, and that line's RemoveRecipient event is routed to
        ' RemovedRecipient so the design is updated when the line asks to be removed.
        If Design.Recipients IsNot Nothing Then
            For Each recipieent In Design.Recipients
                Dim emailRecipientLine = New EmailRecipientLine(recipieent, Me)
                EmailStackPanel.Children.Add(emailRecipientLine)
                AddHandler emailRecipientLine.RemoveRecipient, AddressOf Me.RemovedRecipient
            Next
        End If

        ' A missing document list becomes an empty one, so AddOutputDocuments adds no tree items
        ' instead of failing.
        If outputDocuments Is Nothing Then outputDocuments = New ObservableCollection(Of AssignedOutput)()
        _outputDocuments = outputDocuments

        ' AddOutputDocuments calls Any on AssignedOutputs, so the collection must exist before it
        ' runs.
        If Design.AssignedOutputs Is Nothing Then Design.AssignedOutputs = New ObservableCollection(Of AssignedOutput)
        AddOutputDocuments()

        Me.PopulateStatuses()
    End Sub

    Private Sub PopulateStatuses()
        ' Clearing first keeps repeated calls from duplicating entries.
        Me.ComboBoxUploadTrigger.Items.Clear()

        'add in Always Trigger'
        Dim AlwaysTriggerItem As New RadComboBoxItem()
        AlwaysTriggerItem.Content = New Border() With {
            .Background = New SolidColorBrush(Colors.White),
            .Child = New TextBlock() With {
            .Text = "Always Trigger",
            .HorizontalAlignment = HorizontalAlignment.Left,
            .Margin = New Thickness(5)
        },
            .Margin = New Thickness(1)
        }

        ' A pseudo-status with ID 0 and a white colour, placed ahead of the real statuses. The
        ' duplicate check in AddStatusButton_Click compares IDs, so it treats any other status
        ' with ID 0 as this one.
        Dim alwaysStatus = New FilledFormStatus With {
            .CompanyID = Globals.CompanyId,
            .Active = True,
            .FrmFilledStatusID = 0,
            .StatusName = "Always Trigger",
            .StatusColor = New FormationColor With {
                .Blue = 255,
                .Green = 255,
                .Red = 255
            }
        }

        AlwaysTriggerItem.Tag = alwaysStatus
        Me.ComboBoxUploadTrigger.Items.Add(AlwaysTriggerItem)

        ' Each status is drawn as a Border in its own colour; the text colour comes from
        ' Globals.ReturnStatusTextColour given that background colour.
        For Each status In Globals.FormStatuses
            Dim statusItem = New RadComboBoxItem()
            Dim statusColor = Windows.Media.Color.FromRgb(status.StatusColor.Red, status.StatusColor.Green, status.StatusColor.Blue)
            Dim StatusTextColor = Globals.ReturnStatusTextColour(statusColor)

            statusItem.Content = New Border() With {
                .Background = New SolidColorBrush(statusColor),
                .Child = New TextBlock() With {
                .Text = status.StatusName,
                .Foreground = New SolidColorBrush(StatusTextColor),
                .HorizontalAlignment = HorizontalAlignment.Left,
                .Margin = New Thickness(5)
            },
                .Margin = New Thickness(1)
            }

            statusItem.Tag = status
            Me.ComboBoxUploadTrigger.Items.Add(statusItem)
        Next
    End Sub

    Private Sub ComboBoxUploadTrigger_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxUploadTrigger.SelectionChanged
        If ComboBoxUploadTrigger.SelectedItem IsNot Nothing Then
            ' The Tag holds the status and the Content is always a Border, as PopulateStatuses
            ' builds them. The closed combo copies that Border's background, so picking Always
            ' Trigger turns the combo white.
            MyStatusTrigger = DirectCast((DirectCast(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem)).Tag, FilledFormStatus)
            ComboBoxUploadTrigger.Background = DirectCast(((DirectCast(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem)).Content), Border).Background
            ComboBoxUploadTrigger.BorderBrush = DirectCast(((DirectCast(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem)).Content), Border).Background
        End If
    End Sub

    Private Sub AddOutputDocuments()
        For Each outputDocument In _outputDocuments
            ' A per-iteration copy for the Any lambda to capture.
            Dim outputitemDocument = outputDocument

            Dim tvi As New RadTreeViewItem() With {
                .Tag = outputitemDocument,
                .Header = outputitemDocument.DocumentName,
                .Cursor = Cursors.Hand,
                .IsDropAllowed = True
            }

            ' Items are matched by FormDocId, not by object identity. If the design already holds
            ' an output with FormDocId 7, the offered document with FormDocId 7 starts ticked.
            Dim doesOutputExist = Design.AssignedOutputs.Any(Function(x) x.FormDocId = outputitemDocument.FormDocId)
            If doesOutputExist Then tvi.IsChecked = True

            docTreeView.Items.Add(tvi)
        Next
    End Sub

    ''' <summary>
    ''' Raised only after the user confirms; the owner is expected to remove the design and this
    ''' line.
    ''' </summary>
    Public Event DeleteDesign(ByVal myDesign As DesignOutput, ByVal designLine As EmailDesignsLine)

    Public Event EditDesign(ByVal myDesign As DesignOutput)

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub DeleteButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DeleteButton.MouseLeftButtonUp
        ' Only a Yes answer raises DeleteDesign; No leaves everything unchanged.
        If MsgBox("Are you sure you want delete '" & Design.DocumentName & "'?", vbQuestion + vbYesNo, "Exit") = vbYes Then
            RaiseEvent DeleteDesign(Design, Me)
        End If
    End Sub

    Private Sub EditButton_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles EditButton.MouseLeftButtonUp
        RaiseEvent EditDesign(Design)
    End Sub


    ''' <summary>
    ''' The hover handlers for both buttons swap between a lighter and a darker shade. Each
    ''' DirectCast requires the button to be a Border.
    ''' </summary>
    Private Sub Delete_MouseEnter(sender As Object, e As MouseEventArgs) Handles DeleteButton.MouseEnter
        Dim obj = DirectCast(sender, Border)
        obj.Background = New SolidColorBrush(Windows.Media.Color.FromRgb(184, 83, 83))
    End Sub

    Private Sub Delete_MouseLeave(sender As Object, e As MouseEventArgs) Handles DeleteButton.MouseLeave
        Dim obj = DirectCast(sender, Border)
        obj.Background = New SolidColorBrush(Windows.Media.Color.FromRgb(128, 0, 0))
    End Sub

    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles EditButton.MouseEnter
        Dim obj = DirectCast(sender, Border)
        obj.Background = New SolidColorBrush(Windows.Media.Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles EditButton.MouseLeave
        Dim obj = DirectCast(sender, Border)
        obj.Background = New SolidColorBrush(Windows.Media.Color.FromRgb(37, 160, 218))
    End Sub

    Private Sub RadTreeView_checked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles docTreeView.Checked
        ' AssignedOutputs is rebuilt from scratch rather than patched. It gets every item whose
        ' CheckState is not 0, in tree order. Ticking documents 1 and 3 of three gives [doc1,
        ' doc3], and these are the tree's tag objects, not the design's earlier instances.
        Design.AssignedOutputs.Clear()

        For Each TVI As Telerik.Windows.Controls.RadTreeViewItem In DirectCast(sender, RadTreeView).Items
            If Not TVI.CheckState = 0 Then
                Design.AssignedOutputs.Add(DirectCast(TVI.Tag, AssignedOutput))
            End If
        Next
    End Sub

    Private Sub RadTreeView_Unchecked(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles docTreeView.Unchecked
        ' Unchecking uses the same full rebuild, so unticking doc1 from [doc1, doc3] leaves
        ' [doc3].
        Design.AssignedOutputs.Clear()

        For Each TVI As Telerik.Windows.Controls.RadTreeViewItem In DirectCast(sender, RadTreeView).Items
            If Not TVI.CheckState = 0 Then
                Design.AssignedOutputs.Add(DirectCast(TVI.Tag, AssignedOutput))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Called from the EmailAddressCheck dialog's AddRecipient event; creates Recipients the first
    ''' time a recipient is added.
    ''' </summary>
    Private Sub AddedRecipient(ByVal recipient As EmailRecipient)
        If Design.Recipients Is Nothing Then
            Design.Recipients = New ObservableCollection(Of EmailRecipient)()
        End If

        Design.Recipients.Add(recipient)
    End Sub

    ''' <summary>
    ''' Recipients are flagged with Active = 0 rather than removed, and every entry with the same
    ''' EmailAddress is flagged. If Recipients is Nothing, For Each throws and the catch ignores it,
    ''' leaving the design untouched.
    ''' </summary>
    Public Sub RemovedRecipient(ByVal recipient As EmailRecipient)
        Try
            For Each copyRecipient In Design.Recipients
                If copyRecipient.EmailAddress = recipient.EmailAddress Then
                    copyRecipient.Active = 0
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddEmailButton_Click(sender As Object, e As RoutedEventArgs) Handles AddEmailButton.Click
        ' The dialog is given this line as its owner, and its AddRecipient event feeds
        ' AddedRecipient; ShowDialog blocks until the dialog closes.
        Dim emailCheck = New EmailAddressCheck(Me)
        AddHandler emailCheck.AddRecipient, AddressOf Me.AddedRecipient
        emailCheck.ShowDialog()
    End Sub

    Private Sub AddStatusButton_Click(sender As Object, e As RoutedEventArgs) Handles AddStatusButton.Click
        If ComboBoxUploadTrigger.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a status to add above", "Form Creator", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            ' As in the SelectionChanged handler, the selected item's Tag holds the status.
            Dim status = DirectCast(DirectCast(ComboBoxUploadTrigger.SelectedItem, RadComboBoxItem).Tag, FilledFormStatus)

            ' Rejects a status whose FrmFilledStatusID is already in the trigger list, so each ID
            ' appears at most once when added through this button.
            For Each existingStatus As RadListBoxItem In TriggerStatuses.Items
                Dim statusCode = DirectCast(existingStatus.Tag, FilledFormStatus)

                If status.FrmFilledStatusID.Equals(statusCode.FrmFilledStatusID) Then
                    MessageBox.Show("Item is already selected", "Form Creator", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Sub
                End If
            Next

            AddTriggerStatus(status)
        End If
    End Sub

    ''' <summary>
    ''' Public so statuses can be added directly; unlike AddStatusButton_Click it does no duplicate
    ''' check, so direct callers must avoid repeats themselves.
    ''' </summary>
    Public Sub AddTriggerStatus(filledFormStatus As FilledFormStatus)
        Dim listItem = New RadListBoxItem()

        Dim statusColor = Windows.Media.Color.FromRgb(filledFormStatus.StatusColor.Red, filledFormStatus.StatusColor.Green, filledFormStatus.StatusColor.Blue)
        Dim StatusTextColor = Globals.ReturnStatusTextColour(statusColor)

        ' Uses the same coloured Border layout as the combo items, so a trigger looks like its
        ' status in the combo.
        listItem.Content = New Border() With {
                .Background = New SolidColorBrush(statusColor),
                .Child = New TextBlock() With {
                .Text = filledFormStatus.StatusName,
                .Foreground = New SolidColorBrush(StatusTextColor),
                .HorizontalAlignment = HorizontalAlignment.Left,
                .Margin = New Thickness(5)
            },
                .Margin = New Thickness(1)
            }

        listItem.Tag = filledFormStatus
        Me.TriggerStatuses.Items.Add(listItem)
    End Sub

    Private Sub DeleteStatusButton_Click(sender As Object, e As RoutedEventArgs) Handles DeleteStatusButton.Click
        Dim doNotClose = True

        If TriggerStatuses.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a status to delete below", "Form Creator", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        ' Removes only the list item; MyStatusTrigger and the combo selection stay as they were.
        If doNotClose Then TriggerStatuses.Items.Remove(TriggerStatuses.SelectedItem)
    End Sub

End Class
