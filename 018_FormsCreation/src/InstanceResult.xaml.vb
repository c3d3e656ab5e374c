' Shows a summary of one instance inside MyToolTip. The constructor shows the given name and asks
' the forms service for the instance's metadata. Later, GotMetedata fills MyToolTip.Child with a
' view picked by metadata type, or with a text message when the call fails or reports errors.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports FormsManagerServiceConnector.FormsManagerSvc

Public Class InstanceResult

    ''' <summary>
    ''' Holds the returned filled forms. It stays Nothing until a successful reply arrives in
    ''' GotMetedata.
    ''' </summary>
    Public Property MyFormManagerClass As FormManagerClass
    Public Property InstanceId As Integer

    ''' <summary>
    ''' The field initializer runs before the constructor body, so the completed-event handler is
    ''' wired before ViewMetadataAsync is called. Each control gets its own client.
    ''' </summary>
    Private WithEvents formsManagerService As FormsManagerServiceClient = FormsManagerServiceConnector.FormsManagerServiceInstance.GetNewInstance()

    Public Sub New(ByVal instanceId As Integer, ByVal instanceName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.InstanceId = instanceId
        txtInstanceName.Text = instanceName

        ' The request names only the instance id plus the company, user and security context. The
        ' service is expected to fill in the rest.
        Dim myForm = New FormManagerClass With {
                               .ACTIVE = True,
                               .CompanyId = Globals.CompanyId,
                               .UserID = Globals.UserCredentials.UserID,
                               .InstanceDetails = New Instance With {.InstanceID = instanceId},
                               .Security = FormsManagerServiceConnector.Globals.SecurityData
        }

        ' This returns at once. The reply comes later through ViewMetadataCompleted into
        ' GotMetedata.
        formsManagerService.ViewMetadataAsync(myForm)

    End Sub

    Private Sub GotMetedata(sender As Object, e As ViewMetadataCompletedEventArgs) Handles formsManagerService.ViewMetadataCompleted
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            MyFormManagerClass = e.Result.FilledForms
            ' A metadata type not listed below leaves MyToolTip.Child unchanged.
            Select Case (e.Result.FilledForms.MetaDataType)
                Case MetaDataTypes.Person
                    Dim newPerson = New Person(Nothing, e.Result.FilledForms.Status)
                    newPerson.MyPerson = e.Result.FilledForms.person
                    ' Setting the height to zero collapses the function row, so the embedded view
                    ' shows data without its action controls.
                    newPerson.FunctionRow.Height = New GridLength(0)
                    MyToolTip.Child = newPerson
                Case MetaDataTypes.Company
                    Dim newCompany = New Company(Nothing, e.Result.FilledForms.Status)
                    newCompany.MyCompany = e.Result.FilledForms.Company
                    newCompany.FunctionRow.Height = New GridLength(0)
                    MyToolTip.Child = newCompany
                Case MetaDataTypes.Building
                    Dim newBuilding = New PropertyM(Nothing, e.Result.FilledForms.Status)
                    newBuilding.MyProperty = e.Result.FilledForms.Building
                    newBuilding.FunctionRow.Height = New GridLength(0)
                    MyToolTip.Child = newBuilding
                Case MetaDataTypes.Item
                    ' Item takes an extra flag before the status. Its template and button rows are
                    ' also collapsed below.
                    Dim newItem As New Item(Nothing, False, e.Result.FilledForms.Status)
                    newItem.MyItem = e.Result.FilledForms.Item
                    newItem.FunctionRow.Height = New GridLength(0)
                    newItem.RowTemplate.Height = New GridLength(0)
                    newItem.RowButton.Height = New GridLength(0)
                    MyToolTip.Child = newItem
            End Select

        ElseIf e.Error Is Nothing AndAlso e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            ' Each error text is joined with a newline after it. For errors "A" and "B" this gives
            ' "A", newline, "B", newline. With no errors it is an empty string, so only the prefix
            ' shows.
            Dim myError = e.Result.Errors.Aggregate("", Function(current, term) current + (term.errorText & vbNewLine))
            MyToolTip.Child = New TextBlock With {.Text = "Details are unavailable at this time " & myError, .HorizontalAlignment = HorizontalAlignment.Center}
        Else
            ' This is reached when the call raised an error or returned no result.
            MyToolTip.Child = New TextBlock With {.Text = "The service is unavailable at this time, please try again shortly", .HorizontalAlignment = HorizontalAlignment.Center}
        End If

    End Sub

End Class
