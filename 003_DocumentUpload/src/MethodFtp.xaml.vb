Imports System.ComponentModel
Imports System.Net.FtpClient
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DocumentUploadConnector.DocUploadSvc

Public Class MethodFTP
    Implements INotifyPropertyChanged

#Region " Properties "

    ''' <summary>
    ''' The one details object that the combo box handlers, the password handler and the connection
    ''' test all read and write. Assigning through FtpDetails instead of this field also refreshes
    ''' the password box and combo boxes.
    ''' </summary>
    Private _ftpDetails As New FTPClass
    ''' <summary>
    ''' Set only in the constructor. It forms part of the key used both to encrypt and to decrypt
    ''' the stored password, so both directions must see the same value.
    ''' </summary>
    Private _companyID As Integer

    Public Property FtpDetails() As FTPClass
        Get
            Return _ftpDetails
        End Get
        Set(ByVal value As FTPClass)
            _ftpDetails = value
            RaisePropertyChanged("FtpDetails")

            ' The stored password is kept encrypted. It is decrypted with "Formation" followed by
            ' the company ID (company 42 gives "Formation42") before being shown. A null or empty
            ' password just clears the box.
            If Not String.IsNullOrEmpty(_ftpDetails.Password) Then
                Dim pwd As String = Str_Decrypt(_ftpDetails.Password, "Formation" + _companyID.ToString())
                PasswordBox.Password = pwd
            Else
                PasswordBox.Password = ""
            End If

            ' Setting each SelectedIndex raises that combo box's SelectionChanged handler, which
            ' writes the same value straight back into FtpDetails.
            PopulateItems()
        End Set
    End Property

#End Region

#Region " Declarations "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#Region " Constructor "

    Public Sub New(ByVal companyId As Integer)
        InitializeComponent()
        ' This must be set before FtpDetails is assigned, because the property setter uses it to
        ' build the decryption key.
        _companyID = companyId

        AddHandler btnTest.MouseEnter, AddressOf Themes.Functions.BlueButton_MouseEnter
        AddHandler btnTest.MouseLeave, AddressOf Themes.Functions.BlueButton_MouseLeave
    End Sub

#End Region

#Region " Methods "

    Private Sub PopulateItems()
        ' Each combo box's item order must match the numeric values of its enum, because the index
        ' and the enum value are cast directly in both directions.
        ComboBoxLoginType.SelectedIndex = FtpDetails.LoginType
        ComboBoxProtocol.SelectedIndex = FtpDetails.Protocol
        ComboBoxTransferMode.SelectedIndex = FtpDetails.TransferMode
    End Sub

    Private Sub ComboBoxLoginType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboBoxLoginType.SelectionChanged
        FtpDetails.LoginType = CType(ComboBoxLoginType.SelectedIndex, FTPClass.LoginTypes)
    End Sub

    Private Sub ComboBoxProtocol_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboBoxProtocol.SelectionChanged
        FtpDetails.Protocol = CType(ComboBoxProtocol.SelectedIndex, FTPClass.ProtocolTypes)
    End Sub

    Private Sub ComboBoxTransferMode_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboBoxTransferMode.SelectionChanged
        FtpDetails.TransferMode = CType(ComboBoxTransferMode.SelectedIndex, FTPClass.TransferModeTypes)
    End Sub

    Private Sub PasswordBox_LostFocus(sender As Object, e As RoutedEventArgs) Handles PasswordBox.LostFocus
        If Not String.IsNullOrEmpty(PasswordBox.Password) Then
            Dim pwPass As String = Str_Encrypt(PasswordBox.Password, "Formation" + _companyID.ToString())
            _ftpDetails.Password = pwPass
        Else
            _ftpDetails.Password = ""
        End If
    End Sub

    ''' <summary>
    ''' Wired to both button down and button up. Themes.Functions.isClicked decides which of these
    ''' counts as a click.
    ''' </summary>
    Private Sub btnTest_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnTest.MouseLeftButtonUp, btnTest.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then
            ' Moving focus to the button raises LostFocus on the password box, so the typed
            ' password is encrypted into _ftpDetails before TestFtpConnection reads it.
            btnTest.Focus()
            TestFtpConnection()
        End If
    End Sub

    Private m_reset As New System.Threading.ManualResetEvent(False)

    ''' <summary>
    ''' Builds a short-lived client from _ftpDetails, connects and disconnects at once, and reports
    ''' the result as a toast. The Using block disposes the client even when Connect throws.
    ''' </summary>
    Sub TestFtpConnection()
        'Create an instance of the FTP client class
        Using ftp As FtpClient = New FtpClient()
            AddHandler ftp.ValidateCertificate, AddressOf OnValidateCertificate

            'Add the details from the details screen
            ftp.Host = _ftpDetails.Host
            ftp.Port = _ftpDetails.Port

            'Use the encryption method selected
            Select Case _ftpDetails.Protocol
                Case FTPClass.ProtocolTypes.FTP
                    ftp.EncryptionMode = FtpEncryptionMode.None
                Case FTPClass.ProtocolTypes.FTPS
                    ftp.EncryptionMode = FtpEncryptionMode.Explicit
            End Select

            'Use the connection mode selected
            Select Case _ftpDetails.TransferMode
                Case FTPClass.TransferModeTypes.Active
                    ftp.DataConnectionType = FtpDataConnectionType.AutoActive
                Case FTPClass.TransferModeTypes.Passive
                    ftp.DataConnectionType = FtpDataConnectionType.AutoPassive
            End Select

            ' For every login type except AnnonyMouse, the password is decrypted with the same key
            ' the setter uses. For AnnonyMouse no credentials are set.
            If _ftpDetails.LoginType <> FTPClass.LoginTypes.AnnonyMouse Then
                Dim decryptPw As String = Str_Decrypt(_ftpDetails.Password, "Formation" & _companyID)
                ftp.Credentials = New System.Net.NetworkCredential(_ftpDetails.Username, decryptPw)
            End If

            Try
                'Attempt the set up connection
                ftp.Connect()
                ftp.Disconnect()
                Themes.ToastMessage.ShowToast("FTP Connection", "Connection Successfull")
            Catch ex As Exception
                ' Any exception from Connect or Disconnect lands here, and its full text,
                ' including the stack trace, is shown in the toast.
                Themes.ToastMessage.ShowErrorToast("FTP Connection", "Error connecting to the FTP" + vbNewLine + ex.ToString())
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Raised by the client while it validates the server certificate. Only when there are policy
    ''' errors is the user asked, and their answer sets e.Accept, which decides whether the
    ''' connection continues.
    ''' </summary>
    Private Sub OnValidateCertificate(ByVal control As FtpClient, ByVal e As FtpSslValidationEventArgs)
        If e.PolicyErrors Then
            Dim msg As String = "The server's certificate is unknown, please find details below." + vbNewLine + vbNewLine
            msg += e.Certificate.ToString + vbNewLine
            msg += "Do you want to trust this certificate and continue to connect?"

            If MessageBox.Show(msg, "FTP Security Certificate", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                e.Accept = True
            Else
                e.Accept = False
            End If
        End If
    End Sub

#End Region

End Class
