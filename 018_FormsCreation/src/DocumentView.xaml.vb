' Shows one document entry of a form. The constructor reads a label, tooltip and option from item
' JSON, then asks the forms manager service for the media record whose location ID is the option's
' id. When that async call completes, the Downloaded handler clears the busy indicator and stores
' the document location in UrlTextBlock.Tag. Clicking the URL text opens that location only if it
' is an absolute http or https address, so nothing opens before a successful download.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports FormsCreation.Tooltip
Imports FormsManagerServiceConnector
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows.Media.Imaging
Imports Themes

Public Class DocumentView

    'BEGIN OF security related code -----------------------------------------------------------
    Public Property mySecurity As Boolean
    Public Property Required As Boolean
    Public Property FormID As Integer
    'END OF security related code -----------------------------------------------------------
    'new form manager service
    Private WithEvents newFormsManagerService As FormsManagerServiceClient = FormsManagerServiceInstance.GetNewInstance()

    Public Sub New(ByVal label As String, ByVal mySecurity As Boolean, ByVal required As Boolean, ByVal formid As Integer, ByVal itemJson As String)
        ' This call is required by the designer.
        InitializeComponent()

        '' Add any initialization after the InitializeComponent() call.

        'BEGIN OF security related code -----------------------------------------------------------
        Me.mySecurity = mySecurity
        Me.Required = required
        'END OF security related code -----------------------------------------------------------

        Me.FormID = formid

        TxtTitle.Text = label

        ' The item is expected to sit under one outer property: the first First gives that
        ' property and the second gives its value, e.g.
        ' {"item":{"option":{"id":"7","name":"n","description":"d"}}}.
        Dim itemObject As JObject = JObject.Parse(itemJson)

        If itemObject.First.First("tooltip") IsNot Nothing Then
            MyToolTip.Visibility = Windows.Visibility.Visible
            MyToolTip.ToolTipHeader.Text = label
            MyToolTip.txtToolTip.Text = CType(itemObject.First.First("tooltip"), String)
        End If

        ' If option or its id, name or description is missing, the lookups below throw out of the
        ' constructor.
        Dim objoption As JObject = CType(itemObject.First.First("option"), JObject)

        ' Val reads the leading number of the text, so "42" gives 42 and text without leading
        ' digits gives 0.
        Dim id As Integer = Val(objoption("id").ToString)

        UrlTextBlock.Text = objoption("name").ToString
        DescriptionTextBlock.Text = objoption("description").ToString

        Dim mymediadetails As MediaDetails = New MediaDetails With
                    {
                        .Active = True,
                        .CompanyID = CompanyId,
                        .UserID = UserId,
                        .LocationID = id 'Get specific document to download
                    }

        mymediadetails.MediaType = MediaTypeMedia.Document
        Dim mySecDet As SecurityClass
        mySecDet = SecurityData
        mymediadetails.SecurityDetails = mySecDet
        'end of security code------------------------------------------------

        BusyIndicator.IsBusy = True

        ' The indicator stays busy until the Downloaded handler runs.
        newFormsManagerService.DownloadMediaAsync(mymediadetails)

        IconImage.Source = New BitmapImage(New Uri(System.Windows.Forms.Application.StartupPath & "\Images\Creator\Media\doc.png"))
    End Sub

    Private Sub Downloaded(sender As Object, e As DownloadMediaCompletedEventArgs) Handles newFormsManagerService.DownloadMediaCompleted
        BusyIndicator.IsBusy = False

        If e.Error Is Nothing AndAlso e.Result IsNot Nothing AndAlso e.Result.Success Then
            Try
                UrlTextBlock.Tag = e.Result.Media.DocumentLocation.Replace("\", "/")
            Catch ex As Exception
                ToastMessage.ShowErrorToast("Document", "Error downloading the document")
            End Try
        Else
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
                ' Each error text is followed by a line break, so errors "A" and "B" give "A",
                ' break, "B", break.
                Dim error_ As String = e.Result.Errors.Aggregate("", Function(current, term) current & term.errorText & vbCrLf)
                ToastMessage.ShowErrorToast("Document", "Error saving the document" & vbCrLf & error_)
            Else
                ' Reached when the call raised an error or returned no result.
                MessageBox.Show("The service is unavailable at this time, please try again shortly",
                                "Document", MessageBoxButton.OK)
            End If
        End If
    End Sub

    Private Sub UrlTextBlock_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles UrlTextBlock.MouseLeftButtonUp
        Try
            If UrlTextBlock.Tag IsNot Nothing Then
                Dim location As String = CStr(UrlTextBlock.Tag)
                Dim documentUri As Uri = Nothing
                ' Any other location is ignored, and any exception in this handler is swallowed.
                If Uri.TryCreate(location, UriKind.Absolute, documentUri) AndAlso
                   (documentUri.Scheme = Uri.UriSchemeHttp OrElse documentUri.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(documentUri.AbsoluteUri)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
