' A WPF settings panel that gathers DocuWare connection details, tests them by opening a
' ServiceConnection, and then lets the user choose a basket or file cabinet from the connected
' organization. The DocuWareDetails setter loads saved values into the controls, decrypts the
' password and reconnects. CheckConnection switches the form between a "Test Connection" state,
' where the credentials can be edited, and a "Reset" state, where the storage choices are enabled.
' Choosing a storage type fills the name list through GetCabinets, and the chosen cabinet's Id is
' written back to DocuWareDetails. The _loaded flag tells the first load apart from later user
' actions.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DocumentUploadConnector.DocUploadSvc
Imports DocuWare.Platform.ServerClient

Public Class MethodDocuWare
    Implements INotifyPropertyChanged

    Private _docuWareDetails As New DocuWareClass
    Public Property DocuWareDetails As DocuWareClass
        Get
            Return _docuWareDetails
        End Get
        Set(ByVal value As DocuWareClass)
            _docuWareDetails = value
            RaisePropertyChanged("DocuWareDetails")

            ' The key is a fixed prefix joined to _companyID. It must match the key used in
            ' PasswordBox_LostFocus, so a password saved under one company ID will not decrypt
            ' under another.
            If Not String.IsNullOrEmpty(_docuWareDetails.Password) Then

                ' Decrypt password and set PasswordBox
                Dim pwd As String = Encryption.Str_Decrypt(_docuWareDetails.Password, "Formation" & _companyID.ToString)
                PasswordBox.Password = pwd
                ' Set Company checkbox
                If Not String.IsNullOrEmpty(_docuWareDetails.CompanyName) Then ChkCompanyName.IsChecked = True
                ' Reconnect to set cabinet lists
                If Not String.IsNullOrEmpty(_docuWareDetails.URL) AndAlso Not String.IsNullOrEmpty(_docuWareDetails.Username) Then
                    ' CheckConnection reads PasswordBox.Password, which is why the password is
                    ' filled in first. On success it sets TextBlockTest to "Reset", which the
                    ' check below relies on. On failure the saved storage choices are not
                    ' restored.
                    CheckConnection()

                    ' Only reset if form loaded (not a full reset)
                    If TextBlockTest.Text = "Reset" Then

                        ' Set storage type
                        ComboStorageType.SelectedIndex = _docuWareDetails.StorageTypeID

                        ' Set storage name
                        For Each cabinet As ComboBoxItem In ComboStorageName.Items
                            ' The "Please Select..." placeholder has no Tag, so it is skipped.
                            If cabinet.Tag IsNot Nothing Then
                                Dim cab = DirectCast(cabinet.Tag, FileCabinet)
                                ' If no cabinet Id matches the saved StorageName, the placeholder
                                ' at index 0 stays selected.
                                If cab.Id.Equals(_docuWareDetails.StorageName) Then ComboStorageName.SelectedItem = cabinet
                            End If
                        Next

                    End If
                End If

            Else
                PasswordBox.Password = ""
            End If

            ' This is set only after the first assignment. During that load, GetCabinets selecting
            ' the placeholder would otherwise blank StorageName before the loop above reads it,
            ' and the success toast would be shown.
            _loaded = True
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises the <see cref="INotifyPropertyChanged.PropertyChanged"/> event.
    ''' </summary>
    ''' <param name="propertyName">The name of the property that changed.</param>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private _companyID As Integer
    Private _connection As ServiceConnection
    Private _loaded As Boolean

    Sub New(ByVal companyId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _companyID = companyId

        ' Hover effect
        AddHandler btnTest.MouseEnter, New MouseEventHandler(AddressOf Themes.Functions.BlueButton_MouseEnter)
        AddHandler btnTest.MouseLeave, New MouseEventHandler(AddressOf Themes.Functions.BlueButton_MouseLeave)

    End Sub

    ''' <summary>
    ''' This stores the encrypted form, and an empty box clears the saved password. CheckConnection
    ''' uses the plain PasswordBox text, not this stored value.
    ''' </summary>
    Private Sub PasswordBox_LostFocus(sender As Object, e As RoutedEventArgs) Handles PasswordBox.LostFocus
        If Not String.IsNullOrEmpty(PasswordBox.Password) Then

            ' Encrypt password
            Dim pwd As String = Encryption.Str_Encrypt(PasswordBox.Password, "Formation" & _companyID.ToString)
            _docuWareDetails.Password = pwd

        Else
            _docuWareDetails.Password = ""
        End If
    End Sub

    ''' <summary>
    ''' Wired to both button-down and button-up. The action runs only when isClicked returns True
    ''' for the event.
    ''' </summary>
    Private Sub BtnSave_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles btnTest.MouseLeftButtonUp, btnTest.MouseLeftButtonDown
        If Themes.Functions.isClicked(sender, e) Then

            ' Conenct and get libraries
            If TextBlockTest.Text = "Reset" Then

                ' Reset form
                TextBlockTest.Text = "Test Connection"
                ' Setting index 0 fires ComboStorageType_SelectionChanged, which saves
                ' StorageTypeID 0 and clears the name list.
                ComboStorageType.SelectedIndex = 0
                TextBoxUrl.IsEnabled = True
                TextBoxUsername.IsEnabled = True
                PasswordBox.IsEnabled = True
                ComboStorageType.IsEnabled = False
                ComboStorageName.IsEnabled = False

            Else
                CheckConnection()
            End If

        End If
    End Sub

    Private Sub CheckConnection()
        Try
            ' A missing or malformed URL throws here and is handled in the Catch, just like a
            ' failed login.
            Dim docuWareUri As New Uri(DocuWareDetails.URL)

            ' IsChecked is a nullable Boolean, and an indeterminate Nothing value takes the
            ' no-company branch.
            If ChkCompanyName.IsChecked Then
                ' Use company
                _connection = ServiceConnection.Create(docuWareUri,
                                                           DocuWareDetails.Username,
                                                           PasswordBox.Password,
                                                           DocuWareDetails.CompanyName)
            Else
                ' No company
                _connection = ServiceConnection.Create(docuWareUri,
                                                           DocuWareDetails.Username,
                                                           PasswordBox.Password)
            End If

            ' Toast success if clicked button (not when loading form)
            If _loaded Then
                Themes.ToastMessage.ShowToast("DocuWareDetails Connection", "Connection successful")
            End If

            ' Reset form
            TextBlockTest.Text = "Reset"
            TextBoxUrl.IsEnabled = False
            TextBoxUsername.IsEnabled = False
            PasswordBox.IsEnabled = False
            ' Only the type list is enabled here. GetCabinets enables the name list once a type
            ' above 0 is chosen.
            ComboStorageType.IsEnabled = True

        Catch ex As Exception
            Themes.ToastMessage.ShowErrorToast("DocuWareDetails Connection", ex.Message)

            ' Reset form
            TextBlockTest.Text = "Test Connection"
            ComboStorageType.SelectedIndex = 0
            TextBoxUrl.IsEnabled = True
            TextBoxUsername.IsEnabled = True
            PasswordBox.IsEnabled = True
            ComboStorageType.IsEnabled = False
            ComboStorageName.IsEnabled = False

        End Try

    End Sub

    Private Sub ComboStorageType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboStorageType.SelectionChanged
        ' The index is stored directly as StorageTypeID: 0 means none, 1 means baskets, and any
        ' other value means ordinary cabinets.
        DocuWareDetails.StorageTypeID = ComboStorageType.SelectedIndex

        If ComboStorageType.SelectedIndex > 0 Then
            GetCabinets()
        Else
            ComboStorageName.Items.Clear()
            ComboStorageName.IsEnabled = False
        End If

    End Sub

    Private Sub GetCabinets()
        ' Only the first organization is used. First throws if there are none, so the Nothing
        ' check only guards against a null entry.
        Dim organization = _connection.Organizations.First()

        If organization IsNot Nothing Then
            Dim ret As List(Of FileCabinet)

            If ComboStorageType.SelectedIndex = 1 Then
                ' Baskets
                ret = organization.GetFileCabinetsFromFilecabinetsRelation().FileCabinet.Where(Function(b) b.IsBasket.Equals(True)).ToList
            Else
                ' Cabinets
                ret = organization.GetFileCabinetsFromFilecabinetsRelation().FileCabinet.Where(Function(b) b.IsBasket.Equals(False)).ToList
            End If

            ComboStorageName.Items.Clear()
            ' The placeholder sits at index 0 with no Tag, so real cabinets start at index 1.
            ComboStorageName.Items.Add(New ComboBoxItem With {.Content = "Please Select..."})
            For Each fc In ret
                ComboStorageName.Items.Add(New ComboBoxItem With {.Content = fc.Name, .Tag = fc})
            Next
            ComboStorageName.SelectedIndex = 0
            ComboStorageName.IsEnabled = True
        End If
    End Sub

    Private Sub ComboStorageName_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboStorageName.SelectionChanged
        ' The check skips both the placeholder at 0 and the -1 index that follows Items.Clear.
        If ComboStorageName.SelectedIndex > 0 Then
            Dim file = DirectCast(DirectCast(ComboStorageName.SelectedItem, ComboBoxItem).Tag, FileCabinet)
            DocuWareDetails.StorageName = file.Id
        Else
            ' During the initial load this leaves the saved cabinet Id untouched; afterwards,
            ' picking the placeholder clears it.
            If _loaded Then
                DocuWareDetails.StorageName = ""
            End If
        End If
    End Sub

    Private Sub ChkCompanyName_Unchecked(sender As Object, e As RoutedEventArgs) Handles ChkCompanyName.Unchecked
        ' This blanks the company name box. CheckConnection already leaves the company name out
        ' while the box is unchecked.
        TextBoxCompanyName.Text = ""
    End Sub

End Class
