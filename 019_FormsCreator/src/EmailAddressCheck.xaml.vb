' A dialog that takes an email address typed twice, checks it and, when both entries match, adds
' it as a new recipient line under the parent EmailDesignsLine before closing itself. IsValidEmail
' first rewrites the domain part to its ASCII form through DomainMapper, which reports failure
' through the shared invalid field. The result is then matched against an address pattern. Regex
' timeouts count as invalid input. The Border buttons change colour on hover, and closing the
' window clears addMainFormBool.
Imports System.Globalization
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports FormsCreatorServiceConnector.FormsCreatorSvc

Partial Public Class EmailAddressCheck


    Public Event AddRecipient(recipient As EmailRecipient)
    Private _parentControl As EmailDesignsLine
    Public Sub New(parent As EmailDesignsLine)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _parentControl = parent
    End Sub

    Private Sub btnAddForm_Click(sender As Object, e As MouseButtonEventArgs) Handles AddButton.MouseLeftButtonUp
        Try

            Dim strIn As String = TextEmail.Text
            If Not IsValidEmail(strIn) Then
                MessageBox.Show("Please enter a valid email address")
                Exit Sub
            End If
            ' Constructing a MailAddress is a second format check: if it throws, the Catch below
            ' shows the same message as a failed IsValidEmail.
            Dim m As New System.Net.Mail.MailAddress(TextEmail.Text)
            If TextEmail.Text = TextCheck.Text Then

                Dim recipient As New EmailRecipient
                recipient.EmailAddress = TextEmail.Text
                recipient.Active = 1
                recipient.CompanyID = CompanyId
                ' The new line gets the parent control so it can act on that parent later.
                Dim newControl = New EmailRecipientLine(recipient, _parentControl)
                _parentControl.EmailStackPanel.Children.Add(newControl)


                ' Subscribers receive the same recipient object that the new line holds.
                RaiseEvent AddRecipient(recipient)

                ' Removing the new line later calls the parent's RemovedRecipient.
                AddHandler newControl.RemoveRecipient, AddressOf _parentControl.RemovedRecipient


                Me.Close()
            Else
                MessageBox.Show("Please make sure you have entered the correct email address in both textboxes")
            End If
        Catch ex As Exception
            MessageBox.Show("Please enter a valid email address")
        End Try
    End Sub
    ''' <summary>
    ''' Set only by DomainMapper during the Regex.Replace in IsValidEmail. It is reset at the start
    ''' of each call so an earlier failure cannot carry over.
    ''' </summary>
    Dim invalid As Boolean = False

    Public Function IsValidEmail(strIn As String) As Boolean
        invalid = False
        If [String].IsNullOrEmpty(strIn) Then
            Return False
        End If

        ' Use IdnMapping class to convert Unicode domain names.
        Try
            strIn = Regex.Replace(strIn, "(@)(.+)$", AddressOf DomainMapper, RegexOptions.None, TimeSpan.FromMilliseconds(200))
        Catch e As RegexMatchTimeoutException
            Return False
        End Try

        ' True when IdnMapping rejected the domain inside DomainMapper.
        If invalid Then
            Return False
        End If

        ' Return true if strIn is in valid e-mail format.
        Try
            ' The local part is either a quoted string or starts and ends with a letter or digit
            ' with no consecutive dots. The domain is either a bracketed four-number address or
            ' dot-separated labels ending in a final label of 2 to 24 characters.
            Return Regex.IsMatch(strIn, "^(?("")("".+?(?<!\\)""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9][\-a-z0-9]{0,22}[a-z0-9]))$", RegexOptions.IgnoreCase, TimeSpan.FromMilliseconds(250))
        Catch e As RegexMatchTimeoutException
            Return False
        End Try
    End Function
    Private Function DomainMapper(match As Match) As String
        ' IdnMapping class with default property values.
        Dim idn As IdnMapping = New IdnMapping()

        Dim domainName As String = match.Groups(2).Value
        Try
            domainName = idn.GetAscii(domainName)
        Catch e As ArgumentException
            invalid = True
        End Try
        ' The "@" is put back in front so the replacement keeps the address whole.
        Return match.Groups(1).Value & domainName
    End Function

    Private Sub btnCancelForm_Click(sender As Object, e As MouseButtonEventArgs) Handles CancelButton.MouseLeftButtonUp

        Me.Close()
    End Sub
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub

    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles CancelButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub

    Private Sub SaveCompanyButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles AddButton.MouseEnter
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub

    Private Sub SaveCompanyButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles AddButton.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub

    ''' <summary>
    ''' Runs after the window has closed by either button or by the window frame.
    ''' </summary>
    Private Sub Form_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        addMainFormBool = False
        Me.Close()
    End Sub

End Class
