Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports DocumentUploadConnector.DocUploadSvc

Public Class MethodWCF
    Implements INotifyPropertyChanged

#Region " Properties "

    ''' <summary>
    ''' Holds the WCF connection details. Its Password is stored encrypted and is decrypted only to
    ''' fill the password box.
    ''' </summary>
    Private _wcfDetails As New WCFClass
    ''' <summary>
    ''' Part of the encryption key, so it must be set in the constructor before WcfDetails is
    ''' assigned.
    ''' </summary>
    Private _companyID As Integer

    Public Property WcfDetails() As WCFClass
        Get
            Return _wcfDetails
        End Get
        Set(ByVal value As WCFClass)
            _wcfDetails = value
            RaisePropertyChanged("WcfDetails")

            ' Decrypts with "Formation" plus the company ID. A null or empty password simply
            ' clears the box.
            If Not String.IsNullOrEmpty(_wcfDetails.Password) Then
                Dim pwd As String = Str_Decrypt(_wcfDetails.Password, "Formation" + _companyID.ToString())
                PasswordBox.Password = pwd
            Else
                PasswordBox.Password = ""
            End If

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
        _companyID = companyId

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Re-encrypts the typed password when the box loses focus, using the same key as the setter.
    ''' An empty box stores an empty string.
    ''' </summary>
    Private Sub PasswordBox_LostFocus(sender As Object, e As RoutedEventArgs) Handles PasswordBox.LostFocus
        If Not String.IsNullOrEmpty(PasswordBox.Password) Then
            Dim pwPass As String = Str_Encrypt(PasswordBox.Password, "Formation" + _companyID.ToString())
            _wcfDetails.Password = pwPass
        Else
            _wcfDetails.Password = ""
        End If
    End Sub

#End Region

End Class
