' Wraps a forms-service instance record and a user record in a bindable object that raises change
' notifications, and derives display text from them. The status name comes from
' Globals.InstanceStatuses, and the integration tally comes from Globals.IntegratedList. Setting
' User also notifies UsersName, while setting Instance notifies only Instance. Callers use RaiseIt
' to refresh the two values that are built from the global lists.
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports UserManagementServiceConnector.UserManagementSvc
Public Class InstanceDetails
    Implements System.ComponentModel.INotifyPropertyChanged
    Private _Instance As New FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails

    Private _user As New UserResult

    Private _integrated As String

    Public ReadOnly Property ReadStatus As String
        Get
            If Instance IsNot Nothing Then
                ' SingleOrDefault gives Nothing when no status ID matches, and throws if more than
                ' one does.
                Dim instStatus = (From b In Globals.InstanceStatuses Where b.FrmInstanceStatusID.Equals(Instance.Status)).SingleOrDefault

                If instStatus IsNot Nothing Then Return instStatus.StatusName
            End If
            ' An empty string is returned when there is no instance or its status ID is not in the
            ' list.
            Return ""
        End Get

    End Property

    Public ReadOnly Property Type As String
        Get
            ' Only these four enum values get a label; any other value shows "Unknown".
            Select Case Instance.MetaDataType
                Case MetaDataTypes.Person
                    Return "Person"
                Case MetaDataTypes.Building
                    Return "Building"
                Case MetaDataTypes.Company
                    Return "Company"
                Case MetaDataTypes.Item
                    Return "Item"
                Case Else
                    Return "Unknown"
            End Select
        End Get
    End Property

    Public ReadOnly Property UsersName As String
        Get
            Return User.FirstName + " " + User.LastName
        End Get
    End Property

    Public Property Instance As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails
        Get
            Return _Instance
        End Get
        Set(value As FormsManagerServiceConnector.FormsManagerSvc.InstanceDetails)
            _Instance = value
            RaisePropertyChanged("Instance")
        End Set
    End Property

    ''' <summary>
    ''' ReadStatus and Integrated depend on global lists that no setter here watches, so bindings
    ''' only refresh when this is called.
    ''' </summary>
    Public Sub RaiseIt()
        RaisePropertyChanged("ReadStatus")
        RaisePropertyChanged("Integrated")
    End Sub

    Public Property User As UserResult
        Get
            Return _user
        End Get
        Set(value As UserResult)
            _user = value
            RaisePropertyChanged("User")
            RaisePropertyChanged("UsersName")
        End Set
    End Property


    Public ReadOnly Property Integrated As String
        Get
            _integrated = ""
            Dim integ As IEnumerable(Of IntegrationResult) = (From b In Globals.IntegratedList Where b.Integration.InstanceID.Equals(Instance.InstanceID))
            Dim tot As Integer = 0
            Dim success As Integer = 0
            If integ IsNot Nothing Then
                For Each Result As IntegrationResult In integ
                    ' Only results with Success True are counted in tot. For example, three
                    ' results with two successful, one of which has status Success, give "1 of 2".
                    If Result.Success = True Then
                        Select Case Result.Integration.Status
                            Case Global.Utilities.Common.Enums.IntegrationStatus.Success
                                success += 1
                            Case Else
                        End Select
                        tot += 1
                    End If
                Next
                ' An instance with no matching results shows "0 of 0".
                _integrated = success & " of " & tot
            End If
            Return _integrated
        End Get
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
