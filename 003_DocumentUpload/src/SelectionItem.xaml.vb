' A WPF control for one upload selection row, wrapping a DataEnum whose ValueID_Str holds a chosen
' filled-form status ID. For Outputs rows, the constructor fills a status combo box from the
' supplied status results and preselects the entry matching ValueID_Str. For other row types it
' hides the status controls. Choosing a status writes its ID back into DataEnum. An Outputs row
' with a DocuWare class also shows an index button that opens a mapping dialog.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Imports DocumentUploadConnector
Imports DocumentUploadConnector.DocUploadSvc
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class SelectionItem
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Handed to every DocuWareMapping dialog opened from ButtonIndex_Click.
    ''' </summary>
    Public Property DocuWareDetails As New DocuWareDetails
    Protected Sub RaisePropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Public Property DataEnum As DocUploadSvc.DataEnum
        Get
            Return _dataEnum
        End Get
        Set(value As DocUploadSvc.DataEnum)
            _dataEnum = value
            RaisePropertyChanged("DataEnum")
        End Set
    End Property

    Dim _dataEnum As DocUploadSvc.DataEnum
    Dim _docuWareClass As DocUploadSvc.DocuWareClass
    Dim _formId As Integer
    Dim _companyId As Integer
    Public Sub New(ByVal dataEnum As DocUploadSvc.DataEnum, ByVal name As String, type As UploadSelection.MyType, docuWareClass As DocUploadSvc.DocuWareClass, ByVal formId As Integer, ByVal companyId As Integer, Optional statuses As ObservableCollection(Of FormsManagerSvc.FilledFormStatusResult) = Nothing)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.DataEnum = dataEnum
        If Not type = UploadSelection.MyType.Outputs Then
            lblStatus.Visibility = Visibility.Collapsed
            CheckBoxStatus.Visibility = Visibility.Collapsed
            CboStatus.Visibility = Visibility.Collapsed
        Else
            If statuses IsNot Nothing Then
                Dim statusList As List(Of FormsManagerSvc.FilledFormStatus) = statuses.Select(Function(status) status.FilledFormStatusDetails).ToList()
                CboStatus.ItemsSource = statusList
                CboStatus.DisplayMemberPath = "StatusName"

                If Not String.IsNullOrEmpty(dataEnum.ValueID_Str) Then
                    ' Val returns 0 for non-numeric text, so "0" or "abc" skips preselection,
                    ' while "7" searches the list for status ID 7.
                    If Val(dataEnum.ValueID_Str) > 0 Then
                        For i As Integer = 0 To statusList.Count - 1
                            ' The ID's string form must equal ValueID_Str exactly, so "07" would
                            ' not match ID 7.
                            If statusList.Item(i).FrmFilledStatusID.ToString.Equals(dataEnum.ValueID_Str) Then
                                ' Setting SelectedIndex here fires CboStatus_SelectionChanged,
                                ' which writes the same ID back into DataEnum.
                                CboStatus.SelectedIndex = i
                                ' The checkbox is checked only when a stored status was found in
                                ' the list.
                                CheckBoxStatus.IsChecked = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

        End If
        TxtName.Text = name
        _formId = formId
        _companyId = companyId
        _docuWareClass = docuWareClass
        ' The index button stays hidden unless the row is Outputs and a DocuWare class was
        ' supplied.
        If type.Equals(UploadSelection.MyType.Outputs) And docuWareClass IsNot Nothing Then
            ButtonIndex.Visibility = Visibility.Visible
        End If
    End Sub


    Private Sub ButtonIndex_Click(sender As Object, e As RoutedEventArgs) Handles ButtonIndex.Click
        Dim indexes = New DocuWareMapping(Nothing, _formId, _companyId, _docuWareClass)
        indexes.DocuWareDetails = DocuWareDetails
        indexes.ShowDialog()
    End Sub

    Private Sub CboStatus_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboStatus.SelectionChanged
        If CboStatus.SelectedItem IsNot Nothing Then
            ' Changing ValueID_Str inside DataEnum does not raise PropertyChanged, because only
            ' replacing DataEnum itself does.
            DataEnum.ValueID_Str = CType(CboStatus.SelectedItem, FormsManagerSvc.FilledFormStatus).FrmFilledStatusID.ToString()
        End If
    End Sub
End Class
