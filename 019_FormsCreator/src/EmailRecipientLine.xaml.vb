' A row control showing one email recipient's address; when the user confirms removal, it marks
' the recipient inactive, raises RemoveRecipient with it, then takes the row out of the parent's
' EmailStackPanel.
Imports System.Windows
Imports FormsCreatorServiceConnector.FormsCreatorSvc

Public Class EmailRecipientLine
    Public _email As EmailRecipient
    Public _parent As EmailDesignsLine

    Public Event RemoveRecipient(recipient As EmailRecipient)

    Sub New(emailAddress As EmailRecipient, parentView As EmailDesignsLine)

        ' This call is required by the designer.
        InitializeComponent()

        _email = emailAddress
        EmailText.Text = _email.EmailAddress
        _parent = parentView
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub RemoveMeButton_click() Handles RemoveMeButton.MouseLeftButtonDown
        Dim result As MessageBoxResult = MessageBox.Show("Are you sure you want to remove this email " + _email.EmailAddress + "?", "Remove email", MessageBoxButton.YesNo)
        If result = MessageBoxResult.Yes Then

            ' Active is set to 0 before the event is raised, so handlers already see the recipient
            ' as inactive.
            _email.Active = 0
            RaiseEvent RemoveRecipient(_email)
            _parent.EmailStackPanel.Children.Remove(Me)
        End If
    End Sub
End Class
